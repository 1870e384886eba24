' Runs the main selector window's lifecycle: update notices, expiry checks, start-up and shutdown,
' menu and tree handlers, and dispatching a selection. On Load it checks expiry, sets up
' translation and evaluator handlers, opens or creates a project, restores saved state and calls
' ConfigureUI before restoring ProductType and UnitSystem. FormClosed writes the same settings
' back, so any setting restored in Load should also be saved there. ProductType is driven by four
' checked menu items, and its setter hides all result grids. Selecting a tree node restores a
' saved item's inputs and results into the controls, and DoSelect runs a new selection for the
' checked product type.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text.RegularExpressions

Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.Translation
Imports Brinebex.Ixvofen.Windows.Forms
Imports Brinebex.Ixvofen.SelProgNet

Partial Public Class MainForm
  Inherits Form

#Region "Updater"

  Private Delegate Sub UpdaterDelegate(ByVal sender As Object)

  ''' <summary>
  ''' OnComplete can be raised off the UI thread, so the handler re-invokes itself on the form's
  ''' thread before it touches any menu item or label.
  ''' </summary>
  Private Sub Updater_Complete(ByVal sender As Object) Handles Updater.OnComplete
    If Me.InvokeRequired Then
      Dim delg As New UpdaterDelegate(AddressOf Updater_Complete)
      Invoke(delg, New Object() {sender})
    Else

      UpdatesAvailableToolStripMenuItem.Visible = Updater.UpdateAvailable
      StatusLabel.Text = ""

      If Updater.UpdateAvailable Then

        ' The tray helper starts only when an update exists and its executable sits beside the
        ' application; it gets the application title and the updater path as quoted arguments.
        Dim trayAppPath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "UpdaterTray.exe")
        Dim trayAppParams As String = String.Format("""{0}"" ""{1}"" 30 5", My.Application.Info.Title, System.IO.Path.Combine(My.Application.Info.DirectoryPath, "SelProgNetUpdater.exe"))

        ' Check that the updater files are present
        If System.IO.File.Exists(trayAppPath) Then
          Process.Start(trayAppPath, trayAppParams)
        End If
      End If
    End If
  End Sub

  Private Sub UpdatesAvailableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdatesAvailableToolStripMenuItem.Click
    Updater.CheckForUpdates()
  End Sub

  Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
    Updater.CheckForUpdates()
  End Sub

  Private Sub ConfigureUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureUpdatesToolStripMenuItem.Click
    Updater.ConfigureUpdates()
  End Sub

#End Region

#Region "Log"

  Friend Sub Log(ByVal level As Object, ByVal msg As String)
  End Sub

#End Region

#Region "Local properties"

#End Region

#Region "Properties"

  ''' <summary>
  ''' The getter checks the four menu items in a fixed order and returns the code of the first
  ''' checked one, or an empty string if none is checked.
  ''' </summary>
  Public Property ProductType() As String
    Get
      If CoolSelect.Checked Then
        Return "cool"
      End If

      If CondSelect.Checked Then
        Return "cond"
      End If

      If DryCSelect.Checked Then
        Return "dryc"
      End If

      If GlyCSelect.Checked Then
        Return "glyc"
      End If

      Return ""
    End Get
    Set(ByVal value As String)
      ' The menu item is looked up by name as the code plus "Select" and clicked, so for "cool"
      ' the item is "coolSelect"; an unknown code clicks nothing.
      Dim menu = FormUtil.FindToolStripItem(Me, value + "Select")
      If menu IsNot Nothing Then
        menu.PerformClick()
      End If

      ProductTypeList.SelectedIndex = GetIndexOfValue(ProductTypeList.Items, value)
      ' Any change of product type clears the filter, hides all three grids and zeroes
      ' ResultsCount, so results from the previous type are never left on screen.
      ModelNameFilter.Text = ""
      ResultsGrid.Hide()
      SpecificationGrid.Hide()
      OptionsGrid.Hide()
      ResultsCount = 0
    End Set
  End Property

  ''' <summary>
  ''' The getter returns "SI" when nothing is selected, the pair's Value for a TextValuePair item,
  ''' and otherwise the item's text.
  ''' </summary>
  Public Property UnitSystem() As Object
    Get
      If UnitSystemList.SelectedItem Is Nothing Then
        Return "SI"
      End If

      If TypeOf (UnitSystemList.SelectedItem) Is TextValuePair Then
        Dim pair = DirectCast(UnitSystemList.SelectedItem, TextValuePair)
        Return pair.Value
      End If

      Return UnitSystemList.SelectedItem.ToString()
    End Get
    Set(ByVal value As Object)
      If TypeOf (value) Is TextValuePair Then
        Dim pair = DirectCast(value, TextValuePair)
        ListUtil.ScrollToValue(UnitSystemList.ComboBox, pair.Value)
      Else
        ListUtil.ScrollToValue(UnitSystemList.ComboBox, value.ToString())
      End If

      ' If the value matches no item, the list falls back to its first entry, so a stale saved
      ' unit system still leaves a valid selection.
      If UnitSystemList.SelectedIndex < 0 AndAlso UnitSystemList.Items.Count > 0 Then
        UnitSystemList.SelectedIndex = 0
      End If
    End Set
  End Property

  Public ReadOnly Property AppTitle() As String
    Get
      ' The title template is translated before it is formatted, so translations keep the {0}
      ' brand name and {1} brand suffix placeholders.
      Dim result = My.Settings.AppTitle

      If String.IsNullOrEmpty(result) Then
        result = "{0} Product Selector{1}"
      End If

      result = MyTranslator.Translate(result)
      result = String.Format(result, My.Settings.BrandName, My.Settings.BrandSuffix)
      Return result
    End Get
  End Property

#End Region

#Region "Translation"

  Friend Function Translate(ByVal phrase As String, Optional ByVal category As String = "phrases") As String
    Return MyTranslator.Translate(phrase, category)
  End Function

#End Region

#Region "MainForm Events"

  Private Sub UpdateStatusBar()
  End Sub

  Private Sub CheckExpiry()
    Try
      ' The release text can hold several dates in yyyy-MM-dd form. These sort as strings in date
      ' order, so the loop keeps the latest one. If no date matches, sdate stays empty and
      ' DateTime.Parse throws, which the Catch reports as a warning.
      Dim version As String = SplashScreen1.ReleaseInfo.Text

      If version = "" Then
        MsgBox("This software may not have been installed correctly." + vbNewLine + vbNewLine + "Please contact your supplier for an up-to-date copy.", MsgBoxStyle.Critical, AppTitle)
        Exit Sub
      End If

      Dim matches = Regex.Matches(version, "\d{4}-\d{2}-\d{2}")
      Dim sdate As String = ""
      For i As Integer = 0 To matches.Count - 1
        If matches(i).Value > sdate Then sdate = matches(i).Value
      Next

      Dim daysdiff = Now.Subtract(DateTime.Parse(sdate)).TotalDays
      ' CInt rounds to the nearest week. For example, 700 days gives 100 weeks, which is over 96
      ' (104 - 8), so a warning says 104 - 100 - 1 = 3 week(s) remain. Anything over 104 weeks
      ' ends the application.
      Dim weeksdiff = CInt(daysdiff / 7)

      Dim expIn = 104
      Dim expWarn = 8

      If weeksdiff > expIn Then
        MsgBox("This software is out of date and can no longer be used." + vbNewLine + vbNewLine + "Please contact your supplier for an up-to-date copy." + vbNewLine + vbNewLine + "Your current software is " + version, MsgBoxStyle.Critical, AppTitle)
        Application.Exit()
      ElseIf weeksdiff > expIn - expWarn Then
        Dim timeLeft As Integer = expIn - weeksdiff - 1
        MsgBox("This software is out of date and will stop working in " & timeLeft & " week(s)." + vbNewLine + vbNewLine + "Please contact your supplier for an up-to-date copy." + vbNewLine + vbNewLine + "Your current software is " + version, MsgBoxStyle.Exclamation, AppTitle)
      End If

    Catch ex As Exception
      MsgBox("Error '" + ex.Message + "' checking software expiry date." + vbNewLine + "Your software may be about to expire, or may not be installed correctly." + vbNewLine + vbNewLine + "Please contact your supplier for an up-to-date copy.", MsgBoxStyle.Exclamation, AppTitle)
    End Try
  End Sub

  ''' <summary>
  ''' The order of steps matters: the culture is set before ConfigureUI translates, the project is
  ''' opened before the window title is built, and ProductType and UnitSystem are restored only
  ''' after ConfigureUI has filled and translated the lists.
  ''' </summary>
  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' It is possible that we have been released in the last x weeks
    ' or will be expiring soon, so warn the user
    CheckExpiry()

    UpdateStatusBar()

    OptionsForm.PopulateLanguageList()

    ' Initialization logic
    If AppUtil.HasCommandLineSwitch("lang") Then
      ' An unknown culture name in the lang switch raises ArgumentException, and the application
      ' culture is then used instead.
      Try
        MyTranslator.Culture = Globalization.CultureInfo.GetCultureInfo(AppUtil.GetCommandLineSwitch("lang"))
      Catch ex As ArgumentException
        MyTranslator.Culture = My.Application.Culture
      End Try
    Else
      MyTranslator.Culture = My.Application.Culture
    End If

    MyTranslator.EnableCache = True

    AddHandler Evaluator.ValueObtaining, AddressOf Evaluator_ValueObtaining
    AddHandler Evaluator.Trace, AddressOf Evaluator_Trace

    MruList.Load(My.Settings.RecentFilesList)

    SetUpListViewColumns()

    LoadTree()

    ScrollComboBoxesToFirstIndex(Me)

    ' The first command-line argument is opened as a project when that file exists. With the
    ' template switch present, neither ReopenProject nor NewProject is called.
    Dim filename = AppUtil.GetCommandLineArgument(0)

    If filename <> "" AndAlso System.IO.File.Exists(filename) Then
      If AppUtil.HasCommandLineSwitch("template") Then
      Else
        ReopenProject(filename)
      End If
    Else
      NewProject()
    End If

    ' This is forced on before ConfigureUI, which sets the drop-down's visibility from this
    ' option.
    OptionsForm.ProductTypeAsDropDown.Checked = True

    FormUtil.LoadFormState(Me)

    ' The saved discount set and multiplier are restored only when sets exist, so an empty
    ' discount list never receives a stale index.
    If DiscountManager.DiscountSets.Count > 0 Then
      DiscountManager.SelectedIndex = My.Settings.LastDiscountSet
      DiscountManager.Multiplier = My.Settings.LastDiscountMultiplier
      DiscountsForm.DiscountsForm_Load(Me, Nothing)
    End If

    ConfigureUI()
    LoadTrackBarStates()
    ProductType = My.Settings.LastProductType
    UnitSystem = My.Settings.LastUnitSystem

    ChangeUIUnits(Me)

    ' The Excel export button is shown only when GetExcelVersion reports 10 or higher.
    ExportExcelButton.Visible = ExcelProducer.GetExcelVersion() >= 10

    Try
      PrintPartialButton.Visible = PdfProducer.GetPdfVersion() > 0
    Catch ex As Exception
      ' Messages from the whole inner-exception chain are joined, so the real cause of a failed
      ' PDF check is shown and not just the outer wrapper.
      Dim msg = ex.Message
      While ex.InnerException IsNot Nothing
        ex = ex.InnerException
        msg &= vbNewLine & ex.Message
      End While

      MsgBox(msg)
    End Try
    ' Printing and export are enabled only when a tab after the first one is selected.
    PrintPartialButton.Enabled = TabControl1.SelectedIndex > 0
    ExportExcelButton.Enabled = TabControl1.SelectedIndex > 0
    If TabControl1.SelectedIndex >= 0 Then TabControl1LastSelectedTab = TabControl1.TabPages(TabControl1.SelectedIndex)

  End Sub

  Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' When SaveProjectQuery returns Abort, the close is cancelled. Otherwise any running update
    ' check is stopped before the form goes away.
    If SaveProjectQuery() = System.Windows.Forms.DialogResult.Abort Then
      e.Cancel = True
    Else
      Updater.AbortCheckForUpdates()
    End If
  End Sub

  Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' Each value restored in MainForm_Load is saved here, including the recent files list, form
    ' layout, trackbars, product type, unit system and discount choice. Save() then writes them
    ' out before the temporary files are deleted.
    My.Settings.RecentFilesList = MruList

    FormUtil.SaveFormState(Me)

    SaveTrackBarStates()
    My.Settings.LastProductType = ProductType
    My.Settings.LastUnitSystem = UnitSystem
    My.Settings.LastDiscountSet = DiscountManager.SelectedIndex
    My.Settings.LastDiscountMultiplier = DiscountManager.Multiplier
    My.Settings.Save()

    TempFileList.Delete()

  End Sub

  Private Sub ConfigureUI()
    Translate()

    TranslateToolStripComboBox(ProductTypeList)

    ' A product-type menu item is shown only when the translated drop-down offers that code, so
    ' menu and list show the same choices.
    CoolSelect.Visible = TranslatedComboContains(ProductTypeList.ComboBox, "cool")
    CondSelect.Visible = TranslatedComboContains(ProductTypeList.ComboBox, "cond")
    DryCSelect.Visible = TranslatedComboContains(ProductTypeList.ComboBox, "dryc")
    GlyCSelect.Visible = TranslatedComboContains(ProductTypeList.ComboBox, "glyc")
    ProductTypeList.Visible = OptionsForm.ProductTypeAsDropDown.Checked

    ' Update the form to match MainForm.ProductType
    ProductType = ProductType

    ' The handler is called directly with no arguments to rebuild the recent-files menu in the
    ' layout chosen by the options.
    MruList_CollectionChanged(Nothing, Nothing)
    ApplyBrand(DiscountManager)

    ConfigureWindowTitle()

    Try
      ' The first icon file that LocateFile finds replaces the form icon. A missing or unreadable
      ' icon is ignored, and the current icon stays.
      Dim iconFilename = PathUtil.LocateFile("*.ico")
      If Not String.IsNullOrEmpty(iconFilename) Then Icon = New Icon(iconFilename)
    Catch ex As Exception

    End Try

    PrintTest.Enabled = True

    'This menu/toolbar items is for checking the refrigerent conditions
    DrycAdiaProps.Visible = My.Settings.AdiabaticEnabled
    CondAdiaProps.Visible = My.Settings.AdiabaticEnabled
    ' The adiabatic property items and form reset follow the AdiabaticEnabled setting. A failing
    ' reset is ignored so start-up can go on.
    If My.Settings.AdiabaticEnabled Then
      Try
        AdiabaticPropertiesForm.Reset()
      Catch ex As Exception

      End Try
    End If

  End Sub

  Private Sub ApplyBrand(ByVal target As Object)
    If TypeOf (target) Is DiscountManager Then
      With CType(target, DiscountManager)
        For Each ds In .DiscountSets
          ' Each discount description is a format template whose {0} becomes the brand name. Once
          ' formatted, no placeholder remains, so a later call leaves it unchanged.
          ds.Description = String.Format(ds.Description, My.Settings.BrandName)
        Next
      End With
    ElseIf TypeOf (target) Is String Then
      target = String.Format(target, My.Settings.BrandName)
    End If
  End Sub

  Private Sub ConfigureWindowTitle()
    Dim discount = ""
    ' With no discount set selected, the discount part of the title is empty.
    If DiscountManager.SelectedItem IsNot Nothing Then discount = DiscountManager.SelectedItem.Description
    Text = AppUtil.FormatWindowTitle(CurrentProject.Name, discount, AppTitle, My.Settings.BrandName)
  End Sub

  ''' <summary>
  ''' The search recurses into any control that has children, except combo boxes, and scrolls each
  ''' combo box it finds to index 0.
  ''' </summary>
  Private Sub ScrollComboBoxesToFirstIndex(ByVal container As Control)
    For Each ctrl As Control In container.Controls
      If TypeOf (ctrl) Is ComboBox Then
        ListUtil.ScrollToIndex(CType(ctrl, ComboBox), 0)
      ElseIf ctrl.Controls.Count > 0 Then
        ScrollComboBoxesToFirstIndex(ctrl)
      End If
    Next
  End Sub

  Friend Sub ChangeBackColor(ByVal container As Control, ByVal color As Color)
    container.BackColor = color
    ' Child controls get the colour before and during recursion, so nested containers at any depth
    ' end up the same colour.
    For Each ctrl As Control In container.Controls
      ctrl.BackColor = color
      If ctrl.HasChildren Then
        ChangeBackColor(ctrl, color)
      End If
    Next
  End Sub

  Private Sub MruMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    ' The recent-file path is stored in the menu item's ToolTipText.
    Dim filename As String = CType(sender, ToolStripItem).ToolTipText
    If Not File.Exists(filename) Then
      MsgBox("This file could not be found.")
      ' Removing a missing file changes MruList, which raises CollectionChanged and rebuilds the
      ' menu without it.
      MruList.Remove(filename)
    ElseIf File.Exists(filename) Then
      Dim result As DialogResult = SaveProjectQuery()

      ' Abort from the save prompt keeps the current project open. Otherwise the project is
      ' loaded, marked as not added, shown, and the file is added to the recent list again.
      If result = System.Windows.Forms.DialogResult.Abort Then
        Exit Sub
      End If

      CurrentProject = New Project(filename)
      CurrentItemAddedToProject = False

      UpdateProjectPane()

      ConfigureWindowTitle()
      MruList.Add(filename)
    End If
  End Sub

  Private Sub MruList_CollectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MruList.CollectionChanged
    ' In submenu mode the inline slot between the two marker items is filled with no list, and the
    ' submenu gets the recent files. Otherwise the submenu is hidden and up to 50 files are listed
    ' between the markers.
    If OptionsForm.RecentFilesAsSubMenu.Checked Then
      RecentFilesMenuItem.Visible = True

      FormUtil.AddMruToMenu(Nothing, AboveRecentMenuItem, BelowRecentMenuItem, AddressOf MruMenuItem_Click, 50)

      FormUtil.AddMruToMenu(MruList, RecentFilesMenuItem, AddressOf MruMenuItem_Click, 50)

      If RecentFilesMenuItem.Available Then
        BelowRecentMenuItem.Visible = True
      End If
    Else
      RecentFilesMenuItem.Visible = False

      FormUtil.AddMruToMenu(MruList, AboveRecentMenuItem, BelowRecentMenuItem, AddressOf MruMenuItem_Click, 50)
    End If
  End Sub

#End Region

#Region "Tree Handlers"

  Private Sub LoadTree()
  End Sub

#End Region

  Private Sub LoadListView()
  End Sub

  Private Sub SetUpListViewColumns()
  End Sub

  Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
    Close()
  End Sub

#Region "View Menu Handlers"

  Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
    ToolBarToolStripMenuItem.Checked = Not ToolBarToolStripMenuItem.Checked
    ToolStrip1.Visible = ToolBarToolStripMenuItem.Checked
  End Sub

  Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
    StatusBarToolStripMenuItem.Checked = Not StatusBarToolStripMenuItem.Checked
    StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
  End Sub

  Private Sub ToggleFoldersVisible()
    FoldersToolStripMenuItem.Checked = Not FoldersToolStripMenuItem.Checked
    ' The folder pane is collapsed whenever the menu item ends up unchecked, and the tab control
    ' is repainted for the same reason as after a splitter move.
    SplitContainer.Panel1Collapsed = Not FoldersToolStripMenuItem.Checked
    TabControl1.Invalidate()
  End Sub

  Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer.SplitterMoved
    'This call stops the tab color-fill going wrong when the splitter is moved.
    TabControl1.Invalidate()
  End Sub

  Private Sub FoldersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FoldersToolStripMenuItem.Click
    ToggleFoldersVisible()
  End Sub

  Private Sub TreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView.AfterSelect
    ' A ProjectItem node restores its saved inputs and results. A ProjectItemResult node only
    ' switches to the results tab when results are loaded.
    If e.Node.Tag IsNot Nothing Then
      If TypeOf (e.Node.Tag) Is ProjectItem Then
        Dim item = DirectCast(e.Node.Tag, ProjectItem)

        ' Setting ProductType first switches the input page and hides old grids, so the
        ' requirement values below land on the right page's controls.
        ProductType = item.ProductType

        'Place requirements into inputs'
        If ProductType = "cool" Then
          CoolDuty.BaseValue = item.Requirements("duty")
          CoolTD.BaseValue = item.Requirements("td")
          CoolEvapTemp.BaseValue = item.Requirements("evaptemp")
          ' Orientation is set by index, and the handler is called directly so the orientation
          ' picture updates at once.
          CoolOrientationList.SelectedIndex = item.Requirements("orientation")
          OrientationList_SelectedIndexChanged(CoolOrientationList, Nothing)

          ListUtil.ScrollToValue(CoolRefrigerantList, item.Requirements("refrigerant"))
          ListUtil.ScrollToValue(CoolCirculationList, item.Requirements("circulation"))
          ListUtil.ScrollToValue(CoolMaterialList, item.Requirements("finmatl"))
          ListUtil.ScrollToValue(CoolOrientationList, item.Requirements("orientation"))
          ListUtil.ScrollToValue(CoolDefrostList, item.Requirements("defrost"))
          ListUtil.ScrollToValue(CoolFPIList, item.Requirements("finspacing"))
          ListUtil.ScrollToValue(CoolSupplyList, item.Requirements("elecsupply"))
          ListUtil.ScrollToValue(CoolFanTypeList, item.Requirements("fantype"))
        End If

        If ProductType = "cond" Then
          CondDuty.BaseValue = item.Requirements("duty")
          CondAmbient.BaseValue = item.Requirements("ambient")
          CondTD.BaseValue = item.Requirements("td")
          CondNoise.BaseValue = item.Requirements("noise")
          CondDistance.BaseValue = item.Requirements("noisedistance")
          CondAltitude.BaseValue = item.Requirements("altitude")

          ListUtil.ScrollToValue(CondRefrigerantList, item.Requirements("refrigerant"))
          ListUtil.ScrollToValue(CondMaterialList, item.Requirements("finmatl"))
          ListUtil.ScrollToValue(CondSupplyList, item.Requirements("elecsupply"))
          ListUtil.ScrollToValue(CondShowAllBox, item.Requirements("showallresults"))
        End If

        If ProductType = "dryc" Then
          DryCDuty.BaseValue = item.Requirements("duty")
          DryCAmbient.BaseValue = item.Requirements("ambient")
          DryCFluidIn.Value = item.Requirements("fluidin")
          DryCFluidOut.Value = item.Requirements("fluidout")
          DryCNoise.BaseValue = item.Requirements("noise")
          DryCDistance.BaseValue = item.Requirements("noisedistance")
          DryCPressureDrop.BaseValue = item.Requirements("pressuredrop")
          DryCFlowRate.BaseValue = item.Requirements("flowrate")
          DryCAltitude.BaseValue = item.Requirements("altitude")

          ListUtil.ScrollToValue(DryCFluidList, item.Requirements("fluid"))
          ListUtil.ScrollToValue(DryCMaterialList, item.Requirements("finmatl"))
          ListUtil.ScrollToValue(DryCSupplyList, item.Requirements("elecsupply"))
          ListUtil.ScrollToValue(DrycShowAllBox, item.Requirements("showallresults"))
        End If

        If ProductType = "glyc" Then
          GlyCDuty.BaseValue = item.Requirements("duty")
          GlyCAmbient.BaseValue = item.Requirements("ambient")
          GlyCFluidIn.Value = item.Requirements("fluidin")
          GlyCFluidOut.Value = item.Requirements("fluidout")
          GlyCPressureDrop.BaseValue = item.Requirements("pressuredrop")
          GlyCFlowRate.BaseValue = item.Requirements("flowrate")
          GlyCOrientationList.SelectedIndex = item.Requirements("orientation")
          OrientationList_SelectedIndexChanged(CoolOrientationList, Nothing)

          ListUtil.ScrollToValue(GlyCFluidList, item.Requirements("fluid"))
          ListUtil.ScrollToValue(GlyCMaterialList, item.Requirements("finmatl"))
          ListUtil.ScrollToValue(GlyCOrientationList, item.Requirements("orientation"))
          ListUtil.ScrollToValue(GlyCDefrostList, item.Requirements("defrost"))
          ListUtil.ScrollToValue(GlyCFPIList, item.Requirements("finspacing"))
          ListUtil.ScrollToValue(GlyCSupplyList, item.Requirements("elecsupply"))
          ListUtil.ScrollToValue(GlyCFanTypeList, item.Requirements("fantype"))
        End If

        ' The item's stored XML is loaded back as the results dataset. The grid is rebuilt only
        ' when it holds results, and the last selected tab is then cleared.
        LoadResultsDataset(item.Xml.OuterXml, True)

        If ResultsCount > 0 Then
          PopulateResultsGrid()

          TabControl1LastSelectedTab = Nothing
        End If
      End If

      If TypeOf (e.Node.Tag) Is ProjectItemResult Then
        If ResultsCount > 0 Then
          TabControl1.SelectedTab = TabPage2
        End If
      End If
    End If
  End Sub

  Private Sub TreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView.NodeMouseClick
    ' Clicking a node that is already selected raises no AfterSelect, so each click replays it to
    ' reload that item.
    Dim ea As New TreeViewEventArgs(e.Node, TreeViewAction.ByMouse)
    TreeView_AfterSelect(sender, ea)
  End Sub
#End Region

#Region "Navigation"

  Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
    ' Moving through tab 0 makes the move to tab 1 a real selection change, even when tab 1 is
    ' already showing.
    TabControl1.SelectedIndex = 0
    ' Set too when tab 0 was shown already, after a project item cleared it.
    TabControl1LastSelectedTab = TabPage1
    TabControl1.SelectedIndex = 1
    UpdateStatusBar()
  End Sub

#End Region

#Region "Customer selection"

  ' Do the select and display the new page
  Private Sub DoSelect()
    ' Clear current sort order
    SuspendLayout()
    ' Dropping the columns also drops any sort order from the previous selection.
    ResultsGrid.Columns.Clear()
    SpecificationGrid.Columns.Clear()
    ' Mono's grid throws when its columns go while it still holds rows and a current cell.
    OptionsGrid.Rows.Clear()
    OptionsGrid.Columns.Clear()

    ResumeLayout()

    Try
      Cursor = Cursors.WaitCursor
      CultureLabel.Text = "Selecting..."
      ' DoEvents lets the "Selecting..." label and wait cursor paint before a long selection runs
      ' on the UI thread.
      Application.DoEvents()

      ' Dispatch follows the same order as the ProductType getter, so the first checked menu item
      ' decides which selection runs.
      If CoolSelect.Checked Then
        DoCoolSelect()
      ElseIf CondSelect.Checked Then
        DoCondSelect()
      ElseIf DryCSelect.Checked Then
        DoDrycSelect()
      ElseIf GlyCSelect.Checked Then
        DoGlycSelect()
      End If

      ' Log
      UsageLogger.Log(ProductType)
    Finally
      ' The cursor is restored even if a selection throws. In that case the exception skips the
      ' flag reset below.
      Cursor = Cursors.Default
    End Try

    ' Fresh results are not yet part of the project, so the flag is cleared after each selection.
    CurrentItemAddedToProject = False
  End Sub

  Private Sub OrientationList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoolOrientationList.SelectedIndexChanged, GlyCOrientationList.SelectedIndexChanged
    ' Both pictures are refreshed whichever list raised the event. Images are taken by list index,
    ' so the image list must match the order of the orientation entries.
    If CoolOrientationList.SelectedIndex >= 0 Then CoolOrientationImage.Image = OrientationImages.Images(CoolOrientationList.SelectedIndex)
    If GlyCOrientationList.SelectedIndex >= 0 Then GlyCOrientationImage.Image = OrientationImages.Images(GlyCOrientationList.SelectedIndex)
  End Sub

#End Region

End Class
