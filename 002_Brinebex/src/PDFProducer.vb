' Builds printable reports of the main window's grids with MigraDoc, lays them out with MigraDoc's
' renderer onto PDFsharp pages, and then saves a temporary PDF or an RTF file and opens it in
' ReportViewer. Execute picks the report by comparing the constructor's grid with MainForm's
' specification, results and options grids; a Nothing grid gives the combined report of all three.
' Each builder sets margins on the first section and adds a header logo, a customer block, the
' date, a table and a company footer. The table's column widths are scaled from the on-screen grid
' by GetScalingFactor, and Layoutformat, read from settings on each access, decides where the
' logos and the customer block go. Option Compare Text makes every = and <> string test here
' case-insensitive, including the ProductType checks and the ".pdf" extension test.
Option Compare Text

Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.SelProgNet
Imports Brinebex.Ixvofen.Translation
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.RtfRendering
Imports MigraDoc.Rendering
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32


Public Class PdfProducer
    ''' <summary>
    ''' Taken once per instance. It supplies the culture for the short date printed on every report
    ''' and translates the report titles.
    ''' </summary>
    Dim Translator As Translator = translator.Default

    ''' <summary>
    ''' Page sizes in points at 72 per inch: 21 cm gives about 595.3 pt and 29.7 cm about 841.9 pt,
    ''' while Letter is exactly 612 by 792 pt. GetXRect and GetPageRect build their rectangles from
    ''' these.
    ''' </summary>
    Public Shared A4Width As Double = XUnit.FromCentimeter(21).Point
    Public Shared A4Height As Double = XUnit.FromCentimeter(29.7).Point
    Public Shared LetterWidth As Double = XUnit.FromInch(8.5).Point
    Public Shared LetterHeight As Double = XUnit.FromInch(11).Point

    ''' <summary>
    ''' Set by the constructor and overwritten by ProcessGrid on every call. After a combined report
    ''' it refers to the options grid, the last grid processed. GetScalingFactor, the table loops
    ''' and OutputDrawings all read it.
    ''' </summary>
    Private _Grid As DataGridView
    Public ReadOnly Property Grid() As DataGridView
        Get
            Return Me._Grid
        End Get
    End Property
    Public Enum FileFormats
        Pdf
        Rtf
    End Enum
    ''' <summary>
    ''' Left unset this is Pdf, the enum's first value. Each builder reads it only at the end, to
    ''' choose between saving the PDF and rendering the MigraDoc document as RTF.
    ''' </summary>
    Private _FileFormat As FileFormats
    Public Property FileFormat() As FileFormats
        Get
            Return Me._FileFormat
        End Get
        Set(ByVal value As FileFormats)
            Me._FileFormat = value
        End Set
    End Property
    Public Enum LayoutFormats
        Lantabex
        Brinebex
        Oem
    End Enum
    ''' <summary>
    ''' Only the first letter of the LayoutFormat setting counts, and Option Compare Text makes the
    ''' match case-insensitive. "l" and "o" pick their layouts and every other letter falls to the
    ''' Case Else layout.
    ''' </summary>
    Public ReadOnly Property Layoutformat As LayoutFormats
        Get
            Dim format = My.Settings.LayoutFormat
            ' Under VB string comparison a Nothing setting also equals "", so a missing setting
            ' falls back too. The fallback keeps Substring(0, 1) from failing on an empty string.
            If format = "" Then format = "Lantabex"
            format = format.Substring(0, 1).ToLowerInvariant
            Select Case format
                Case "l"
                    Return LayoutFormats.Lantabex
                Case "o"
                    Return LayoutFormats.Oem
                Case Else
                    Return LayoutFormats.Brinebex
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The grid passed here decides which report Execute builds. Nothing selects the combined
    ''' project report.
    ''' </summary>
    Public Sub New(ByVal grid As DataGridView)
        Me._Grid = grid
    End Sub
    ''' <summary>
    ''' Runs once, before the first instance is created or a shared member is used. It installs
    ''' ReportFontResolver as PDFsharp's global resolver, so fonts named in the documents can be
    ''' found when the pages are laid out.
    ''' </summary>
    Shared Sub New()
        PdfSharp.Fonts.GlobalFontSettings.FontResolver = New ReportFontResolver
    End Sub
    ''' <summary>
    ''' The tests are independent Ifs, so a grid that matches none of MainForm's grids produces
    ''' nothing. Any exception from a builder ends in a message box, and the Finally restores the
    ''' cursor whether or not the build succeeds.
    ''' </summary>
    Public Sub Execute()
        Try
            MainForm.Cursor = Cursors.WaitCursor
            If Me._Grid Is MainForm.SpecificationGrid Then
                PrintSpecification()
            End If
            If Me._Grid Is MainForm.ResultsGrid Then
                PrintResultsGrid()
            End If
            If Me._Grid Is MainForm.OptionsGrid Then
                PrintOptionsGrid()
            End If
            If Me._Grid Is Nothing Then
                ' Passing Nothing makes PrintProjectItem start a fresh document that collects the
                ' sections of all three grids for RTF output.
                PrintProjectItem(Nothing)
            End If
        Catch ex As Exception
            MsgBox("An error occurred producing your PDF file. " & _
                " Please consult your supplier." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            MainForm.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Draws both diagonals of the page, an ellipse and a centred caption on one page, then saves
    ''' to a temporary file and opens it.
    ''' </summary>
    Private Sub TestPage()
        Dim pdf As New PdfDocument()
        Dim page As PdfPage = pdf.AddPage()
        ' Get an XGraphics object for drawing
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
        ' Create a font
        Dim font As XFont = New XFont("Verdana", 20, XFontStyleEx.Bold)
        Dim pen As New XPen(XColor.FromArgb(255, 0, 0))
        gfx.DrawLine(pen, New XPoint(0, 0), New XPoint(page.Width.Point, page.Height.Point))
        gfx.DrawLine(pen, New XPoint(page.Width.Point, 0), New XPoint(0, page.Height.Point))
        ' The ellipse starts at 3/10 of each side and spans 2/5, so it runs from 30% to 70% of the
        ' page. On an A4 page 595.3 pt wide it starts at x = 178.6 and is 238.1 pt wide.
        gfx.DrawEllipse(pen, 3 * page.Width.Point / 10, 3 * page.Height.Point / 10, 2 * page.Width.Point / 5, 2 * page.Height.Point / 5)


        gfx.DrawString("Hello, World!", font, XBrushes.Black, New XRect(0, 0, page.Width.Point, page.Height.Point), XStringFormats.Center)

        ' ...and save the document
        Dim filename As String = MainForm.TempFileList.Add("", ".pdf")
        pdf.Save(filename)

        ' ...and start a viewer.
        ReportViewer.Open(filename)

    End Sub

    ''' <summary>
    ''' Copies every grid cell, visible or not, as text into one MigraDoc table. Each column width
    ''' is the grid's pixel width given as a Double, which MigraDoc reads as points.
    ''' </summary>
    Private Sub TableTest()
        Dim mig As New Document()

        mig.Styles("Normal").Font.Name = "Arial Unicode MS"
        Dim sec As Section = mig.AddSection()
        Dim table As Table = sec.AddTable
        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            ' Add the column to the table
            table.AddColumn()
            table.Columns(col).Width = Me._Grid.Columns(col).Width
        Next col

        For row As Integer = 0 To Me._Grid.Rows.Count - 1
            ' Create a table row
            Dim docRow As Row = table.AddRow()

            For colIndex As Integer = 0 To Me._Grid.Columns.Count - 1
                ' If turns a Nothing value into an empty string before CStr, so empty cells become
                ' empty paragraphs.
                docRow.Cells(colIndex).AddParagraph(CStr(If(Me._Grid.Rows(row).Cells(colIndex).Value, String.Empty)))
            Next
        Next row


        ' Create a renderer for the MigraDoc document.
        Dim pdf As New PdfDocument
        pdf.Info.Author = "Jane Example"
        Dim page As PdfPage = pdf.AddPage()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

        Dim renderer As New DocumentRenderer(mig)
        renderer.PrepareDocument()
        Dim pageCount As Integer = renderer.FormattedDocument.PageCount
        For idx As Integer = 0 To pageCount - 1
            Dim container As XGraphicsContainer
            Dim pdfRect As XRect = GetPageRect()

            ' Source and destination rectangles are the same, so the container applies no scaling
            ' and RenderPage draws in page points. EndContainer restores the graphics state for
            ' the next page.
            container = gfx.BeginContainer(pdfRect, pdfRect, XGraphicsUnit.Point)
            ' MigraDoc numbers formatted pages from 1, hence idx + 1.
            renderer.RenderPage(gfx, idx + 1)
            gfx.EndContainer(container)
        Next
        Dim filename As String = MainForm.TempFileList.Add("", ".pdf")
        pdf.Save(filename)
        ReportViewer.Open(filename)
    End Sub

    ''' <summary>
    ''' Splits an A4 page into a 3 by 3 grid of cells, numbered row by row. Each rectangle is 90% of
    ''' a cell and inset by 5% of a cell, so it sits centred. Index 4 is column 1, row 1: X = 198.4
    ''' + 9.9 = 208.3 pt and Y = 280.6 + 14.0 = 294.7 pt, with a size of 178.6 by 252.6 pt. An index
    ''' of 9 or more puts the rectangle below the A4 height.
    ''' </summary>
    Public Shared Function GetXRect(ByVal index As Integer) As XRect
        Dim pdfRect = New XRect(0, 0, A4Width / 3 * 0.9, A4Height / 3 * 0.9)
        pdfRect.X = (index Mod 3) * A4Width / 3 + A4Width * 0.05 / 3
        pdfRect.Y = (index \ 3) * A4Height / 3 + A4Height * 0.05 / 3
        Return pdfRect
    End Function

    ''' <summary>
    ''' Chooses A4 or Letter from the current Windows region's metric flag, not from the document.
    ''' The rectangle is always upright, whatever the orientation of the page drawn into it.
    ''' </summary>
    Public Shared Function GetPageRect() As XRect
        If RegionInfo.CurrentRegion.IsMetric Then
            Return New XRect(0, 0, A4Width, A4Height)
        Else
            Return New XRect(0, 0, LetterWidth, LetterHeight)
        End If
    End Function

    ''' <summary>
    ''' Metric regions keep the A4 sizes that PageSetupOf copies from the default, and other regions
    ''' get Letter. The sizes are set for the upright sheet even when the orientation is landscape,
    ''' because RendererOf swaps them later.
    ''' </summary>
    Private Sub SetDefaultPageSize(ByRef doc As Document)
        If Not RegionInfo.CurrentRegion.IsMetric Then
            PageSetupOf(doc).PageFormat = PageFormat.Letter
            PageSetupOf(doc).PageWidth = "8.5in"
            PageSetupOf(doc).PageHeight = "11in"
        End If
    End Sub

    ''' <summary>
    ''' MigraDoc 6 freezes the shared DefaultPageSetup, so a report sets up the page of its document's
    ''' first section instead, made here from a copy of the default (A4 portrait).
    ''' </summary>
    Private Shared Function PageSetupOf(ByVal doc As Document) As PageSetup
        ' The first call adds the section and later calls return that same setup, so every
        ' PageSetupOf line in a builder edits one object. The builders then take mig.LastSection,
        ' which is this section, so their content and page setup share one section.
        If doc.Sections.Count = 0 Then doc.AddSection().PageSetup = doc.DefaultPageSetup.Clone()
        Return doc.Sections(0).PageSetup
    End Function

    ''' <summary>
    ''' MigraDoc 6 takes PageWidth and PageHeight as the page as printed, while this code sets them
    ''' for the upright sheet and turns it with Orientation, so a landscape page gets them swapped.
    ''' </summary>
    Private Shared Function RendererOf(ByVal doc As Document) As DocumentRenderer
        ' The swap changes the document's own setup, so calling it twice on one document swaps the
        ' sizes back. GetScalingFactor and the width of the requirements table both read
        ' PageHeight as the long edge and must run before this call. For Letter landscape, 8.5 by
        ' 11 in becomes a width of 11 in and a height of 8.5 in.
        With PageSetupOf(doc)
            If .Orientation = Orientation.Landscape Then
                Dim width As Unit = .PageWidth
                .PageWidth = .PageHeight
                .PageHeight = width
            End If
        End With
        Return New DocumentRenderer(doc)
    End Function

    ''' <summary>
    ''' Returns how many grid pixels become one point on paper, so that the visible columns fill the
    ''' printable width. For example, visible columns and dividers adding up to 960 px at 96 DPI
    ''' make 10 in. A4 portrait gives 8.27 in less 35 mm of margins, 6.89 in, so 10 / 6.89 = 1.451.
    ''' Dividing by 72/96 = 0.75 gives 1.935, and a 960 px total then maps to 496 pt, the printable
    ''' width. Divider widths count in the total but not in the column widths, so the table comes
    ''' out slightly narrower than the printable width.
    ''' </summary>
    Private Function GetScalingFactor(ByVal mig As Document) As Double
        Dim viewWidth As Double = 0
        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            If Me._Grid.Columns(col).Visible Then
                viewWidth += Me._Grid.Columns(col).Width + Me._Grid.Columns(col).DividerWidth
            End If
        Next

        Dim pixInch As Integer = 0
        ' DPI is read from the main window's display surface, the screen the grid is shown on. A
        ' grid that Mono has not shown yet would get its handle here and paint no more.
        Using graphics = MainForm.CreateGraphics
            ' DpiX is a Single; CType rounds it to a whole number of pixels per inch.
            pixInch = CType(graphics.DpiX, Integer)
        End Using
        viewWidth = viewWidth / pixInch

        Dim maxViewWidth As Double = 0
        ' Applied again here so the width below reflects Letter in non-metric regions even if the
        ' caller had not yet done so. Calling it more than once is harmless, because it assigns
        ' fixed values.
        SetDefaultPageSize(mig)
        ' The setup still holds upright sheet sizes at this point, so a landscape page's printable
        ' width comes from PageHeight. For A4 that is 11.69 in, and 10.31 in after the margins.
        If PageSetupOf(mig).Orientation = Orientation.Portrait Then
            maxViewWidth = PageSetupOf(mig).PageWidth.Inch
        Else
            maxViewWidth = PageSetupOf(mig).PageHeight.Inch
        End If

        maxViewWidth -= PageSetupOf(mig).LeftMargin.Inch
        maxViewWidth -= PageSetupOf(mig).RightMargin.Inch

        Dim scalingfactor As Double = viewWidth / maxViewWidth
        ' viewWidth is in inches. Dividing by 72/pixInch turns the result into pixels per point,
        ' so that a grid width in pixels divided by it gives points.
        scalingfactor = scalingfactor / (72.0 / pixInch)
        Return scalingfactor
    End Function

    ''' <summary>
    ''' Builds the specification report: logo, customer block, date and title, a table of the
    ''' visible columns and the required rows, optional notes on a new page, and a footer. After
    ''' laying it out into the PDF, it appends the pages of each distinct PDF drawing belonging to
    ''' the result columns, each under a bookmark. RTF output renders only the MigraDoc document, so
    ''' it carries no drawings.
    ''' </summary>
    Private Sub PrintSpecification()
        Dim mig As New Document()

        mig.Styles("Normal").Font.Name = "Arial Unicode MS"

        ' The later margin assignments win, so the page gets a 25 mm top, 25 mm left, 10 mm right
        ' and 15 mm bottom margin.
        PageSetupOf(mig).Orientation = Orientation.Portrait
        PageSetupOf(mig).TopMargin = "11mm"
        PageSetupOf(mig).LeftMargin = "25mm"
        PageSetupOf(mig).RightMargin = "10mm"
        PageSetupOf(mig).BottomMargin = "11mm"
        PageSetupOf(mig).TopMargin = "25mm"
        PageSetupOf(mig).BottomMargin = "15mm"
        SetDefaultPageSize(mig)

        Dim sec As Section = mig.LastSection
        ' The group logo sits in the primary header, so it repeats on every page. It is 3.6cm wide
        ' with its aspect ratio kept, and right-aligned except in the Lantabex layout.
        If My.Settings.GroupLogo <> "" Then
            Dim logo_ As Shapes.Image = sec.Headers.Primary.AddImage(PathUtil.LocateFile(My.Settings.GroupLogo))
            logo_.Width = "3.6cm"
            logo_.LockAspectRatio = True
            logo_.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
            logo_.RelativeVertical = Shapes.RelativeVertical.Line
            logo_.Top = Shapes.ShapePosition.Top
            logo_.Left = Shapes.ShapePosition.Right
            If Me.Layoutformat = LayoutFormats.Lantabex Then
                logo_.Left = Shapes.ShapePosition.Left
            End If

            logo_.WrapFormat.Style = Shapes.WrapStyle.Through
        End If


        ' The style is looked up by name when the page is laid out, so setting its font size to 8
        ' further down still takes effect for the table.
        Dim stl As Style = mig.Styles.AddStyle("table", "Normal")
        stl.Font.Name = "Arial Unicode MS"
        Dim detailFormat As ParagraphAlignment = ParagraphAlignment.Left

        Dim para As Paragraph
        ' In the Lantabex layout the customer block goes right-aligned into the header and repeats on
        ' every page. Otherwise it is a body paragraph on the first page only.
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            detailFormat = ParagraphAlignment.Right
            para = sec.Headers.Primary.AddParagraph()
            para.Format.Alignment = detailFormat
        Else
            para = sec.AddParagraph()
            para.Format.SpaceBefore = "0.25cm"
        End If

        Dim prj As Project = MainForm.CurrentProject
        ' Each non-empty field adds its text and a line break, and empty or Nothing fields are
        ' skipped, so the block has no blank lines. With every field empty, the paragraph stays
        ' empty.
        If prj.Customer.Name <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Name)
            para.AddLineBreak()
        End If

        If prj.Customer.Contact.EmailAddress <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Contact.EmailAddress)
            para.AddLineBreak()
        End If
        If prj.Description <> "" Then
            para.AddText(MainForm.CurrentProject.Description)
            para.AddLineBreak()
        End If


        para = sec.AddParagraph
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            para.Format.SpaceBefore = "0.5 cm"
        End If
        para.Format.Font.Size = 10.5
        ' "d" is the short date pattern of the translator's culture, so the order of day, month
        ' and year follows that culture rather than the machine's.
        para.AddText(Today.ToString("d", Translator.SpecificCulture))

        para = sec.AddParagraph()
        para.AddFormattedText(Translator.Translate("Specification"), TextFormat.Bold)
        para.AddLineBreak()

        stl.Font.Size = 8
        Dim table As Table = sec.AddTable()
        table.Style = "table"
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Borders.Color = Color.Parse("Silver")
        Dim scaleFactor As Double
        ' Computed only after the margins and page size are final, since both feed the printable
        ' width.
        scaleFactor = GetScalingFactor(mig)

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            ' Add the column to the table
            table.AddColumn()
            ' Hidden columns are still added, with zero width, so table column indexes stay equal
            ' to grid column indexes and the cell loops below can use col for both.
            table.Columns(col).Width = Me._Grid.Columns(col).Width / scaleFactor
            If Not Me._Grid.Columns(col).Visible Then
                table.Columns(col).Width = 0
            End If
        Next col

        ' The first table row holds the headers. Only visible columns get bold, right-aligned
        ' text, and the cells of hidden columns stay empty.
        Dim row_ As Row = table.AddRow()

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            If Me._Grid.Columns(col).Visible Then
                row_.Cells(col).Format.Font.Bold = True
                row_.Cells(col).Format.Alignment = ParagraphAlignment.Right
                para = row_.Cells(col).AddParagraph()
                para.AddFormattedText(If(Me._Grid.Columns(col).HeaderText, String.Empty), TextFormat.Bold)
            End If
        Next

        For row As Integer = 0 To Me._Grid.Rows.Count - 1
            ' Rows with check-box cells of which none is set are left out. See IsRowRequired.
            If Not IsRowRequired(Me._Grid.Rows(row)) Then Continue For
            ' Create a table row
            row_ = table.AddRow()

            For col As Integer = 0 To Me._Grid.Columns.Count - 1

                If Me._Grid.Columns(col).Visible Then
                    ' For this cell type the text comes from the cell's own ToString rather than
                    ' from its Value.
                    If TypeOf Me._Grid.Rows(row).Cells(col) Is DataGridViewTextCheckBoxCell Then
                        para = row_.Cells(col).AddParagraph(Me._Grid.Rows(row).Cells(col).ToString)
                    Else
                        para = row_.Cells(col).AddParagraph(CStr(If(Me._Grid.Rows(row).Cells(col).Value, String.Empty)))
                    End If

                    ' Only a column whose default style is MiddleRight is printed right-aligned;
                    ' every other alignment falls back to the table's left alignment.
                    If Me._Grid.Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                        para.Format.Alignment = ParagraphAlignment.Right
                    End If

                End If
            Next col
        Next row

        ' Handle notes
        If MainForm.Notes IsNot Nothing AndAlso MainForm.Notes.Text.Trim.Length > 0 Then
            para = sec.AddParagraph()
            para.Format.PageBreakBefore = True
            para.Format.SpaceBefore = "2 cm"
            para.Format.Font.Size = 10.5
            para.AddFormattedText(MainForm.Notes.Text)

        End If

        ' The company logo goes into the footer only outside the Lantabex layout. The Lantabex layout prints
        ' the company suffix line instead.
        If My.Settings.CompanyLogo <> "" Then
            If Me.Layoutformat <> LayoutFormats.Lantabex Then
                Dim logo As Shapes.Image = sec.Footers.Primary.AddImage(PathUtil.LocateFile(My.Settings.CompanyLogo))
                logo.Width = "3.6cm"
                logo.LockAspectRatio = True
                logo.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
                logo.RelativeVertical = Shapes.RelativeVertical.Line
                logo.Top = Shapes.ShapePosition.Top
                logo.Left = Shapes.ShapePosition.Left
                logo.WrapFormat.Style = Shapes.WrapStyle.Through
            End If

        End If
        ' The footer text is right-aligned, or left-aligned in the Lantabex layout. It holds the
        ' company name, the optional suffix, a blank line, then CompanyLine1 and CompanyLine2.
        para = sec.Footers.Primary.AddParagraph()
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            para.Format.Alignment = ParagraphAlignment.Left
        End If

        para.Format.Font.Size = "10.5pt"
        para.Format.Font.Name = "Arial"
        para.AddFormattedText(My.Settings.CompanyName, TextFormat.Bold)
        para.AddLineBreak()
        If Me.Layoutformat = LayoutFormats.Lantabex AndAlso My.Settings.CompanySuffix <> "" Then
            para.AddFormattedText(My.Settings.CompanySuffix, TextFormat.NotBold)
            para.AddLineBreak()
        End If
        para.AddLineBreak()
        para.Format.Font.Size = "7pt"
        para.AddText(My.Settings.CompanyLine1)
        para.AddLineBreak()
        para.AddText(My.Settings.CompanyLine2)

        ' Create a renderer for the MigraDoc document.
        Dim pdf As New PdfDocument
        ' Document properties come from the current project and the main window; ProductType goes
        ' into Keywords.
        pdf.Info.Author = MainForm.CurrentProject.Engineer.Name
        pdf.Info.Title = MainForm.CurrentProject.Name
        pdf.Info.Subject = MainForm.Text
        pdf.Info.Keywords = MainForm.ProductType

        Dim page As PdfPage = pdf.AddPage()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
        ' The top-level bookmark points at the first page and starts expanded. The drawing
        ' bookmarks added below become its children.
        Dim outline As PdfOutline = pdf.Outlines.Add("Specification", page, True, PdfOutlineStyle.Bold,
                                                     XColors.Blue)

        Dim renderer As New DocumentRenderer(mig)
        renderer.PrepareDocument()
        Dim pageCount As Integer = renderer.FormattedDocument.PageCount
        For idx As Integer = 0 To pageCount - 1
            Dim container As XGraphicsContainer
            Dim pdfRect As XRect = GetPageRect()

            container = gfx.BeginContainer(pdfRect, pdfRect, XGraphicsUnit.Point)
            renderer.RenderPage(gfx, idx + 1)
            gfx.EndContainer(container)

            ' A new page is added only between pages, so the PDF holds exactly as many pages as
            ' the formatted document before any drawings are appended.
            If idx < pageCount - 1 Then
                page = pdf.AddPage
                page.Orientation = PageOrientation.Portrait
                gfx = XGraphics.FromPdfPage(page)
            End If
        Next

        ' Add drawings here
        Dim files As New SortedList
        ' Columns from index 3 onward are taken to be result columns whose Tag holds a result id;
        ' the first three are not looked at.
        For col As Integer = 3 To Me._Grid.Columns.Count - 1
            Dim rangeid As String = CStr(Me._Grid.Columns(col).Tag)

            Dim srange As String = CStr(DataManager.Default.GetResultData(rangeid, "Range", Nothing))
            Dim rng As DataManager.Range = DataManager.Default.GetRange(MainForm.ProductType, srange)
            ' A result whose range cannot be found adds no drawing.
            If rng Is Nothing Then Continue For

            Dim drawingFile As String = rng.DrawingFile
            Try
                ' Each ? in the file name is replaced by the model character at the same offset
                ' from the start of the name; Mid counts from 1, hence i + 1. With the path
                ' "C:\d\AB??.wmf" and model "AB12X" the directory is 4 characters long, so the
                ' walk starts at index 5 and the two ? become 1 and 2. The walk stops at the end
                ' of the path or of the model. If any step throws, the Catch keeps the name as it
                ' was.
                If drawingFile.Contains("?") Then

                    Dim model As String = CStr(DataManager.Default.GetResultData(rangeid, "Model", Nothing))
                    Dim i As Integer = Len(System.IO.Path.GetDirectoryName(drawingFile)) + 1
                    Dim j As Integer = 0
                    While i < Len(drawingFile) AndAlso j < Len(model)
                        If drawingFile(i) = "?" Then
                            Mid(drawingFile, i + 1, 1) = model(j)
                        End If
                        i += 1
                        j += 1
                    End While

                End If
            Catch ex As Exception

            End Try


            ' String.Replace compares ordinally, so only ".WMF" and ".wmf" become ".pdf". The
            ' extension test below, under Option Compare Text, then accepts ".pdf" in any case.
            drawingFile = drawingFile.Replace(".WMF", ".pdf").Replace(".wmf", ".pdf")
            If Not System.IO.File.Exists(drawingFile) Then Continue For

            If Path.GetExtension(drawingFile) <> ".pdf" Then Continue For
            ' Keying the SortedList by path keeps one entry per file however many columns share
            ' it, and the files are imported in path order.
            files(drawingFile) = drawingFile

            ' We need to make a list of unique files, not columns
            ' Otherwise we get the drawing for every column
        Next

        ' Open the document to import pages from it.
        For Each anotherFile As String In files.Keys
            Try
                ' Import mode lets pages be copied into another document. A file that fails to
                ' open, or fails partway through, is skipped silently, and any pages copied before
                ' the failure stay in the output.
                Dim pdf2 As PdfDocument = PdfReader.Open(anotherFile, PdfDocumentOpenMode.Import)
                ' Iterate pages
                Dim count As Integer = pdf2.PageCount
                For idx2 As Integer = 0 To count - 1
                    ' Get the page from the external document...
                    Dim page2 As PdfPage = pdf2.Pages(idx2)
                    ' ...and add it to the output document.
                    pdf.AddPage(page2)
                    ' Only the first page of each drawing gets a bookmark, pointing at the page
                    ' just appended at the end of the output.
                    If idx2 = 0 Then
                        outline.Outlines.Add("Drawing: " & Path.GetFileNameWithoutExtension(anotherFile),
                                         pdf.Pages(pdf.PageCount - 1), True)
                    End If
                Next idx2
            Catch ex As Exception

            End Try
        Next anotherFile


        ' The PDF is built in both modes but saved only for Pdf output.
        If Me.FileFormat = FileFormats.Pdf Then
            Dim filename As String = MainForm.TempFileList.Add("", ".pdf")
            pdf.Save(filename)
            ' ...and start a viewer.
            ReportViewer.Open(filename)
        End If

        If Me.FileFormat = FileFormats.Rtf Then
            Dim rtf As New RtfDocumentRenderer
            Dim filename As String = MainForm.TempFileList.Add("", ".rtf")
            ' Renders the MigraDoc document straight to RTF with no working directory, so the
            ' imported drawing pages do not appear in it.
            rtf.Render(mig, filename, CType(Nothing, String))
            ReportViewer.Open(filename)
        End If

    End Sub
    ''' <summary>
    ''' Keeps every row that has no DataGridViewTextCheckBoxCell. A row that has such cells is kept
    ''' only if at least one of them holds True. Two unchecked cells drop the row, and one checked
    ''' cell keeps it. With loose typing, a Nothing value converts to False and counts as unchecked.
    ''' </summary>
    Private Function IsRowRequired(ByVal row As DataGridViewRow) As Boolean
        Dim result As Boolean = True
        Dim hasCheckBoxCells As Boolean = False
        Dim isStandardRow As Boolean = False
        For Each cell As DataGridViewCell In row.Cells
            If TypeOf cell Is DataGridViewTextCheckBoxCell Then
                hasCheckBoxCells = True
                If cell.Value = True Then isStandardRow = True
            End If


        Next


        If hasCheckBoxCells AndAlso Not isStandardRow Then result = False
        Return result
    End Function 'IsRowRequired
    
    ''' <summary>
    ''' Builds the options report in the same shape as the specification report, titled Options. It
    ''' differs in printing combo-box cells by their displayed text, in having no notes page and in
    ''' appending no drawings.
    ''' </summary>
    Private Sub PrintOptionsGrid()
        Dim mig As New Document()

        mig.Styles("Normal").Font.Name = "Arial Unicode MS"

        ' As in the specification report, the later assignments leave a 25 mm top and 15 mm bottom
        ' margin.
        PageSetupOf(mig).Orientation = Orientation.Portrait
        PageSetupOf(mig).TopMargin = "11mm"
        PageSetupOf(mig).LeftMargin = "25mm"
        PageSetupOf(mig).RightMargin = "10mm"
        PageSetupOf(mig).BottomMargin = "11mm"
        PageSetupOf(mig).TopMargin = "25mm"
        PageSetupOf(mig).BottomMargin = "15mm"
        SetDefaultPageSize(mig)

        Dim sec As Section = mig.LastSection
        If My.Settings.GroupLogo <> "" Then
            Dim logo_ As Shapes.Image = sec.Headers.Primary.AddImage(PathUtil.LocateFile(My.Settings.GroupLogo))
            logo_.Width = "3.6cm"
            logo_.LockAspectRatio = True
            logo_.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
            logo_.RelativeVertical = Shapes.RelativeVertical.Line
            logo_.Top = Shapes.ShapePosition.Top
            logo_.Left = Shapes.ShapePosition.Right
            If Me.Layoutformat = LayoutFormats.Lantabex Then
                logo_.Left = Shapes.ShapePosition.Left
            End If

            logo_.WrapFormat.Style = Shapes.WrapStyle.Through
        End If


        Dim stl As Style = mig.Styles.AddStyle("table", "Normal")
        stl.Font.Name = "Arial Unicode MS"

        Dim detailFormat As ParagraphAlignment = ParagraphAlignment.Left

        Dim para As Paragraph
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            detailFormat = ParagraphAlignment.Right
            para = sec.Headers.Primary.AddParagraph()
            para.Format.Alignment = detailFormat
        Else
            para = sec.AddParagraph()
            para.Format.SpaceBefore = "0.25cm"

        End If
        Dim prj As Project = MainForm.CurrentProject
        If prj.Customer.Name <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Name)
            para.AddLineBreak()
        End If

        If prj.Customer.Contact.EmailAddress <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Contact.EmailAddress)
            para.AddLineBreak()
        End If
        If prj.Description <> "" Then
            para.AddText(MainForm.CurrentProject.Description)
            para.AddLineBreak()
        End If


        para = sec.AddParagraph
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then para.Format.SpaceBefore = "0.5cm"
        para.Format.Font.Size = 10.5
        para.AddText(Today.ToString("d", Translator.SpecificCulture))

        para = sec.AddParagraph()
        para.AddFormattedText(Translator.Translate("Options"), TextFormat.Bold)
        para.AddLineBreak()

        stl.Font.Size = 8
        Dim table As Table = sec.AddTable()
        table.Style = "table"
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Borders.Color = Color.Parse("Silver")
        Dim scaleFactor As Double
        scaleFactor = GetScalingFactor(mig)

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            ' Add the column to the table
            table.AddColumn()
            table.Columns(col).Width = Me._Grid.Columns(col).Width / scaleFactor
            If Not Me._Grid.Columns(col).Visible Then
                table.Columns(col).Width = 0
            End If

        Next col
        Dim row_ As Row = table.AddRow()

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            If Me._Grid.Columns(col).Visible Then
                row_.Cells(col).Format.Font.Bold = True
                row_.Cells(col).Format.Alignment = ParagraphAlignment.Right
                para = row_.Cells(col).AddParagraph()
                para.AddFormattedText(If(Me._Grid.Columns(col).HeaderText, String.Empty), TextFormat.Bold)
            End If
        Next

        For row As Integer = 0 To Me._Grid.Rows.Count - 1
            If Not IsRowRequired(Me._Grid.Rows(row)) Then Continue For
            ' Create a table row
            row_ = table.AddRow()

            For col As Integer = 0 To Me._Grid.Columns.Count - 1

                If Me._Grid.Columns(col).Visible Then
                    ' FormattedValue is the text the combo box shows, which can differ from the
                    ' stored Value it maps from.
                    If TypeOf Me._Grid.Rows(row).Cells(col) Is DataGridViewComboBoxCell Then
                        Dim cell As DataGridViewComboBoxCell = CType(Me._Grid.Rows(row).Cells(col), DataGridViewComboBoxCell)
                        para = row_.Cells(col).AddParagraph()
                        para.AddText(CStr(cell.FormattedValue))
                        cell = Nothing
                    Else
                        para = row_.Cells(col).AddParagraph(CStr(If(Me._Grid.Rows(row).Cells(col).Value, String.Empty)))

                    End If

                    If Me._Grid.Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                        para.Format.Alignment = ParagraphAlignment.Right
                    End If

                End If
            Next col
        Next row

        If My.Settings.CompanyLogo <> "" Then
            If Me.Layoutformat <> LayoutFormats.Lantabex Then

                Dim logo As Shapes.Image = sec.Footers.Primary.AddImage(PathUtil.LocateFile(My.Settings.CompanyLogo))
                logo.Width = "3.6cm"
                logo.LockAspectRatio = True
                logo.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
                logo.RelativeVertical = Shapes.RelativeVertical.Line
                logo.Top = Shapes.ShapePosition.Top
                logo.Left = Shapes.ShapePosition.Left
                logo.WrapFormat.Style = Shapes.WrapStyle.Through
            End If

        End If

        para = sec.Footers.Primary.AddParagraph()
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            para.Format.Alignment = ParagraphAlignment.Left
        End If


        para.Format.Font.Size = "10.5pt"
        para.Format.Font.Name = "Arial"
        para.AddFormattedText(My.Settings.CompanyName, TextFormat.Bold)
        para.AddLineBreak()
        If Me.Layoutformat = LayoutFormats.Lantabex AndAlso My.Settings.CompanySuffix <> "" Then
            para.AddFormattedText(My.Settings.CompanySuffix, TextFormat.NotBold)
            para.AddLineBreak()
        End If
        para.AddLineBreak()
        para.Format.Font.Size = "7pt"
        para.AddText(My.Settings.CompanyLine1)
        para.AddLineBreak()
        para.AddText(My.Settings.CompanyLine2)


        ' Create a renderer for the MigraDoc document.
        Dim pdf As New PdfDocument
        pdf.Info.Author = MainForm.CurrentProject.Engineer.Name
        pdf.Info.Title = MainForm.CurrentProject.Name
        pdf.Info.Subject = MainForm.Text
        pdf.Info.Keywords = MainForm.ProductType

        Dim page As PdfPage = pdf.AddPage()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
        ' The only bookmark in this report marks its first page.
        Dim outline As PdfOutline = pdf.Outlines.Add("Options", page, True, PdfOutlineStyle.Bold, XColors.Blue)

        Dim renderer As New DocumentRenderer(mig)
        renderer.PrepareDocument()
        Dim pageCount As Integer = renderer.FormattedDocument.PageCount
        For idx As Integer = 0 To pageCount - 1
            Dim container As XGraphicsContainer
            Dim pdfRect As XRect = GetPageRect()

            container = gfx.BeginContainer(pdfRect, pdfRect, XGraphicsUnit.Point)
            renderer.RenderPage(gfx, idx + 1)
            gfx.EndContainer(container)

            If idx < pageCount - 1 Then
                page = pdf.AddPage
                page.Orientation = PageOrientation.Portrait
                gfx = XGraphics.FromPdfPage(page)
            End If
        Next

        If Me.FileFormat = FileFormats.Pdf Then
            Dim filename As String = MainForm.TempFileList.Add("", ".pdf")
            pdf.Save(filename)

            ' ...and start a viewer.
            ReportViewer.Open(filename)
        End If

        If Me.FileFormat = FileFormats.Rtf Then
            Dim rtf As New RtfDocumentRenderer
            Dim filename As String = MainForm.TempFileList.Add("", ".rtf")
            rtf.Render(mig, filename, CType(Nothing, String))
            ReportViewer.Open(filename)
        End If

    End Sub
    ''' <summary>
    ''' Builds the landscape results report. A three-column requirements table shows the current
    ''' inputs for the selected product type, and a results table follows the grid's on-screen
    ''' column order. Every row is printed, with no IsRowRequired filter.
    ''' </summary>
    Private Sub PrintResultsGrid()
        Dim mig As New Document()

        mig.Styles("Normal").Font.Name = "Arial Unicode MS"

        ' Later assignments leave top and bottom margins of 20 mm each.
        PageSetupOf(mig).Orientation = Orientation.Landscape
        PageSetupOf(mig).TopMargin = "11mm"
        PageSetupOf(mig).LeftMargin = "25mm"
        PageSetupOf(mig).RightMargin = "10mm"
        PageSetupOf(mig).BottomMargin = "11mm"
        PageSetupOf(mig).TopMargin = "20mm"
        PageSetupOf(mig).BottomMargin = "20mm"
        SetDefaultPageSize(mig)

        Dim sec As Section = mig.LastSection
        If My.Settings.GroupLogo <> "" Then
            Dim logo_ As Shapes.Image = sec.Headers.Primary.AddImage(PathUtil.LocateFile(My.Settings.GroupLogo))
            logo_.Width = "3.6cm"
            logo_.LockAspectRatio = True
            logo_.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
            logo_.RelativeVertical = Shapes.RelativeVertical.Line
            logo_.Top = Shapes.ShapePosition.Top
            logo_.Left = Shapes.ShapePosition.Right
            If Me.Layoutformat = LayoutFormats.Lantabex Then
                logo_.Left = Shapes.ShapePosition.Left
            End If

            logo_.WrapFormat.Style = Shapes.WrapStyle.Through
        End If


        Dim stl As Style = mig.Styles.AddStyle("table", "Normal")
        stl.Font.Name = "Arial Unicode MS"

        Dim detailFormat As ParagraphAlignment = ParagraphAlignment.Left

        Dim para As Paragraph
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            detailFormat = ParagraphAlignment.Right
            para = sec.Headers.Primary.AddParagraph()
            para.Format.Alignment = detailFormat
        Else
            para = sec.AddParagraph()
            para.Format.SpaceBefore = "0.25cm"

        End If
        Dim prj As Project = MainForm.CurrentProject
        If prj.Customer.Name <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Name)
            para.AddLineBreak()
        End If

        If prj.Customer.Contact.EmailAddress <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Contact.EmailAddress)
            para.AddLineBreak()
        End If
        If prj.Description <> "" Then
            para.AddText(MainForm.CurrentProject.Description)
        End If

        para = sec.AddParagraph
        para.Format.Font.Size = 10
        para.Format.SpaceBefore = "2cm"
        para.AddFormattedText(Translator.Translate("Requirements"), TextFormat.Bold)
        para.Format.SpaceAfter = "0.5cm"

        Dim table As Table = sec.AddTable()
        table.Style = "table"
        table.Borders.Visible = False
        table.Format.Font.Name = "Arial Unicode MS"
        table.Format.Font.Size = 10
        Dim width As Unit
        ' The setup still holds the upright sheet, so the landscape printable width comes from
        ' PageHeight. For A4: 297 − 25 − 10 = 262 mm, giving three columns of 87.33 mm each. For
        ' Letter: 279.4 − 35 = 244.4 mm, giving 81.47 mm each.
        With PageSetupOf(mig)
            width = .PageHeight
            width = Unit.FromMillimeter(width.Millimeter - .LeftMargin.Millimeter)
            width = Unit.FromMillimeter(width.Millimeter - .RightMargin.Millimeter)
            width = Unit.FromMillimeter(width.Millimeter / 3.0)
        End With

        Dim column As Column = table.AddColumn(width)
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn(width)
        column.Format.Alignment = ParagraphAlignment.Center

        column = table.AddColumn(width)
        column.Format.Alignment = ParagraphAlignment.Right

        ' Five rows are created up front and each product type fills only some of their cells. A
        ' ProductType other than Cool, Cond, DryC or GlyC leaves all five rows empty.
        Dim row_ As Row = table.AddRow()
        Dim row1 As Row = table.AddRow()
        Dim row2 As Row = table.AddRow()
        Dim row3 As Row = table.AddRow()
        Dim row4 As Row = table.AddRow()

        Dim para1 As Paragraph = para
        Dim para2 As Paragraph = para
        Dim para3 As Paragraph = para

        ' Cool inputs: duty with gross or net, refrigerant with circulation, the temperature
        ' difference with DT1 or DTM and dew or mid point, then the list selections. The range
        ' filter goes alone into the middle cell of the last row.
        If MainForm.ProductType = "Cool" Then

            para1 = row_.Cells(0).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.CoolDuty.ToString())
            para1.AddText("   (")
            If MainForm.CoolGrossOption.Checked Then
                para1.AddText("Gross")
            Else
                para1.AddText("Net")
            End If

            para1.AddText(")")

            para3.AddText("Refrigerant: ")
            para3.AddText(MainForm.CoolRefrigerantList.SelectedItem.ToString())
            para3.AddText("   (")
            para3.AddText(MainForm.CoolCirculationList.SelectedItem.ToString())
            para3.AddText(")")

            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Temperature Difference: ")
            para1.AddText(MainForm.CoolTD.ToString())
            para1.AddText("   (")
            If MainForm.CoolDT1.Checked Then
                para1.AddText("DT1")
            Else
                para1.AddText("DTM")
            End If

            para1.AddText(")")

            para1.AddText("   (")
            If MainForm.CoolDewPoint.Checked Then
                para1.AddText("Dew Point")
            Else
                para1.AddText("Mid Point")
            End If

            para1.AddText(")")

            para3.AddText("Evaporating Temperature: ")
            para3.AddText(MainForm.CoolEvapTemp.ToString())

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.CoolMaterialList.SelectedItem.ToString())
            para2.AddText("Orientation: ")
            para2.AddText(MainForm.CoolOrientationList.SelectedItem.ToString())

            para3.AddText("Defrost: ")
            para3.AddText(MainForm.CoolDefrostList.SelectedItem.ToString())

            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()
            para3 = row3.Cells(2).AddParagraph()

            para1.AddText("Fin Spacing: ")
            para1.AddText(MainForm.CoolFPIList.SelectedItem.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.CoolSupplyList.SelectedItem.ToString())

            para3.AddText("Fan Type: ")
            para3.AddText(MainForm.CoolFanTypeList.SelectedItem.ToString())


            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType))

        End If '----------------------------------

        ' Cond inputs. The dew or mid point label is taken from the checked radio button's own
        ' text rather than a fixed word.
        If MainForm.ProductType = "Cond" Then

            para1 = row_.Cells(0).AddParagraph()
            para2 = row_.Cells(1).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.CondDuty.ToString())

            para2.AddText("Refrigerant: ")
            para2.AddText(MainForm.CondRefrigerantList.SelectedItem.ToString())

            para3.AddText("Ambient Temperature: ")
            para3.AddText(MainForm.CondAmbient.ToString())


            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Temperature Difference: ")
            para1.AddText(MainForm.CondTD.ToString())

            para1.AddText(" ")
            If MainForm.CondDewPoint.Checked Then
                para1.AddText(MainForm.CondDewPoint.Text)

            Else
                para1.AddText(MainForm.CondMidPoint.Text)
            End If


            para3.AddText("Required Noise: ")
            para3.AddText(MainForm.CondNoise.ToString())
            para3.AddText("  dB(A) at  ")
            para3.AddText(MainForm.CondDistance.ToString())

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.CondMaterialList.SelectedItem.ToString())
            para2.AddText("Orientation: ")
            If MainForm.CondHoriButton.Checked Then
                para2.AddText("Horizontal")
            Else
                para2.AddText("Vertical")
            End If

            para3.AddText("Subcooling Section: ")
            If MainForm.CondYesButton.Checked Then
                para3.AddText("Yes")
            Else
                para3.AddText("No")
            End If

            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()

            para1.AddText("Altitude: ")
            para1.AddText(MainForm.CondAltitude.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.CondSupplyList.SelectedItem.ToString())


            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType))

        End If '---------------Cond-------------------

        ' DryC and GlyC both print duty, ambient and the fluid temperatures in the first row. The
        ' spin values are converted to strings with CType.
        If MainForm.ProductType = "DryC" Then

            para1 = row_.Cells(0).AddParagraph()
            para2 = row_.Cells(1).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.DryCDuty.ToString())

            para2.AddText("Ambient Temperature: ")
            para2.AddText(MainForm.DryCAmbient.ToString())

            para3.AddText("Fluid In: ")
            para3.AddText(CType(MainForm.DryCFluidIn.Value, String))
            para3.AddText("    Fluid Out: ")
            para3.AddText(CType(MainForm.DryCFluidOut.Value, String))


            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Fluid: ")
            ' The fluid percentage goes before the fluid name only when its displayed value is
            ' above zero.
            If MainForm.DryCPercent.DisplayValue > 0 Then
                para1.AddText(MainForm.DryCPercent.ToString() & " ")
            End If
            para1.AddText(MainForm.DryCFluidList.SelectedItem.ToString())

            para3.AddText("Required Noise: ")
            para3.AddText(MainForm.DryCNoise.ToString())

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Pressure Drop: ")
            para1.AddText(MainForm.DryCPressureDrop.ToString())

            para2.AddText("Flow Rate: ")
            para2.AddText(MainForm.DryCFlowRate.ToString())

            para3.AddText("Orientation: ")
            If MainForm.DryCHoriButton.Checked Then
                para3.AddText("Horizontal")
            Else
                para3.AddText("Vertical")
            End If


            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()
            para3 = row3.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.DryCMaterialList.SelectedItem.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.DryCSupplyList.SelectedItem.ToString())

            para3.AddText("Altitude: ")
            para3.AddText(MainForm.DryCAltitude.ToString())

            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType).ToString())

        End If


        If MainForm.ProductType = "GlyC" Then

            para1 = row_.Cells(0).AddParagraph()
            para2 = row_.Cells(1).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.GlyCDuty.ToString())

            para2.AddText("Ambient Temperature: ")
            para2.AddText(MainForm.GlyCAmbient.ToString())

            para3.AddText("Fluid In: ")
            para3.AddText(CType(MainForm.GlyCFluidIn.Value, String))
            para3.AddText("    Fluid Out: ")
            para3.AddText(CType(MainForm.GlyCFluidOut.Value, String))


            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Fluid: ")
            If MainForm.GlyCPercent.DisplayValue > 0 Then
                para1.AddText(MainForm.GlyCPercent.ToString() & " ")
            End If
            para1.AddText(MainForm.GlyCFluidList.SelectedItem.ToString())

            ' This ratio is fixed text and is not read from the form.
            para3.AddText("S.H.R.: 0.75")

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Pressure Drop: ")
            para1.AddText(MainForm.GlyCPressureDrop.ToString())

            para2.AddText("Flow Rate: ")
            para2.AddText(MainForm.GlyCFlowRate.ToString())

            para3.AddText("Orientation: ")
            para3.AddText(MainForm.GlyCOrientationList.SelectedItem.ToString())

            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()
            para3 = row3.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.GlyCMaterialList.SelectedItem.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.GlyCSupplyList.SelectedItem.ToString())

            para3.AddText("Fin Spacing: ")
            para3.AddText(MainForm.GlyCFPIList.SelectedItem.ToString())

            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType))

        End If '---------------Glyc-------------------

        para = sec.AddParagraph
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then para.Format.SpaceBefore = "0.5cm"
        para.Format.Font.Size = 10.5
        para.AddText(Today.ToString("d", Translator.SpecificCulture))
        para.Format.SpaceAfter = "0.5cm"

        ' The results table uses 7 pt, smaller than the 8 pt of the other reports, to fit more
        ' columns.
        stl.Font.Size = 7

        Dim table2 As Table = sec.AddTable()
        table2.Style = "table"
        table2.Borders.Width = 0.25
        table2.Borders.Left.Width = 0.5
        table2.Borders.Right.Width = 0.5
        table2.Borders.Color = Color.Parse("Silver")

        Dim scaleFactor As Double
        scaleFactor = GetScalingFactor(mig)

        ' Maps display position to column index, so table column n shows the grid column displayed
        ' nth. For columns A, B and C with DisplayIndex 2, 0 and 1, the map is 0→B, 1→C, 2→A. It
        ' relies on the display indexes being 0 to Count−1, each used once.
        Dim colIndexes As New SortedDictionary(Of Integer, Integer)

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            colIndexes.Add(Me._Grid.Columns(col).DisplayIndex, col)
        Next

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            ' Add the column to the table
            table2.AddColumn()
            table2.Columns(col).Width = Me._Grid.Columns(colIndexes(col)).Width / scaleFactor * 1.0
            If Not Me._Grid.Columns(colIndexes(col)).Visible Then
                table2.Columns(col).Width = 0
            End If

        Next col

        Dim row As Row = table2.AddRow()

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            If Me._Grid.Columns(colIndexes(col)).Visible Then
                row.Cells(col).Format.Font.Bold = True
                ' Unlike the other reports, the result header cells keep the column's alignment
                ' instead of being right-aligned.
                row.Cells(col).AddParagraph(If(Me._Grid.Columns(colIndexes(col)).HeaderText, String.Empty))
            End If
        Next

        For row0 As Integer = 0 To Me._Grid.Rows.Count - 1
            ' Create a table row
            row = table2.AddRow

            For col As Integer = 0 To Me._Grid.Columns.Count - 1

                If Me._Grid.Columns(colIndexes(col)).Visible Then
                    Dim value As Object = Me._Grid.Rows(row0).Cells(colIndexes(col)).Value
                    ' CStr cannot convert DBNull, so database nulls become empty strings first.
                    ' Nothing is handled by the If on the next line.
                    If value Is DBNull.Value Then value = String.Empty

                    row.Cells(col).AddParagraph(CStr(If(value, String.Empty)))

                End If
            Next col
        Next row0

        If My.Settings.CompanyLogo <> "" Then
            If Me.Layoutformat <> LayoutFormats.Lantabex Then
                Dim logo As Shapes.Image = sec.Footers.Primary.AddImage(PathUtil.LocateFile(My.Settings.CompanyLogo))
                logo.Width = "3.6cm"
                logo.LockAspectRatio = True
                logo.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
                logo.RelativeVertical = Shapes.RelativeVertical.Line
                logo.Top = Shapes.ShapePosition.Top
                logo.Left = Shapes.ShapePosition.Left
                logo.WrapFormat.Style = Shapes.WrapStyle.Through

            End If

        End If

        para = sec.Footers.Primary.AddParagraph()
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            para.Format.Alignment = ParagraphAlignment.Left
        End If
        para.Format.Font.Size = "10.5pt"
        para.Format.Font.Name = "Arial"
        para.AddFormattedText(My.Settings.CompanyName, TextFormat.Bold)
        para.AddLineBreak()
        If Me.Layoutformat = LayoutFormats.Lantabex AndAlso My.Settings.CompanySuffix <> "" Then
            para.AddFormattedText(My.Settings.CompanySuffix, TextFormat.NotBold)
            para.AddLineBreak()
        End If
        para.AddLineBreak()
        para.Format.Font.Size = "7pt"
        para.AddText(My.Settings.CompanyLine1)
        para.AddLineBreak()
        para.AddText(My.Settings.CompanyLine2)

        ' Create a renderer for the MigraDoc document.
        Dim pdf As New PdfDocument
        pdf.Info.Author = MainForm.CurrentProject.Engineer.Name
        pdf.Info.Title = MainForm.CurrentProject.Name
        pdf.Info.Subject = MainForm.Text
        pdf.Info.Keywords = MainForm.ProductType

        Dim page As PdfPage = pdf.AddPage()
        ' Both the first page and every page added below are landscape, matching the document's
        ' landscape setup.
        page.Orientation = PageOrientation.Landscape
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
        Dim outline As PdfOutline = pdf.Outlines.Add("Results", page, True, PdfOutlineStyle.Bold, XColors.Blue)

        ' RendererOf swaps the page sizes to landscape, which is why GetScalingFactor and the
        ' requirements width had to read them before this point.
        Dim renderer As DocumentRenderer = RendererOf(mig)
        renderer.PrepareDocument()
        Dim pageCount As Integer = renderer.FormattedDocument.PageCount
        For idx As Integer = 0 To pageCount - 1
            Dim container As XGraphicsContainer
            Dim pdfRect As XRect = GetPageRect()

            container = gfx.BeginContainer(pdfRect, pdfRect, XGraphicsUnit.Point)
            renderer.RenderPage(gfx, idx + 1)
            gfx.EndContainer(container)

            If idx < pageCount - 1 Then
                page = pdf.AddPage
                page.Orientation = PageOrientation.Landscape
                gfx = XGraphics.FromPdfPage(page)
            End If
        Next

        If Me.FileFormat = FileFormats.Pdf Then
            Dim filename As String = MainForm.TempFileList.Add("", ".pdf")
            pdf.Save(filename)

            ' ...and start a viewer.
            ReportViewer.Open(filename)
        End If

        If Me.FileFormat = FileFormats.Rtf Then
            Dim rtf As New RtfDocumentRenderer
            Dim filename As String = MainForm.TempFileList.Add("", ".rtf")
            rtf.Render(mig, filename, CType(Nothing, String))
            ReportViewer.Open(filename)
        End If


    End Sub
    ''' <summary>
    ''' Creates a PDF with the project's properties, lets OutputProjectProperties add to it and
    ''' walks the project items. It saves only in Pdf mode, so RTF mode writes nothing.
    ''' </summary>
    Private Sub PrintProject()
        Dim pdf As New PdfDocument()
        pdf.Info.Author = MainForm.CurrentProject.Engineer.Name
        pdf.Info.Title = MainForm.CurrentProject.Name
        pdf.Info.Subject = MainForm.Text
        pdf.Info.Keywords = MainForm.ProductType

        OutputProjectProperties(pdf)

        For Each item As ProjectItem In MainForm.CurrentProject.Items
        Next

        If Me.FileFormat = FileFormats.Pdf Then
            Dim filename As String
            filename = MainForm.TempFileList.Add("", ".pdf")
            pdf.Save(filename)
            ' ...and start a viewer.
            ReportViewer.Open(filename)
        End If
    End Sub
    ''' <summary>
    ''' Appends the results, specification and options grids to one PDF through ProcessGrid. Each
    ''' call also adds a copy of its section to mig, which becomes the RTF output. A grid whose
    ''' layout fails adds a message box and no section, and the report continues with the next grid.
    ''' </summary>
    Private Sub PrintProjectItem(ByVal mig As Document)
        If mig Is Nothing Then mig = New Document
        mig.Styles("Normal").Font.Name = "Arial Unicode MS"

        Dim pdf As New PdfDocument()
        pdf.Info.Author = MainForm.CurrentProject.Engineer.Name
        pdf.Info.Title = MainForm.CurrentProject.Name
        pdf.Info.Subject = MainForm.Text
        pdf.Info.Keywords = MainForm.ProductType

        ' Page order is requirements, specification, options
        ProcessGrid(mig, pdf, MainForm.ResultsGrid, Orientation.Landscape)
        ProcessGrid(mig, pdf, MainForm.SpecificationGrid, Orientation.Portrait)
        ProcessGrid(mig, pdf, MainForm.OptionsGrid, Orientation.Portrait)

        If Me.FileFormat = FileFormats.Pdf Then
            Dim filename As String = MainForm.TempFileList.Add("", ".pdf")
            pdf.Save(filename)
            ' ...and start a viewer.
            ReportViewer.Open(filename)
        End If

        If Me.FileFormat = FileFormats.Rtf Then
            Dim rtf As New RtfDocumentRenderer
            Dim filename As String = MainForm.TempFileList.Add("", ".rtf")
            rtf.Render(mig, filename, CType(Nothing, String))
            ReportViewer.Open(filename)
        End If

    End Sub

    ''' <summary>
    ''' Appends one grid's pages to pdf. The grid is laid out in a document of its own, whose
    ''' section and table style are then added to report, the document of the RTF output.
    ''' </summary>
    Private Sub ProcessGrid(ByVal report As Document, ByVal pdf As PdfDocument, ByVal grid As DataGridView, _
                            ByVal orientation As Orientation)
        Dim mig As New Document()
        mig.Styles("Normal").Font.Name = "Arial Unicode MS"

        PageSetupOf(mig).Orientation = orientation
        PageSetupOf(mig).TopMargin = "11mm"
        PageSetupOf(mig).LeftMargin = "25mm"
        PageSetupOf(mig).RightMargin = "10mm"
        PageSetupOf(mig).BottomMargin = "11mm"
        ' Later assignments leave top and bottom margins of 20 mm each.
        PageSetupOf(mig).TopMargin = "20 mm"
        PageSetupOf(mig).BottomMargin = "20 mm"
        SetDefaultPageSize(mig)

        mig.Styles("Normal").Font.Name = "Arial Unicode MS"

        ' Reassigned so GetScalingFactor and the table loops below work on this grid. The field
        ' keeps this value after the method returns.
        Me._Grid = grid

        Dim sec As Section = mig.LastSection
        If My.Settings.GroupLogo <> "" Then
            Dim logo_ As Shapes.Image = sec.Headers.Primary.AddImage(PathUtil.LocateFile(My.Settings.GroupLogo))
            logo_.Width = "3.6cm"
            logo_.LockAspectRatio = True
            logo_.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
            logo_.RelativeVertical = Shapes.RelativeVertical.Line
            logo_.Top = Shapes.ShapePosition.Top
            logo_.Left = Shapes.ShapePosition.Right
            If Me.Layoutformat = LayoutFormats.Lantabex Then
                logo_.Left = Shapes.ShapePosition.Left
            End If

            logo_.WrapFormat.Style = Shapes.WrapStyle.Through
        End If
        Dim para As Paragraph
        ' An empty paragraph with 0.5 cm of space opens the body, leaving room below the header.
        para = sec.AddParagraph()
        para.Format.SpaceBefore = "0.5cm"


        Dim stl As Style = mig.Styles.AddStyle("table", "Normal")
        stl.Font.Name = "Arial Unicode MS"
        Dim detailFormat As ParagraphAlignment = ParagraphAlignment.Left


        ' Both branches put the customer block into the header; only the Lantabex layout right-aligns
        ' it.
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            detailFormat = ParagraphAlignment.Right
            para = sec.Headers.Primary.AddParagraph()
            para.Format.Alignment = detailFormat
        Else
            para = sec.Headers.Primary.AddParagraph()

        End If


        Dim prj As Project = MainForm.CurrentProject
        If prj.Customer.Name <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Name)
            para.AddLineBreak()
        End If

        If prj.Customer.Contact.EmailAddress <> "" Then
            para.AddText(MainForm.CurrentProject.Customer.Contact.EmailAddress)
            para.AddLineBreak()
        End If
        If prj.Description <> "" Then
            para.AddText(MainForm.CurrentProject.Description)
        End If

        para = sec.AddParagraph
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            para.Format.SpaceBefore = "0.5cm"
        End If
        para.Format.Font.Size = 10.5
        para.AddText(Today.ToString("d", Translator.SpecificCulture))

        ' Uses the nearest ancestor with non-empty Text as the title. For a grid in an untitled
        ' panel on a tab page named Options, it walks up to the tab page and takes "Options". The
        ' untranslated text also names the bookmark.
        Dim headerText As String = grid.Parent.Text
        If headerText = "" Then
            Dim ctl As Control = grid
            While headerText = "" AndAlso Not ctl.Parent Is Nothing
                ctl = ctl.Parent

                headerText = ctl.Text
            End While
        End If

        para = sec.AddParagraph()
        para.AddFormattedText(Translator.Translate(headerText), TextFormat.Bold)

        para.AddLineBreak()

        stl.Font.Size = 8

        Dim table As Table = sec.AddTable()
        table.Style = "table"
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Borders.Color = Color.Parse("Silver")
        Dim scaleFactor As Double
        scaleFactor = GetScalingFactor(mig)
        Dim row As Row
        Dim colIndexes As New SortedDictionary(Of Integer, Integer)

        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            colIndexes.Add(Me._Grid.Columns(col).DisplayIndex, col)
        Next


        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            ' Add the column to the table
            table.AddColumn()
            ' Widths and visibility come from the grid column at display position col, so hidden
            ' columns keep a zero-width slot in display order.
            table.Columns(col).Width = Me._Grid.Columns(colIndexes(col)).Width / scaleFactor
            If Not Me._Grid.Columns(colIndexes(col)).Visible Then
                table.Columns(col).Width = 0
            End If

        Next col


        row = Nothing
        ' A nonzero count converts to True. The header row exists only when the table has columns,
        ' and each visible column then fills its cell.
        If table.Columns.Count Then
            row = table.AddRow()
        End If
        For col As Integer = 0 To Me._Grid.Columns.Count - 1
            If Me._Grid.Columns(colIndexes(col)).Visible Then
                row.Cells(col).Format.Font.Bold = True
                row.Cells(col).Format.Alignment = ParagraphAlignment.Right
                para = row.Cells(col).AddParagraph()
                para.AddFormattedText(If(Me._Grid.Columns(colIndexes(col)).HeaderText, String.Empty), TextFormat.Bold)


            End If
        Next

        For row0 As Integer = 0 To Me._Grid.Rows.Count - 1
            ' Unlike PrintResultsGrid, this path filters rows through IsRowRequired for every
            ' grid, the results grid included.
            If Not IsRowRequired(Me._Grid.Rows(row0)) Then Continue For
            ' Create a table row
            row = table.AddRow

            For col As Integer = 0 To Me._Grid.Columns.Count - 1

                If Me._Grid.Columns(colIndexes(col)).Visible Then
                    If TypeOf Me._Grid.Rows(row0).Cells(colIndexes(col)) Is DataGridViewComboBoxCell Then
                        Dim cell As DataGridViewComboBoxCell = CType(Me._Grid.Rows(row0).Cells(colIndexes(col)), DataGridViewComboBoxCell)
                        para = row.Cells(col).AddParagraph()
                        para.AddText(CStr(cell.FormattedValue))
                        cell = Nothing
                    Else

                        para = row.Cells(col).AddParagraph(CStr(If(Me._Grid.Rows(row0).Cells(colIndexes(col)).Value, String.Empty)))

                    End If

                    If Me._Grid.Columns(colIndexes(col)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                        para.Format.Alignment = ParagraphAlignment.Right
                    End If

                End If
            Next col
        Next row0

        If My.Settings.CompanyLogo <> "" Then
            If Me.Layoutformat <> LayoutFormats.Lantabex Then
                Dim logo As Shapes.Image = sec.Footers.Primary.AddImage(PathUtil.LocateFile(My.Settings.CompanyLogo))
                logo.Width = "3.6cm"
                logo.LockAspectRatio = True
                logo.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
                logo.RelativeVertical = Shapes.RelativeVertical.Line
                logo.Top = Shapes.ShapePosition.Top
                logo.Left = Shapes.ShapePosition.Left
                logo.WrapFormat.Style = Shapes.WrapStyle.Through

            End If

        End If

        para = sec.Footers.Primary.AddParagraph()
        para.Format.Alignment = ParagraphAlignment.Right
        If Me.Layoutformat = LayoutFormats.Lantabex Then
            para.Format.Alignment = ParagraphAlignment.Left
        End If
        para.Format.Font.Size = "10.5pt"
        para.Format.Font.Name = "Arial"
        para.AddFormattedText(My.Settings.CompanyName, TextFormat.Bold)
        para.AddLineBreak()
        If Me.Layoutformat = LayoutFormats.Lantabex AndAlso My.Settings.CompanySuffix <> "" Then
            para.AddFormattedText(My.Settings.CompanySuffix, TextFormat.NotBold)
            para.AddLineBreak()
        End If
        para.AddLineBreak()
        para.Format.Font.Size = "7pt"
        para.AddText(My.Settings.CompanyLine1)
        para.AddLineBreak()
        para.AddText(My.Settings.CompanyLine2)

        ' Create a renderer for the MigraDoc document.

        Dim page As PdfPage = pdf.AddPage()
        ' A new PdfPage is portrait, so only landscape has to be set, here and for every later
        ' page.
        If orientation = Orientation.Landscape Then
            page.Orientation = PageOrientation.Landscape
        End If

        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
        Dim outline As PdfOutline = pdf.Outlines.Add(headerText, page, True, PdfOutlineStyle.Bold, XColors.Blue)


        ' Swaps the sizes for landscape grids. It comes after GetScalingFactor, which needs the
        ' upright sizes.
        Dim renderer As DocumentRenderer = RendererOf(mig)
        Try
            ' A grid without columns gets one table column here so the document can still be laid
            ' out. A layout error is shown in a message box and this grid's rendering ends.
            If table.Columns.Count = 0 Then table.AddColumn()
            renderer.PrepareDocument()
        Catch ex As Exception
            MsgBox("Unable to create PDF document: " & vbCrLf & ex.Message)
            gfx.Dispose()
            ' Returning here means this grid's section is never added to report, so the RTF output
            ' leaves the grid out. The page and bookmark added above stay in the PDF.
            Return
        End Try

        Dim pageCount As Integer = renderer.FormattedDocument.PageCount
        For idx As Integer = 0 To pageCount - 1
            Dim container As XGraphicsContainer
            Dim pdfRect As XRect = GetPageRect()

            container = gfx.BeginContainer(pdfRect, pdfRect, XGraphicsUnit.Point)
            renderer.RenderPage(gfx, idx + 1)
            gfx.EndContainer(container)

            If idx < pageCount - 1 Then
                page = pdf.AddPage
                If orientation = Orientation.Landscape Then
                    page.Orientation = PageOrientation.Landscape
                End If
                gfx = XGraphics.FromPdfPage(page)

            End If
        Next
        gfx.Dispose()
        ' GetIndex gives a negative value when the style is missing, so the "table" style is
        ' copied into report only once. Later grids' tables reuse it by name.
        If report.Styles.GetIndex("table") < 0 Then report.Add(stl.Clone())
        ' A clone is added, so report owns its own copy of the section with its page setup, header
        ' and footer, apart from mig.
        report.Add(sec.Clone())

    End Sub

    Private Sub OutputProjectProperties(ByVal pdf As PdfDocument)
    End Sub
    ''' <summary>
    ''' Adds to sec the same three-column requirements table that PrintResultsGrid builds. Its width
    ''' comes from PageHeight, so it assumes the upright sizes of a landscape setup that RendererOf
    ''' has not yet swapped. The fluid cells here show only the list selection.
    ''' </summary>
    Private Sub OutputRequirementsTable(ByVal mig As Document, ByVal sec As Section)

        Dim table As Table = sec.AddTable()
        table.Style = "table"
        table.Borders.Visible = False
        table.Format.Font.Name = "Arial Unicode MS"
        table.Format.Font.Size = 10
        Dim width As Unit
        With PageSetupOf(mig)
            width = .PageHeight
            width = Unit.FromMillimeter(width.Millimeter - .LeftMargin.Millimeter)
            width = Unit.FromMillimeter(width.Millimeter - .RightMargin.Millimeter)
            width = Unit.FromMillimeter(width.Millimeter / 3.0)
        End With

        Dim column As Column = table.AddColumn(width)
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn(width)
        column.Format.Alignment = ParagraphAlignment.Center

        column = table.AddColumn(width)
        column.Format.Alignment = ParagraphAlignment.Right

        Dim row_ As Row = table.AddRow()
        Dim row1 As Row = table.AddRow()
        Dim row2 As Row = table.AddRow()
        Dim row3 As Row = table.AddRow()
        Dim row4 As Row = table.AddRow()

        Dim para1 As Paragraph
        Dim para2 As Paragraph
        Dim para3 As Paragraph

        If MainForm.ProductType = "Cool" Then

            para1 = row_.Cells(0).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.CoolDuty.ToString())
            para1.AddText("   (")
            If MainForm.CoolGrossOption.Checked Then
                para1.AddText("Gross")
            Else
                para1.AddText("Net")
            End If

            para1.AddText(")")

            para3.AddText("Refrigerant: ")
            para3.AddText(MainForm.CoolRefrigerantList.SelectedItem.ToString())
            para3.AddText("   (")
            para3.AddText(MainForm.CoolCirculationList.SelectedItem.ToString())
            para3.AddText(")")

            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Temperature Difference: ")
            para1.AddText(MainForm.CoolTD.ToString())
            para1.AddText("   (")
            If MainForm.CoolDT1.Checked Then
                para1.AddText("DT1")
            Else
                para1.AddText("DTM")
            End If

            para1.AddText(")")

            para1.AddText("   (")
            If MainForm.CoolDewPoint.Checked Then
                para1.AddText("Dew Point")
            Else
                para1.AddText("Mid Point")
            End If

            para1.AddText(")")

            para3.AddText("Evaporating Temperature: ")
            para3.AddText(MainForm.CoolEvapTemp.ToString())

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.CoolMaterialList.SelectedItem.ToString())
            para2.AddText("Orientation: ")
            para2.AddText(MainForm.CoolOrientationList.SelectedItem.ToString())

            para3.AddText("Defrost: ")
            para3.AddText(MainForm.CoolDefrostList.SelectedItem.ToString())

            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()
            para3 = row3.Cells(2).AddParagraph()

            para1.AddText("Fin Spacing: ")
            para1.AddText(MainForm.CoolFPIList.SelectedItem.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.CoolSupplyList.SelectedItem.ToString())

            para3.AddText("Fan Type: ")
            para3.AddText(MainForm.CoolFanTypeList.SelectedItem.ToString())


            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType))

        End If '----------------------------------

        If MainForm.ProductType = "Cond" Then

            para1 = row_.Cells(0).AddParagraph()
            para2 = row_.Cells(1).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.CondDuty.ToString())

            para2.AddText("Refrigerant: ")
            para2.AddText(MainForm.CondRefrigerantList.SelectedItem.ToString())

            para3.AddText("Ambient Temperature: ")
            para3.AddText(MainForm.CondAmbient.ToString())


            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Temperature Difference: ")
            para1.AddText(MainForm.CondTD.ToString())

            para1.AddText(" ")
            If MainForm.CondDewPoint.Checked Then
                para1.AddText(MainForm.CondDewPoint.Text)

            Else
                para1.AddText(MainForm.CondMidPoint.Text)
            End If


            para3.AddText("Required Noise: ")
            para3.AddText(MainForm.CondNoise.ToString())
            para3.AddText("  dB(A) at  ")
            para3.AddText(MainForm.CondDistance.ToString())

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.CondMaterialList.SelectedItem.ToString())
            para2.AddText("Orientation: ")
            If MainForm.CondHoriButton.Checked Then
                para2.AddText("Horizontal")
            Else
                para2.AddText("Vertical")
            End If

            para3.AddText("Subcooling Section: ")
            If MainForm.CondYesButton.Checked Then
                para3.AddText("Yes")
            Else
                para3.AddText("No")
            End If

            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()

            para1.AddText("Altitude: ")
            para1.AddText(MainForm.CondAltitude.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.CondSupplyList.SelectedItem.ToString())


            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType))

        End If '---------------Cond-------------------

        If MainForm.ProductType = "DryC" Then

            para1 = row_.Cells(0).AddParagraph()
            para2 = row_.Cells(1).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.DryCDuty.ToString())

            para2.AddText("Ambient Temperature: ")
            para2.AddText(MainForm.DryCAmbient.ToString())

            para3.AddText("Fluid In: ")
            para3.AddText(CType(MainForm.DryCFluidIn.Value, String))
            para3.AddText("    Fluid Out: ")
            para3.AddText(CType(MainForm.DryCFluidOut.Value, String))


            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Fluid: ")
            para1.AddText(MainForm.DryCFluidList.SelectedItem.ToString())

            para3.AddText("Required Noise: ")
            para3.AddText(MainForm.DryCNoise.ToString())

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Pressure Drop: ")
            para1.AddText(MainForm.DryCPressureDrop.ToString())

            para2.AddText("Flow Rate: ")
            para2.AddText(MainForm.DryCFlowRate.ToString())

            para3.AddText("Orientation: ")
            If MainForm.DryCHoriButton.Checked Then
                para3.AddText("Horizontal")
            Else
                para3.AddText("Vertical")
            End If


            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()
            para3 = row3.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.DryCMaterialList.SelectedItem.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.DryCSupplyList.SelectedItem.ToString())

            para3.AddText("Altitude: ")
            para3.AddText(MainForm.DryCAltitude.ToString())

            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType).ToString())

        End If

        If MainForm.ProductType = "GlyC" Then

            para1 = row_.Cells(0).AddParagraph()
            para2 = row_.Cells(1).AddParagraph()
            para3 = row_.Cells(2).AddParagraph()

            para1.AddText("Duty: ")
            para1.AddText(MainForm.GlyCDuty.ToString())

            para2.AddText("Ambient Temperature: ")
            para2.AddText(MainForm.GlyCAmbient.ToString())

            para3.AddText("Fluid In: ")
            para3.AddText(CType(MainForm.GlyCFluidIn.Value, String))
            para3.AddText("    Fluid Out: ")
            para3.AddText(CType(MainForm.GlyCFluidOut.Value, String))


            para1 = row1.Cells(0).AddParagraph()
            para3 = row1.Cells(2).AddParagraph()

            para1.AddText("Fluid: ")
            para1.AddText(MainForm.GlyCFluidList.SelectedItem.ToString())

            para3.AddText("S.H.R.: 0.75")

            para1 = row2.Cells(0).AddParagraph()
            para2 = row2.Cells(1).AddParagraph()
            para3 = row2.Cells(2).AddParagraph()

            para1.AddText("Pressure Drop: ")
            para1.AddText(MainForm.GlyCPressureDrop.ToString())

            para2.AddText("Flow Rate: ")
            para2.AddText(MainForm.GlyCFlowRate.ToString())

            para3.AddText("Orientation: ")
            para3.AddText(MainForm.GlyCOrientationList.SelectedItem.ToString())

            para1 = row3.Cells(0).AddParagraph()
            para2 = row3.Cells(1).AddParagraph()
            para3 = row3.Cells(2).AddParagraph()

            para1.AddText("Fin Material: ")
            para1.AddText(MainForm.GlyCMaterialList.SelectedItem.ToString())

            para2.AddText("Electrical Supply: ")
            para2.AddText(MainForm.GlyCSupplyList.SelectedItem.ToString())

            para3.AddText("Fin Spacing: ")
            para3.AddText(MainForm.GlyCFPIList.SelectedItem.ToString())

            para2 = row4.Cells(1).AddParagraph()

            para2.AddText("Ranges: ")
            para2.AddText(OptionsForm.RangeNameFilter(MainForm.ProductType))

        End If '---------------Glyc-------------------


    End Sub

    ''' <summary>
    ''' Does the drawing import of PrintSpecification on Me._Grid, adding each drawing's bookmark
    ''' under the given outline. The caller must first point the grid field at a grid whose columns
    ''' from index 3 onward carry result ids.
    ''' </summary>
    Private Sub OutputDrawings(ByVal pdf As PdfDocument, ByVal bookmark As PdfOutline)
        ' Add drawings here
        Dim files As New SortedList
        For col As Integer = 3 To Me._Grid.Columns.Count - 1
            Dim rangeid As String = CStr(Me._Grid.Columns(col).Tag)

            Dim srange As String = CStr(DataManager.Default.GetResultData(rangeid, "Range", Nothing))
            Dim rng As DataManager.Range = DataManager.Default.GetRange(MainForm.ProductType, srange)
            If rng Is Nothing Then Continue For

            Dim drawingFile As String = rng.DrawingFile
            Try
                If drawingFile.Contains("?") Then

                    Dim model As String = CStr(DataManager.Default.GetResultData(rangeid, "Model", Nothing))
                    Dim i As Integer = Len(System.IO.Path.GetDirectoryName(drawingFile)) + 1
                    Dim j As Integer = 0
                    While i < Len(drawingFile) AndAlso j < Len(model)
                        If drawingFile(i) = "?" Then
                            Mid(drawingFile, i + 1, 1) = model(j)
                        End If
                        i += 1
                        j += 1
                    End While

                End If
            Catch ex As Exception

            End Try


            drawingFile = drawingFile.Replace(".WMF", ".pdf").Replace(".wmf", ".pdf")
            If Not System.IO.File.Exists(drawingFile) Then Continue For

            If Path.GetExtension(drawingFile) <> ".pdf" Then Continue For
            files(drawingFile) = drawingFile

            ' We need to make a list of unique files, not columns
            ' Otherwise we get the drawing for every column
        Next

        ' Open the document to import pages from it.
        For Each anotherFile As String In files.Keys
            Try
                Dim pdf2 As PdfDocument = PdfReader.Open(anotherFile, PdfDocumentOpenMode.Import)
                ' Iterate pages
                Dim count As Integer = pdf2.PageCount
                For idx2 As Integer = 0 To count - 1
                    ' Get the page from the external document...
                    Dim page2 As PdfPage = pdf2.Pages(idx2)
                    ' ...and add it to the output document.
                    pdf.AddPage(page2)
                    If idx2 = 0 Then
                        bookmark.Outlines.Add("Drawing: " & Path.GetFileNameWithoutExtension(anotherFile),
                                         pdf.Pages(pdf.PageCount - 1), True)
                    End If
                Next idx2
            Catch ex As Exception

            End Try
        Next anotherFile
        ' finish drawings here
    End Sub

    Private Sub ProcessSpecificationGrid()

    End Sub
    ''' <summary>
    ''' Searches only the top-level elements of every section, not headers, footers or table cells.
    ''' It returns the first paragraph whose Tag equals tag under late-bound = comparison. When none
    ''' matches, it returns a new paragraph outside the document rather than Nothing, so text added
    ''' to it never appears.
    ''' </summary>
    Private Function GetParagraphByTag(ByVal doc As Document, ByVal tag As Object) As Paragraph
        For Each section As Section In doc.Sections
            For Each el As DocumentObject In section.Elements
                If TypeOf el Is Paragraph AndAlso CType(el, Paragraph).Tag = tag Then Return CType(el, Paragraph)
            Next
        Next
        Return New Paragraph
    End Function
    ''' <summary>
    ''' Replaces each &lt;%command%&gt; placeholder with project data, matching commands
    ''' case-insensitively. delta holds how far earlier replacements have shifted later positions.
    ''' In "Hi &lt;%Project.Name%&gt;!" with the name "P1", the 16-character match at index 3
    ''' becomes "P1" and delta becomes 2 − 16 = −14. An unknown command inserts nothing, so its
    ''' placeholder simply disappears. Since . does not match a newline, a placeholder split over
    ''' lines is left as it is.
    ''' </summary>
    Public Function PreprocessDocument(ByVal docText As String) As String
        Dim result As System.Text.StringBuilder = New System.Text.StringBuilder(docText, docText.Length * 2)
        Dim src As MatchCollection = Regex.Matches(docText, "<%(.*?)%>")
        Dim delta As Integer = 0
        For Each match As Match In src
            Dim cmd As String = match.Groups(1).Value
            result.Remove(match.Index + delta, match.Length)
            Dim replacement As String = Nothing
            Select Case cmd.ToLower
                Case "project.name"
                    replacement = MainForm.CurrentProject.Name
                Case "project.customer.name"
                    replacement = MainForm.CurrentProject.Customer.Name
            End Select
            result.Insert(match.Index + delta, replacement)
            delta += If(replacement, String.Empty).Length - match.Length
        Next
        Return result.ToString
    End Function
    ' Determines whether a viewer is registered for PDF files
    Public Shared Function GetPdfVersion() As Integer
        ' Returns only 0 or 1, not a real version. It gives 1 when HKEY_CLASSES_ROOT has a ".pdf"
        ' key, and the Finally closes the key even on the early return.
        Dim key_pdf As RegistryKey = Registry.ClassesRoot.OpenSubKey(".pdf")
        Dim version As Integer = 0
        If key_pdf IsNot Nothing Then
            Try
                If key_pdf Is Nothing Then
                    Return 0
                Else
                    version = 1
                End If
            Finally
                key_pdf.Close()
            End Try
        End If
        Return version
    End Function

End Class
