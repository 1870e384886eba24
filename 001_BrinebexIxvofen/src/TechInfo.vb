Imports System.IO
Imports System.Text

''' <summary>
''' Technical information about the application.
''' </summary>
''' <remarks>This is useful for making it easier for techincal support staff to understand what is going on with the application.</remarks>
Public Class TechInfo

    ''' <summary>
    ''' Returns a string of technical information.
    ''' </summary>
    ''' <returns>String of techincal information.</returns>
    ''' <remarks></remarks>
    Public Shared Shadows Function ToString() As String
        ' This is Shared and Shadows, so TechInfo.ToString() builds this report. It does not
        ' override Object.ToString on instances.
        Dim sb As New StringBuilder
        sb.AppendLine("APPLICATION INFORMATION")
        sb.AppendLine()
        sb.AppendLine("ProductName: " & ProductName)
        sb.AppendLine("DirectoryPath: " & My.Application.Info.DirectoryPath)
        sb.AppendLine("LoadedAssemblies: ")
        For Each a As Reflection.Assembly In My.Application.Info.LoadedAssemblies
            ' An assembly made at run time (e.g. by the XML serializer) has no code base.
            sb.AppendLine(a.FullName & ": " & If(a.IsDynamic, "(dynamic)", a.CodeBase))
        Next
        sb.AppendLine()
        sb.AppendLine("ENVIRONMENT INFORMATION")
        sb.AppendLine()
        sb.AppendLine("Culture: " & Globalization.CultureInfo.CurrentCulture.Name)
        sb.AppendLine("LCID: " & Globalization.CultureInfo.CurrentCulture.LCID)
        sb.AppendLine("ANSI Code Page: " & Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        sb.AppendLine("UICulture: " & Globalization.CultureInfo.CurrentUICulture.Name)
        sb.AppendLine()
        Dim d As New MsiData(ProductName)
        sb.AppendLine("MSI PACKAGE INFORMATION")
        sb.AppendLine()
        ' When no local machine data is found, a notice line takes the place of the value
        ' list.
        If d.HklmData Is Nothing Then
            sb.AppendLine("No local machine package information found.")
        Else
            Dim sa() As String = d.HklmData.GetValueNames
            Dim i As Integer
            For i = 0 To d.HklmData.ValueCount - 1
                sb.AppendLine(sa(i) & "=" & d.HklmData.GetValue(sa(i)))
            Next
            sb.AppendLine()
        End If

        Return sb.ToString


    End Function

    ''' <summary>
    ''' Returns name of file containing technical information.
    ''' </summary>
    ''' <returns>Name of file containing technical information.</returns>
    ''' <returns><paramref name="filename"/> if was specified; otherwise a temporary file.</returns>
    ''' <remarks></remarks>
    Public Shared Function ToFile(Optional ByVal filename As String = "") As String
        ' An empty name gets a new file from GetTempFileName. That file already exists with
        ' zero length and is overwritten below, and the caller owns deleting it.
        If filename = "" Then filename = Path.GetTempFileName
        Dim tmpFileName As String = filename
        ' StreamWriter replaces any existing content of a named file.
        Using w As New StreamWriter(tmpFileName)
            w.Write(ToString)
        End Using
        Return tmpFileName
    End Function

    ''' <summary>
    ''' Gets or sets application product name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property ProductName As String = My.Application.Info.ProductName

End Class
