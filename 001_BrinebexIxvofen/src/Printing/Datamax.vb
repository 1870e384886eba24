' Builds Datamax printer command data and sends it to an lpr print queue. GenerateImageLoadFile
' wraps a bitmap in header and label commands in a .dpl file beside it and prints that file in
' binary mode. PrintString and SaveString first pass text through Clean, which removes comments,
' blank lines and readability characters and turns <SOH>, <STX> and <ESC> tokens into control
' characters. PrintFile runs lpr through cmd.exe and waits for it to exit. Option Compare Text
' makes the InStr calls below case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Printing

Public Class Datamax

    ''' <summary>Accepts a path to a .bmp file; produces a .dpl file.</summary>
    Public Shared Sub GenerateImageLoadFile(ByVal bmpFilename As String)
        ' The stored image name is the file name without extension, cut to 16 characters and
        ' upper-cased, e.g. "logo.bmp" gives "LOGO"; the same name is used in the label command
        ' below.
        Dim bmpName = Left(Path.GetFileNameWithoutExtension(bmpFilename), 16).ToUpper()

        Dim dplFilename As String = Path.ChangeExtension(bmpFilename, ".dpl")

        Using fs As New FileStream(dplFilename, FileMode.Create, FileAccess.Write)

            Dim header As String = Chr(2) & "D" & vbCrLf
            ' ASCII uses one byte per character, so the string length equals the byte count.
            fs.Write(Encoding.ASCII.GetBytes(header), 0, header.Length)

            header = Chr(2) & "IGB" & bmpName & vbCrLf
            fs.Write(Encoding.ASCII.GetBytes(header), 0, header.Length)

            Using bmpStream As New FileStream(bmpFilename, FileMode.Open)
                Dim bmpData(bmpStream.Length - 1) As Byte
                bmpStream.Read(bmpData, 0, bmpData.Length)
                fs.Write(bmpData, 0, bmpData.Length)
            End Using

            Dim footer As String = vbCrLf
            fs.Write(Encoding.ASCII.GetBytes(footer), 0, footer.Length)

            ' Clean turns <STX> into character 2 and strips the ~ separators, so
            ' "1~Y~11~000~0000~0020" is sent as "1Y110000000020"; the image name is appended
            ' after cleaning so it matches the stored name exactly.
            Dim load As String = Clean("<STX>L" & vbCrLf &
                                       "D11~H20" & vbCrLf &
                                       "1~Y~11~000~0000~0020").TrimEnd() & bmpName & vbCrLf &
                                       "E" & vbCrLf
            fs.Write(Encoding.ASCII.GetBytes(load), 0, load.Length)
        End Using

        ' Sent with -o l so lpr passes the bitmap bytes through unchanged, to the printer server
        ' the library setting names (this machine unless configured).
        PrintFile(dplFilename, True, My.Settings.DatamaxPrinterServer)
    End Sub

    ''' <summary>Removes comments, blank lines, and format characters.</summary>
    Public Shared Function Clean(ByVal str As String) As String
        Dim result = New StringBuilder()

        Dim commentChar As Char = "#"
        Dim ignoreBlankLines As Boolean = True
        Dim readabilityIgnoreChar As Char = "~"

        For Each line As String In Split(str, vbCrLf)

            If line.StartsWith(commentChar) Then
                If line.ToUpper().StartsWith(commentChar & "COMMENT=") Then
                    ' "#COMMENT=" is nine characters long, so the tenth is the new comment
                    ' character; a directive affects only the lines after it.
                    commentChar = Mid(line, 10, 1)
                    Continue For

                ElseIf line.ToUpper().StartsWith(commentChar & "READABILITY=") Then
                    ' "#READABILITY=" is thirteen characters, so position 14 holds the character
                    ' to strip.
                    readabilityIgnoreChar = Mid(line, 14, 1)
                    Continue For

                ElseIf line.ToUpper().StartsWith(commentChar & "IGNOREBLANKLINES=") Then
                    ' "#IGNOREBLANKLINES=" is eighteen characters; blank lines are skipped when
                    ' the next character is 1, T or Y.
                    ignoreBlankLines = InStr("1TtYy", Mid(line, 19, 1)) > 0
                    Continue For
                End If

            End If

            If line.Contains(commentChar) Then
                ' Everything from the first comment character on is dropped and the rest trimmed,
                ' e.g. "1~Y~11 # logo" becomes "1~Y~11".
                line = Left(line, InStr(line, commentChar) - 1).Trim()
            End If

            If Not (ignoreBlankLines AndAlso line.Trim().Length = 0) Then
                line = Regex.Replace(line, "<SOH>", Chr(&H1), RegexOptions.IgnoreCase)
                line = Regex.Replace(line, "<STX>", Chr(&H2), RegexOptions.IgnoreCase)
                line = Regex.Replace(line, "<ESC>", Chr(&H1B), RegexOptions.IgnoreCase)
                ' The readability character is removed after the tokens are replaced, so it can
                ' sit anywhere in a command.
                line = line.Replace(readabilityIgnoreChar, "")

                ' AppendLine ends every kept line with a newline, which is why
                ' GenerateImageLoadFile trims the end before appending the image name.
                result.AppendLine(line)
            End If
        Next

        Return result.ToString()
    End Function

    Public Shared Sub PrintFile(ByVal filename As String, ByVal server As String, Optional ByVal printer As String = "")
        PrintFile(filename, False, server, printer)
    End Sub

    Public Shared Sub PrintFile(ByVal filename As String, ByVal binary As Boolean, ByVal server As String, Optional ByVal printer As String = "")
        ' An empty queue name falls back to "printer".
        If String.IsNullOrEmpty(printer) Then printer = "printer"

        ' Server and printer must match IsSafeArgument, and the file name may not hold a quote or
        ' percent sign, because all three are placed in a cmd.exe command line.
        If Not IsSafeArgument(server) OrElse Not IsSafeArgument(printer) OrElse _
           (filename IsNot Nothing AndAlso filename.IndexOfAny(New Char() {""""c, "%"c}) >= 0) Then
            Throw New ArgumentException("Invalid characters in the print arguments.")
        End If

        ' For server "srv1", the default queue and binary True, this gives: /c lpr -S srv1 -P
        ' printer -o l "file".
        Dim arguments As String = String.Format("/c lpr -S {0} -P {1} {2} ""{3}""", server, printer, If(binary, "-o l", ""), filename)

        Using proc As New Process()
        proc.StartInfo.FileName = "cmd.exe"
        proc.StartInfo.Arguments = arguments
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        proc.Start()

        ' The call blocks until lpr ends; a nonzero exit code is only written to the console, not
        ' thrown.
        proc.WaitForExit()

        If proc.ExitCode <> 0 Then
            Console.WriteLine("DOS Error " & proc.ExitCode)
        End If
        End Using
    End Sub

    Private Shared Function IsSafeArgument(ByVal value As String) As Boolean
        ' Null or empty values pass; otherwise only letters, digits, underscore, dot, hyphen and
        ' dollar are allowed.
        Return String.IsNullOrEmpty(value) OrElse Regex.IsMatch(value, "^[\w.\-$]+$")
    End Function

    ''' <summary>Saves the data into a temp file, then prints it with lpr.</summary>
    Public Shared Sub PrintString(ByVal data As String, ByVal server As String, Optional ByVal printer As String = "")
        data = Clean(data)

        Dim binaryData As Boolean = False

        For Each c As Char In data
            ' Any character above 127 makes the data be sent with -o l, so lpr passes the bytes
            ' through unchanged.
            If AscW(c) > 127 Then
                binaryData = True
                Exit For
            End If
        Next

        Dim tempFile As String = Path.GetTempFileName()

        Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(data)
        Using stream As New System.IO.FileStream(tempFile, IO.FileMode.Create, IO.FileAccess.Write)
            stream.Write(bytes, 0, bytes.Length)
        End Using

        PrintFile(tempFile, binaryData, server, printer)

        ' The temp file can be deleted here because PrintFile has already waited for lpr to exit.
        File.Delete(tempFile)

    End Sub

    Public Shared Sub SaveString(ByVal data As String, ByVal filename As String)
        data = Clean(data)

        Dim binaryData As Boolean = False

        For Each c As Char In data
            If AscW(c) > 127 Then
                binaryData = True
                Exit For
            End If
        Next

        Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(data)
        ' FileMode.Create replaces any existing file with the cleaned data.
        Using stream As New System.IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write)
            stream.Write(bytes, 0, bytes.Length)
        End Using

    End Sub

End Class
End Namespace
