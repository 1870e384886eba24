' Shows diagnostic data in a tabbed window: a logfile read from disk, an XML string passed in by
' the caller, and the current project and usage-log XML taken from MainForm. Callers fill the log
' and selection through LoadLogfile and LoadXmlData. Switching tabs rebuilds the shown text from
' those stored sources and swaps between the level filter on the log tab and the XPath box on the
' XML tabs. Both filters only rewrite the visible text box, so the stored data stays whole and
' reselecting a tab restores the unfiltered view.
Imports Brinebex.Ixvofen.Windows.Forms
Imports System.Xml
Imports System.Text

Public Class DiagnosticsForm

    ''' <summary>
    ''' Full log text, kept so each level filter starts from every line rather than from the
    ''' already-filtered view.
    ''' </summary>
    Private LogData As String = String.Empty
    ''' <summary>
    ''' Total line count at load, reported as the "of N" figure when a filter is applied.
    ''' </summary>
    Private LogLineCount As Integer = 0
    ''' <summary>
    ''' Replaced only after the XML parses, so a failed load leaves the previous selection for the
    ''' Selection tab.
    ''' </summary>
    Private LoadedXmlData As String = String.Empty
    Private XmlDoc As XmlDocument = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub LoadLogfile(ByVal filename As String)
        Try
            ' Encoding.Default reads the file in the system's default code page; on failure
            ' LogData keeps its previous contents, so filtering still works on the older log.
            Using sr As New IO.StreamReader(filename, System.Text.Encoding.Default)

                LogData = sr.ReadToEnd()
                LogfileText.Text = LogData
                LogLineCount = LogfileText.Lines.Length
                StatusLabel.Text = String.Format("{0} lines.", LogLineCount)
            End Using
        Catch ex As Exception
            LogfileText.Text = "An error occurred loading the logfile '" & filename & "'" & vbNewLine & ex.Message
        End Try
    End Sub

    Public Sub LoadXmlData(ByVal xmlData As String)
        Try

            Me.XmlDoc = New XmlDocument
            XmlDoc.XmlResolver = Nothing
            ' Parsing comes first so that invalid XML jumps to the Catch before LoadedXmlData is
            ' touched.
            XmlDoc.LoadXml(xmlData)
            Me.LoadedXmlData = xmlData
            SelectionXmlText.Text = xmlData
            StatusLabel.Text = String.Format("{0} lines.", SelectionXmlText.Lines.Length)
        Catch ex As Exception
            SelectionXmlText.Text = "An error occurred loading the XML data'" & vbNewLine & ex.Message
        End Try

    End Sub

    Private Sub ToolStripDropDownButton1_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles LogfileFilter.DropDownItemClicked
        ' Splitting on CR and LF separately turns each CRLF into a line plus an empty entry; empty
        ' entries fail the " (" test below and are dropped.
        Dim LogLines() As String = LogData.Split(ControlChars.Cr, ControlChars.Cr, ControlChars.Lf)
        If LogLines.Length < 1 Then
            Exit Sub
        End If
        ' The level column's position is taken from the first line and expected at the same place
        ' on every line; with no " (" there, nothing is filtered.
        Dim depthIndex As Integer = LogLines(0).IndexOf(" (")
        If depthIndex < 0 Then
            Exit Sub
        End If
        Dim FilteredLogLines As New List(Of String)
        For i As Integer = 0 To LogLines.Length - 1
            ' Mid is 1-based, hence the +1. For "10:02 (3) saved", depthIndex is 5, Mid(...,6,2)
            ' is " (" and Mid(...,8,1) is "3"; picking "2" compares "3" <= "2" as strings and
            ' drops the line.
            If Mid(LogLines(i), depthIndex + 1, 2) = " (" AndAlso Mid(LogLines(i), depthIndex + 3, 1) <= e.ClickedItem.Text Then
                FilteredLogLines.Add(LogLines(i))
            End If
        Next
        LogfileText.Lines = FilteredLogLines.ToArray

        StatusLabel.Text = String.Format("Filter applied: up to level {0}; showing {1} of {2} lines.", e.ClickedItem.Text, LogfileText.Lines.Length, LogLineCount)
    End Sub

    Private Sub XPathQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XPathQuery.Click

        ' Each XML tab must hold its text box as its first control.
        Dim dataText As TextBox = CType(TabControl1.SelectedTab.Controls(0), TextBox)
        Dim doc As New XmlDocument

        ' An empty box or expression simply reloads the tab's unfiltered text.
        If dataText.Text = "" OrElse XpathExpression.Text = "" Then
            TabControl1_SelectedIndexChanged(sender, e)
            Exit Sub
        End If

        Try
            doc.XmlResolver = Nothing
            Dim context As XmlNode = doc
            Try
                doc.LoadXml(dataText.Text)
            Catch xe As XmlException
                ' A narrowed result may hold several top-level nodes, so it is read as a fragment.
                Dim frag As XmlDocumentFragment = doc.CreateDocumentFragment()
                frag.InnerXml = dataText.Text
                context = frag
            End Try

            Dim ns As XmlNamespaceManager = New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("def", "")
            Dim sb As New StringBuilder
            Dim nodes As XmlNodeList = context.SelectNodes(XpathExpression.Text, ns)
            For Each n As XmlNode In nodes
                ' A blank line separates the markup of successive result nodes.
                If sb.Length > 0 Then sb.AppendLine()
                sb.AppendLine(n.OuterXml)
            Next

            dataText.Text = Prettify(sb.ToString())
            StatusLabel.Text = String.Format("Filter applied: {0} lines shown.", dataText.Lines.Length)
        Catch ex As Exception
            dataText.Text = "An error occurred filtering the XML data ''" & vbNewLine & ex.Message
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        If TabControl1.SelectedTab Is LogfileTab Then
            LogfileFilter.Visible = True
            XpathExpression.Visible = False
            XPathQuery.Visible = False

        Else
            LogfileFilter.Visible = False
            XpathExpression.Visible = True
            XPathQuery.Visible = True
        End If

        ' Each tab reloads from its source on selection, discarding any earlier XPath filter.
        If TabControl1.SelectedTab Is SelectionTab Then
            SelectionXmlText.Text = Prettify(LoadedXmlData)
            StatusLabel.Text = String.Format("{0} lines.", SelectionXmlText.Lines.Length)
        End If

        If TabControl1.SelectedTab Is ProjectTab Then
            ProjectXmlText.Text = Prettify(MainForm.CurrentProject.XmlDoc.OuterXml)
            StatusLabel.Text = String.Format("{0} lines.", ProjectXmlText.Lines.Length)
        End If

        If TabControl1.SelectedTab Is UsageTab Then
            UsageXmlText.Text = Prettify(MainForm.UsageLogger.XmlDoc.OuterXml)
            StatusLabel.Text = String.Format("{0} lines.", UsageXmlText.Lines.Length)
        End If

    End Sub

    Private Function Prettify(ByVal xml As String) As String
        ' Plain text replacement with no indentation: "<a><b/></a>" becomes the three lines "<a>",
        ' "<b/>" and "</a>".
        xml = xml.Replace("><", ">" & vbNewLine & "<")
        Return xml
    End Function


    Private Sub DiagnosticsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormUtil.LoadFormState(Me)
        ' SelectedIndexChanged does not fire when this tab is already selected, so the handler is
        ' called directly to set toolbar visibility.
        TabControl1.SelectedTab = LogfileTab
        TabControl1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub DiagnosticsForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FormUtil.SaveFormState(Me)
    End Sub

End Class
