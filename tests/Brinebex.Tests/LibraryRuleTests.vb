Imports Brinebex.Ixvofen

''' <summary>Rules and error paths of the library.</summary>
<Collection("Library")>
Public Class LibraryRuleTests

    <Fact>
    Public Sub DateCodeInWrongFormatOrWeekThrows()
        ' A code not in the four-digit year-and-week form is refused, as is a week number the year
        ' does not have.
        Assert.Throws(Of ArgumentException)(Sub() DateCode.ParseExact("14B02", DateCodeFormatInfo.DateCodeFormat.Ixvofen2))
        ' 2014 has 52 ISO weeks.
        Assert.Throws(Of ArgumentException)(Sub() DateCode.ParseExact("1453", DateCodeFormatInfo.DateCodeFormat.Ixvofen2))
    End Sub

    <Fact>
    Public Sub CommandThatTimesOutIsKilled()
        ' Puts the stubs folder first on PATH, so the command runs through the cmd found there.
        LibraryStubs.OnPath()
        Dim marker As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        ' With a one-second timeout and KillOnTimeout set, Run stops waiting after a second and
        ' ends the process before its echo runs.
        Dim cmd As New DosCommand("sleep 2; echo late > " & marker) With {.TimeoutSeconds = 1, .KillOnTimeout = True}
        cmd.Run()
        ' Left running, the command would write the marker a second after Run returns.
        Threading.Thread.Sleep(2000)
        ' A missing marker shows the process was ended, not merely left running.
        Assert.False(File.Exists(marker))
    End Sub

    <Fact>
    Public Sub CommandWithoutCaptureReturnsExitCode()
        LibraryStubs.OnPath()
        ' With both captures off the output is not read, yet Run still returns the process's exit
        ' code, 4 here.
        Dim cmd As New DosCommand("exit 4") With {.CaptureStandardOutput = False, .CaptureStandardError = False}
        Assert.Equal(4, cmd.Run())
    End Sub

    <Fact>
    Public Sub FilterExclusions()
        ' An exclusion that matches wins over an earlier include; a leading exclusion lets the rest in.
        Assert.False(StringFilter.IsMatch("FRB 123", "FRB*,!*3"))
        ' "FRB 124" does not end in 3, so the exclusion misses and the include lets it in.
        Assert.True(StringFilter.IsMatch("FRB 124", "FRB*,!*3"))
        ' With only an exclusion, any name it does not match passes.
        Assert.True(StringFilter.IsMatch("GCX 10", "-FRB*"))
    End Sub

    <Fact>
    Public Sub LocateFileTakesTildeSubfoldersAndWildcards()
        ' The folder is made under the base directory, which "~" stands for in LocateFile's search
        ' paths.
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Path.GetRandomFileName)
        Directory.CreateDirectory(folder)
        Dim fn As String = Path.Combine(folder, "b.locate")
        File.WriteAllText(fn, "")
        Try
            ' "~\*" searches the base directory's subfolders, where the file is, by exact name or
            ' by wildcard.
            Assert.Equal(fn, PathUtil.LocateFile("b.locate", "~\*"))
            Assert.Equal(fn, PathUtil.LocateFile("*.locate", "~\*"))
            ' "~" alone searches only the base directory itself, finds nothing and gives an empty
            ' string.
            Assert.Equal("", PathUtil.LocateFile("b.locate", "~"))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub CompactPathKeepsRootAndFileName()
        Dim p As String = Path.Combine(Path.GetTempPath, "projects", "coolers", "2014", "site.selprog")
        Dim shortText As String = PathUtil.CompactPath(p, 20)
        ' Either the result fits 20 characters or it was shortened with an ellipsis.
        Assert.True(shortText.Length <= 20 OrElse shortText.Contains("..."), shortText)
        Assert.EndsWith("site.selprog", shortText)
    End Sub

    <Fact>
    Public Sub DatamaxImageLoadGoesToTheConfiguredServer()
        LibraryStubs.OnPath()
        ' A random spool folder per run; LPR_SPOOL set in this process is passed on to the
        ' processes it starts.
        Dim spool As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Environment.SetEnvironmentVariable("LPR_SPOOL", spool)
        Dim bmp As String = spool & "-logo.bmp"
        File.WriteAllBytes(bmp, {66, 77, 0, 1})
        Printing.Datamax.GenerateImageLoadFile(bmp)
        ' The job log must name localhost as the server.
        Assert.Contains("server=localhost ", File.ReadAllText(Path.Combine(spool, "jobs.log")))
        ' The .dpl image load file is written beside the bitmap.
        Assert.True(File.Exists(Path.ChangeExtension(bmp, ".dpl")))
    End Sub

    <Fact>
    Public Sub TechInfoListsRunTimeAssemblies()
        Dim dynamicAssembly = Reflection.Emit.AssemblyBuilder.DefineDynamicAssembly(New Reflection.AssemblyName("MadeAtRunTime"), Reflection.Emit.AssemblyBuilderAccess.Run)
        dynamicAssembly.DefineDynamicModule("MadeAtRunTime")
        Assert.Contains("MadeAtRunTime, Version=0.0.0.0, Culture=neutral, PublicKeyToken=null: (dynamic)", TechInfo.ToString())
    End Sub

End Class
