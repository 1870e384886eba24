' Handles user interaction on the main selection form: text size, grid context menus, dragging
' results to the project tree, Excel export, saved slider and column states, unit-system
' switching, and the advanced and adiabatic property dialogs. Results-grid handlers share the
' hit-test state stored in the grid's Tag by the mouse-down handler, so the context-menu and
' hide-column handlers depend on a mouse-down having happened first. Slider positions are kept as
' "Name;Value" strings in application settings. A nested class runs the external updater on a
' background thread, and the constructor starts that check after building the form.
Imports Brinebex.SelProgNet.Extensions
Imports Brinebex.Ixvofen.Utility
Imports Brinebex.Ixvofen
Imports System.Windows.Forms
Imports System.Text
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Math
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports MigraDoc
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.RtfRendering
Imports MigraDoc.Rendering
Imports Brinebex.Ixvofen.SelProg
Imports System.Diagnostics
Imports NLog
Imports Brinebex.Ixvofen.Translation
Imports System.Web
Imports Brinebex.SelProg
Imports System.ComponentModel
Imports Brinebex.Ixvofen.Windows.Forms


Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Win32 message call, used only to send WM_SETREDRAW to a control's window handle.
  ''' </summary>
  <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
  Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
  End Function

  ''' <summary>
  ''' WM_SETREDRAW: wParam zero stops a window repainting, and any nonzero wParam turns repainting
  ''' back on.
  ''' </summary>
  Private Const WM_SETREDRAW As Integer = 11

  ''' <summary>
  ''' Per-row flags for results-grid cell formatting. The column-index fields start at -1 and
  ''' SetData does not set them.
  ''' </summary>
  Private Class ResultsGridCellFormattingHelper
    Public RowIndex As Integer = -1
    Public IsBestPrice As Boolean = False
    Public IsBestFootprint As Boolean = False
    Public IsBestCop As Boolean = False
    Public PriceColumnIndex As Integer = -1
    Public FootprintColumnIndex As Integer = -1
    Public CopColumnIndex As Integer = -1
    Public IsApplicable As Boolean = False
    Public IsBestRow As Boolean = False
    ''' <summary>
    ''' Sets the best-price, best-footprint and best-COP flags from the letters in the marker
    ''' string, ignoring case. For example "pc" becomes "PC", which sets IsBestPrice and IsBestCop,
    ''' so IsBestRow is True. An empty string leaves every flag False.
    ''' </summary>
    Public Sub SetData(rowIndex As Integer, data As String)
      Me.RowIndex = rowIndex
      data = data.ToUpper()
      Me.IsBestPrice = data.Contains("P")
      Me.IsBestFootprint = data.Contains("F")
      Me.IsBestCop = data.Contains("C")
      Me.IsBestRow = Me.IsBestPrice Or Me.IsBestFootprint Or Me.IsBestCop
    End Sub
  End Class


  ''' <summary>
  ''' Base to display the form to the end user
  ''' </summary>
  Friend WithEvents ToolStripContainer As ToolStripContainer
  ''' <summary>
  ''' Declared WithEvents so this form can handle the updater's events. The constructor calls it to
  ''' start a background check.
  ''' </summary>
  Protected WithEvents Updater As New AppUpdater

  ''' <summary>
  ''' Captured once when the form is created, so the starting culture stays available after the UI
  ''' language changes.
  ''' </summary>
  Public ReadOnly InitialCulture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture

  ''' <summary>
  ''' Used as the offset to the first data column in the specification grid, so selected result i
  ''' maps to column 3 + i.
  ''' </summary>
  Private SpecGridFixedColumnCount As Integer = 3 ' the part, quantity, and manufacturer columns

  Friend WithEvents Evaluator As New Brinebex.Ixvofen.ExpressionEvaluator

  Friend WithEvents MruList As DRARONIX.Utility.MruCollection = New DRARONIX.Utility.MruCollection

  Friend WithEvents UsageLogger As New UsageLogger()

  Friend DiscountManager As New Brinebex.Ixvofen.SelProgNet.DiscountManager()

  Friend MyTranslator As Translator = Translator.Default

  Friend TempFileList As TempFileList = New TempFileList

  Friend AdiabaticHelper As New AdiabaticHelper
  ''' <summary>
  ''' Not used in the code shown here.
  ''' </summary>
  Private ResultsCount As Integer = 0
  ' Table to display alchemy result alternatives
  Friend AlternativeResultsTable As DataTable = Nothing

  ''' <summary>
  ''' Id of the results grid's current row, taken from the "id" cell when a column header is
  ''' clicked. Row indexes change on a re-sort, so the id is stored instead.
  ''' </summary>
  Private ResultsGridCurrentRowKey As String
  ''' <summary>
  ''' Ids of all selected results rows, captured together with the current-row key.
  ''' </summary>
  Private ResultsGridSelectedRowKeys As List(Of String)

  ''' <summary>
  ''' Holds the unit system the specification grid is shown in. It is refreshed whenever the unit
  ''' list changes.
  ''' </summary>
  Friend SpecificationGridUnitSystem As String = "SI"
  Private OptionGridFixedColumnCount As Integer = 2 ' first column and then DP ID

  Public CurrentProject As New Brinebex.Ixvofen.SelProgNet.Project
  Private CurrentItemAddedToProject As Boolean = False

  Friend translations As New StringBuilder
  ''' <summary>
  ''' A value of 0 means the user has not set a hot-gas temperature; the advanced dialog then shows
  ''' the standard value.
  ''' </summary>
  Friend UserHotGasTemp As Double = 0

  ''' <summary>
  ''' Compares the given value against the Value of each TextValuePair item and skips items of any
  ''' other type. If nothing matches, the loop ends and the function returns VB's default, False.
  ''' </summary>
  Private Function TranslatedComboContains(cbo As ComboBox, value As String) As Boolean
    For index As Integer = 0 To cbo.Items.Count - 1
      If TypeOf cbo.Items(index) Is TextValuePair Then
        If DirectCast(cbo.Items(index), TextValuePair).Value = value Then
          Return True
        End If
      End If
    Next
  End Function


  ''' <summary>
  ''' Stops the control repainting while many changes are made. Pair it with EnableRedraw, or the
  ''' control stays frozen.
  ''' </summary>
  Private Sub DisableRedraw(c As Control)
    With c
      SendMessage(.Handle, WM_SETREDRAW, New IntPtr(CInt(False)), IntPtr.Zero)
    End With
  End Sub

  ''' <summary>
  ''' CInt(True) is -1 in VB, which gives a nonzero wParam and turns repainting back on. Refresh
  ''' then repaints whatever changed while redraw was off.
  ''' </summary>
  Private Sub EnableRedraw(c As Control)
    With c
      SendMessage(.Handle, WM_SETREDRAW, New IntPtr(CInt(True)), IntPtr.Zero)
      .Refresh()
    End With
  End Sub

  ''' <summary>
  ''' The whole container is hidden while the form font grows by one point, so children resize to
  ''' the inherited font without repainting at each step.
  ''' </summary>
  Private Sub LargerTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LargerTextToolStripMenuItem.Click
    Dim font As System.Drawing.Font = Me.Font
    Me.ToolStripContainer.Hide()
    Me.Font = New System.Drawing.Font(font.FontFamily, font.Size + 1, font.Style)
    Me.ToolStripContainer.Show()
  End Sub

  Private Sub SmallerTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SmallerTextToolStripMenuItem.Click
    Dim font As System.Drawing.Font = Me.Font
    ' Stops the font reaching zero or below. For example, size 1 gives 0, so nothing changes.
    If font.Size - 1 <= 0 Then Return
    Me.ToolStripContainer.Hide()
    Me.Font = New System.Drawing.Font(font.FontFamily, font.Size - 1, font.Style)
    Me.ToolStripContainer.Show()
  End Sub

  Private Sub ResultsGrid_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ResultsGrid.MouseDown
    ' Records the click in the grid's DataGridViewState. The context-menu and hide-column handlers
    ' read this stored hit test later.
    If TypeOf Me.ResultsGrid.Tag Is DataGridViewState Then
      With DirectCast(Me.ResultsGrid.Tag, DataGridViewState)
        .UpdateState(e)
      End With
    End If
    Dim hti = Me.ResultsGrid.HitTest(e.X, e.Y)
    ' Mono's grid sorts on a right click on a header too, so the rows are recorded for that as well.
    If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso hti.Type <> System.Windows.Forms.DataGridViewHitTestType.ColumnHeader Then
      Return
    End If
    If hti.Type <> System.Windows.Forms.DataGridViewHitTestType.ColumnHeader Then
      ' A press anywhere except a header starts a copy drag with the grid itself as the data. The
      ' TreeView accepts this payload.
      Me.ResultsGrid.DoDragDrop(Me.ResultsGrid, DragDropEffects.Copy)
    End If

    ' A header click comes before a re-sort, so the current and selected rows are saved by their
    ' "id" cell first.
    If hti.Type = System.Windows.Forms.DataGridViewHitTestType.ColumnHeader Then
      ResultsGridCurrentRowKey = ""
      ResultsGridSelectedRowKeys = New List(Of String)
      If Me.ResultsGrid.CurrentRow IsNot Nothing Then
        ResultsGridCurrentRowKey = CStr(ResultsGrid.CurrentRow.Cells("id").Value)
        Log(LogLevel.Trace, "ResultsGrid current row: " & ResultsGridCurrentRowKey)
      End If
      If Me.ResultsGrid.SelectedRows IsNot Nothing Then
        For Each row As DataGridViewRow In Me.ResultsGrid.SelectedRows
          ResultsGridSelectedRowKeys.Add(CStr(row.Cells("id").Value))
          Log(LogLevel.Trace, "ResultsGrid selected row: " & row.Cells("id").Value)
        Next
      End If
    End If
  End Sub

  Private Sub TreeView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView.DragEnter
    ' Only a DataGridView payload, which is a drag from the results grid, may be dropped. Any
    ' other data shows the no-drop cursor.
    If e.Data.GetDataPresent(GetType(DataGridView)) Then
      e.Effect = DragDropEffects.Copy
    Else
      e.Effect = DragDropEffects.None
    End If
  End Sub

  Private Sub TreeView_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles TreeView.DragLeave
  End Sub

  Private Sub TreeView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView.DragDrop
    ' A drop does the same thing as the Add to Project command, passing the drag arguments in
    ' place of the click arguments.
    AddToProjectToolStripMenuItem_Click(sender, e)
  End Sub

  Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
    ' The splash screen is reused as the About box: it is centred on this form, shows its close
    ' label and opens modally.
    SplashScreen1.StartPosition = FormStartPosition.CenterParent
    SplashScreen1.CloseLabel.Visible = True
    SplashScreen1.ShowDialog()
  End Sub


  Private Sub SpecContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles SpecContextMenu.Opening
    ' Recalculate applies only to dry coolers. The adiabatic item needs a condenser or dry cooler
    ' and the helper for that product type enabled. VB's non-short-circuit And evaluates the
    ' helper lookup for every product type.
    RecalculateToolStripMenuItem.Enabled = Me.ProductType = "dryc"
    AdiabaticToolStripMenuItem.Enabled = (Me.ProductType = "cond" OrElse Me.ProductType = "dryc") And AdiabaticHelper(Me.ProductType).Enabled
    ' The menu opens if any item is enabled. If none are, Opening is cancelled so an empty menu
    ' never appears.
    For Each item As ToolStripMenuItem In Me.SpecContextMenu.Items
      If item.Enabled Then Return
    Next
    e.Cancel = True
  End Sub

  Private Sub RecalculateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalculateToolStripMenuItem.Click
    ' Only an OK from the recalculation dialog rebuilds the options grid for the current product
    ' type.
    If RecalcForm.ShowDialog() = DialogResult.OK Then
      Me.PopulateOptionsGrid(Me.ProductType)
    End If

  End Sub

  Private Sub AdiabaticToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdiabaticToolStripMenuItem.Click
    ' For each selected result, the row's id finds its adiabatic system calculation. Its spec
    ' column is found by selection position plus the fixed-column offset, so the first selected
    ' row uses spec column 3.
    For rowid = 0 To Me.ResultsGrid.SelectedRows.Count - 1
      Dim gridRow As DataGridViewRow = Me.ResultsGrid.SelectedRows(rowid)
      Dim selectionKey As String = CType(gridRow.Cells("id").Value, String)
      Dim selectedPart As String = GetSpecCellValue(SpecGridFixedColumnCount + rowid, "part")
      Dim node As XmlNode = Me.ResultsDoc.SelectSingleNode($"//results/row[@id='{selectionKey}']")
      Dim calculator As AdiabaticCalculator = Me.AdiabaticHelper.SystemCalculation(selectionKey)
      AdiabaticCalculator.Dump(calculator, selectedPart)
      ' A price calculator is built for the same model, using the sparge-pipe material currently
      ' chosen on the adiabatic properties form, and dumped next to the system calculation.
      Dim pc As New AdiabaticCalculator.PriceCalculator With {
          .DataManager = DataManager.Default,
          .ProductType = Me.ProductType,
          .ModelName = GetSpecCellValue(SpecGridFixedColumnCount + rowid, "part"),
          .Material = ListUtil.GetSelectedValue(My.Forms.AdiabaticPropertiesForm.SpargePipeMaterial)
        }
      AdiabaticCalculator.Dump(pc, selectedPart)
    Next
  End Sub


  Private Sub ExportExcelButton_Click(sender As Object, e As EventArgs) Handles ExportExcelButton.Click
    Try
      ' Tab 1 exports the results grid, tab 2 the specification grid and tab 3 the options grid.
      ' Any other tab exports nothing.
      If TabControl1.SelectedIndex = 1 Then
        Dim excel = New ExcelProducer(Me.ResultsGrid)
        excel.Execute()
      ElseIf TabControl1.SelectedIndex = 2 Then
        Dim excel = New ExcelProducer(Me.SpecificationGrid)
        excel.Execute()
      ElseIf TabControl1.SelectedIndex = 3 Then
        Dim excel = New ExcelProducer(Me.OptionsGrid)
        excel.Execute()
      End If
    Catch ex As Exception
      ' Any export failure is shown to the user and not rethrown.
      MsgBox($"There was an error exporting the grid to Excel.{vbCrLf}{ex.Message}")
    End Try
  End Sub

  Private Sub Grid_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles ResultsGrid.ColumnDisplayIndexChanged
    ' Column order and widths are stored per product type, so each product keeps its own layout.
    GridUtil.SaveGridState(DirectCast(sender, DataGridView), Me.ProductType)
  End Sub

  Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles ResultsGrid.ColumnWidthChanged
    GridUtil.SaveGridState(DirectCast(sender, DataGridView), Me.ProductType)
  End Sub

  Private Sub HideColumnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HideColumnToolStripMenuItem.Click
    If TypeOf Me.ResultsGrid.Tag Is DataGridViewState Then
      With DirectCast(Me.ResultsGrid.Tag, DataGridViewState)
        ' The column comes from the last mouse-down hit test. A negative index means no column was
        ' hit, and nothing is hidden.
        If .HitTestInfo.ColumnIndex >= 0 Then
          Me.ResultsGrid.Columns(.HitTestInfo.ColumnIndex).Visible = False
        End If
      End With
    End If

  End Sub

  Private Sub ResetColumnsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetColumnsToolStripMenuItem.Click
    ' The saved layout is cleared first, and the grid is then rebuilt so the default layout takes
    ' effect.
    GridUtil.ResetGridState(Me.ResultsGrid, Me.ProductType)
    Me.PopulateResultsGrid()
  End Sub

  Private Sub ResultsGrid_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles ResultsGrid.CellContextMenuStripNeeded
    ' Data rows offer Add to Project, and the header row offers Hide Column.
    Me.AddToProjectToolStripMenuItem.Visible = e.RowIndex >= 0
    Me.HideColumnToolStripMenuItem.Visible = e.RowIndex < 0
    ' A right click on a row that is not selected gets the empty menu, so commands never act on
    ' rows other than the ones shown as selected.
    If e.RowIndex >= 0 AndAlso Not Me.ResultsGrid.Rows(e.RowIndex).Selected Then
      e.ContextMenuStrip = EmptyContextMenuStrip
    End If

  End Sub


  '-========================================
  '-======== Manage Sliders State ==========
  '-========================================
  Private Sub SaveTrackBarStates()
    ' Each of the six sliders is saved under its own control name, so condenser and dry-cooler
    ' weights are kept separately.
    SaveTrackBarState(Me.CondPriceTrackBar)
    SaveTrackBarState(Me.CondFootprintTrackBar)
    SaveTrackBarState(Me.CondEnergyEffTrackBar)
    SaveTrackBarState(Me.DryCPriceTrackBar)
    SaveTrackBarState(Me.DryCFootprintTrackBar)
    SaveTrackBarState(Me.DryCEnergyEffTrackBar)
  End Sub

  Private Sub LoadTrackBarStates()
    LoadTrackBarState(Me.CondPriceTrackBar)
    LoadTrackBarState(Me.CondFootprintTrackBar)
    LoadTrackBarState(Me.CondEnergyEffTrackBar)
    LoadTrackBarState(Me.DryCPriceTrackBar)
    LoadTrackBarState(Me.DryCFootprintTrackBar)
    LoadTrackBarState(Me.DryCEnergyEffTrackBar)
  End Sub

  ''' <summary>
  ''' Stores the slider as "Name;Value", for example "CondPriceTrackBar;3". An existing entry for
  ''' the same name is replaced, and otherwise a new one is appended. The settings collection is
  ''' created if it is still Nothing.
  ''' </summary>
  Private Sub SaveTrackBarState(control As TrackBar)
    Dim state As String = $"{control.Name};{control.Value}"
    If My.Settings.TrackBarStates IsNot Nothing Then
      For index As Integer = 0 To My.Settings.TrackBarStates.Count - 1
        ' The ";" after the name keeps one name from matching another that starts with it. For
        ' example "A;" never matches "AB;5".
        If My.Settings.TrackBarStates(index).StartsWith(control.Name & ";") Then
          My.Settings.TrackBarStates(index) = state
          Return
        End If
      Next
    End If
    If My.Settings.TrackBarStates Is Nothing Then My.Settings.TrackBarStates = New System.Collections.Specialized.StringCollection
    My.Settings.TrackBarStates.Add(state)
  End Sub

  ''' <summary>
  ''' Uses the last entry that matches this slider's name. If there is none, the slider keeps its
  ''' current value.
  ''' </summary>
  Private Sub LoadTrackBarState(control As TrackBar)
    Dim entry As String = String.Empty
    If My.Settings.TrackBarStates IsNot Nothing Then
      For Each state As String In My.Settings.TrackBarStates
        If state.StartsWith(control.Name & ";") Then
          entry = state
        End If
      Next
    End If
    If Not String.IsNullOrEmpty(entry) Then
      ' A value that is not numeric, or is outside the slider's Minimum–Maximum range, throws. The
      ' exception is ignored and the slider stays unchanged.
      Try
        Dim token() As String = entry.Split(";"c)
        control.Value = CInt(token(1))
      Catch ex As Exception

      End Try
    End If
  End Sub

  '-========================================
  '-============= Form Events ==============
  '-========================================

  Private Sub ResultsContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles ResultsContextMenu.Opening
    ' Mono's grid never raises CellContextMenuStripNeeded, so it is asked here for the clicked cell.
    Dim hit As DataGridView.HitTestInfo = If(TypeOf Me.ResultsGrid.Tag Is DataGridViewState, DirectCast(Me.ResultsGrid.Tag, DataGridViewState).HitTestInfo, Nothing)
    ' With no recorded hit test, or a hit outside any cell, the menu opens as it is.
    If hit Is Nothing OrElse hit.Type = DataGridViewHitTestType.None Then Return
    ' The arguments start with this menu. The handler swaps in EmptyContextMenuStrip for an
    ' unselected row, and that swap cancels the opening. For example, a right click on an
    ' unselected row 4 cancels the menu.
    Dim args As New DataGridViewCellContextMenuStripNeededEventArgs(hit.ColumnIndex, hit.RowIndex) With {.ContextMenuStrip = Me.ResultsContextMenu}
    ResultsGrid_CellContextMenuStripNeeded(Me.ResultsGrid, args)
    e.Cancel = args.ContextMenuStrip IsNot Me.ResultsContextMenu
  End Sub


  Private Sub CustomizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustomizeToolStripMenuItem.Click
    ' The customize dialog works directly on the live results grid.
    My.Forms.CustomizeGrid.Grid = Me.ResultsGrid
    My.Forms.CustomizeGrid.ShowDialog()
  End Sub

  '-========================================
  '-============= Tab Controller Events ==============
  '-========================================
  Private Sub TabControl1_Deselected(sender As Object, e As TabControlEventArgs) Handles TabControl1.Deselected
  End Sub


  Private Sub NotesToolStripMenuItem_CheckStateChanged(sender As Object, e As EventArgs) Handles NotesToolStripMenuItem.CheckStateChanged
    ' The notes panel is collapsed and hidden together, following the menu item's check state.
    Me.SplitContainer1.Panel2Collapsed = Not Me.NotesToolStripMenuItem.Checked
    Me.Notes.Visible = Me.NotesToolStripMenuItem.Checked
  End Sub

  '-========================================
  '-============= End Panel2 Notes =========
  '-========================================

  '-========================================
  '-============= HACK Container ===========
  '-========================================
  Private Sub MainForm_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
    ' On resize, the tab control is invalidated so it repaints at the new size.
    Me.TabControl1.Invalidate()
  End Sub

  Public Sub New()
    InitializeComponent()
    ' Starts the update check only after the form's controls exist.
    Updater.BackgroundCheckForUpdates()
  End Sub


  ''' <summary>
  ''' Runs the external updater program. A silent background check can lead on to a visible check,
  ''' with events raised before and after.
  ''' </summary>
  Class Updates
    ' NLOG : Create a logger for use in this class
    Protected Shared Logger As Logger = LogManager.GetCurrentClassLogger()

    ''' <summary>
    ''' Raised on the calling thread before the worker thread starts.
    ''' </summary>
    Public Event OnBegin(sender As Object)

    ''' <summary>
    ''' Raised from the worker thread's Finally block, so handlers run off the UI thread, whether
    ''' the check succeeded or failed.
    ''' </summary>
    Public Event OnComplete(sender As Object)

    Private thread As Threading.Thread

    Private _UpdaterModulePath As String

    ''' <summary>
    ''' Starts the silent check, then builds the updater path from the running executable's folder.
    ''' For example "D:\Tools\app.exe" becomes "D:\Tools\SelProgNetUpdater.exe". The worker sleeps 8
    ''' seconds before reading the path, which is set just after the thread starts.
    ''' </summary>
    Sub InitializeCheckForUpdates()
      Logger.Debug("InitializeCheckForUpdates: Start")
      ' Within thread perform polling for updates
      RaiseEvent OnBegin(Me)
      thread = New Threading.Thread(AddressOf CheckForUpdatesSilent)
      thread.Start()
      Dim cp = Process.GetCurrentProcess()
      Dim x = cp.MainModule.FileName
      Dim index As Integer = x.LastIndexOf("\"c)
      ' If the executable path has no backslash after its first character, the folder part stays
      ' empty and only "\SelProgNetUpdater.exe" is used.
      If index > 0 Then
        _UpdaterModulePath = x.Substring(0, index)
      End If

      _UpdaterModulePath &= "\SelProgNetUpdater.exe"
      Logger.Info("InitializeCheckForUpdates: UpdaterModule=" & _UpdaterModulePath)
      Logger.Debug("InitializeCheckForUpdates: End")
    End Sub

    ''' <summary>
    ''' Stops the background check with Thread.Abort if it was started.
    ''' </summary>
    Sub AbortCheckForUpdates()
      If thread IsNot Nothing Then
        thread.Abort()
      End If
    End Sub

    ''' <summary>
    ''' Starts the updater with "/checknow" and releases the process handle without waiting. If the
    ''' start fails, the error is logged and the user is told the current version is running.
    ''' </summary>
    Sub CheckForUpdates()
      Try
        Logger.Debug("CheckForUpdates: Start")
        Dim proc As Process = Process.Start(_UpdaterModulePath, "/checknow")
        proc.Close()
      Catch ex As Exception
        Logger.Error("CheckForUpdatesSilent: Error=" & ex.Message)
        MessageBox.Show("You are running the current version", "Check For Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End Try
      Logger.Debug("CheckForUpdates: End")
    End Sub

    ''' <summary>
    ''' Waits 8 seconds, then runs the updater with "/justcheck" and waits for it to exit. Exit code
    ''' 0 leads on to the visible check; any other code is only logged.
    ''' </summary>
    Private Sub CheckForUpdatesSilent()
      Try
        Logger.Debug("CheckForUpdatesSilent: Start")
        Dim delay As Integer = 8000
        Threading.Thread.Sleep(delay)
        Dim proc As Process = Process.Start(_UpdaterModulePath, "/justcheck")
        proc.WaitForExit()
        Dim code = proc.ExitCode
        proc.Close()
        If code = 0 Then ' Successfully initialized BrinebexUpdater process
          CheckForUpdates()
        Else
          Logger.Info("CheckForUpdatesSilent: Current version running|Return Code=" & CStr(code))

        End If

      Catch ex As Exception
        Logger.Error("CheckForUpdatesSilent: Error=" & ex.Message)
      Finally
        RaiseEvent OnComplete(Me)
        Logger.Debug("CheckForUpdatesSilent: End")
      End Try
    End Sub


  End Class

  ''' <summary>
  ''' The new unit system is recorded for the specification grid first, then other listeners are
  ''' notified, and finally every unit-bearing control on the form is converted.
  ''' </summary>
  Private Sub UnitSystemList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles UnitSystemList.SelectedIndexChanged
    Me.SpecificationGridUnitSystem = Me.UnitSystem
    Me.UnitSystem_Changed()
    Me.ChangeUIUnits(Me)
  End Sub


  ''' <summary>
  ''' Walks the control tree recursively. A ValueWithUnits is switched to its category's unit in the
  ''' current system, and its own children are not visited. Any failure is shown with its stack
  ''' trace and not rethrown.
  ''' </summary>
  Private Sub ChangeUIUnits(control As Control)
    Try

      If TypeOf (control) Is ValueWithUnits Then
        Dim vwu As ValueWithUnits = control
        Dim it = UnitConverter.Default.Category(vwu.UnitCategory)
        Dim u As UnitData = it.UnitBySystem(Me.UnitSystem)
        vwu.ChangeDisplayUnit(u.Symbol)
      Else
        If control.HasChildren Then
          For Each child As Control In control.Controls
            ChangeUIUnits(child)
          Next
        End If
      End If
    Catch ex As Exception
      MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "ChangeUIUnits")
    End Try
  End Sub

  Private Sub CondNoise_DisplayUnitChanged(sender As Object, e As EventArgs) Handles CondNoise.DisplayUnitChanged
    ' A unit whose name ends in "power", ignoring case, is a sound-power value. That needs no
    ' distance, so the distance field and its "at" label are hidden.
    Dim isSound = Me.CondNoise.DisplayUnit.Name.ToLower().EndsWith("power")
    Me.CondAtLabel.Visible = Not isSound
    Me.CondDistance.Visible = Not isSound
  End Sub

  Private Sub DryCNoise_DisplayUnitChanged(sender As Object, e As EventArgs) Handles DryCNoise.DisplayUnitChanged
    ' Same rule as the condenser noise field, applied to the dry-cooler fields.
    Dim isSound = Me.DryCNoise.DisplayUnit.Name.ToLower().EndsWith("power")
    Me.DryCAtLabel.Visible = Not isSound
    Me.DryCDistance.Visible = Not isSound
  End Sub


  Private Sub AdvancedProperties_Click(sender As Object, e As EventArgs) Handles AdvancedProperties.Click
    Dim advancedPropertiesForm = My.Forms.AdvancedPropertiesForm
    Me.TranslateControl(My.Forms.AdvancedPropertiesForm)
    ' Condensing temperature is ambient plus the temperature difference, in base units. For
    ' example, 35 + 15 gives 50.
    advancedPropertiesForm.CondTemp.BaseValue = Me.CondAmbient.BaseValue + Me.CondTD.BaseValue
    ' Standard hot-gas temperature adds the refrigerant's SatTdc table value for the refrigerant
    ' selected on the condenser tab to that condensing temperature.
    advancedPropertiesForm.StdHotGasTemp.BaseValue = advancedPropertiesForm.CondTemp.BaseValue + advancedPropertiesForm.RefrigerantData.Lookup(ListUtil.GetSelectedValue(Me.CondRefrigerantList), RefrigerantTable.SatTdc)
    advancedPropertiesForm.HotGasTemperature.BaseValue = Me.UserHotGasTemp
    ' A stored user value of 0 means none was entered, so the standard hot-gas temperature is
    ' shown.
    If advancedPropertiesForm.HotGasTemperature.BaseValue = 0 Then
      advancedPropertiesForm.HotGasTemperature.BaseValue = advancedPropertiesForm.StdHotGasTemp.BaseValue
    End If
    Me.ChangeUIUnits(My.Forms.AdvancedPropertiesForm)
    ' The dialog's result is not acted on here.
    If advancedPropertiesForm.ShowDialog() = DialogResult.OK Then
    End If

  End Sub


  ''' <summary>
  ''' The product type picks which ambient field to use, since both the condenser and dry-cooler
  ''' icons open the same dialog.
  ''' </summary>
  Private Sub AdiabaticProperties_Click(sender As Object, e As EventArgs) Handles CondAdiaProps.Click, DrycAdiaProps.Click
    Dim amb As ValueWithUnits = Nothing
    Dim pic As PictureBox = Nothing
    Select Case Me.ProductType
      Case "cond"
        amb = Me.CondAmbient
        pic = Me.CondAdiaProps
      Case "dryc"
        amb = Me.DryCAmbient
        pic = Me.DrycAdiaProps
    End Select
    Dim ah = Me.AdiabaticHelper(Me.ProductType)
    ' While adiabatic mode is off, the dry-bulb temperature follows the current ambient. Once
    ' enabled, the stored value is kept.
    If Not ah.Enabled Then ah.DryBulb = amb.BaseValue
    Dim form = My.Forms.AdiabaticPropertiesForm
    Me.TranslateControl(My.Forms.AdiabaticPropertiesForm)
    form.DbTemp.BaseValue = ah.DryBulb
    ' Units are converted after the dry-bulb value is set, so it is shown in the current unit
    ' system.
    Me.ChangeUIUnits(My.Forms.AdiabaticPropertiesForm)
    If form.ShowDialog() = DialogResult.OK Then
    End If
  End Sub

End Class
