' Partial MainForm code that handles the main window's keyboard shortcuts, menu commands, the
' project tree pane and interface translation. The project commands share CurrentProject and the
' CurrentItemAddedToProject flag. New, Open and Reopen first go through SaveProjectQuery, and each
' change to the project ends with UpdateProjectPane rebuilding the tree from the project objects.
' Tree nodes carry their Project, ProjectItem or ProjectItemResult in Tag, and the context menu
' and label edit handlers choose what to do by testing that type. Translation walks every open
' form recursively, writes translated texts back to MyTranslator and logs each control into the
' translations buffer.
Imports Brinebex.Ixvofen.SelProgNet
Imports Brinebex.Ixvofen.DataManager
Imports Brinebex.Ixvofen.UnitConverter

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the project as a three-level tree of project, items and results, and each node's Tag
    ''' holds the object it shows.
    ''' </summary>
    Friend WithEvents TreeView As System.Windows.Forms.TreeView

#Region "Handle CtrlF9 and F10 command on ALL windows"

    ''' <summary>
    ''' Catches keys before the focused control sees them. A handled key returns True, and any other
    ''' key goes on to the base class, including Enter and F10 when their condition fails.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim focusControl As Control

        Select Case keyData
            Case Keys.F9 ' Artificial button on Tabpage0 to force recalculate
                ' Switching to tab 0 and back to tab 1 makes the tab control raise its change
                ' events even when tab 1 is already shown, which is how the recalculation is
                ' forced.
                Me.TabControl1.SelectedIndex = 0
                Me.TabControl1.SelectedIndex = 1
                Return True
            Case Keys.Enter
                ' Enter acts like F9 only while the tab strip or the model filter box has focus;
                ' with any other focus it reaches the control as usual.
                If (Me.TabControl1.Focused OrElse Me.ModelNameFilter.Focused) Then
                    Me.TabControl1.SelectedIndex = 0
                    Me.TabControl1.SelectedIndex = 1
                    Return True
                End If
            Case Keys.F10 ' Display Customize Grid
                ' The customize dialog is bound to ResultsGrid before it opens; while the grid is
                ' hidden, F10 is passed on.
                If ResultsGrid.Visible Then
                    CustomizeGrid.Grid = Me.ResultsGrid
                    CustomizeGrid.ShowDialog()
                    Return True
                End If
            Case Keys.Control Or Keys.T
                ' Translator
                focusControl = Brinebex.Ixvofen.Windows.Forms.FormUtil.GetFocusControl
                If focusControl Is Nothing Then focusControl = Me
                ' Walks up from the focused control to the nearest ancestor that has a Name; the
                ' loop also stops at the top form, whose Parent is Nothing.
                Do While focusControl.Name = "" AndAlso focusControl.Parent IsNot Nothing
                    focusControl = focusControl.Parent
                Loop

                If focusControl Is Nothing Then
                    focusControl = Me
                End If
                ' For a grid, the translation file itself is opened in Notepad, and the quotes
                ' keep a path with spaces as one argument. Any other control shows its name and
                ' current text as a "name = " line.
                If TypeOf (focusControl) Is DataGridView Then
                    Dim file As String
                    file = String.Format("""{0}""", Brinebex.Ixvofen.Translation.Translator.Default.Filename)
                    Process.Start("notepad", file)
                Else
                    MsgBox("TranslationHelper for " & focusControl.Name & vbCrLf & focusControl.Text & " = ")
                End If

                Return True
        End Select

        ' returns to the control
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

    ''' <summary>
    ''' Copies the grid on the shown tab: tab 1 is results and tab 2 is specification. Other tabs
    ''' copy nothing. The specification grid is always copied whole, the results grid only when
    ''' chosen. The copy mode is set first because GetClipboardContent reads it. With no cell to copy
    ''' the clipboard is left as it was.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        If CopyOptions.ShowDialog() = DialogResult.OK Then
            If (Me.TabControl1.SelectedIndex = 1) Then
                ' Without the entire-grid option, only the cells the user has selected are copied.
                If CopyOptions.EntireGridButton.Checked Then Me.ResultsGrid.SelectAll()
                If CopyOptions.ColumnTitles.Checked Then
                    Me.ResultsGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                Else
                    Me.ResultsGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                End If
                ' Mono's GetClipboardContent holds the hidden columns too.
                If Me.ResultsGrid.SelectedCells.Count > 0 Then System.Windows.Forms.Clipboard.SetText(GridUtil.GetClipboardText(Me.ResultsGrid))

            ElseIf (Me.TabControl1.SelectedIndex = 2) Then
                Me.SpecificationGrid.SelectAll()
                If CopyOptions.ColumnTitles.Checked Then
                    Me.SpecificationGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                Else
                    Me.SpecificationGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                End If
                ' Mono's GetClipboardContent holds the hidden columns too.
                If Me.SpecificationGrid.SelectedCells.Count > 0 Then System.Windows.Forms.Clipboard.SetText(GridUtil.GetClipboardText(Me.SpecificationGrid))
            End If
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        ' Need to remember the current product type and model for next execution
        OptionsForm.TabControl1.SelectedIndex = 1
        ' The product type goes into settings and the model filter text into a local before the
        ' dialog, so both can be put back after ConfigureUI runs.
        My.Settings.LastProductType = Me.ProductType

        Dim currentModel As String = Me.ModelNameFilter.Text

        If OptionsForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ConfigureUI()
            ' Reset to original 
            Me.ProductType = My.Settings.LastProductType
            Me.ModelNameFilter.Text = currentModel
            Me.UpdateStatusBar()
        End If
    End Sub

    Private Sub RangesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangesToolStripMenuItem.Click
        OptionsForm.TabControl1.SelectedIndex = 0
        ' Same round trip as the Options command but opened on tab 0; the model filter text is not
        ' restored here.
        My.Settings.LastProductType = Me.ProductType

        If OptionsForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ConfigureUI()

            ' Reset to original 
            Me.ProductType = My.Settings.LastProductType
        End If
    End Sub

    Private Sub DiscountsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscountsToolStripMenuItem.Click
        ' Without discount sets (no Discounts.xml, or none in it) there is nothing to choose.
        If DiscountManager.DiscountSets.Count = 0 Then
            MsgBox(Translate("NoDiscountSets"), MsgBoxStyle.Information, AppTitle)
            Return
        End If
        ' The form is translated each time before it is shown, so its texts follow the current
        ' culture.
        TranslateControl(DiscountsForm)
        If DiscountsForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ConfigureUI()
        End If
    End Sub


    ''' <summary>
    ''' Turns a comma-separated list of name patterns into the filter form. Each word is trimmed,
    ''' and words without * or ? get a trailing * when implicitStartsWith is set. Inner dashes
    ''' become the one-character wildcard ?, while a leading dash is kept as an exclusion mark.
    ''' Example: "AB-12, -X1" with implicitStartsWith gives "AB?12*,-X1*". An empty string yields
    ''' one empty word, so the result is "", or "*" with implicitStartsWith.
    ''' </summary>
    Private Function NormalizeFilter(ByVal filterString As String, Optional ByVal implicitStartsWith As Boolean = False) As String
        Dim word As String
        Dim words() As String
        Dim buffer As New System.Text.StringBuilder

        words = filterString.Split(","c)
        For Each word In words
            word = Trim(word)
            If Not (word.Contains("*") OrElse word.Contains("?")) Then
                If implicitStartsWith Then word &= "*"
            End If
            ' A word starting with a dash is left whole, so "-A-B" keeps both of its dashes.
            If word.Contains("-") AndAlso Not word.StartsWith("-") Then
                word = word.Replace("-", "?")
            End If

            If buffer.Length > 0 Then buffer.Append(",")
            buffer.Append(word)
        Next
        Return buffer.ToString
    End Function

    ''' <summary>
    ''' Only when adiabatic selection is enabled for the current product type, adds an exclusion for
    ''' each of its ranges that lacks the adiabatic option; otherwise the filter is returned
    ''' unchanged. Dashes in range names become ? as in NormalizeFilter, so the leading - stays the
    ''' only exclusion mark. Example: "A*" with a non-adiabatic range "X-1" becomes "A*,-X?1".
    ''' </summary>
    Private Function ExcludeNonAdiabaticRanges(ByVal filterString As String) As String
        If Not AdiabaticHelper.Parameters(ProductType).Enabled Then Return filterString
        Dim buffer As New System.Text.StringBuilder(filterString)

        For Each Range As DataManager.Range In DataManager.Default.GetRanges(ProductType)
            If Not Range.AdiabaticOption Then
                ' The comma is added only after existing text, so an empty filter gives "-X?1"
                ' with no leading comma.
                If buffer.Length > 0 Then buffer.Append(",")
                buffer.Append("-")
                buffer.Append(Range.Name.Replace("-", "?"))
            End If
        Next
        Return buffer.ToString
    End Function

    ''' <summary>
    ''' Supplies variable values to the expression evaluator. Context must be an array whose first
    ''' element names the caller. For "OptionPricing", element 1 is a DataView whose first row is
    ''' used, and an optional element 2 is the specification cell. Any failure while reading cancels
    ''' the lookup instead of raising an error; other caller names leave the value unset.
    ''' </summary>
    Private Sub Evaluator_ValueObtaining(ByVal sender As Object, ByVal e As Brinebex.Ixvofen.ExpressionEvaluator.ValueObtainingEventArgs)

        Dim VarName As String
        Dim rowview As DataView
        Dim cell As DataGridViewCell
        Dim ex As Exception

        If Not IsArray(e.Context) Then
            MsgBox("Invalid Context parameter passed to Evalutor_ValueObtaining")
            Exit Sub
        End If

        VarName = e.Context(0)
        Select Case e.Context(0)
            Case "OptionPricing"
                Try
                    rowview = e.Context(1)
                    cell = Nothing
                    If e.Context.Length > 2 Then cell = e.Context(2)
                    e.VariableValue = Evaluator_GetCustomValue(e.VariableName, rowview.Item(0), cell)
                Catch ex
                    e.Cancel = True
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Reads a variable from the row, except sectionspercoil, which is tried in order. First comes
    ''' the Tag of the cell GetSpecCell gives for the spec cell's column and "sections", then a
    ''' non-null sectionspercoil column, then the sections column. Each later step runs only while
    ''' the value is still null or empty, and the result stays Nothing if none applies.
    ''' </summary>
    Private Function Evaluator_GetCustomValue(ByVal varName As String, ByVal row As DataRowView, ByVal specCell As DataGridViewCell) As Object

        Select Case varName
            Case "sectionspercoil"
                Dim cell As DataGridViewCell
                Dim value As String = Nothing

                If specCell IsNot Nothing Then
                    cell = GetSpecCell(specCell.ColumnIndex, "sections")
                    If cell IsNot Nothing Then
                        value = cell.Tag
                    End If
                End If
                ' Columns.Contains guards each read, so a table without that column skips the step
                ' instead of throwing.
                If String.IsNullOrEmpty(value) AndAlso row.Row.Table.Columns.Contains("sectionspercoil") AndAlso Not IsDBNull(row.Item("sectionspercoil")) Then
                    value = row.Item("sectionspercoil")
                End If
                If String.IsNullOrEmpty(value) AndAlso row.Row.Table.Columns.Contains("sections") Then
                    value = row.Item("sections")
                End If
                Return value
        End Select
        Return row.Item(varName)
    End Function

    Private Sub Evaluator_Trace(ByVal sender As Object, ByVal e As Brinebex.Ixvofen.ExpressionEvaluator.TraceEventArgs)
    End Sub

    Private Sub SpecificationGrid_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecificationGrid.CurrentCellDirtyStateChanged
        ' A check box edit otherwise stays pending until the cell loses focus, so the grid would
        ' not see the new value until then.
        If TypeOf (Me.SpecificationGrid.CurrentCell) Is DataGridViewCheckBoxCell Then
            ' Ensure click is committed immediately
            Me.SpecificationGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub TreeView_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView.NodeMouseDoubleClick
        ' Only the root node, the project, opens the properties dialog; item and result nodes
        ' ignore double clicks.
        If e.Node Is Me.TreeView.Nodes(0) Then
            'Do properties
            PropertiesForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the current project with an empty one after offering to save; Abort from
    ''' SaveProjectQuery leaves the old project in place. The engineer name and e-mail are taken
    ''' from settings.
    ''' </summary>
    Private Function NewProject() As DialogResult
        Dim saveAnswer As DialogResult

        saveAnswer = SaveProjectQuery()
        If saveAnswer = Windows.Forms.DialogResult.Abort Then Return saveAnswer
        Me.CurrentProject = New Brinebex.Ixvofen.SelProgNet.Project
        Me.CurrentProject.Engineer.Name = My.Settings.EngineerName
        Me.CurrentProject.Engineer.EmailAddress = My.Settings.EngineerEmail
        ' A new or opened project takes the next Add as a new item.
        Me.CurrentItemAddedToProject = False
        Me.UpdateProjectPane()
        ConfigureWindowTitle()
    End Function

    ''' <summary>
    ''' Offers to save, then asks for a .selprog file. Cancelling the file dialog returns Abort and
    ''' leaves the current project untouched. The chosen file is loaded through the Project
    ''' constructor, the add flag is reset and the path goes to the recently used list.
    ''' </summary>
    Private Function OpenProject() As DialogResult
        Dim openFile As System.Windows.Forms.OpenFileDialog
        Dim Filename As String
        Dim saveAnswer As DialogResult

        saveAnswer = SaveProjectQuery()
        If saveAnswer = Windows.Forms.DialogResult.Abort Then Return saveAnswer

        openFile = New OpenFileDialog
        With openFile
            .Title = "Open Project"
            .Filter = "Project Files (*.selprog)|*.selprog"
            .FilterIndex = 0
            .InitialDirectory = ""
            saveAnswer = .ShowDialog
            Select Case saveAnswer
                Case Windows.Forms.DialogResult.OK
                    Filename = .FileName

                    Me.CurrentProject = New Brinebex.Ixvofen.SelProgNet.Project(Filename)
                    Me.CurrentItemAddedToProject = False
                    UpdateProjectPane()
                    ConfigureWindowTitle()
                    MruList.Add(openFile.FileName)
                Case Else
                    Return Windows.Forms.DialogResult.Abort
            End Select
        End With
    End Function

    ''' <summary>
    ''' Opens a file from the recently used list without a dialog. A missing file falls back to the
    ''' Open dialog. An exception while loading is shown and returns Abort, and the current project
    ''' is kept.
    ''' </summary>
    Private Function ReopenProject(ByVal filename As String) As DialogResult
        Dim saveAnswer As DialogResult

        saveAnswer = SaveProjectQuery()
        If saveAnswer = Windows.Forms.DialogResult.Abort Then Return saveAnswer

        If Not System.IO.File.Exists(filename) Then
            Return OpenProject()
        End If
        Try
            Me.CurrentProject = New Brinebex.Ixvofen.SelProgNet.Project(filename)
            Me.CurrentItemAddedToProject = False
            UpdateProjectPane()
            ConfigureWindowTitle()
            MruList.Add(filename)
            Return Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Open Project")
            Return Windows.Forms.DialogResult.Abort
        End Try
    End Function

    ''' <summary>
    ''' Asks user whether to save project in use
    ''' </summary>
    ''' <returns>Abort if user wants to abort,
    ''' None if not asked for a response, 
    ''' No if User DOESN'T want to save,
    ''' the result of saving if (s)he DOES</returns>
    Private Function SaveProjectQuery() As DialogResult
        Dim message As String
        Dim answer As MsgBoxResult

        ' A project with no unsaved changes is not prompted for.
        If Not Me.CurrentProject.IsDirty Then Return System.Windows.Forms.DialogResult.None

        message = String.Format("Save changes to '{0}'?", Me.CurrentProject.Name, Me.CurrentProject.IsDirty, Me.CurrentProject.NeedsSaveAs)

        answer = MsgBox(message, MsgBoxStyle.YesNoCancel, "Confirm")

        Select Case answer
            Case Windows.Forms.DialogResult.Yes
                ' Yes passes on SaveProject's result, which is Abort when a Save As dialog is
                ' cancelled, so callers stop just as they do on Cancel.
                Return SaveProject()
            Case Windows.Forms.DialogResult.No
                Return Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel
                ' Cancel maps to Abort, the value callers test to stop.
                Return Windows.Forms.DialogResult.Abort
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Saves to the existing path, or goes through SaveProjectAs when the project needs a path
    ''' first; SaveProjectAs sets FullPath and calls back here. After saving, the tree, window title
    ''' and recently used list are refreshed.
    ''' </summary>
    Private Function SaveProject() As DialogResult
        If Me.CurrentProject.NeedsSaveAs Then
            Return SaveProjectAs()
        End If

        Me.CurrentProject.Save()
        Me.UpdateProjectPane()
        Me.ConfigureWindowTitle()
        Me.MruList.Add(Me.CurrentProject.FullPath)

        Return Windows.Forms.DialogResult.OK
    End Function

    ''' <summary>
    ''' Shows a save dialog seeded with the current path. On OK the chosen name becomes FullPath and
    ''' SaveProject writes it; any other answer returns Abort and writes nothing.
    ''' </summary>
    Private Function SaveProjectAs() As DialogResult
        Dim saveFile As New SaveFileDialog
        Dim saveAnswer As DialogResult

        With saveFile
            .Title = "Save Project"
            .Filter = "Project Files (*.selprog)|*.selprog"
            .FilterIndex = 0
            .DefaultExt = ".selprog"
            .AddExtension = True
            .InitialDirectory = ""
            .FileName = Me.CurrentProject.FullPath

            saveAnswer = .ShowDialog()

            Select Case saveAnswer
                Case DialogResult.OK
                    Me.CurrentProject.FullPath = saveFile.FileName
                    Return SaveProject()
                Case Else
                    Return Windows.Forms.DialogResult.Abort
            End Select
        End With
    End Function

    Private Sub UpdateProjectPane()
        ' Clearing and re-adding every node keeps the tree in line with the project after any
        ' change. Selection is lost each time, and ExpandAll at the end reopens every node.
        Me.TreeView.Nodes.Clear()
        Dim projectNode As TreeNode = Me.TreeView.Nodes.Add(CurrentProject.Name)
        projectNode.Tag = Me.CurrentProject
        Dim item As TreeNode
        Dim result As TreeNode

        For Each Item1 As Brinebex.Ixvofen.SelProgNet.ProjectItem In CurrentProject.Items
            item = projectNode.Nodes.Add(Item1.Name)
            item.Tag = Item1
            For Each Item2 As Brinebex.Ixvofen.SelProgNet.ProjectItemResult In Item1.Results
                ' Result nodes are labelled by the result's "model" value.
                result = item.Nodes.Add(Item2.Item("model"))
                result.Tag = Item2
            Next
        Next
        projectNode.ExpandAll()
    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        NewProject()
    End Sub

    '///////////////////////
    '// Open project menu
    '///////////////////////
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        OpenProject()
    End Sub

    '///////////////////////
    '// Save project menu
    '///////////////////////
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveProject()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintTest.Click, PrintToolStripMenuItem.Click
        My.Forms.PrintDialog.ShowDialog()
    End Sub

    '///////////////////////
    '// Save project as menu
    '///////////////////////
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveProjectAs()
    End Sub


    '/////////////////////////////////
    '//  Add current result to project
    '/////////////////////////////////
    Private Sub AddToProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToProjectToolStripMenuItem.Click
        ' The first Add after a new, opened or cleared project creates a project item from the
        ' root of ResultsDoc. Later Adds put rows into the last item in Items.
        If Not Me.CurrentItemAddedToProject Then
            Me.CurrentProject.Items.Add("", Me.ResultsDoc.DocumentElement, True)
            Me.CurrentItemAddedToProject = True
        End If
        ' Each selected row is matched, by its id cell, to the results XML row node with the same
        ' id attribute.
        For i As Integer = Me.ResultsGrid.SelectedRows.Count - 1 To 0 Step -1
            Dim Row As DataGridViewRow = Me.ResultsGrid.SelectedRows.Item(i)
            Dim ID As String = CStr(Row.Cells("id").Value)
            Dim Node As Xml.XmlNode = Me.ResultsDoc.SelectSingleNode("//results/row[@id='" & ID & "']")
            ' A row that the item holds already is not added again.
            Dim Results As Brinebex.Ixvofen.SelProgNet.ProjectItemResultsCollection = Me.CurrentProject.Items(Me.CurrentProject.Items.Count - 1).Results
            If Not Results.Contains(ID) Then Results.Add(Node)
        Next
        Me.UpdateProjectPane()
    End Sub

    ''' <summary>
    ''' Acts on the node that the Opening handler selected under the mouse, choosing the action by
    ''' the Tag's type.
    ''' </summary>
    Private Sub ProjectContextMenu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ProjectContextMenu.ItemClicked
        If e.ClickedItem Is PropertiesMenuItem Then PropertiesForm.ShowDialog()

        If e.ClickedItem Is ClearAllMenuItem Then
            If TypeOf (TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.ProjectItem Then
                Dim selectedItem As Brinebex.Ixvofen.SelProgNet.ProjectItem

                selectedItem = CType(TreeView.SelectedNode.Tag, Brinebex.Ixvofen.SelProgNet.ProjectItem)
                If MsgBox("ConfirmClearAllProjectItem", _
                        MsgBoxStyle.YesNo, "Confirm") = _
                        MsgBoxResult.Yes Then
                    selectedItem.Results.Clear()
                    ' With the item's results gone the flag is reset, so the next Add creates a
                    ' new item.
                    Me.CurrentItemAddedToProject = False
                    Me.UpdateProjectPane()
                End If
            ElseIf TypeOf (TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.Project Then
                If MsgBox("ConfirmClearAllProject", _
                        MsgBoxStyle.YesNo, "Confirm") = _
                        MsgBoxResult.Yes Then
                    ' Removing every item also resets the flag, so the next Add starts a fresh
                    ' item.
                    Me.CurrentProject.Items.Clear()
                    Me.CurrentItemAddedToProject = False
                    Me.UpdateProjectPane()
                End If
            End If

        End If

        If e.ClickedItem Is RenameMenuItem Then
            TreeView.SelectedNode.BeginEdit()
        End If

        If e.ClickedItem Is DeleteMenuItem Then
            If TypeOf (TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.ProjectItemResult Then
                Dim result As Brinebex.Ixvofen.SelProgNet.ProjectItemResult

                result = CType(TreeView.SelectedNode.Tag, Brinebex.Ixvofen.SelProgNet.ProjectItemResult)
                If MsgBox("ConfirmDeleteResult", _
                        MsgBoxStyle.YesNo, "Confirm") = _
                        MsgBoxResult.Yes Then
                    ' A result is removed through its owning item's collection.
                    result.ProjectItem.Results.Remove(result)
                    Me.UpdateProjectPane()
                End If
            ElseIf TypeOf (TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.ProjectItem Then
                Dim item As Brinebex.Ixvofen.SelProgNet.ProjectItem

                item = CType(TreeView.SelectedNode.Tag, Brinebex.Ixvofen.SelProgNet.ProjectItem)
                If MsgBox("ConfirmDeleteProjectItem", _
                        MsgBoxStyle.YesNo, "Confirm") = _
                        MsgBoxResult.Yes Then
                    item.Project.Items.Remove(item)
                    ' Resetting the flag stops the next Add from filling whichever item is now
                    ' last.
                    Me.CurrentItemAddedToProject = False
                    Me.UpdateProjectPane()
                End If
            End If

        End If


        If e.ClickedItem Is CancelMenuItem Then Return
    End Sub

    ''' <summary>
    ''' Selects the node under the mouse before the menu shows, so ItemClicked and the label edit
    ''' act on it; a click on empty tree space cancels the menu. Entries then depend on the node
    ''' type. The project gets properties, delete all items and rename; an item gets delete all
    ''' results, rename and delete; a result gets only delete. Delete all is hidden when there is
    ''' nothing to delete, and any other Tag cancels the menu.
    ''' </summary>
    Private Sub ProjectContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ProjectContextMenu.Opening
        Dim clientPosition As Point
        Dim treePosition As Windows.Forms.TreeViewHitTestInfo

        clientPosition = Me.TreeView.PointToClient(Control.MousePosition)
        treePosition = TreeView.HitTest(clientPosition)

        If treePosition.Node IsNot Nothing Then
            Me.TreeView.SelectedNode = treePosition.Node
        Else
            e.Cancel = True
            Return
        End If

        If Me.TreeView.SelectedNode IsNot Nothing Then
            If TypeOf (Me.TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.Project Then
                Me.PropertiesMenuItem.Visible = True
                Me.ClearAllMenuItem.Text = "Delete all items"
                Me.ClearAllMenuItem.Visible = Not CType(TreeView.SelectedNode.Tag, Brinebex.Ixvofen.SelProgNet.Project).Items.Count = 0
                Me.RenameMenuItem.Visible = True
                Me.DeleteMenuItem.Visible = False
                Return
            ElseIf TypeOf (Me.TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.ProjectItem Then
                Me.PropertiesMenuItem.Visible = False
                ClearAllMenuItem.Text = "Delete all results"
                Me.ClearAllMenuItem.Visible = Not CType(TreeView.SelectedNode.Tag, Brinebex.Ixvofen.SelProgNet.ProjectItem).Results.Count = 0
                Me.RenameMenuItem.Visible = True
                Me.DeleteMenuItem.Visible = True
                Return
            ElseIf TypeOf (Me.TreeView.SelectedNode.Tag) Is Brinebex.Ixvofen.SelProgNet.ProjectItemResult Then
                PropertiesMenuItem.Visible = False
                ClearAllMenuItem.Visible = False
                Me.RenameMenuItem.Visible = False
                Me.DeleteMenuItem.Visible = True
                Return
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub TreeView_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeView.AfterLabelEdit
        ' An empty or Nothing label, as when the edit is cancelled, changes nothing.
        If String.IsNullOrEmpty(e.Label) Then Exit Sub

        ' Only projects and items take the new name; the pane is then rebuilt from the renamed
        ' objects.
        If TypeOf (e.Node.Tag) Is Brinebex.Ixvofen.SelProgNet.Project Then
            DirectCast(e.Node.Tag, Brinebex.Ixvofen.SelProgNet.Project).Name = e.Label
        ElseIf TypeOf (e.Node.Tag) Is Brinebex.Ixvofen.SelProgNet.ProjectItem Then
            DirectCast(e.Node.Tag, Brinebex.Ixvofen.SelProgNet.ProjectItem).Name = e.Label
        End If
        UpdateProjectPane()

        Me.TabControl1LastSelectedTab = Nothing

    End Sub

#Region "Set up Diagnostics Windows Checkbox event "
    Private Sub ViewDiagnostics_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewDiagnostics.CheckedChanged
        DiagnosticsForm.Visible = Me.ViewDiagnostics.Checked
    End Sub
#End Region

    Private Sub ProductTypeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProductTypeList.SelectedIndexChanged
        Me.ProductType = Brinebex.Ixvofen.Windows.Forms.ListUtil.GetSelectedValue(Me.ProductTypeList.ComboBox)
    End Sub

    ''' <summary>
    ''' Finds a value's position in a list of TextValuePair or string entries, comparing
    ''' case-insensitively, with TextValuePair matched by Value. Other entry types are skipped, and
    ''' -1 means not found. The index comes back boxed as Object.
    ''' </summary>
    Private Function GetIndexOfValue(ByVal list As System.Collections.IList, ByVal value As String) As Object
        For i As Integer = 0 To list.Count - 1
            If TypeOf (list(i)) Is Brinebex.Ixvofen.Translation.TextValuePair Then
                With CType(list(i), Brinebex.Ixvofen.Translation.TextValuePair)
                    If String.Compare(.Value, value, True) = 0 Then Return i
                End With
            ElseIf TypeOf (list(i)) Is String Then
                If String.Compare(CStr(list(i)), value, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function


    ''' <summary>
    ''' Translates every open form again and starts a fresh translations log. The open forms are
    ''' copied to a list first, so the loop does not run over Application.OpenForms itself while
    ''' controls change.
    ''' </summary>
    Private Sub Translate()
        Dim stepTimer As New DRARONIX.Utility.StepTimer
        stepTimer.AddStep("Translate")

        translations = New Text.StringBuilder

        Dim forms As New List(Of System.Windows.Forms.Form)
        For Each frm As Form In System.Windows.Forms.Application.OpenForms
            forms.Add(frm)
        Next
        For Each frm As Form In forms
            If frm IsNot Nothing Then
                TranslateControl(frm)
            End If
        Next
        forms.Clear()
    End Sub


    ''' <summary>
    ''' Translates one control and, for plain controls, all of its children. ITranslatable controls
    ''' translate themselves, combo boxes get their list from the translator and tool strips walk
    ''' their items. These three cases and NumericUpDown return before the child loop. Any exception
    ''' is written to the translations log and ends that control's subtree.
    ''' </summary>
    Friend Sub TranslateControl(ByVal ctl As System.Windows.Forms.Control)
        Try
            If TypeOf (ctl) Is Brinebex.Ixvofen.Translation.ITranslatable Then
                DirectCast(ctl, Brinebex.Ixvofen.Translation.ITranslatable).Translate(MyTranslator.Culture, MyTranslator)
                Return
            ElseIf TypeOf (ctl) Is ComboBox Then
                TranslateComboBox(CType(ctl, ComboBox))
                Return
            ElseIf TypeOf (ctl) Is NumericUpDown Then
                ' Nothing for the moment
                Return
            ElseIf TypeOf (ctl) Is ToolStrip Then
                For Each ti As Object In DirectCast(ctl, ToolStrip).Items
                    TranslateToolStripItem(ti)
                Next
                Return
            Else
                ' A control is looked up first by name in the controls section. When that gives
                ' nothing or the name back, its current text is translated as a phrase instead.
                Dim val As String = MyTranslator.Translate(ctl.Name, "controls", MyTranslator.Culture)
                If Not (val = "" OrElse val = ctl.Name) Then
                    ctl.Text = val
                Else
                    ctl.Text = MyTranslator.Translate(ctl.Text, "phrases", MyTranslator.Culture)
                End If
                translations.AppendLine(String.Concat("Controls", vbTab, ctl.Name, vbTab, ctl.GetType().Name, vbTab, ctl.Text))

                ' The final text is written back under the control's name; unnamed controls cannot
                ' be keyed and are not stored.
                If ctl.Name <> "" Then
                    MyTranslator.Update("controls", ctl.Name, ctl.Text)
                End If
            End If

            If ctl.HasChildren Then
                For Each childControl As Control In ctl.Controls
                    TranslateControl(childControl)
                Next
            End If
        Catch ex As Exception
            translations.AppendLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a combo box's items only when the translation for its key holds "=", which marks a
    ''' text=value list for TextValuePair.ParseList; otherwise the box is left alone. The key is
    ''' itemName, else the box's Name, else its ToString.
    ''' </summary>
    Private Sub TranslateComboBox(ByVal cbo As ComboBox, Optional ByVal itemName As String = "")
        Dim val As String

        If String.IsNullOrEmpty(itemName) Then itemName = cbo.Name
        If String.IsNullOrEmpty(itemName) Then itemName = cbo.ToString

        val = MyTranslator.Translate(itemName, "controls")
        If val.Contains("=") Then
            cbo.DisplayMember = "Text"
            cbo.ValueMember = "Value"
            Dim index As Integer = cbo.SelectedIndex
            Try
                ' Redraw is suspended around the rebinding and restored in Finally even if parsing
                ' throws.
                DisableRedraw(cbo)
                cbo.DataSource = Brinebex.Ixvofen.Translation.TextValuePair.ParseList(val)
                ' The old index is restored only while it is still inside the new list; -1, no
                ' selection, also passes and clears the selection.
                If index < cbo.Items.Count Then cbo.SelectedIndex = index
            Finally
                EnableRedraw(cbo)
            End Try
        End If
    End Sub

    Private Sub TranslateToolStripComboBox(ByVal tcb As ToolStripComboBox)
        ' The tool strip item's Name is passed as the key, since otherwise the inner ComboBox's
        ' own Name would be used.
        TranslateComboBox(tcb.ComboBox, tcb.Name)
    End Sub

    ''' <summary>
    ''' Logs the item with its text as it was before translation, then translates it. Combo boxes go
    ''' through TranslateComboBox; other items are looked up by name and then by text as a phrase.
    ''' Drop-down items are walked after the Try, so an error on a menu item is logged and its
    ''' children are still translated.
    ''' </summary>
    Private Sub TranslateToolStripItem(ByVal tsi As ToolStripItem)
        Dim val As String
        translations.AppendLine(String.Concat("Controls", vbTab, _
                                              tsi.Name, vbTab, _
                                              tsi.GetType().Name, vbTab, _
                                              tsi.Text))
        Try
            If TypeOf (tsi) Is ToolStripComboBox Then
                TranslateToolStripComboBox(DirectCast(tsi, ToolStripComboBox))
            Else
                val = MyTranslator.Translate(tsi.Name, "controls")
                If val <> "" AndAlso val <> tsi.Name Then
                    tsi.Text = val
                Else
                    tsi.Text = MyTranslator.Translate(tsi.Text, "phrases")
                End If
            End If
            If tsi.Name <> "" Then MyTranslator.Update("controls", tsi.Name, tsi.Text)
        Catch ex As Exception
            translations.AppendLine(ex.Message)
        End Try
        If TypeOf (tsi) Is ToolStripMenuItem Then
            For Each tsi2 As ToolStripItem In DirectCast(tsi, ToolStripMenuItem).DropDownItems
                TranslateToolStripItem(tsi2)
            Next
        End If
    End Sub

End Class
