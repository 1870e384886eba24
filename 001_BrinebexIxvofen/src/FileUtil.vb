Option Compare Text

Imports System.Text.RegularExpressions

''' <summary>
''' Helper for file paths.
''' </summary>
Public Class FileUtil

    ''' <summary>
    ''' Checks whether a path is a valid local or UNC path.
    ''' </summary>
    ''' <param name="path">Path to check.</param>
    ''' <returns>True if the path is valid.</returns>
    Public Function IsValidPath(ByVal path As String) As Boolean
        ' Matches C:\, C:\temp\a.txt and \\server\share. Relative paths, a bare C: and / : * ?
        ' < > " | after a name's first character do not match.
        Dim pattern As String = "^(([a-zA-Z]\:)|(\\))(\\{1}|((\\{1})[^\\]([^/:*?<>""|]*))+)$"
        Dim reg As Regex = New Regex(pattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
        Return reg.IsMatch(path)
    End Function

End Class
