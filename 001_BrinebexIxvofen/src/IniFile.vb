Option Compare Text

''' <summary>Reads values from an INI file: [section] headers, key=value lines, ; comments.</summary>
Public Class IniFile

    ''' <summary>
    ''' Section names are matched without regard to case, and so are the keys inside each section,
    ''' so GetString("General", "Path") finds a value written under [GENERAL] as path=.
    ''' </summary>
    Private ReadOnly _Sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
        ' Lines before the first header have no section and are dropped, and a missing file leaves
        ' the table empty, so every getter returns its default.
        Dim section As Dictionary(Of String, String) = Nothing
        If Not IO.File.Exists(fileName) Then Return
        For Each rawLine As String In IO.File.ReadAllLines(fileName)
            Dim line As String = rawLine.Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                Dim name As String = line.Substring(1, line.Length - 2).Trim()
                ' A repeated header reuses the existing section, so its keys merge with those of
                ' the earlier block.
                If Not _Sections.TryGetValue(name, section) Then
                    section = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    _Sections.Add(name, section)
                End If
            ElseIf section IsNot Nothing AndAlso line.Contains("=") AndAlso Not line.StartsWith(";") Then
                ' The split is at the first '=', so "a=b=c" stores key "a" with value "b=c", and a
                ' later line with the same key overwrites the earlier one.
                Dim pos As Integer = line.IndexOf("="c)
                section(line.Substring(0, pos).Trim()) = line.Substring(pos + 1).Trim()
            End If
        Next
    End Sub

    Public ReadOnly Property FileName As String

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim values As Dictionary(Of String, String) = Nothing
        Dim value As String = Nothing
        If section IsNot Nothing AndAlso key IsNot Nothing AndAlso _Sections.TryGetValue(section, values) AndAlso values.TryGetValue(key, value) Then
            Return value
        End If
        Return defaultValue
    End Function

    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer
        ' A missing key makes GetString return Nothing, which TryParse rejects just as it rejects
        ' "1.5", so both give the default.
        If Integer.TryParse(GetString(section, key, Nothing), result) Then Return result
        Return defaultValue
    End Function

    Public Function GetBoolean(ByVal section As String, ByVal key As String, ByVal defaultValue As Boolean) As Boolean
        Dim value As String = GetString(section, key, Nothing)
        If value Is Nothing Then Return defaultValue
        ' Option Compare Text makes these cases ignore case, so "TRUE" and "Yes" match, while an
        ' unlisted value such as "2" gives the default.
        Select Case value.Trim()
            Case "1", "true", "yes", "on" : Return True
            Case "0", "false", "no", "off" : Return False
        End Select
        Return defaultValue
    End Function

End Class
