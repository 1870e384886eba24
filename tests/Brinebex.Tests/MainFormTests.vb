Imports System.Windows.Forms

''' <summary>
''' Shares the Program collection with GridTests, so these tests run one at a time against the one
''' default main window.
''' </summary>
<Collection("Program")>
Public Class MainFormTests

    Public Sub New()
        MainFormHost.Fresh()
    End Sub

    <Fact>
    Public Sub StartShowsTheProductPanelsAndMenus()
        Dim form As MainForm = MainFormHost.Window()
        ' All four product buttons are visible.
        Assert.True(form.CoolSelect.Visible AndAlso form.CondSelect.Visible AndAlso form.DryCSelect.Visible AndAlso form.GlyCSelect.Visible)
        ' Only the available top-level menus are compared, in order.
        Assert.Equal({"&File", "&Edit", "&View", "&Tools", "&Help"}, form.MenuStrip.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Available).Select(Function(i) i.Text).ToArray())
        ' A project not yet saved shows New Project in the caption.
        Assert.Contains("New Project", form.Text)
    End Sub

    <Fact>
    Public Sub SplashShowsThePicturesTheLogoSettingsName()
        Using splash As New SplashScreen1
            splash.Show()
            ' Each of the three picture boxes has an image loaded.
            Assert.True({splash.BrinebexLogo, splash.BrinebexIxvofenLogo, splash.BrinebexHxLogo}.All(Function(p) p.Image IsNot Nothing))
        End Using
    End Sub

    ''' <summary>
    ''' Clicks a product button, sets its duty in base units, runs the selection with message boxes
    ''' closed as OK, and returns the models in grid order.
    ''' </summary>
    Private Shared Function SelectModels(ByVal button As ToolStripButton, ByVal duty As ValueWithUnits, ByVal baseDuty As Double) As String()
        Dim form As MainForm = MainFormHost.Window()
        MainFormHost.Answering(Sub()
                                   button.PerformClick()
                                   duty.BaseValue = baseDuty
                                   form.SelectButton.PerformClick()
                               End Sub)
        Return form.ResultsGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("model").Value)).ToArray()
    End Function

    <Fact>
    Public Sub EachProductTypeSelectsModelsFromTheInputs()
        Dim form As MainForm = MainFormHost.Window()
        Dim small As String() = SelectModels(form.CoolSelect, form.CoolDuty, 2)
        Dim large As String() = SelectModels(form.CoolSelect, form.CoolDuty, 5)
        Assert.NotEmpty(small)
        ' Duties 2 and 5 must yield different model lists.
        Assert.NotEqual(small, large)
        ' Each of the other three product types gives models at its own duty.
        Assert.NotEmpty(SelectModels(form.CondSelect, form.CondDuty, 100))
        Assert.NotEmpty(SelectModels(form.DryCSelect, form.DryCDuty, 500))
        Assert.NotEmpty(SelectModels(form.GlyCSelect, form.GlyCDuty, 5))
        ' Captions holds only the last selection's message boxes, since Answering clears it.
        Assert.Empty(MainFormHost.Captions)
    End Sub

    <Fact>
    Public Sub CondenserTDOutOfRangeGivesAMessageAndNoSelection()
        Dim form As MainForm = MainFormHost.Window()
        ' A first selection in range puts the condenser panel in place before TD is changed.
        SelectModels(form.CondSelect, form.CondDuty, 100)
        ' TD 30 is out of range for the condenser selection.
        form.CondTD.BaseValue = 30
        Dim models As String() = SelectModels(form.CondSelect, form.CondDuty, 100)
        ' Put back before the checks so the selection at the end runs in range.
        form.CondTD.BaseValue = 15
        ' Exactly one message box, and no models.
        Assert.Single(MainFormHost.Captions)
        Assert.Empty(models)
        ' A selection in range works again, and leaves the window as a user would.
        Assert.NotEmpty(SelectModels(form.CondSelect, form.CondDuty, 100))
    End Sub

    <Fact>
    Public Sub NetPriceIsDiscountedOnceInEveryUnitSystem()
        Dim form As MainForm = MainFormHost.Window()
        Dim discounts As DiscountsForm = Global.My.MyProject.Forms.DiscountsForm
        Dim unitSystem As Object = form.UnitSystem
        ' NETT discounts apply; LIST is restored in Finally along with the unit system.
        discounts.DiscountSetList.SelectedValue = "NETT"
        Try
            form.UnitSystem = "SI"
            Dim si As Object = SelectPrice(form)
            form.UnitSystem = "Metric"
            ' The discounted price must be the same in SI and Metric, so changing units does not
            ' apply the discount again.
            Assert.Equal(si, SelectPrice(form))
            Assert.True(CDbl(si) < 12900)
        Finally
            discounts.DiscountSetList.SelectedValue = "LIST"
            form.UnitSystem = unitSystem
        End Try
    End Sub

    Private Shared Function SelectPrice(ByVal form As MainForm) As Object
        ' Condenser at duty 100; the price of the first result row.
        SelectModels(form.CondSelect, form.CondDuty, 100)
        Return form.ResultsGrid.Rows(0).Cells("price").Value
    End Function

    ''' <summary>A key pressed in the up-down's own text box, as the user presses it.</summary>
    Private Shared Sub Press(ByVal box As TextBox, ByVal key As Char)
        ' OnKeyPress is protected on Control; through reflection it reaches the text box's own
        ' override, as a typed key does.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(key)})
    End Sub

    <Fact>
    Public Sub ATypedValueIsTakenBySelect()
        Dim form As MainForm = MainFormHost.Window()
        ' A cooler selection first, so the cooler panel with CoolTD is the one in use.
        SelectModels(form.CoolSelect, form.CoolDuty, 5)
        ' Typed into the up-down's own text box as the user types: a key press, then the text in place of the selected one.
        Dim box As TextBox = form.CoolTD.NumericUpDown1.Controls.OfType(Of TextBox)().Single()
        Press(box, "7"c)
        box.SelectAll()
        box.SelectedText = "7"
        MainFormHost.Answering(Sub() form.SelectButton.PerformClick())
        ' After Select the typed 7 shows with one decimal place.
        Assert.Equal("7.0", box.Text)
        ' The same value goes into the td attribute of the requirements.
        Assert.Equal(7.0, CDbl(form.ResultsDoc.SelectSingleNode("//requirements").Attributes("td").Value))
    End Sub

    <Fact>
    Public Sub AnEmptiedValueStaysEmptyAndCountsAsZero()
        Dim form As MainForm = MainFormHost.Window()
        ' A dry cooler selection first, so its panel is the one in use.
        SelectModels(form.DryCSelect, form.DryCDuty, 500)
        ' Fluid out emptied as the user empties it: Ctrl+A, BackSpace, then the box is left.
        Dim updown As NumericUpDown = form.DryCFluidOut.NumericUpDown1
        Dim box As TextBox = updown.Controls.OfType(Of TextBox)().Single()
        ' ChrW(1) is the character a Ctrl+A key press sends.
        For Each key As Char In {ChrW(1), ControlChars.Back}
            Press(box, key)
        Next
        box.SelectAll()
        box.SelectedText = ""
        ' OnTextBoxLostFocus is private to UpDownBase; invoking it does what leaving the box does,
        ' where the up-down takes the text.
        GetType(UpDownBase).GetMethod("OnTextBoxLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(updown, {box, EventArgs.Empty})
        ' With the flow rate set, the selection must run without a message box even though fluid
        ' out is empty.
        form.DryCFlowRate.Value = 30
        MainFormHost.Answering(Sub() form.SelectButton.PerformClick())
        Assert.Empty(MainFormHost.Captions)
        Assert.Equal("", box.Text)
        ' The box stays empty, yet fluidout goes into the requirements as 0.
        Assert.Equal(0.0, CDbl(form.ResultsDoc.SelectSingleNode("//requirements").Attributes("fluidout").Value))
    End Sub

    <Fact>
    Public Sub AChosenOptionIsAddedToTheTotal()
        Dim form As MainForm = MainFormHost.Window()
        SelectPrice(form)
        ' The options tab is opened after the specification tab, as a user going tab by tab.
        form.TabControl1.SelectedIndex = 2
        form.TabControl1.SelectedIndex = 3
        Dim grid As DataGridView = form.OptionsGrid
        ' The last options column holds the prices of the chosen model.
        Dim column As Integer = grid.Columns.Count - 1
        ' Option cells are the combo box cells with a list of options; other rows have none.
        Dim cells = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) TryCast(r.Cells(column), DataGridViewComboBoxCell)).Where(Function(c) c IsNot Nothing AndAlso c.DataSource IsNot Nothing).ToList()
        Dim cell As DataGridViewComboBoxCell = cells(0)
        ' The other option cells keep their values, so their sum is part of both totals.
        Dim others As Double = cells.Skip(1).Sum(Function(c) DirectCast(c.Value, DataManager.Option).Value)
        ' The options first offered are in the total before any is chosen.
        Assert.Equal(CDbl(grid.Rows(0).Cells(column).Value) + others + DirectCast(cell.Value, DataManager.Option).Value, CDbl(grid.Rows(grid.Rows.Count - 1).Cells(column).Value), 2)
        ' The second option offered in the first option cell.
        Dim chosen As DataManager.Option = cell.DataSource(1)
        ' Chosen from the cell's drop-down, as the user chooses it; moving the mouse off the cell ends the edit.
        grid.CurrentCell = cell
        ' BeginEdit opens the combo box editing control; setting its index is the user's pick.
        grid.BeginEdit(True)
        DirectCast(grid.EditingControl, ComboBox).SelectedIndex = 1
        ' Clearing CurrentCell ends the edit and commits the new value.
        grid.CurrentCell = Nothing
        Dim total As DataGridViewCell = grid.Rows(grid.Rows.Count - 1).Cells(column)
        ' The total row now holds the first row's price plus the chosen option and the others, to
        ' two decimals.
        Assert.Equal(CDbl(grid.Rows(0).Cells(column).Value) + chosen.Value + others, CDbl(total.Value), 2)
        ' The column header says options are included.
        Assert.EndsWith("[with options]", grid.Columns(column).HeaderText)
    End Sub

    <Fact>
    Public Sub EveryPriceIsDiscountedOnce()
        Dim form As MainForm = MainFormHost.Window()
        Dim discounts As DiscountsForm = Global.My.MyProject.Forms.DiscountsForm
        ' The list price first, with LIST discounts still set.
        Dim list As Double = CDbl(SelectPrice(form))
        discounts.DiscountSetList.SelectedValue = "NETT"
        Try
            Dim net As Double = CDbl(SelectPrice(form))
            form.ResultsGrid.ClearSelection()
            form.ResultsGrid.Rows(0).Selected = True
            form.TabControl1.SelectedIndex = 2
            Dim spec As DataGridView = form.SpecificationGrid
            ' The specification shows the same net price as the results grid.
            Assert.Equal(net, CDbl(GridUtil.FindGridCell(spec, CStr(spec.Columns(3).Tag), "price").Value))
            ' An option priced on the price: the list price's share, discounted once (cond x0.60).
            form.TabControl1.SelectedIndex = 3
            ' EPOXY must appear exactly once among all options in column 2.
            Dim epoxy As DataManager.Option = form.OptionsGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) TryCast(r.Cells(2), DataGridViewComboBoxCell)).
                Where(Function(c) c IsNot Nothing AndAlso c.DataSource IsNot Nothing).SelectMany(Function(c) DirectCast(c.DataSource, List(Of DataManager.Option))).Single(Function(o) o.Name = "EPOXY")
            ' For a list price of 10000, 10000 × 0.12 = 1200, and × 0.6 gives 720.00.
            Assert.Equal(Math.Round(list * 0.12 * 0.6, 2), epoxy.Value, 2)
        Finally
            discounts.DiscountSetList.SelectedValue = "LIST"
        End Try
    End Sub

    <Fact>
    Public Sub AProjectItemShowsItsPricesAsTheyWereAdded()
        Dim form As MainForm = MainFormHost.Window()
        Dim discounts As DiscountsForm = Global.My.MyProject.Forms.DiscountsForm
        ' NETT prices while the item is added; LIST is restored in Finally.
        discounts.DiscountSetList.SelectedValue = "NETT"
        Try
            SelectModels(form.CoolSelect, form.CoolDuty, 5)
            Dim added As Double = CDbl(form.ResultsGrid.Rows(0).Cells("price").Value)
            form.ResultsGrid.ClearSelection()
            form.ResultsGrid.Rows(0).Selected = True
            ' Adds the first result row to the current project.
            form.AddToProjectToolStripMenuItem.PerformClick()
            ' Switching to condensers replaces the results shown.
            form.CondSelect.PerformClick()
            ' Selecting the project item's node in the tree brings its results back; message boxes
            ' are closed as OK.
            MainFormHost.Answering(Sub() form.TreeView.SelectedNode = form.TreeView.Nodes(0).Nodes(0))
            ' The price shown is the one stored when the item was added.
            Assert.Equal(added, CDbl(form.ResultsGrid.Rows(0).Cells("price").Value))
            form.TabControl1.SelectedIndex = 2
            form.TabControl1.SelectedIndex = 3
            ' The first row of the options sheet shows that price too, to two decimals.
            Assert.Equal(added, CDbl(form.OptionsGrid.Rows(0).Cells(form.OptionsGrid.Columns.Count - 1).Value), 2)
        Finally
            discounts.DiscountSetList.SelectedValue = "LIST"
        End Try
    End Sub

    <Fact>
    Public Sub NewOrOpenedProjectTakesTheNextAddAsANewItemAndARowOnce()
        Dim form As MainForm = MainFormHost.Window()
        ' A unique file name in the temp folder, deleted in Finally.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".selprog")
        Try
            SelectModels(form.CoolSelect, form.CoolDuty, 5)
            form.ResultsGrid.ClearSelection()
            form.ResultsGrid.Rows(0).Selected = True
            form.AddToProjectToolStripMenuItem.PerformClick()
            ' A second add of the same row does not add a second result to the item.
            form.AddToProjectToolStripMenuItem.PerformClick()
            Assert.Equal(1, form.CurrentProject.Items(0).Results.Count)
            form.CurrentProject.FullPath = file
            ' Save writes the project to the path just set.
            form.SaveToolStripMenuItem.PerformClick()
            ' Opened as a file named on the command line is.
            GetType(MainForm).GetMethod("ReopenProject", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {file})
            form.AddToProjectToolStripMenuItem.PerformClick()
            ' The first add after reopening makes a new item beside the saved one.
            Assert.Equal(2, form.CurrentProject.Items.Count)
            form.SaveToolStripMenuItem.PerformClick()
            form.NewToolStripMenuItem.PerformClick()
            Assert.Contains("New Project", form.Text)
            form.AddToProjectToolStripMenuItem.PerformClick()
            ' A new project starts empty, so the next add gives exactly one item.
            Assert.Equal(1, form.CurrentProject.Items.Count)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
