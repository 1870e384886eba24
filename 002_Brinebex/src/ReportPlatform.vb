Imports PdfSharp.Fonts

''' <summary>
''' Gives PDFsharp the fonts the reports name (Arial Unicode MS, Arial) where the platform has none
''' of them, as under Mono on Linux: DejaVu Sans from the Debian package fonts-dejavu-core, italic
''' simulated. PdfProducer sets it once, before its first PDF.
''' </summary>
Public Class ReportFontResolver
    Implements IFontResolver

    Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Return If(PlatformFontResolver.ResolveTypeface(familyName, isBold, isItalic),
                  New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"), False, isItalic))
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
        Return IO.File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/" & faceName & ".ttf")
    End Function

End Class

''' <summary>
''' Opens a saved report with the program registered for its type, as Process.Start(file) does on
''' Windows. Mono 6.8 on Linux fails there for a file that is no program ("Access denied") where it
''' means to hand it to xdg-open, the desktop's opener, so here the file goes to xdg-open. As with
''' the shell, a failure (xdg-open missing or ending with an error) raises a Win32Exception.
''' </summary>
Friend Module ReportViewer
    Friend Sub Open(ByVal filename As String)
        If Environment.OSVersion.Platform <> PlatformID.Unix Then
            Process.Start(filename)
            Return
        End If
        Using opener As Process = Process.Start(New ProcessStartInfo("xdg-open", """" & filename & """") With {.UseShellExecute = False})
            opener.WaitForExit()
            If opener.ExitCode <> 0 Then Throw New ComponentModel.Win32Exception("No program could open " & filename)
        End Using
    End Sub
End Module
