' Stand-in for the outside updater program, which can't be had here. The Brinebex program starts
' it as BrinebexUpdater.exe (AppUpdater: /justcheck, /checknow -minuseractions, /configure) and as
' SelProgNetUpdater.exe (MainForm.Updates: /justcheck, /checknow).
'
' It reads the update feed named by the URL line of BrinebexUpdater.ini beside it (a path or a
' file:// URL; a relative one is taken from this folder), compares the feed's "Version=" line with
' the version of Brinebex.exe beside it and exits with:
'   0            an update is available
'   &HE0000011   no update is available (on Linux only its low byte, &H11, reaches the caller)
'   2            the INI file, its feed or the program was not found; 13: the feed has no version.
' /configure [URL] writes the INI file (with the URL given, or the feed BrinebexUpdates.txt beside
' it when the file is missing) and prints it.
Module Updater

  Private Const NO_UPDATE As Integer = &HE0000011

  Function Main(args As String()) As Integer
    ' Named from the assembly, not the file, so that every copy reads the same INI file.
    Dim name As String = Assembly.GetEntryAssembly().GetName().Name
    Dim program As String = name.Substring(0, name.Length - "Updater".Length)
    Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
    Dim iniFile As String = Path.Combine(folder, name & ".ini")
    Dim command As String = If(args.Length > 0, args(0).ToLowerInvariant(), "")
    Try
      If command = "/configure" AndAlso (args.Length > 1 OrElse Not File.Exists(iniFile)) Then
        File.WriteAllText(iniFile, "URL=" & If(args.Length > 1, args(1), program & "Updates.txt") & Environment.NewLine)
      End If
      Dim url As String = File.ReadAllLines(iniFile).First(Function(l) l.StartsWith("URL=")).Substring(4)

      Select Case command
        Case "/configure"
          Console.WriteLine(iniFile)
          Console.Write(File.ReadAllText(iniFile))
          Return 0
        Case "/justcheck", "/checknow"
          Dim feed As New Uri(New Uri(folder), url)
          Dim versionLine As String = New Net.WebClient().DownloadString(feed).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault(Function(l) l.StartsWith("Version="))
          If versionLine Is Nothing Then
            Console.Error.WriteLine("No Version line in " & feed.ToString())
            Return 13 ' ERROR_INVALID_DATA
          End If
          Dim offered As New Version(versionLine.Substring(8).Trim())
          Dim installed As Version = AssemblyName.GetAssemblyName(Path.Combine(folder, program & ".exe")).Version
          If offered <= installed Then
            Console.WriteLine($"{program} {installed} is the current version ({feed})")
            Return NO_UPDATE
          End If
          Dim message As String = $"{program} {offered} is available; this is {installed} ({feed})"
          Console.WriteLine(message)
          ' Checking at the user's request, it shows what it found (a real updater offers the download).
          If command = "/checknow" AndAlso Environment.GetEnvironmentVariable("DISPLAY") <> "" Then Windows.Forms.MessageBox.Show(message, name)
          Return 0
        Case Else
          Console.Error.WriteLine("Use: /justcheck | /checknow | /configure [URL]")
          Return 1 ' ERROR_INVALID_FUNCTION
      End Select
    Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is Net.WebException
      Console.Error.WriteLine(ex.Message)
      Return 2 ' ERROR_FILE_NOT_FOUND
    End Try
  End Function

End Module
