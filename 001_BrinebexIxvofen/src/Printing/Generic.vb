Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Diagnostics
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Printing

    ''' <summary>
    ''' Class to send a raw string to a network printer by scratch.
    ''' </summary>
    Public Class Generic

#Region "メソッド"

        ''' <summary>
        ''' Clean up printing command file.
        ''' </summary>
        ''' <param name="str">Printing command string.</param>
        ''' <returns>Cleaned up printing command string.</returns>
        ''' <remarks>
        ''' Delete comments or blank lines in print command. In addition, delete strings to be converted.
        ''' </remarks>
        Public Shared Function [Clean](ByVal str As String) As String
            Dim builder As StringBuilder
            builder = New StringBuilder()

            Dim kCommentChar As Char = "#"c
            Dim kIgnoreTilde As Char = "~"c

            Dim ignoreBlankLines As Boolean = True

            Dim line As String
            ' Lines are split only on CR LF, so text using LF alone stays a single line.
            For Each line In Split(str, vbCrLf, , CompareMethod.Text)

                ' Get comment sign if defined.
                If line.StartsWith(kCommentChar) Then
                    If line.ToUpper.StartsWith(kCommentChar & "COMMENT=") Then
                        ' "#COMMENT=" is 9 characters, so the 10th is the new comment sign. From
                        ' then on directives and comments must start with that sign.
                        kCommentChar = CChar(Mid$(line, 10, 1))
                        Continue For
                    End If

                    If line.ToUpper.StartsWith(kCommentChar & "READABILITY=") Then
                        ' "#READABILITY=" is 13 characters. The 14th becomes the character
                        ' stripped from every later line.
                        kIgnoreTilde = CChar(Mid$(line, 14, 1))
                        Continue For
                    End If

                    If line.ToUpper.StartsWith(kCommentChar & "IGNOREBLANKLINES=") Then
                        ' Character 19 follows "#IGNOREBLANKLINES=". 1, T or Y in either case
                        ' turns dropping on; an empty value also does, since InStr finds an empty
                        ' string.
                        ignoreBlankLines = InStr("1TtYy", Mid$(line, 19, 1), CompareMethod.Text) > 0
                        Continue For
                    End If
                End If

                ' Everything from the first comment sign on is cut and the rest trimmed, so the
                ' sign cannot appear in printed data. Lines without it keep their spaces.
                If line.Contains(kCommentChar) Then
                    ' Remove comment in line.
                    line = Left$(line, InStr(line, kCommentChar, CompareMethod.Text) - 1).Trim()
                End If
                ' An unrecognised directive line is empty by now and is dropped, or kept as a
                ' blank line when blank lines are not ignored.
                If ignoreBlankLines AndAlso line.Trim.Length = 0 Then Continue For

                ' Convert SOH, STX and ESC tags.
                line = Regex.Replace(line, _
                            "<SOH>", ChrW(&H1), RegexOptions.IgnoreCase)
                ' Tags match in any case and are replaced before the readability character is
                ' stripped, so <S~TX> ends as the literal text <STX>.
                line = Regex.Replace(line, _
                            "<STX>", ChrW(&H2), RegexOptions.IgnoreCase)
                line = Regex.Replace(line, _
                            "<ESC>", ChrW(&H1B), RegexOptions.IgnoreCase)

                ' Delete specific characters.
                line = line.Replace(kIgnoreTilde, "")

                ' AppendLine adds the system line break, so the result ends with one even when the
                ' input did not.
                builder.AppendLine(line)
            Next

            Return builder.ToString()
        End Function

        ''' <summary>
        ''' Print Raw string.
        ''' </summary>
        ''' <param name="filename">File to print.</param>
        ''' <param name="server">Server name or address to print.</param>
        ''' <param name="printer">Printer name to print.</param>
        Public Shared Sub PrintFile(ByVal filename As String, ByVal server As String, Optional ByVal printer As String = "")
            PrintFile(filename, False, server, printer)
        End Sub

        ''' <summary>
        ''' Print Raw string.
        ''' </summary>
        ''' <param name="filename">File to print.</param>
        ''' <param name="binary">Setting for binary mode.</param>
        ''' <param name="server">Server name or address to print.</param>
        ''' <param name="printer">Printer name to print.</param>
        Public Shared Sub PrintFile(ByVal filename As String, ByVal binary As Boolean, ByVal server As String, Optional ByVal printer As String = "")

            ' An empty or missing printer name falls back to the queue name "printer".
            If String.IsNullOrEmpty(printer) Then printer = "printer"

            Dim Args As String
            ' Quotes are removed from server and printer so each stays one quoted argument, e.g.
            ' -S "srv" -P "printer" -o l "C:\t.tmp".
            Args = String.Format("-S ""{0}"" -P ""{1}"" {2} ""{3}""", Replace(server, """", ""), Replace(printer, """", ""), If(binary, "-o l", ""), filename)

            ' 印刷処理
            Using p As Process = New Process()
            p.StartInfo.FileName = "lpr"
            p.StartInfo.Arguments = Args
            p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' lpr is looked up through the search path, and Start throws if it is not found. The
            ' wait below matters because PrintString deletes the file right after this returns.
            p.Start()

            ' 印刷終了まで待つ
            p.WaitForExit()
            End Using
        End Sub

        ''' <summary>
        ''' Print string.
        ''' </summary>
        ''' <param name="data">String to be printed.</param>
        ''' <param name="server">Server name or address to print.</param>
        ''' <param name="printer">Printer name to print.</param>
        Public Shared Sub PrintString(ByVal data As String, ByVal server As String, Optional ByVal printer As String = "")

            ' 必要な場合、印字要求データのクリーニング
            data = Clean(data)

            ' Lan boardのキャラクタセットではないデータが含まれる場合，lpr に -l オプション（bypassing any filter: -l）をつける
            Dim isBinary As Boolean = False
            Dim ichar As Char
            For Each ichar In data
                ' The control codes from the tags are below 0x80, so only non-ASCII text switches
                ' on binary mode.
                If AscW(ichar) > &H7F Then
                    isBinary = True
                    Exit For
                End If
            Next

            Dim fileName As String
            ' GetTempFileName already creates an empty file, which the FileStream below
            ' overwrites.
            fileName = System.IO.Path.GetTempFileName()

            ' 文字コードをDefault（Shift JIS?）としバイト配列に変換します。
            Dim bytearr() As Byte
            ' Encoding.Default is the system ANSI code page; characters it cannot hold are
            ' replaced.
            bytearr = System.Text.Encoding.Default.GetBytes(data)

            ' 一時ファイルに書き込む。
            Using sw As FileStream = New FileStream(fileName, FileMode.Create, IO.FileAccess.Write)
                sw.Write(bytearr, 0, bytearr.Length)
            End Using

            ' should run with binary option when bynary character exists
            PrintFile(fileName, isBinary, server, printer)

            ' Erase file.
            File.Delete(fileName)
        End Sub

        ''' <summary>
        ''' Save string to a file.
        ''' </summary>
        ''' <param name="data">String to be printed.</param>
        ''' <param name="filename">File to print.</param>
        Public Shared Sub SaveString(ByVal data As String, ByVal filename As String)
            ' The same cleaning and encoding as PrintString, but the bytes only go to the file,
            ' which is created or truncated.
            data = Clean(data)

            ' Lan boardのキャラクタセットではないデータが含まれる場合，lpr に -l オプション（bypassing any filter: -l）をつける
            Dim isBinary As Boolean = False
            Dim ichar As Char
            For Each ichar In data
                If AscW(ichar) > &H7F Then
                    isBinary = True
                    Exit For
                End If
            Next

            Dim bytearr() As Byte
            bytearr = System.Text.Encoding.Default.GetBytes(data)

            ' ファイルに書き込む。
            Using sw As FileStream = New FileStream(filename, FileMode.Create, IO.FileAccess.Write)
                sw.Write(bytearr, 0, bytearr.Length)
            End Using
        End Sub

#End Region

    End Class
End Namespace
