Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Diagnostics
Imports System.Text

Namespace Printing

    ''' <summary>
    ''' Works like Generic, except that Clean leaves &lt;SOH&gt;, &lt;STX&gt; and &lt;ESC&gt; tags
    ''' as plain text.
    ''' </summary>
    Public Class Intermec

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
            ' Only CR LF splits lines; text with bare LF stays a single line.
            For Each line In Split(str, vbCrLf, , CompareMethod.Text)

                ' Get comment sign if defined.
                If line.StartsWith(kCommentChar) Then
                    If line.ToUpper.StartsWith(kCommentChar & "COMMENT=") Then
                        ' The 10th character follows "#COMMENT=" and becomes the sign that later
                        ' directives and comments must start with.
                        kCommentChar = CChar(Mid$(line, 10, 1))
                        Continue For
                    End If

                    If line.ToUpper.StartsWith(kCommentChar & "READABILITY=") Then
                        ' The 14th character follows "#READABILITY=" and is stripped from every
                        ' later line.
                        kIgnoreTilde = CChar(Mid$(line, 14, 1))
                        Continue For
                    End If

                    If line.ToUpper.StartsWith(kCommentChar & "IGNOREBLANKLINES=") Then
                        ' The 19th character follows "#IGNOREBLANKLINES="; 1, T, Y or an empty
                        ' value turns dropping on.
                        ignoreBlankLines = InStr("1TtYy", Mid$(line, 19, 1), CompareMethod.Text) > 0
                        Continue For
                    End If
                End If

                ' The first comment sign cuts the rest of the line and the remainder is trimmed,
                ' so that sign cannot be printed.
                If line.Contains(kCommentChar) Then
                    ' Remove comment in line.
                    line = Left$(line, InStr(line, kCommentChar, CompareMethod.Text) - 1).Trim()
                End If
                ' An unrecognised directive line is empty by now and is dropped unless blank lines
                ' are kept.
                If ignoreBlankLines AndAlso line.Trim.Length = 0 Then Continue For

                ' Delete specific characters.
                line = line.Replace(kIgnoreTilde, "")

                ' Every kept line gets a system line break, including the last.
                builder.AppendLine(line)
            Next

            Return builder.ToString()
        End Function


        ''' <summary>
        ''' Print Intermec printing format.
        ''' </summary>
        ''' <param name="filename">File to print.</param>
        ''' <param name="server">Server name or address to print.</param>
        ''' <param name="printer">Printer name to print.</param>
        Public Shared Sub PrintFile(ByVal filename As String, ByVal server As String, Optional ByVal printer As String = "")

            PrintFile(filename, False, server, printer)

        End Sub

        ''' <summary>
        ''' Print Intermec printing format.
        ''' </summary>
        ''' <param name="filename">File to print.</param>
        ''' <param name="binary">Setting for binary mode.</param>
        ''' <param name="server">Server name or address to print.</param>
        ''' <param name="printer">Printer name to print.</param>
        Public Shared Sub PrintFile(ByVal filename As String, ByVal binary As Boolean, ByVal server As String, Optional ByVal printer As String = "")

            ' An empty or missing printer name falls back to the queue name "printer".
            If String.IsNullOrEmpty(printer) Then printer = "printer"

            Dim Args As String
            ' Quotes are stripped from server and printer so each stays one quoted argument; "-o
            ' l" is added only in binary mode.
            Args = String.Format("-S ""{0}"" -P ""{1}"" {2} ""{3}""", Replace(server, """", ""), Replace(printer, """", ""), If(binary, "-o l", ""), filename)

            ' 印刷処理
            Using p As Process = New Process()
            p.StartInfo.FileName = "lpr"
            p.StartInfo.Arguments = Args
            p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' lpr comes from the search path. PrintString deletes the file once this returns,
            ' which is why the process is waited for.
            p.Start()

            ' 印刷終了まで待つ
            p.WaitForExit()
            End Using
        End Sub

        ''' <summary>
        ''' Print Intermec printing format.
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
                ' Any character above 0x7F switches the job to binary mode.
                If AscW(ichar) > &H7F Then
                    isBinary = True
                    Exit For
                End If
            Next

            Dim fileName As String
            ' GetTempFileName creates an empty file that the FileStream below overwrites.
            fileName = System.IO.Path.GetTempFileName()
            Try

            ' 文字コードをDefault（Shift JIS?）としバイト配列に変換します。
            Dim bytearr() As Byte
            ' Encoding.Default is the system ANSI code page; characters outside it are replaced.
            bytearr = System.Text.Encoding.Default.GetBytes(data)

            ' 一時ファイルに書き込む。
            Using sw As FileStream = New FileStream(fileName, FileMode.Create, IO.FileAccess.Write)
                sw.Write(bytearr, 0, bytearr.Length)
            End Using

            ' Do not run with binary option when byte stream only ASCII character code.
            PrintFile(fileName, isBinary, server, printer)

            Finally
            ' Erase file.
            File.Delete(fileName)
            End Try
        End Sub

        ''' <summary>
        ''' Save string to a file.
        ''' </summary>
        ''' <param name="data">String to be printed.</param>
        ''' <param name="filename">File to print.</param>
        Public Shared Sub SaveString(ByVal data As String, ByVal filename As String)

            ' Prepares the same bytes as PrintString but writes them to the given file, creating
            ' or truncating it, and prints nothing.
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
