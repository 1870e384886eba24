Namespace Brinebex.Ixvofen.SelProg
Public Class Encryption

#Region "Properties"

#Region "Fields"
    Private _FileName As String
    Private _IsEncryptedFile As Boolean
    ''' <summary>
    ''' Lines of the file, read once on demand and then rewritten in place by ScrambleFile or
    ''' UnScrambleFile, so a later call works on the already converted text.
    ''' </summary>
    Private _strLines() As String
    ''' <summary>
    ''' UTF-16 little-endian, so GetBytes gives two bytes per character with the low byte first;
    ''' IsEncryptedFile tests that first byte.
    ''' </summary>
    Private _enc As System.Text.Encoding = System.Text.Encoding.Unicode
#End Region

#End Region

#Region "Subs/Function"

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New(ByVal FileName As String)
        _FileName = FileName
    End Sub
#End Region

#Region "Unscramble"
    Public Function UnScrambleFile() As String
        Dim strLine As String
        Try
            If IsNothing(_strLines) Then
                ReadFile()
            End If
            For i As Integer = 0 To _strLines.Length - 1
                strLine = _strLines(i)
                UnscrambleStr(strLine)
                _strLines(i) = strLine
            Next
            Return Join(_strLines, vbNewLine)
        Catch ex As Exception
            ' The original exception is dropped here, so callers only ever see this message.
            Throw New Exception("The file cannot be decrypted")
        End Try
    End Function

    Private Sub UnscrambleStr(ByRef S As String)
        Dim enc As System.Text.Encoding = System.Text.Encoding.Unicode
        Dim rS As String  'resulting string
        Dim data() As Byte

        If S.Length <= 0 Then Exit Sub


        ' Each character becomes two bytes, low byte first, and the zero high bytes are skipped in
        ' the loop below. Example: a scrambled "ÁE" gives 193,0,69,0; 193-128 yields "A", r is 2
        ' Mod 128 + 1 = 3, and 69-3 yields "B", giving "AB".
        data = enc.GetBytes(S)
        If data(0) > 128 Then
            rS = Chr(data(0) - 128)
            ' This is the same shift ScrambleStr used, because scrambling keeps the length of the
            ' line.
            Dim r As Integer = (S.Length Mod 128) + 1
            For i As Integer = 1 To data.Length - 1
                If data(i) > 0 Then
                    ' Tab bytes are copied without the shift.
                    If data(i) <> 9 Then
                        rS = rS & Chr(data(i) - r)
                    Else
                        rS = rS & Chr(data(i))
                    End If
                End If
            Next
            S = rS
        End If

    End Sub
#End Region

#Region "Scramble"
    Public Function ScrambleFile() As String
        Dim strLine As String
        Try
            If IsNothing(_strLines) Then
                ReadFile()
            End If
            For i As Integer = 0 To _strLines.Length - 1
                strLine = _strLines(i)
                ScrambleStr(strLine)
                _strLines(i) = strLine
            Next
            Return Join(_strLines, vbNewLine)
        Catch ex As Exception
            Throw New Exception("The file cannot be encrypted")
        End Try
    End Function

    Private Sub ScrambleStr(ByRef S As String)
        Dim rS As String  'resulting string
        Dim R As Integer
        Dim c As String

        If S.Length = 0 Then Exit Sub
        ' A first character above 127 marks a line as already scrambled, so the line is left
        ' alone; IsEncryptedStr relies on this by checking whether the string came back unchanged.
        If Asc(S.Chars(0)) > 127 Then Exit Sub

        ' The first character is shifted by 128 as the marker, and every other character by R, the
        ' line length Mod 128 plus 1, e.g. 3 for a two-character line.
        rS = Chr(Asc(S.Chars(0)) + 128)
        R = (S.Length Mod 128) + 1
        For i As Integer = 1 To S.Length - 1
            c = S(i)
            rS = rS & Chr(Asc(S(i)) + R)
        Next
        S = rS
    End Sub
#End Region

#Region "Find out if encrypted"
    Public ReadOnly Property IsEncryptedFile() As Boolean
        Get
            _IsEncryptedFile = False
            ' This reads the file again on each call and replaces any cached or converted lines; a
            ' file with no lines makes _strLines(0) throw.
            ReadFile()
            Dim data() As Byte = _enc.GetBytes(_strLines(0))

            If data(0) > 128 Then
                _IsEncryptedFile = True
            End If
            Return _IsEncryptedFile
        End Get
    End Property

    Private Sub ReadFile()
        ' Lines are decoded as UTF-7, while the marker test works on the UTF-16 bytes of the
        ' decoded strings.
        _strLines = System.IO.File.ReadAllLines(_FileName, System.Text.Encoding.UTF7)
    End Sub

    Private Function IsEncryptedStr(ByVal S As String) As Boolean
        Try
            Dim rS As String = S
            ScrambleStr(rS)
            Return (rS = S) 'if this line can be encrypted then it is not encrypted
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#End Region

End Class
End Namespace
