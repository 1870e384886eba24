Imports System.Data.SqlClient
Imports System.Security.Principal
Imports System.Xml
Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.Printing
Imports Brinebex.Ixvofen.Translation
Imports Brinebex.Ixvofen.Utility

' One collection with LibraryRuleTests: its tests run one at a time, so PATH and LPR_SPOOL are
' not set while another of them starts a process.
''' <summary>One test per library job (L1-L10 of JOBS.md), through the library's own code.</summary>
<Collection("Library")>
Public Class LibraryTests

    ''' <summary>
    ''' A new empty folder with a random name under the temp path, for a test's own files.
    ''' </summary>
    Private Shared Function NewTempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub L1_ConfigUnitWithoutLimitsLoadsAndConverts()
        Dim folder As String = NewTempFolder()
        ' A config that merges a Kelvin unit into Temperature, with conversion formulas but no
        ' minimum or maximum.
        File.WriteAllText(Path.Combine(folder, "UnitConverter.config"),
            "<UnitConverter><Category name=""Temperature"" action=""merge"">" &
            "<Unit name=""Kelvin"" symbol=""K"" tobaseformula=""{0}-273.15"" frombaseformula=""{0}+273.15"" /></Category></UnitConverter>")
        ' CurrentDirectory is process-wide, so it is put back in Finally even if loading throws.
        Dim saved As String = Environment.CurrentDirectory
        Dim uc As New UnitConverter
        Try
            ' The reload reads the assigned UnitConverter.config from the current folder.
            Environment.CurrentDirectory = folder
            ' Assigning ConfigFilename reloads the converter's units from that file.
            uc.ConfigFilename = "UnitConverter.config"
        Finally
            Environment.CurrentDirectory = saved
        End Try
        ' With no maximum in the config, MaxValue still comes out between 7.9E+28 and 8.0E+28.
        Assert.InRange(uc.Unit("Kelvin", "Temperature").MaxValue, 7.9E+28, 8.0E+28)
        ' 300 K goes to the base as 300 − 273.15 = 26.85, then to Fahrenheit as 26.85 × 1.8 + 32 =
        ' 80.33.
        Assert.Equal(80.33, uc.Convert(300, "Kelvin", "DegreeFahrenheit"), 6)
        ' The "X" text writes the merged unit with its name and symbol and without the formula
        ' attributes.
        Assert.Contains("<Unit name=""Kelvin"" symbol=""K"" />", uc.ToString("X"))
    End Sub

    <Fact>
    Public Sub L2_TranslatesBySectionWithPhrasesFallback()
        Dim folder As String = NewTempFolder()
        ' The de file has a phrases and a menu section; the en file has phrases only.
        File.WriteAllText(Path.Combine(folder, "de.lng.xml"),
            "<language><section name=""phrases""><entry name=""open"">Öffnen</entry></section>" &
            "<section name=""menu""><entry name=""file"">Datei</entry></section></language>")
        File.WriteAllText(Path.Combine(folder, "en.lng.xml"), "<language><section name=""phrases""><entry name=""open"">Open...</entry></section></language>")
        Dim t As New Translator("de")
        t.DataPath = folder
        ' "Menu:File" names the section before the colon; section and entry match regardless of
        ' case.
        Assert.Equal("Datei", t.Translate("Menu:File"))
        ' "Open" is not in the menu section, so the phrases section answers.
        Assert.Equal("Öffnen", t.Translate("Open", "menu"))
        ' A text found in no section comes back unchanged.
        Assert.Equal("Close", t.Translate("Close"))
        ' A culture named in the call is read from its own file.
        Assert.Equal("Open...", t.Translate("Open", "menu", Globalization.CultureInfo.GetCultureInfo("en")))
        ' The call for en did not change the translator's own culture.
        Assert.Equal("Öffnen", t.Translate("Open", "menu"))
        ' Items split on "|", and "=" separates value from text; an item without "=" uses its
        ' value as its text too.
        Dim pairs = TextValuePair.ParseList("de=Deutsch|en")
        Assert.Equal("de/Deutsch en/en", pairs(0).Value & "/" & pairs(0).Text & " " & pairs(1).Value & "/" & pairs(1).Text)
    End Sub

    Public Class Item
        Public Property Name As String
        Public Property Size As Integer
    End Class

    ''' <summary>
    ''' CreateNew lets Filter and Sort return new Items collections; each item is keyed by its Name.
    ''' </summary>
    Private Class Items : Inherits Brinebex.Ixvofen.KeyedCollection(Of String, Item)
        Protected Overrides Function CreateNew() As Brinebex.Ixvofen.KeyedCollection(Of String, Item)
            Return New Items
        End Function
        Protected Overrides Function GetKeyForItem(ByVal item As Item) As String
            Return item.Name
        End Function
    End Class

    <Fact>
    Public Sub L3_XmlTempFilesAndKeyedCollection()
        Dim doc As New XmlDocument
        doc.LoadXml("<unit name=""a""><size>4</size></unit>")
        ' Adds a kind element, as the unit has none.
        XmlUtil.SetElementText(doc.DocumentElement, "kind", "fan")
        ' size has no attribute, so the value comes from the size element.
        Assert.Equal("4", XmlUtil.GetAttrOrElemText(doc.DocumentElement, "size", "size"))
        Assert.Equal("fan", XmlUtil.GetElementText(doc.DocumentElement, "kind"))

        Dim tempName As String
        Using list As New TempFileList
            ' Add creates the temp file and returns its name; disposing the list at End Using
            ' deletes it.
            tempName = list.Add()
            Assert.True(File.Exists(tempName))
        End Using
        Assert.False(File.Exists(tempName))

        Dim col As New Items From {New Item With {.Name = "b", .Size = 2}, New Item With {.Name = "a", .Size = 7}, New Item With {.Name = "c", .Size = 5}}
        ' Size > 3 keeps a (7) and c (5) and drops b (2); "Name desc" then orders them c, a.
        Dim big = col.Filter("Size", CompareOperator.GreaterThan, 3).Sort("Name desc")
        Assert.Equal({"c", "a"}, big.Select(Function(i) i.Name))
    End Sub

    <Fact>
    Public Sub L4_TechInfoFileHasTheReport()
        ' ToFile writes the report to a file and returns its path; the test deletes it after
        ' reading.
        Dim fn As String = TechInfo.ToFile()
        Dim text As String = File.ReadAllText(fn)
        File.Delete(fn)
        Assert.Contains("Brinebex.Ixvofen, Version=", text)
        Assert.Contains("No local machine package information found.", text)
    End Sub

    <Fact>
    Public Sub L5_CalendarWeeksAndPeriods()
        ' Results are the year times 100 plus the week; the last days of a December can fall in
        ' week 1 of the next year and so carry that year.
        Assert.Equal(201401, CalendarUtil.GetISOWeek(New Date(2013, 12, 30)))
        ' ICG weeks and periods use the same year-times-100 form.
        Assert.Equal(201413, CalendarUtil.GetICGWeek(New Date(2014, 3, 28)))
        Assert.Equal(201403, CalendarUtil.GetICGPeriod(New Date(2014, 3, 28)))
        ' A time of day counts as its date: an evening in a year that starts on a Friday.
        Assert.Equal(202101, CalendarUtil.GetICGWeek(New Date(2021, 1, 8, 18, 0, 0)))
        ' A Sunday evening still counts in the ISO week that ends that day.
        Assert.Equal(202101, CalendarUtil.GetISOWeek(New Date(2021, 1, 10, 18, 0, 0)))
    End Sub

    <Fact>
    Public Sub L6_FilterMatchesWildcardsIgnoringCase()
        ' Patterns are comma-separated and any match is enough; "gly*" matches "GlycolCooler 12"
        ' despite the case.
        Assert.True(StringFilter.IsMatch("GlycolCooler 12", "dry*,gly*"))
        Assert.False(StringFilter.IsMatch("Condenser", "dry*,gly*"))
    End Sub

    <Fact>
    Public Sub L7_CommandGivesOutputAndExitCode()
        LibraryStubs.OnPath()
        Dim cmd As New DosCommand("echo hello; exit 3")
        Assert.Equal(3, cmd.Run())
        ' Trim removes the line ending after hello.
        Assert.Equal("hello", cmd.StandardOutput.Trim)
    End Sub

    <Fact>
    Public Sub L8_SqlHelpers()
        ' Both adds % at each end of text that has no wildcards.
        Assert.Equal("%abc%", SqlUtil.NormalizeWildcards("abc", SqlUtil.WildcardOption.Both))
        ' * becomes % and ? becomes _; with wildcards already present no % is added.
        Assert.Equal("ab%_", SqlUtil.NormalizeWildcards("ab*?", SqlUtil.WildcardOption.Both))
        ' Nothing and DBNull are skipped, and the first real value, 5, is returned.
        Assert.Equal(5, SqlUtil.Coalesce(DBNull.Value, Nothing, DBNull.Value, 5))
        Dim cmd As New SqlCommand("GetUnit") With {.CommandType = CommandType.StoredProcedure}
        cmd.Parameters.AddWithValue("id", 7)
        ' A stored procedure is shown as EXEC with each parameter as @name='value'.
        Assert.Equal("EXEC GetUnit @id='7'", SqlUtil.CmdToString(cmd, ""))
    End Sub

    <Fact>
    Public Sub L9_LabelDataIsCleanedAndSaved()
        ' The label has a readability line, an <STX> token, a # comment, an empty line and |
        ' separators.
        Dim label As String = "#READABILITY=|" & vbCrLf & "<STX>L # start" & vbCrLf & vbCrLf & "1|Y|11 A~B" & vbCrLf & "E"
        ' Generic drops the readability line, the comment and the empty line, turns <STX> into
        ' character 2 and removes each |; CR is stripped here so only LF line ends are compared.
        Assert.Equal(ChrW(2) & "L" & vbLf & "1Y11 A~B" & vbLf & "E" & vbLf, Generic.Clean(label).Replace(vbCr, ""))
        ' Intermec keeps the <STX> token as text.
        Assert.StartsWith("<STX>L", Intermec.Clean(label))
        Dim fn As String = Path.GetTempFileName
        Datamax.SaveString(label, fn)
        ' The saved file holds exactly the Datamax-cleaned label.
        Assert.Equal(Datamax.Clean(label), File.ReadAllText(fn))
        File.Delete(fn)
    End Sub

    Public Enum Fan
        ''' <summary>
        ''' Only Axial has a description; Radial falls back to its name in the table.
        ''' </summary>
        <EnumUtil.Description("Axial fan")> Axial
        Radial
    End Enum

    <Fact>
    Public Sub L10_EnumFileAndUserHelpers()
        Dim table As DataTable = EnumUtil.ToTable(GetType(Fan))
        Assert.Equal("Axial fan", table.Rows(0)("Description"))
        Assert.Equal("Radial", table.Rows(1)("Description"))
        ' A rooted path is valid; a relative one is not.
        Assert.True(New FileUtil().IsValidPath("C:\temp\a.txt"))
        Assert.False(New FileUtil().IsValidPath("temp\a.txt"))
        Dim saved As IPrincipal = Threading.Thread.CurrentPrincipal
        Try
            ' With the thread principal set to the current Windows account, GetUserName must give
            ' Environment.UserName; the previous principal is restored in Finally.
            Threading.Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent)
            Assert.Equal(Environment.UserName, UserUtil.GetUserName())
        Finally
            Threading.Thread.CurrentPrincipal = saved
        End Try
    End Sub

End Class

''' <summary>Puts the stand-ins of stubs/ (cmd, lpr) first on this process's PATH.</summary>
Friend Module LibraryStubs
    Public Sub OnPath()
        ' Walks up from the base directory to the first folder that holds a stubs subfolder.
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(folder, "stubs"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim stubs As String = Path.Combine(folder, "stubs")
        Dim pathVar As String = Environment.GetEnvironmentVariable("PATH")
        ' Prepended only once, so repeated calls from many tests don't grow PATH.
        If Not pathVar.StartsWith(stubs) Then Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & pathVar)
    End Sub
End Module
