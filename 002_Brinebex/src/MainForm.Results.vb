' Runs a glycol chiller product selection and shows its results in a grid, and keeps the fluid
' percentage inputs of the dry cooler and glycol chiller pages in step with the chosen fluid.
' DoGlycSelect fills a ProductSelector from the form and option controls, runs it, and passes its
' XML results to LoadResultsDataset, which builds a typed DataSet. PopulateResultsGrid then builds
' columns from the schema's "field" table and binds either the raw "row" table or a copy converted
' to the current unit system. ShowDiagnostics must come last, because it releases the selector's
' COM object. The RowPrePaint and CellFormatting handlers share CellFormattingHelper to highlight
' best-value cells, and the Sorted handler restores the current and selected rows by id.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

Imports Brinebex.Ixvofen.SelProg
Imports Brinebex.Ixvofen.SelProgNet
Imports Brinebex.Ixvofen.SelProgNet.CustomControls
Imports Brinebex.Ixvofen.Translation
Imports Brinebex.Ixvofen.Windows.Forms

Imports DRARONIX.Utility
Imports DRARONIX.Windows.Forms
Imports DRADEVOProductSelector


    Partial Public Class MainForm
        Inherits Form

#Region "Fields"

        ''' <summary>
        ''' Last dry cooler percentage that was strictly between 0 and 100, so a mixed fluid gets it
        ''' back after water, oil or a special fluid forced 0 or 100. It starts at 0.
        ''' </summary>
        Private LastDrycPercent As Double
        ''' <summary>
        ''' Same as LastDrycPercent, but for the glycol chiller percentage input.
        ''' </summary>
        Private LastGlycPercent As Double

        ''' <summary>
        ''' Rebuilt on each PopulateResultsGrid. It carries the column indexes and the current row's
        ''' best flags from RowPrePaint to CellFormatting.
        ''' </summary>
        Private CellFormattingHelper As ResultsGridCellFormattingHelper

#End Region

#Region "Glycol Functions"

        ''' <summary>
        ''' Each call creates a new selector and hands it to ShowDiagnostics, which releases it, so
        ''' the selector is never reused between selections.
        ''' </summary>
        Private Sub DoGlycSelect()
            Dim timer As New DRARONIX.Utility.StepTimer
            Dim selector As DRADEVOProductSelector.ProductSelector = New DRADEVOProductSelector.ProductSelectorClass

            selector.ProductType = ProductType

            selector.Parameters("ResultsFormat") = "text/xml"
            selector.Parameters("LogLevel") = OptionsForm.LogLevel.Value
            selector.Parameters("AnsiCodePage") = CultureInfo.CurrentCulture.TextInfo.ANSICodePage
            ' The language is the translator file's name without its folder and ".lng.xml", so
            ' "fr.lng.xml" is sent as "fr".
            selector.Parameters("Language") = Path.GetFileName(MyTranslator.Filename.Replace(".lng.xml", ""))
            selector.Parameters("MaxSelections") = OptionsForm.MaxSelections.Value

            selector.Requirements("RangeNameFilter") = NormalizeFilter(OptionsForm.RangeNameFilter(ProductType), False)
            selector.Requirements("RangeStatusFilter") = NormalizeFilter(OptionsForm.RangeStatusFilter(ProductType), False)
            selector.Requirements("ModelNameFilter") = NormalizeFilter(ModelNameFilter.Text, True)

            ' Invariant culture keeps the decimal point fixed whatever the UI culture, so a duty
            ' of 12.5 is sent as "12.50".
            selector.Requirements("Duty") = GlyCDuty.BaseValue.ToString("F2", CultureInfo.InvariantCulture)
            selector.Requirements("Ambient") = GlyCAmbient.BaseValue.ToString("F2", CultureInfo.InvariantCulture)
            selector.Requirements("FluidIn") = GlyCFluidIn.BaseValue.ToString("F2", CultureInfo.InvariantCulture)
            selector.Requirements("FluidOut") = GlyCFluidOut.BaseValue.ToString("F2", CultureInfo.InvariantCulture)
            selector.Requirements("Fluid") = ListUtil.GetSelectedValue(GlyCFluidList)
            ' The percentage goes with no decimals, so 37.6 is rounded and sent as "38".
            selector.Requirements("Percentage") = GlyCPercent.BaseValue.ToString("F0", CultureInfo.InvariantCulture)
            selector.Requirements("PressureDrop") = GlyCPressureDrop.BaseValue.ToString("F2", CultureInfo.InvariantCulture)
            selector.Requirements("FlowRate") = GlyCFlowRate.BaseValue.ToString("F2", CultureInfo.InvariantCulture)

            ' These three send the list positions, not their texts, so reordering these lists
            ' changes what is requested.
            selector.Requirements("DefrostOption") = GlyCDefrostList.SelectedIndex
            selector.Requirements("FanType") = GlyCFanTypeList.SelectedIndex
            selector.Requirements("Orientation") = GlyCOrientationList.SelectedIndex

            selector.Requirements("FinMatl") = ListUtil.GetSelectedValue(GlyCMaterialList)
            selector.Requirements("FinSpacing") = GlyCFPIList.SelectedItem.ToString
            selector.Requirements("ElecSupply") = ListUtil.GetSelectedValue(GlyCSupplyList)

            Dim cbAcceptConnEnd As ComboBox = OptionsForm.AcceptConnEnds
            ' Only the first character of the chosen connection-end item is sent.
            selector.Requirements("ConnEnds") = Microsoft.VisualBasic.Left(cbAcceptConnEnd.SelectedItem.ToString, 1)
            selector.Requirements("TolsMaxTubes") = OptionsForm.MaxSpareTubes.Value

            timer.AddStep("Select")
            selector.Select()

            timer.AddStep("Dataset")
            LoadResultsDataset(selector.Results)
            timer.AddCounter("Rows", ResultsCount)

            ' With no rows the grid and tab are left as they were, and LoadResultsDataset has
            ' already reported the empty result.
            If ResultsCount > 0 Then
                timer.AddStep("Grid")
                PopulateResultsGrid()
                TabControl1.SelectedIndex = 1

                ' A MaxSelections of 0 turns this warning off. With a limit of 20 and 25 rows it
                ' is shown.
                If ResultsCount > OptionsForm.MaxSelections.Value AndAlso OptionsForm.MaxSelections.Value > 0 Then
                    MsgBox(MyTranslator.Translate("phrases:MaxSelectionsExceeded"), MsgBoxStyle.Exclamation, MyTranslator.Translate("phrases:Warning"))
                End If
            End If

            ' This runs whether or not anything was found, so the log and results always reach the
            ' diagnostics form.
            ShowDiagnostics(selector)
        End Sub

#End Region

#Region "Dry Cooler Functions"

        Private Sub DryCFluidList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DryCFluidList.SelectedIndexChanged
            ' Only a value strictly inside 0 to 100 is remembered, so leaving water (0) or oil
            ' (100) does not overwrite a real mixture such as 30.
            If DryCPercent.BaseValue > 0 AndAlso DryCPercent.BaseValue < 100 Then LastDrycPercent = DryCPercent.BaseValue

            Dim FluidSelectedValue As String = ListUtil.GetSelectedValue(DryCFluidList)
            ' The comparisons are case-insensitive, so "Water" and "OTHER" are matched. Any name
            ' ending in "oil" is treated as a pure fluid.
            If FluidSelectedValue.ToLower = "other" Then
                SpecialFluidForm.ShowDialog()
                DryCPercent.BaseValue = 100
                DryCPercent.Visible = False
                Dim SpecialFluid As New Brinebex.Ixvofen.SelProg.SpecialFluid
                ' A new SpecialFluid is created after the dialog closes, and its text is logged.
                Log(Nothing, SpecialFluid.ToString())
            ElseIf FluidSelectedValue.ToLower = "water" Then
                DryCPercent.BaseValue = 0
                DryCPercent.Visible = False
            ElseIf FluidSelectedValue.ToLower.EndsWith("oil") Then
                DryCPercent.BaseValue = 100
                DryCPercent.Visible = False
            Else
                ' Restores the remembered mixture. Before any mixture was remembered this is 0.
                DryCPercent.BaseValue = LastDrycPercent
                DryCPercent.Visible = True
            End If
        End Sub

#End Region

#Region "Glycol Chiller Functions"

        Private Sub GlyCFluidList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlyCFluidList.SelectedIndexChanged
            If GlyCPercent.BaseValue > 0 AndAlso GlyCPercent.BaseValue < 100 Then LastGlycPercent = GlyCPercent.BaseValue

            ' Here the fluid is chosen by list position, not value: index 4 takes the
            ' special-fluid path and index 3 forces 0 percent. The list order must match.
            If GlyCFluidList.SelectedIndex = 4 Then
                SpecialFluidForm.ShowDialog()
                GlyCPercent.BaseValue = 100
                GlyCPercent.Visible = False
                Dim SpecialFluid As New Brinebex.Ixvofen.SelProg.SpecialFluid
                Log(Nothing, SpecialFluid.ToString())
            ElseIf GlyCFluidList.SelectedIndex = 3 Then
                GlyCPercent.BaseValue = 0
                GlyCPercent.Visible = False
            Else
                GlyCPercent.BaseValue = LastGlycPercent
                GlyCPercent.Visible = True
            End If
        End Sub

#End Region

        Friend Sub ShowDiagnostics(ByVal selector As ProductSelector)
            Try
                DiagnosticsForm.LoadXmlData(selector.Results)
                ' The log file name is read before the release below, because the COM object
                ' cannot be used afterward.
                Dim LogFilename As String = selector.Parameters("LogfileName").ToString
                ' After this the caller's selector reference must not be used again.
                If Marshal.IsComObject(selector) Then Marshal.ReleaseComObject(selector)
                DiagnosticsForm.LoadLogfile(LogFilename)
                If ViewDiagnostics.Checked Then DiagnosticsForm.Show()

            Catch ex As Exception
                ' Any failure here is only shown in the status bar, so a diagnostics problem never
                ' stops the results from showing.
                StatusLabel.Text = "An error occurred showing diagnostic data: " & ex.Message
            End Try
        End Sub

#Region "Results Grid"

        ''' <summary>
        ''' Results are rebuilt from scratch: on any early return ResultsDataset stays Nothing and
        ''' ResultsCount 0.
        ''' </summary>
        Private Sub LoadResultsDataset(ByVal xmlData As String, Optional ByVal netPrices As Boolean = False)
            ResultsDataset = Nothing
            ResultsCount = 0

            ' This separate parse checks the XML and supplies the //schema/field nodes read below.
            ' A parse error returns before ResultsDoc is replaced.
            Dim SchemaDoc As New System.Xml.XmlDataDocument
            Try
                SchemaDoc.LoadXml(xmlData)
            Catch ex As Exception
                MsgBox("An error occurred reading the selection results: " & ex.Message)
                Return
            End Try

            ResultsDoc = New System.Xml.XmlDataDocument
            ' Only the schema is inferred here, with no rows loaded, because a DataColumn's
            ' DataType cannot be changed once the table holds data.
            ResultsDoc.DataSet.InferXmlSchema(New StringReader(xmlData), Nothing)
            Dim ResultSet As DataSet = ResultsDoc.DataSet

            ' This exit skips the AlternativeResultsTable reset at the end, so any earlier
            ' converted table is left in place.
            If ResultSet.Tables("row") Is Nothing Then
                BindingSource1.DataSource = Nothing
                MsgBox("No suitable models were selected")
                Exit Sub

            Else
                ' Set the data types according to the schema. Not done automatically
                For Each FieldNode As System.Xml.XmlNode In SchemaDoc.SelectNodes("//schema/field")
                    ' Each schema field is applied to both the "row" and "requirements" tables.
                    ' Fields without a matching column are skipped.
                    Dim Column As DataColumn = ResultSet.Tables("row").Columns(FieldNode.Attributes("name").Value)
                    If Column IsNot Nothing Then
                        If FieldNode.Attributes("data-type").Value = "number" Then Column.DataType = GetType(Double)
                        If FieldNode.Attributes("unitcategory") IsNot Nothing Then
                            Column.ExtendedProperties.Item("UnitCategory") = FieldNode.Attributes("unitcategory").Value
                        End If
                        ' The shortdesc caption may hold a "{0}" that
                        ' CreateAlternativeResultsTable later fills with a unit symbol.
                        Column.Caption = FieldNode.Attributes("shortdesc").Value
                    End If

                    Column = ResultSet.Tables("requirements").Columns(FieldNode.Attributes("name").Value)
                    If Column IsNot Nothing Then
                        If FieldNode.Attributes("data-type").Value = "number" Then Column.DataType = GetType(Double)
                        If FieldNode.Attributes("unitcategory") IsNot Nothing Then
                            Column.ExtendedProperties.Item("UnitCategory") = FieldNode.Attributes("unitcategory").Value
                        End If
                        Column.Caption = FieldNode.Attributes("shortdesc").Value
                    End If
                Next

                Try
                    ' Loading the document fills the synchronized DataSet, now with the Double
                    ' types and unit categories set above.
                    ResultsDoc.LoadXml(xmlData)
                Catch ex As Exception
                    MsgBox("An error occurred reading the selection results: " & ex.Message)
                    Return
                End Try

                ResultsDataset = ResultSet

                ' The count includes every row, even those later hidden by the "Visible = 1" grid
                ' filter.
                ResultsCount = ResultSet.Tables("row").Rows.Count
                DataManager.Default.ResultsData = ResultsDoc

                Try
                    ' A pricing failure is reported but does not discard the loaded results. A
                    ' project item's prices are net already: they were priced when it was added.
                    If Not netPrices Then UpdateResultsDatasetWithAdiabaticPrice()
                Catch ex As Exception
                    MsgBox("Error " & ex.Message & " updating result prices.")
                End Try

            End If

            AlternativeResultsTable = Nothing
            ' Any unit system other than SI gets a converted copy, built once here and reused by
            ' PopulateResultsGrid.
            If SpecificationGridUnitSystem <> "SI" Then CreateAlternativeResultsTable()

        End Sub

        ''' <summary>
        ''' The copy's TableName records which unit system it was built for, and that name is
        ''' checked here and in PopulateResultsGrid to reuse it.
        ''' </summary>
        Private Sub CreateAlternativeResultsTable()
            If ResultsDataset Is Nothing Then Exit Sub
            If ResultsDataset.Tables("row") Is Nothing Then Exit Sub
            If AlternativeResultsTable IsNot Nothing AndAlso AlternativeResultsTable.TableName = SpecificationGridUnitSystem Then Exit Sub

            ' This is a copy so the raw table keeps its base values for other unit systems. Its
            ' prices are already net: UpdateResultsDatasetWithAdiabaticPrice discounted them.
            Dim AlternativeDataTable As DataTable = ResultsDataset.Tables("row").Copy
            AlternativeResultsTable = AlternativeDataTable
            AlternativeDataTable.TableName = SpecificationGridUnitSystem

            For Each Row As DataRow In AlternativeDataTable.Rows
                For Each Column As DataColumn In AlternativeDataTable.Columns
                    If Column.ExtendedProperties.Contains("UnitCategory") Then
                        Dim Variable As New Variable(Column.ColumnName, CStr(Column.ExtendedProperties.Item("UnitCategory")))
                        ' The stored value is in base units. Setting Unit to the system's unit
                        ' converts it, and the cell is replaced with the formatted text.
                        Variable.BaseValue = Row(Column.ColumnName)
                        Variable.Unit = Variable.UnitCategory.UnitBySystem(SpecificationGridUnitSystem)
                        If Variable.Value IsNot Nothing Then Row(Column.ColumnName) = Variable.ToString("VN?")
                        ' Only the first row fills the caption's "{0}". Later rows find no
                        ' placeholder and leave it unchanged.
                        Column.Caption = String.Format(Column.Caption, Variable.Unit.Symbol)
                    End If
                Next
            Next
        End Sub

        Private Sub PopulateResultsGrid()

            ' HandlingEvents stays False while the columns and binding are rebuilt. It is only set
            ' back to True at the end, so the early exits leave it False.
            ResultsGrid.Tag = New DataGridViewState(ResultsGrid)
            DirectCast(ResultsGrid.Tag, DataGridViewState).HandlingEvents = False

            ResultsGrid.Columns.Clear()
            ResultsGrid.Show()

            If ResultsCount < 1 Then
                CultureLabel.Text = "No selections found."
                Exit Sub
            End If

            If ResultsDataset.Tables("field") Is Nothing Then
                MsgBox("No fields were found in the schema")
                Exit Sub
            End If

            For Fixed As Integer = 0 To ResultsDataset.Tables("field").Rows.Count - 1
                Dim Row As DataRow = ResultsDataset.Tables("field").Rows(Fixed)

                ' Only "id" and fields with a "column" position get a grid column. Other schema
                ' fields are never shown.
                If Row.Item("name") = "id" OrElse Row.Item("column") IsNot DBNull.Value Then
                    Dim Column As New DataGridViewVariableColumn
                    ResultsGrid.Columns.Add(Column)
                    Column.Name = Row.Item("name")
                    Column.DataPropertyName = Row.Item("name")
                    Column.HeaderText = MyTranslator.Translate("short descriptions:" & Column.DataPropertyName)
                    If Row.Table.Columns.Contains("unitcategory") AndAlso Row.Item("unitcategory") IsNot DBNull.Value Then
                        Column.Variable = New Variable(Column.Name, Row.Item("unitcategory"))
                        ' Any unit already in the header is swapped for a placeholder: "Duty (kW)"
                        ' becomes "Duty ({0})", and "Duty" gets " ({0})" added. The current
                        ' system's unit then fills it.
                        If Column.HeaderText.EndsWith(")") Then Column.HeaderText = Split(Column.HeaderText, "(")(0) & "({0})"
                        If Not Column.HeaderText.Contains("({0})") Then Column.HeaderText &= " ({0})"
                        Column.HeaderText = String.Format(Column.HeaderText, Column.Variable.UnitCategory.UnitBySystem(SpecificationGridUnitSystem))
                    End If
                    If Column.Name = "id" Then Column.Visible = False
                    Try
                        ' A field with no "data-type" value throws here, which is ignored, so its
                        ' column just keeps the default alignment.
                        If Row.Item("data-type") = "number" Then Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Catch ex As Exception

                    End Try
                    If Column.Name.Contains("price") Then
                        ' With an empty negative section, every nonzero price is shown rounded to
                        ' a whole number and zero shows "POA".
                        Column.DefaultCellStyle.Format = "#;;POA"
                    End If
                    Column.MinimumWidth = 75
                End If
            Next

            Try
                With ResultsDataset.Tables("field").DefaultView
                    ' DisplayIndex is taken from the position in this filtered view, ordered by
                    ' the number in "column", not from that value itself, so the order has no
                    ' gaps. The inferred "column" holds text, which would put "10" before "2".
                    .Sort = "column"
                    .RowFilter = "column is not null"
                    ' For example, "column" values "2", "10" and "1" are ordered 1, 2, 10 and get
                    ' DisplayIndex 0, 1 and 2.
                    Dim Ordered() As DataRowView = .Cast(Of DataRowView).OrderBy(Function(FieldRow) Val(FieldRow.Item("column").ToString)).ToArray
                    For Fixed As Integer = 0 To .Count - 1
                        Dim Row As DataRowView = Ordered(Fixed)
                        If Row.Item("column") IsNot DBNull.Value AndAlso IsNumeric(Row.Item("column")) Then
                            Dim Column As DataGridViewColumn = ResultsGrid.Columns.Item(Row.Item("name"))
                            If Column IsNot Nothing Then
                                Column.DisplayIndex = Fixed
                                Column.Visible = True
                                Console.WriteLine(String.Format("Set DisplayIndex: {0} = {1}", Row.Item("name"), Row.Item("column")))
                            End If
                        End If
                    Next
                End With
            Catch ex As Exception
                ' A failure here only leaves the display order partly set. The grid is still bound
                ' below.
                Console.WriteLine("Exception setting DisplayIndex in PopulateResultsGrid")
            End Try

            CellFormattingHelper = New ResultsGridCellFormattingHelper
            ' Highlighting is used only for the "cond" and "dryc" product types, so for glycol
            ' results RowPrePaint exits at once.
            CellFormattingHelper.IsApplicable = ProductType = "cond" Or ProductType = "dryc"
            CellFormattingHelper.PriceColumnIndex = ResultsGrid.Columns.IndexOf(ResultsGrid.Columns("price"))
            CellFormattingHelper.FootprintColumnIndex = ResultsGrid.Columns.IndexOf(ResultsGrid.Columns("footprint"))
            CellFormattingHelper.CopColumnIndex = ResultsGrid.Columns.IndexOf(ResultsGrid.Columns("energyrating"))

            ' The converted copy is used only if it was built for the current unit system.
            ' Otherwise the raw base-unit rows are shown.
            If AlternativeResultsTable IsNot Nothing AndAlso AlternativeResultsTable.TableName = SpecificationGridUnitSystem Then
                BindingSource1.DataSource = AlternativeResultsTable
            Else
                BindingSource1.DataSource = ResultsDataset.Tables("row")
            End If
            ' Bound again so that Mono's grid maps the new columns to the new table.
            ResultsGrid.DataSource = Nothing
            ResultsGrid.DataSource = BindingSource1

            ' Only result rows whose Visible field equals 1 are shown in the grid.
            BindingSource1.Filter = "Visible = 1"
            ResultsGrid.Columns("id").Visible = False
            ResultsGrid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

            ' Saved grid state for this product type is loaded after the autosize, so whatever it
            ' sets is applied last.
            GridUtil.LoadGridState(ResultsGrid, ProductType)

            DirectCast(ResultsGrid.Tag, DataGridViewState).HandlingEvents = True

            CultureLabel.Text = ResultsCount & " selections found."

        End Sub

        Private Sub ResultsGrid_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles ResultsGrid.RowPrePaint
            If Not CellFormattingHelper.IsApplicable Then Exit Sub

            ' Cell 0 is taken as the model name to look up that model's "best" flags, with "" when
            ' there are none.
            Dim ModelName As String = CStr(ResultsGrid.Rows(e.RowIndex).Cells(0).Value)
            Dim BestFlags As String = DataManager.Default.GetResultData(ModelName, "best", "")
            ' SetData gets the row index along with the flags, and the CellFormatting handler then
            ' reads the result through IsBestRow and the IsBest properties.
            CellFormattingHelper.SetData(e.RowIndex, BestFlags)
        End Sub

        Private Sub ResultsGrid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles ResultsGrid.CellFormatting
            With CellFormattingHelper
                If Not .IsBestRow Then Exit Sub

                ' Each flag colours only its own column yellow, so a row best in price alone
                ' highlights just the price cell.
                If .IsBestPrice AndAlso e.ColumnIndex = .PriceColumnIndex Then e.CellStyle.BackColor = Color.Yellow
                If .IsBestFootprint AndAlso e.ColumnIndex = .FootprintColumnIndex Then e.CellStyle.BackColor = Color.Yellow
                If .IsBestCop AndAlso e.ColumnIndex = .CopColumnIndex Then e.CellStyle.BackColor = Color.Yellow
            End With
        End Sub


        ''' <summary>
        ''' Sorting moves rows, so the current and selected rows are found again by their "id"
        ''' value, not by position.
        ''' </summary>
        Private Sub ResultsGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultsGrid.Sorted
            For Each Row As DataGridViewRow In ResultsGrid.Rows
                If Row.Cells("id").Value = ResultsGridCurrentRowKey Then
                    ' The new current row cannot be set to an invisible cell
                    If Row.Cells(1).Visible Then ResultsGrid.CurrentCell = Row.Cells(1)
                    Log(NLog.LogLevel.Trace, "Current ResultsGrid row: " & Row.Cells("id").Value)
                End If
            Next

            For Each Row As DataGridViewRow In ResultsGrid.Rows
                ' Every row is cleared first, so only rows whose id is in
                ' ResultsGridSelectedRowKeys stay selected after the sort.
                Row.Selected = False
                If ResultsGridSelectedRowKeys.Contains(Row.Cells("id").Value) Then
                    Row.Selected = True
                    Log(NLog.LogLevel.Trace, "Selected ResultsGrid row: " & Row.Cells("id").Value)
                End If
            Next
        End Sub

#End Region

    End Class

