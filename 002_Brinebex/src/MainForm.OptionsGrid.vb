' Builds and maintains an options grid that compares the results selected in the results grid,
' with one column per selected result, a base price row, one drop-down row per option group that
' has options, and a total row. Each option's price comes from the shared Evaluator and is then
' discounted through DiscountManager. Choosing an option commits at once and recalculates that
' column's total, which also marks the column header and the matching specification cell " [with
' options]". The grid reads cells of the specification grid, so PopulateSpecificationGrid runs
' before PopulateOptionsGrid on a tab switch. The form also writes adiabatic add-on prices into
' the results dataset and prints the current tab's grid to PDF.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Results Grid Stuff "

#End Region ' Results Grid Stuff

#Region " Options Grid Stuff "

    ''' <summary>
    ''' Index of the base price row, or -1 while the grid is being rebuilt.
    ''' </summary>
    Private OptionGridPriceRow As Integer
    ''' <summary>
    ''' Index of the total row, or -1 when there is none; while it is -1,
    ''' RecalculateOptionsColumnTotals ignores every cell change, including those raised while
    ''' default options are filled in.
    ''' </summary>
    Private OptionGridTotalRow As Integer
    Private OldRegexCacheSize As Integer

#End Region ' Options Grid Stuff

    ''' <summary>
    ''' The tab shown before the current one, which decides whether a tab switch reruns the
    ''' selection or rebuilds the grids.
    ''' </summary>
    Friend TabControl1LastSelectedTab As TabPage

    Private Sub PopulateOptionsGrid(ByVal prodType As String)
        ' With no results the grid keeps whatever it showed before.
        If ResultsCount = 0 Then Return

        Dim steps As New DRARONIX.Utility.StepTimer()

        Dim options_x As Integer
        Dim c As DataGridViewColumn

        ' Mono's grid throws when its columns go while it still holds rows and a current cell.
        OptionsGrid.Rows.Clear()
        OptionsGrid.Columns.Clear()
        OptionsGrid.Show()
        ' The row indexes are reset so that value changes raised during the rebuild never reach
        ' the totals code with indexes from an earlier grid.
        OptionGridPriceRow = -1
        OptionGridTotalRow = -1

        steps.AddStep("Options")

        ' Add Empty Column (because of frozen title column)
        c = New DataGridViewColumn
        c.CellTemplate() = New DataGridViewTextBoxCell
        OptionsGrid.Columns.Add(c)
        ' Each row's first value goes into this hidden column, so it holds a row key ("price", an
        ' option group name or "totprice") while the next column shows the visible title.
        c.Name = "name"
        c.HeaderText() = ""
        c.DefaultCellStyle = OptionsGrid.ColumnHeadersDefaultCellStyle
        c.Frozen = True
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        c.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        c.Visible = False

        ' Add Title Column
        c = New DataGridViewColumn
        c.CellTemplate() = New DataGridViewTextBoxCell
        OptionsGrid.Columns.Add(c)
        c.Name = "title"
        c.HeaderText() = ""
        c.DefaultCellStyle = OptionsGrid.ColumnHeadersDefaultCellStyle
        c.Frozen = True
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        c.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        c.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        ' Add Columns for the Selected Results
        For options_x = 0 To ResultsGrid.SelectedRows.Count - 1
            c = New DataGridViewColumn
            c.CellTemplate() = New DataGridViewTextBoxCell
            c.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            OptionsGrid.Columns.Add(c)
            ' Each result column is named by its model, which GetOptions uses, and tagged with its
            ' id, which the row filter and spec cell lookup use.
            c.Name = CStr(ResultsGrid.SelectedRows(options_x).Cells("model").Value)
            ' The specification grid's columns follow the same order as the selected rows, so
            ' result r is read from spec column SpecGridFixedColumnCount + r.
            c.HeaderText = GetSpecCellValue(SpecGridFixedColumnCount + options_x, "part")
            c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            c.SortMode = DataGridViewColumnSortMode.NotSortable
            c.Tag = ResultsGrid.SelectedRows(options_x).Cells("id").Value
        Next options_x

        steps.AddStep("Rows")

        DiscountManager.CustGroup = CStr(DiscountsForm.DiscountSetList.SelectedValue)
        DiscountManager.ProductType = prodType
        Try
            ' If the multiplier can't be read as a number, prices are left unscaled with 1.0.
            DiscountManager.Multiplier = Convert.ToDouble(DiscountsForm.Multiplier.Value)
        Catch ex As Exception
            DiscountManager.Multiplier = 1.0
        End Try

        Dim data As New DataView(ResultsDataset.Tables("row"))

        ' Add Price Row
        Dim price_x As Integer
        With OptionsGrid.Rows
            price_x = .Add(New Object() {"price"})
            .Item(price_x).Cells(1).Value = MyTranslator.Translate("Basic Price") & " " & DiscountManager.SelectedItem.Currency
            .Item(price_x).ReadOnly = True

            For r As Integer = 0 To ResultsGrid.SelectedRows.Count - 1
                Dim cell As DataGridViewCell = .Item(price_x).Cells(OptionGridFixedColumnCount + r)
                Try
                    With ResultsGrid.SelectedRows(r)
                        Dim id As String = CStr(.Cells("id").Value)
                        Dim range As String = CStr(DataManager.Default.GetResultData(id, "range", ""))
                        ' The "0.00;;POA" format shows 1234.5 as "1234.50" and a zero price as the
                        ' translated POA text; if reading or converting the price fails, the
                        ' exception message is shown in the cell instead.
                        cell.Value = CDbl(DataManager.Default.GetResultData(id, "price", "0")).ToString("0.00;;" & Translate("POA", "phrases"))
                    End With
                Catch ex As Exception
                    If Not cell Is Nothing Then
                        cell.Value = ex.Message
                    End If
                End Try
            Next r
            ' Cache Row Offsets
            OptionGridPriceRow = OptionsGrid.Rows.Count - 1

        End With

        Dim labelLength As Integer = 15

        With OptionsGrid

            ' Add Option Rows
            Dim col_x As Integer

            ' New rows take their cells from the column templates at the time they are added, so
            ' the last fixed column and the result columns are switched to text cells here and to
            ' combo cells just after, giving a text spacer row and then drop-down option rows.
            With .Columns(OptionGridFixedColumnCount - 1)
                .CellTemplate = New DataGridViewTextBoxCell
            End With

            ' Blank read-only spacer row between the base price and the option rows.
            .Rows.Add()

            .Rows(.RowCount - 1).ReadOnly = True

            For col_x = OptionGridFixedColumnCount To .Columns.Count - 1
                .Columns(col_x).CellTemplate = New DataGridViewComboBoxCell
                .Columns(col_x).CellTemplate.Style = New DataGridViewCellStyle(.Columns(1).CellTemplate.Style)
                .Columns(col_x).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(col_x).CellTemplate.ReadOnly = False
            Next col_x

            Console.WriteLine("Starting Options...")
            ' The static regex cache size is saved here and restored after the option loop, so it
            ' is the same after the loop as before.
            OldRegexCacheSize = System.Text.RegularExpressions.Regex.CacheSize
            Dim option_groups As SortedDictionary(Of String, String) = DataManager.Default.GetOptionGroups(prodType)
            For Each optgroup_name As String In option_groups.Keys
                Dim optgroup_title As String = option_groups(optgroup_name)
                Dim optgroup_x As Integer = .Rows.Add(optgroup_name, optgroup_title)
                Dim optgroup_used As Boolean = False

                For col_x = OptionGridFixedColumnCount To .Columns.Count - 1
                    Dim optCell As DataGridViewComboBoxCell = DirectCast(.Rows(optgroup_x).Cells(col_x), DataGridViewComboBoxCell)
                    ' Restricts the shared view to this column's result row; the evaluator context
                    ' and FilterOptions both read it.
                    data.RowFilter = "id='" & .Columns(col_x).Tag & "'"

                    Dim col As String = .Columns(col_x).Name
                    Dim options As List(Of DataManager.Option) = DataManager.Default.GetOptions(prodType, optgroup_name, col)
                    Dim range As String = CStr(DataManager.Default.GetResultData(CStr(.Columns(col_x).Tag), "Range", Nothing))

                    Dim spec_cell As DataGridViewCell = GridUtil.FindGridCell(SpecificationGrid, CStr(.Columns(col_x).Tag), "part")
                    ' Options are pruned before pricing, so removed ones are never evaluated.
                    options = FilterOptions(options, data, spec_cell)
                    For Each o As DataManager.Option In options
                        With Evaluator
                            .Context = New Object() {"OptionPricing", data, spec_cell}
                            .Expression = "0"
                            ' The expression is the option's base price followed by its formula,
                            ' with every "." swapped for the current culture's decimal separator;
                            ' under a comma culture a formula "* 1.5" becomes "* 1,5". A null
                            ' result marks the option NaN, which later shows as a calculation
                            ' error in the total.
                            .Expression = o.Price.ToString & " " & o.Formula.Replace(".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                            If .Result Is Nothing Then
                                o.Value = Double.NaN
                            Else
                                o.Value = CDbl(.Result)
                            End If
                        End With
                        ' Option prices get the same discount and multiplier as the base price,
                        ' using the result's range. One priced on the model's price is net
                        ' already: the results hold net prices.
                        If Not o.Formula.Contains("price") Then o.Value = DiscountManager.NettPrice(range, o.Value)
                        ' Tracks the longest option label so the result columns can be widened to
                        ' fit it at the end.
                        labelLength = Math.Max(labelLength, o.Text.Length)
                    Next

                    If options.Count > 0 Then
                        optCell.DataSource = options
                    End If
                    optCell.DisplayMember = "Text"
                    ' The value member is the option itself, so a chosen cell holds a
                    ' DataManager.Option that the totals and change handlers test for.
                    optCell.ValueMember = "Self"
                    If (options.Count > 0) Then
                        ' A group row is removed afterwards only when no column had an option for
                        ' it.
                        optgroup_used = True
                        optCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                        ' A cell with no current selection defaults to the first option, so every
                        ' total starts by counting one option per group.
                        If optCell.FormattedValue = "" Then
                            optCell.Value = options(0)
                        End If
                    Else
                        ' Columns with no options in this group show a plain empty cell with a
                        ' value of Nothing, which the totals count as 0.
                        optCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                        optCell.Value = Nothing
                    End If

                Next col_x
                ' The group row is dropped only when every result column came out empty for it.
                If Not optgroup_used Then .Rows.RemoveAt(optgroup_x)
            Next optgroup_name
            System.Text.RegularExpressions.Regex.CacheSize = OldRegexCacheSize

            ' With the price row at p and the spacer at p+1, a count above p+2 means at least one
            ' option group row survived; for example p=0 and a count of 3 leaves one group row, so
            ' a spacer and a total row follow.
            If .Rows.Count > OptionGridPriceRow + 2 Then
                For col_x = OptionGridFixedColumnCount To .Columns.Count - 1
                    ' Templates go back to text cells so the spacer and total rows added next are
                    ' not drop-downs.
                    .Columns(col_x).CellTemplate = New DataGridViewTextBoxCell
                Next col_x

                .Columns(OptionGridFixedColumnCount - 1).CellTemplate = New DataGridViewTextBoxCell
                .Rows.Add()
                .Rows(.RowCount - 1).ReadOnly = True

                .Rows.Add("totprice", MyTranslator.Translate("Total Price") & " " & DiscountManager.SelectedItem.Currency)
                .Rows(.RowCount - 1).ReadOnly = True
                OptionGridTotalRow = .Rows.Count - 1
                For col_x = OptionGridFixedColumnCount To .Columns.Count - 1
                    ' The total starts as the base price, and the recalculation is then driven
                    ' with the first row below the price row so it passes the row range check.
                    .Rows(OptionGridTotalRow).Cells(col_x).Value = .Rows(OptionGridPriceRow).Cells(col_x).Value
                    RecalculateOptionsColumnTotals(New DataGridViewCellEventArgs(col_x, OptionGridPriceRow + 1))
                Next
            Else
                ' Without any option rows only the spacer is left, and it is removed;
                ' OptionGridTotalRow stays -1, so later value changes do nothing.
                .Rows.RemoveAt(.Rows.Count - 1)
            End If

            .AutoResizeColumns()
        End With

        For col_x As Integer = OptionGridFixedColumnCount To OptionsGrid.Columns.Count - 1
            OptionsGrid.AutoResizeColumn(col_x)
            ' Each result column is at least 7 pixels per character of the longest option label,
            ' and at least 105 pixels because labelLength starts at 15; a 30-character label gives
            ' 210.
            OptionsGrid.Columns(col_x).Width = Math.Max(OptionsGrid.Columns(col_x).Width, labelLength * 7)
        Next col_x

    End Sub

    ''' <summary>
    ''' Removes options that don't fit the result in this column, changing the given list in place
    ''' and returning it. The first option's group is taken to stand for the whole list, and a null
    ''' or empty list comes back unchanged.
    ''' </summary>
    Private Function FilterOptions(ByVal options As List(Of DataManager.Option), ByVal view As DataView, ByVal specCell As DataGridViewCell) As List(Of DataManager.Option)
        With Me
            If options Is Nothing OrElse options.Count < 1 Then Return options
            If .AdiabaticHelper(ProductType).Enabled AndAlso options(0).Group = "Adiabatic Control Box" Then

                ' The view is filtered to a single result id, so its first row gives the id whose
                ' adiabatic system calculation is used.
                Dim calculator As Brinebex.Ixvofen.SelProg.AdiabaticCalculator = .AdiabaticHelper.SystemCalculation(CStr(view(0)("id")))
                If calculator.PumpId <> "" Then
                    If calculator.PumpId.Contains("M4") Then options.RemoveAll(AddressOf IsASWCBTypeId7Control)
                    If calculator.PumpId.Contains("M5") Then options.RemoveAll(AddressOf IsASWCBTypeId4Control)
                End If

            End If

            ' For flange options the spec grid's connection size, with its spaces removed, is
            ' compared with each option's value, and matching options are dropped. Any failure,
            ' such as a missing "connsize" row, leaves the list as it is.
            If ProductType = "dryc" AndAlso options(0).Group = "Flanges" Then
                Try
                    Dim connectionSizeCell As DataGridViewCell = GetSpecCell(specCell.ColumnIndex, "connsize")
                    Dim connectionSize As String = CStr(connectionSizeCell.Value.Replace(" ", ""))
                    options.RemoveAll(Function(option_) option_.Value.ToString() = connectionSize)
                Catch ex As Exception
                    'ignore
                End Try
            End If
            Return options
        End With
    End Function

    ''' <summary>
    ''' Adiabatic spray water control box options are named "ASWCB" followed by the control's type id,
    ''' e.g. "ASWCB4"; a pump of series M4 takes the type 4 control and M5 the type 7.
    ''' </summary>
    Private Shared Function IsASWCBTypeId7Control(ByVal option_ As DataManager.Option) As Boolean
        Return option_.Name.StartsWith("ASWCB7")
    End Function

    Private Shared Function IsASWCBTypeId4Control(ByVal option_ As DataManager.Option) As Boolean
        Return option_.Name.StartsWith("ASWCB4")
    End Function

    ''' <summary>
    ''' Scans the specification grid for the first row whose first cell equals rowName and returns
    ''' that row's cell in column col, or Nothing when no row matches.
    ''' </summary>
    Private Function GetSpecCell(ByVal col As Integer, ByVal rowName As String) As DataGridViewCell

        For Each row As DataGridViewRow In SpecificationGrid.Rows
            If row.Cells(0).Value = rowName Then Return row.Cells(col)
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Same scan as GetSpecCell, but returns the cell's value as text, or an empty string when no
    ''' row matches.
    ''' </summary>
    Private Function GetSpecCellValue(ByVal col As Integer, ByVal rowName As String) As String

        For Each row As DataGridViewRow In SpecificationGrid.Rows
            If row.Cells(0).Value = rowName Then Return CStr(row.Cells(col).Value)
        Next

        Return ""

    End Function

    Private Sub OptionsGrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles OptionsGrid.DataError

        ' Grid data errors are shown in the status bar with their row, column, message and the
        ' cell's value rather than raising the grid's default error dialog.
        Me.StatusLabel.Text = String.Format("Row {0} Col {1}: {2} {3}", e.RowIndex, e.ColumnIndex, e.Exception.Message, OptionsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

    End Sub

    Private Sub OptionsGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles OptionsGrid.CellValueChanged

        ' Every committed cell change is sent to the totals code, which ignores cells outside the
        ' option rows and the result columns.
        RecalculateOptionsColumnTotals(e)

        With Me.OptionsGrid

            If e.RowIndex >= 0 AndAlso e.RowIndex < .Rows.Count AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex < .Columns.Count Then
                If TypeOf .Item(e.ColumnIndex, e.RowIndex) Is DataGridViewComboBoxCell Then
                    With DirectCast(.Item(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
                        If TypeOf .Value Is DataManager.Option Then
                            With CType(.Value, DataManager.Option)
                                Dim xml As String = String.Format("<option group=""{0}"" name=""{1}"" value=""{2}"" />", .Group, .Name, .Value)
                            End With
                        End If
                    End With
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Hovering over an option drop-down makes it the current cell and starts editing, so one click
    ''' opens the list; hovering over any other cell clears the current cell.
    ''' </summary>
    Private Sub OptionsGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OptionsGrid.MouseMove

        Dim hti As DataGridView.HitTestInfo = OptionsGrid.HitTest(e.X, e.Y)
        If hti IsNot DataGridView.HitTestInfo.Nowhere Then

            If hti.ColumnIndex >= 0 AndAlso hti.ColumnIndex < OptionsGrid.Columns.Count AndAlso hti.RowIndex >= 0 AndAlso hti.RowIndex < OptionsGrid.Rows.Count Then
                If TypeOf OptionsGrid(hti.ColumnIndex, hti.RowIndex) Is DataGridViewComboBoxCell AndAlso hti.RowIndex <> OptionsGrid.NewRowIndex AndAlso hti.RowIndex >= 0 AndAlso hti.RowIndex < OptionsGrid.RowCount Then

                    OptionsGrid.CurrentCell = OptionsGrid.Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                    OptionsGrid.BeginEdit(True)

                Else

                    OptionsGrid.CurrentCell = Nothing

                End If
            End If
        End If

    End Sub

    Private Sub OptionsGrid_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsGrid.CurrentCellDirtyStateChanged

        If TypeOf OptionsGrid.CurrentCell Is DataGridViewComboBoxCell Then
            ' Committing as soon as a combo cell becomes dirty raises CellValueChanged when the
            ' choice is made, not when the cell is left, so the total updates at once.
            OptionsGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub RecalculateOptionsColumnTotals(ByVal e As DataGridViewCellEventArgs)
        With Me.OptionsGrid
            ' Only option rows between the price and total rows in result columns are handled, and
            ' nothing is handled while the total row is unset.
            If e.ColumnIndex >= OptionGridFixedColumnCount AndAlso e.RowIndex > OptionGridPriceRow AndAlso e.RowIndex < OptionGridTotalRow AndAlso OptionGridTotalRow >= OptionGridPriceRow Then
                Try
                    Dim columnCellPrice As DataGridViewCell = .Rows(OptionGridPriceRow).Cells(e.ColumnIndex)
                    Dim columnCellTotal As DataGridViewCell = .Rows(OptionGridTotalRow).Cells(e.ColumnIndex)
                    ' If the base price cell holds the POA text or an error message, this
                    ' conversion throws and the catch only logs a warning, so the total keeps its
                    ' earlier value.
                    columnCellTotal.Value = CDbl(columnCellPrice.Value)
                    For r As Integer = OptionGridPriceRow + 1 To OptionGridTotalRow - 1
                        If TypeOf .Rows(r).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell Then
                            With DirectCast(.Rows(r).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
                                ' Mono's combo cell takes the chosen item's text as its value, not the item.
                                Dim chosen As Object = If(TypeOf .Value Is String, DirectCast(.DataSource, List(Of DataManager.Option)).Find(Function(o) o.Text = .Value), .Value)
                                If TypeOf chosen Is DataManager.Option Then
                                    With DirectCast(chosen, DataManager.Option)
                                        columnCellTotal.Value += CDbl(.Value)
                                    End With
                                Else
                                    ' A cell with no option converts Nothing to 0 and adds
                                    ' nothing.
                                    columnCellTotal.Value += CDbl(chosen)
                                End If
                            End With
                        End If

                    Next r

                    ' A NaN option price makes the whole sum NaN, which is shown as an error
                    ' message instead of a number.
                    If Double.IsNaN(CDbl(columnCellTotal.Value)) Then
                        columnCellTotal.Value = "Error calculating price"
                    Else
                        columnCellTotal.Value = CDbl(columnCellTotal.Value).ToString("0.00;;" & Translate("POA", "phrases"))
                    End If

                    Dim title As String = .Columns(e.ColumnIndex).HeaderText
                    ' The suffix is added only once, because a title already ending in "]" is kept
                    ' as it is.
                    If Not title.EndsWith("]") Then title &= " [" & MyTranslator.Translate("with options") & "]"
                    .Columns(e.ColumnIndex).HeaderText = title
                    ' Maps the option column back to its spec grid column; with 3 spec fixed
                    ' columns and 2 option fixed columns, option column 4 maps to spec column 5.
                    Dim offset As Integer = SpecGridFixedColumnCount - OptionGridFixedColumnCount
                    Dim specCell As DataGridViewCell = GetSpecCell(e.ColumnIndex + offset, "part")
                    If Not specCell Is Nothing Then specCell.Value = title

                Catch ex As Exception
                    My.Application.Log.WriteException(ex, TraceEventType.Warning, String.Format("RecalculateOptionsColumnTotals: r={0}, c={1}", e.RowIndex, e.ColumnIndex))
                End Try
            End If
        End With

    End Sub

    ''' <summary>
    ''' Replaces each visible result's price with its discounted nett price and sets "priceincopt"
    ''' to that price plus the nett adiabatic sparge assembly and control box prices when adiabatic
    ''' pricing is enabled for the product type.
    ''' </summary>
    Private Sub UpdateResultsDatasetWithAdiabaticPrice()

        If Me.ResultsDataset Is Nothing Then Exit Sub
        If Me.ResultsDataset.Tables("row") Is Nothing Then Exit Sub

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Dim dt As DataTable = Me.ResultsDataset.Tables("row")

        DiscountManager.CustGroup = CStr(DiscountsForm.DiscountSetList.SelectedValue)
        DiscountManager.ProductType = ProductType
        Try
            DiscountManager.Multiplier = Convert.ToDouble(DiscountsForm.Multiplier.Value)
        Catch ex As Exception
            DiscountManager.Multiplier = 1.0
        End Try

        Dim parameters As Brinebex.Ixvofen.SelProg.AdiabaticParameters = AdiabaticHelper(ProductType)

        Dim calc As New Brinebex.Ixvofen.SelProg.AdiabaticCalculator.PriceCalculator()
        calc.DataManager = DataManager.Default
        calc.ProductType = ProductType
        calc.Evaluator = Evaluator

        For Each dr As DataRow In dt.Rows
            ' Only rows whose "visible" column equals 1 are repriced.
            If Not dr("visible") = 1 Then Continue For

            Dim modelName As String = CStr(dr("model"))
            calc.ModelName = modelName

            Dim modelDataView As DataView = ResultsDataset.Tables("row").DefaultView
            ' Filters the table's default view to this result, which the evaluator reads as its
            ' context while the calculator prices the adiabatic parts.
            modelDataView.RowFilter = "id='" & dr("id") & "'"
            With Me.Evaluator
                .Context = New Object() {"OptionPricing", modelDataView}
                .Expression = "0"
            End With

            For Each dc As DataColumn In dt.Columns
                Try
                    ' "priceincopt" reads the "price" column, so it starts from the nett price
                    ' only when "price" comes earlier among the table's columns.
                    If dc.ColumnName = "price" Then
                        Dim dbl As Double = CDbl(dr("price"))
                        dbl = DiscountManager.NettPrice(CStr(dr("range")), dbl)
                        dr(dc.ColumnName) = dbl
                    End If


                    If dc.ColumnName = "priceincopt" Then
                        Dim priceBase As Double = CDbl(dr("price"))
                        dr(dc.ColumnName) = priceBase
                        If parameters.Enabled Then
                            Dim spargePrice As Double = calc.SpargeAssemblyPrice
                            Dim controlBoxPrice As Double = calc.ControlBoxPrice
                            Dim adiabaticPrice As Double = spargePrice + controlBoxPrice
                            adiabaticPrice = DiscountManager.NettPrice(CStr(dr("range")), adiabaticPrice)
                            dr(dc.ColumnName) = priceBase + adiabaticPrice
                        End If
                    End If

                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    ' Any failure while pricing a column sets that column to 0 for this row.
                    dr(dc.ColumnName) = 0

                End Try
            Next
            ' The evaluator context is cleared after each row so it doesn't keep pointing at a
            ' filtered view.
            Me.Evaluator.Context = Nothing

        Next
        watch.Stop()
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Printing and export are only available on tabs after the first.
        PrintPartialButton.Enabled = (TabControl1.SelectedIndex > 0)
        ExportExcelButton.Enabled = (TabControl1.SelectedIndex > 0)

        ' Moving from the first tab to the second reruns the selection, and so does returning to
        ' the second tab while there are no results.
        If TabControl1LastSelectedTab Is TabPage1 AndAlso TabControl1.SelectedTab Is TabPage2 Then
            DoSelect()
        ElseIf Not TabControl1LastSelectedTab Is Nothing AndAlso TabControl1.SelectedTab Is TabPage2 AndAlso ResultsCount = 0 Then
            DoSelect()
        End If

        ' Opening the third tab rebuilds the specification grid and then the options grid, except
        ' when coming back from TabPage4.
        If TabControl1.SelectedIndex = 2 AndAlso Not TabControl1LastSelectedTab Is TabPage4 Then
            PopulateSpecificationGrid(ProductType)
            PopulateOptionsGrid(ProductType)
        End If

        TabControl1LastSelectedTab = TabControl1.SelectedTab
    End Sub

    ''' <summary>
    ''' Sends the grid of the current tab to PDF: results, specification or options for tabs 1 to 3.
    ''' Any other tab first asks for a print dialog and produces a PDF without a grid only if it is
    ''' confirmed.
    ''' </summary>
    Private Sub PrintPartialButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPartialButton.Click
        If TabControl1.SelectedIndex = 1 Then
            Dim producer As New PdfProducer(Me.ResultsGrid)
            producer.Execute()
        ElseIf TabControl1.SelectedIndex = 2 Then
            Dim producer As New PdfProducer(Me.SpecificationGrid)
            producer.Execute()
        ElseIf TabControl1.SelectedIndex = 3 Then
            Dim producer As New PdfProducer(Me.OptionsGrid)
            producer.Execute()
        Else

            If PrintDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim producer As New PdfProducer(Nothing)
                producer.Execute()
            End If

        End If
    End Sub

End Class
