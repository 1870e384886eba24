Imports Brinebex.Ixvofen

' AppUpdater runs the stand-in updater (stubs/Updater) beside the program (xunit.runner.json turns
' shadow copies off); its INI file names a feed file written here.
Public Class UpdaterTests

  Private ReadOnly Updater As New AppUpdater()
  Private ReadOnly Feed As String = Path.GetTempFileName()
  Private ReadOnly Log As New NLog.Targets.MemoryTarget()

  Public Sub New()
    File.WriteAllText(Updater.IniFile, "URL=" & Feed)
    NLog.Config.SimpleConfigurator.ConfigureForTargetLogging(Log, NLog.LogLevel.Debug)
  End Sub

  Private Function CheckWithFeed(version As String) As Boolean
    File.WriteAllText(Feed, "Version=" & version)
    Updater.CheckForUpdatesSilent(0)
    Return Updater.UpdateAvailable
  End Function

  <Fact>
  Sub CheckFindsNewerVersionInFeed()
    Assert.True(CheckWithFeed("99.0"))
  End Sub

  <Fact>
  Sub CheckWithSameVersionFindsNone()
    Assert.False(CheckWithFeed(GetType(AppUpdater).Assembly.GetName().Version.ToString()))
    ' The updater's "no update" code arrives as its low byte on Linux, and is no error.
    Assert.Contains(Log.Logs, Function(l) l.Contains("no update available"))
  End Sub

  <Fact>
  Sub ConfigureWritesUpdaterSettings()
    File.Delete(Updater.IniFile)
    Updater.ConfigureUpdates()
    For i = 1 To 100
      If Updater.IniFileContent.StartsWith("URL=") Then Exit For
      Threading.Thread.Sleep(100)
    Next
    Assert.StartsWith("URL=", Updater.IniFileContent)
  End Sub

  <Fact>
  Sub UpdaterErrorClearsFoundUpdate()
    Assert.True(CheckWithFeed("99.0"))
    File.Delete(Feed)
    Updater.CheckForUpdatesSilent(0)
    Assert.False(Updater.UpdateAvailable)
    Assert.Contains(Log.Logs, Function(l) l.Contains("update error code 0x2"))
  End Sub

End Class
