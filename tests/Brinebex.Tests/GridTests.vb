Imports System.Reflection
Imports System.Windows.Forms

''' <summary>The results grid (P6), the specification tab (P7) and a dry cooler's recalculation (P9), through the main window's own code.</summary>
<Collection("Program")>
Public Class GridTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so clearing the default main window here makes
    ''' each test start with a window opened afresh by MainFormHost.Window.
    ''' </summary>
    Public Sub New()
        MainFormHost.Fresh()
    End Sub

    ''' <summary>
    ''' Runs a cooler selection at duty 5 with the given model filter, with any message box closed
    ''' as OK, and returns the main window that holds the results.
    ''' </summary>
    Private Shared Function SelectCoolers(ByVal modelFilter As String) As MainForm
        Dim form As MainForm = MainFormHost.Window()
        form.ModelNameFilter.Text = modelFilter
        MainFormHost.Answering(Sub()
                                   form.CoolSelect.PerformClick()
                                   form.CoolDuty.BaseValue = 5
                                   form.SelectButton.PerformClick()
                               End Sub)
        ' The filter is emptied only after the selection, so the returned grid keeps the filtered
        ' rows while the next call starts from an empty filter unless it sets one.
        form.ModelNameFilter.Text = ""
        Return form
    End Function

    Private Shared Function Models(ByVal rows As IEnumerable) As String()
        ' Sorted by model so that comparisons hold whatever order the grid, its sort or the
        ' selection puts the rows in.
        Return rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("model").Value)).OrderBy(Function(m) m).ToArray()
    End Function

    ''' <summary>A user's click on a column header: the grid's own mouse handling, as the window gets it.</summary>
    Private Shared Sub ClickHeader(ByVal grid As DataGridView, ByVal column As String, ByVal button As MouseButtons)
        ' Row index -1 gives the header cell's rectangle, and the event point is its centre, so
        ' the grid's hit test lands on that header.
        Dim r As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, -1, False)
        Dim e As New MouseEventArgs(button, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        ' The handlers are protected on Control; invoked through reflection they still dispatch to
        ' the grid's overrides, in the down, up, click order a real click produces.
        For Each handler As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {e})
        Next
    End Sub

    <Fact>
    Public Sub P6_ModelNameFilterKeepsMatchingModelsLessExclusions()
        Dim all As String() = Models(SelectCoolers("").ResultsGrid.Rows)
        Dim cac As String() = Models(SelectCoolers("CAC").ResultsGrid.Rows)
        Dim notCac4 As String() = Models(SelectCoolers("CAC,-CAC4").ResultsGrid.Rows)
        ' The filter "CAC" keeps just the models whose names start with it, a prefix match over
        ' the unfiltered list.
        Assert.Equal(all.Where(Function(m) m.StartsWith("CAC")), cac)
        Assert.Equal(cac.Where(Function(m) Not m.StartsWith("CAC4")), notCac4)
        ' Together these make sure the exclusion removed some models and left some, so the
        ' comparison above is not trivially true.
        Assert.NotEmpty(notCac4)
        Assert.NotEqual(cac, notCac4)
    End Sub

    <Fact>
    Public Sub P6_HeaderClicksSortKeepTheChosenRowsAndHideColumns()
        Dim form As MainForm = SelectCoolers("")
        Dim grid As DataGridView = form.ResultsGrid
        ' Two rows are chosen before the sort; since Models sorts its result, only which rows stay
        ' selected is checked, not where they move.
        grid.ClearSelection()
        grid.Rows(1).Selected = True
        grid.Rows(2).Selected = True
        Dim chosen As String() = Models(grid.SelectedRows)
        ClickHeader(grid, "price", MouseButtons.Left)
        ' A left click on the price header sorts by that column, and the same models must still be
        ' selected.
        Assert.Same(grid.Columns("price"), grid.SortedColumn)
        Assert.Equal(chosen, Models(grid.SelectedRows))

        ' Mono sorts on a right click too: the rows chosen since are the ones kept.
        grid.ClearSelection()
        grid.Rows(0).Selected = True
        chosen = Models(grid.SelectedRows)
        ' The later hide acts on surplus, the column under this right click.
        ClickHeader(grid, "surplus", MouseButtons.Right)
        Assert.Equal(chosen, Models(grid.SelectedRows))
        ' Showing the menu raises its opening events, so items made available there are in place;
        ' closing it at once still leaves each item's own Available setting to be read.
        form.ResultsContextMenu.Show(grid, Drawing.Point.Empty)
        form.ResultsContextMenu.Close()
        ' After a right click on a header the menu offers hiding a column, not adding rows to the
        ' project.
        Assert.True(form.HideColumnToolStripMenuItem.Available AndAlso Not form.AddToProjectToolStripMenuItem.Available)
        form.HideColumnToolStripMenuItem.PerformClick()
        Assert.False(grid.Columns("surplus").Visible)
        ' Reset brings the hidden column back.
        form.ResetColumnsToolStripMenuItem.PerformClick()
        Assert.True(grid.Columns("surplus").Visible)
    End Sub

    <Fact>
    Public Sub P6_CustomizeLeavesOutAColumnAndWidthsAreKept()
        Dim form As MainForm = SelectCoolers("")
        ' The dialog's OK writes the column layout to this template, so its text is read first and
        ' written back in Finally for the other tests.
        Dim template As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "coolTemplate.xml")
        Dim original As String = File.ReadAllText(template)
        Try
            Dim dialog As CustomizeGrid = Global.My.MyProject.Forms.CustomizeGrid
            dialog.Grid = form.ResultsGrid
            dialog.Show()
            ' Lets the dialog finish loading so that DataGridView1 is bound before its table is
            ' edited.
            Application.DoEvents()
            ' An empty column field in the row named range drops that column from the layout.
            CType(dialog.DataGridView1.DataSource, DataTable).Select("name = 'range'")(0)("column") = ""
            dialog.OK_Button.PerformClick()
            Assert.False(form.ResultsGrid.Columns("range").Visible)

            ' A width set now is kept for the template's columns, not applied to them by position.
            form.ResultsGrid.Columns("model").Width = 140
            SelectCoolers("")
            ' On the next selection the range column is not created at all, while every other
            ' column except id is visible.
            Assert.Null(form.ResultsGrid.Columns("range"))
            Assert.True(form.ResultsGrid.Columns.Cast(Of DataGridViewColumn)().All(Function(c) c.Visible = (c.Name <> "id")))
            ' Captions holds only the message boxes of the last SelectCoolers call, as Answering
            ' clears it.
            Assert.Empty(MainFormHost.Captions)
            form.ResultsGrid.Columns("model").Width = 140
            SelectCoolers("")
            ' A width set after a selection from the saved template survives the next selection.
            Assert.Equal(140, form.ResultsGrid.Columns("model").Width)
        Finally
            File.WriteAllText(template, original)
            ' Clears the saved grid state under the "cool" key, so widths set here don't carry
            ' into other tests.
            GridUtil.ResetGridState(form.ResultsGrid, "cool")
        End Try
    End Sub

    <Fact>
    Public Sub P7_SpecificationShowsTheChosenRowsAndNotesAndTogglesUnitsKeepingThem()
        Dim form As MainForm = MainFormHost.Window()
        ' The units header click toggles the unit system, so the setting is kept here and put back
        ' in Finally.
        Dim unitSystem As Object = form.UnitSystem
        ' The selection runs with the net option; gross is checked only afterwards, and the notes
        ' must still say net capacity, as they follow the selection, not the current option.
        form.CoolNetOption.Checked = True
        SelectCoolers("")
        form.CoolGrossOption.Checked = True
        form.ResultsGrid.ClearSelection()
        form.ResultsGrid.Rows(0).Selected = True
        form.ResultsGrid.Rows(1).Selected = True
        ' Index 2 is the specification tab; switching to it fills SpecificationGrid from the
        ' chosen rows.
        form.TabControl1.SelectedIndex = 2
        Dim spec As DataGridView = form.SpecificationGrid
        Try
            ' The first three specification columns are fixed; after them comes one column per
            ' selected result row, named by its model.
            Assert.Equal(Models(form.ResultsGrid.SelectedRows), spec.Columns.Cast(Of DataGridViewColumn)().Skip(3).Select(Function(c) c.Name).OrderBy(Function(m) m))
            Assert.Equal(2, form.ResultsGrid.SelectedRows.Count)
            Assert.Contains("Net capacity", form.Notes.Text)
            Dim units As String = spec.Columns("units").HeaderText
            ' The Tag of the first model column and the row key capacity locate the capacity cell;
            ' its unit is read from the units cell of the same row.
            Dim dutyUnit As String = CStr(GridUtil.FindGridCell(spec, CStr(spec.Columns(3).Tag), "capacity").OwningRow.Cells("units").Value)
            ClickHeader(spec, "units", MouseButtons.Left)
            Assert.NotEqual(units, spec.Columns("units").HeaderText)
            Assert.NotEqual(dutyUnit, GridUtil.FindGridCell(spec, CStr(spec.Columns(3).Tag), "capacity").OwningRow.Cells("units").Value)
            ' Still three fixed columns plus the two chosen models, so the toggle rebuilt the
            ' sheet without losing the chosen rows.
            Assert.Equal(5, spec.Columns.Count)
        Finally
            form.UnitSystem = unitSystem
        End Try
    End Sub

    <Fact>
    Public Sub P9_RecalculatingADryCoolerChangesItsSpecCellsInTheSheetsUnits()
        Dim form As MainForm = MainFormHost.Window()
        Dim unitSystem As Object = form.UnitSystem
        MainFormHost.Answering(Sub()
                                   form.DryCSelect.PerformClick()
                                   form.DryCDuty.BaseValue = 500
                                   form.SelectButton.PerformClick()
                               End Sub)
        ' US units are set before the specification tab is filled, so the sheet shows US values.
        form.UnitSystem = "US"
        form.TabControl1.SelectedIndex = 2
        Try
            Dim recalc As RecalcForm = Global.My.MyProject.Forms.RecalcForm
            recalc.Show()
            ' The recalculation dialog starts from the main window's fluid inlet value, equal to
            ' one decimal place.
            Assert.Equal(form.DryCFluidIn.BaseValue, recalc.FluidOn.BaseValue, 1)
            recalc.AirOn.BaseValue = 25
            MainFormHost.Answering(Sub() recalc.OK_Button.PerformClick())
            Dim airOn As DataGridViewCell = GridUtil.FindGridCell(form.SpecificationGrid, CStr(form.SpecificationGrid.Columns(3).Tag), "airon")
            ' 25 in the base unit shows in the US sheet as 25 × 9/5 + 32 = 77.0, the Fahrenheit
            ' value, in parentheses at the end of the cell.
            Assert.EndsWith(" (77.0)", CStr(airOn.Value))
            Assert.Empty(MainFormHost.Captions)
        Finally
            ' Closing the default RecalcForm instance lets a later access create a new one.
            Global.My.MyProject.Forms.RecalcForm.Close()
            form.UnitSystem = unitSystem
        End Try
    End Sub

End Class
