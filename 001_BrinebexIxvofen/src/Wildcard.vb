Imports System.Text.RegularExpressions

''' <summary>DOS-style wildcard matching: * stands for any run of characters, ? for one; the whole input must match.</summary>
Public Class Wildcard

    Public Shared Function IsMatch(ByVal input As String, ByVal pattern As String, ByVal options As RegexOptions) As Boolean
        Dim regexPattern As String = "^" & Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$"
        Return Regex.IsMatch(input, regexPattern, options Or RegexOptions.Singleline)
    End Function

End Class
