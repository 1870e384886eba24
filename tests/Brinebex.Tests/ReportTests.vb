Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

' In the Library collection, as these tests set PATH and start processes too: the reports open in
' the stand-in viewers (stubs/register-viewers.sh), which keep a copy of each file in Viewer.
''' <summary>Reports (P11-P13 of JOBS.md) from the program's main form and its producers.</summary>
<Collection("Library")>
Public Class ReportTests

    Public Sub New()
        MainFormHost.Fresh()
    End Sub

    Private Shared ReadOnly Viewer As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private Shared ReadOnly Forms As Object = Setup()
    Private Shared ReadOnly Property Main As MainForm
        Get
            Return MainFormHost.Window()
        End Get
    End Property

    ''' <summary>Registers the stand-in viewers; returns the program's default form instances.</summary>
    Private Shared Function Setup() As Object
        LibraryStubs.OnPath()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Viewer, "registry"))
        Environment.SetEnvironmentVariable("VIEWER_DIR", Viewer)
        Process.Start("register-viewers.sh").WaitForExit()
        Return GetType(MainForm).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    Private Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Shared Sub Invoke(ByVal name As String, ByVal ParamArray args() As Object)
        GetType(MainForm).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, args)
    End Sub

    ''' <summary>Shows a selection of these models in the results grid, as the program does.</summary>
    Private Shared Function Selection(ByVal ParamArray models() As String) As DataGridView
        Dim rows As String = String.Concat(models.Select(Function(m As String, i As Integer) String.Format(CultureInfo.InvariantCulture,
            "<row id=""{0}"" model=""{1}"" capacity=""{2}"" visible=""1"" />", i + 1, System.Security.SecurityElement.Escape(m), 10.5 + i)))
        ' On the results tab first: moving there from the requirements runs a selection of its own.
        MainFormHost.Answering(Sub() Member(Main, "TabControl1").SelectedIndex = 1)
        Invoke("LoadResultsDataset", "<selection type=""cool""><requirements duty=""10"" /><schema>" &
            "<field name=""id"" data-type=""string"" shortdesc=""Id"" /><field name=""model"" data-type=""string"" shortdesc=""Model"" column=""1"" />" &
            "<field name=""capacity"" data-type=""number"" shortdesc=""Capacity"" column=""2"" /><field name=""visible"" data-type=""number"" shortdesc=""Visible"" />" &
            "</schema><results>" & rows & "</results></selection>", False)
        Invoke("PopulateResultsGrid")
        Return Member(Main, "ResultsGrid")
    End Function

    ''' <summary>The copy the stand-in viewer kept of the file it was last given.</summary>
    Private Shared Function LastOpened() As String
        Return File.ReadAllLines(Path.Combine(Viewer, "opened.log")).Last().Split(" "c).Last()
    End Function

    ''' <summary>Edit > Copy on the results tab, the Copy Options dialog answered with these choices.</summary>
    Private Shared Sub CopyResults(ByVal entireGrid As Boolean)
        Member(Main, "TabControl1").SelectedIndex = 1
        Dim options As CopyOptions = Forms.CopyOptions
        Member(options, "EntireGridButton").Checked = entireGrid
        Member(options, "JustSelectionButton").Checked = Not entireGrid
        Member(options, "ColumnTitles").Checked = True
        Dim answer As EventHandler = Sub() If options.Visible Then options.DialogResult = DialogResult.OK
        AddHandler options.VisibleChanged, answer
        Invoke("CopyToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        RemoveHandler options.VisibleChanged, answer
    End Sub

    <Fact>
    Public Sub P11_PrintMakesAPdfOfTheSelectionAndOpensIt()
        Selection("CA10", "CB12")
        Call New PdfProducer(Nothing).Execute()
        Using pdf As PdfDocument = PdfReader.Open(LastOpened())
            ' Results (landscape), specification and options, each from a page of its own.
            Assert.Equal(3, pdf.PageCount)
            Assert.True(pdf.Pages(0).Width.Point > pdf.Pages(0).Height.Point)
            Dim content As String = Text.Encoding.ASCII.GetString(pdf.Pages(0).Contents.CreateSingleContent().Stream.UnfilteredValue)
            Assert.Contains("(CA10) Tj", content)
            Assert.Contains("(CB12) Tj", content)
        End Using
    End Sub

    <Fact>
    Public Sub P11_RtfOutputHoldsTheResults()
        Selection("CA10", "CB12")
        Dim started As Date = Now
        Dim producer As New PdfProducer(Nothing) With {.FileFormat = PdfProducer.FileFormats.Rtf}
        ' No program here opens RTF: the producer says so once the file is written.
        MainFormHost.Answering(Sub() producer.Execute())
        Dim rtf As String = Directory.GetFiles(Path.GetTempPath(), "*.rtf").Where(Function(f) File.GetLastWriteTime(f) >= started.AddSeconds(-1)).Single()
        Assert.Contains("CB12", File.ReadAllText(rtf))
    End Sub

    <Fact>
    Public Sub P12_ExportWritesTheResultsAsSpreadsheetML()
        Dim grid As DataGridView = Selection("CA10", "CB&<12>")
        Dim culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Call New ExcelProducer(grid).Execute()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim doc As New XmlDocument
        doc.Load(LastOpened())
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("ss", "urn:schemas-microsoft-com:office:spreadsheet")
        ' A header row, then a row per model with its visible columns; numbers with a "." whatever
        ' the user's culture, text escaped.
        Dim cells As XmlNodeList = doc.SelectNodes("//ss:Row[3]/ss:Cell/ss:Data", ns)
        Assert.Equal({"CB&<12>", "11.5"}, cells.Cast(Of XmlNode).Select(Function(c) c.InnerText).ToArray())
        Assert.Equal("Number", cells(1).Attributes("ss:Type").Value)
    End Sub

    <Fact>
    Public Sub P13_CopyPutsTheWholeGridOnTheClipboard()
        Selection("CA10", "CB12")
        CopyResults(True)
        Dim lines() As String = Clipboard.GetText().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(3, lines.Length)
        ' The shown columns only: the hidden key column "id" is left out.
        Assert.Equal("CB12" & vbTab & "11.5", lines(2))
    End Sub

    <Fact>
    Public Sub CopyWithNothingSelectedLeavesTheClipboard()
        Selection("CA10").ClearSelection()
        Clipboard.SetText("kept")
        CopyResults(False)
        Assert.Equal("kept", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub LayoutFormatDefaultsToLantabex()
        Assert.Equal(PdfProducer.LayoutFormats.Lantabex, New PdfProducer(Nothing).Layoutformat)
    End Sub

End Class
