' Runs a recalculation of the main form's selected results as a modal dialog. On load it copies
' the main form's current inputs into its own fields. On OK it builds a product-selector engine,
' reloads the main form's last results document into it, applies the dialog's requirements and
' recalculates the selected rows. It then writes each changed figure back into the main form's
' specification grid next to the old one. The choice list decides which input panels are shown.
Imports Brinebex.Ixvofen.Windows.Forms.ListUtil
Imports DRADEVOProductSelector
Imports System.Text
Imports System.Xml
Imports GridUtil

Public Class RecalcForm

    Private Sub RecalcForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ScrollToIndex(RecalcChoiceList, 0)
        ScrollToIndex(ConnType, 2)
        ' Base values are copied rather than display text, so each field can show the figure in
        ' its own unit without converting here.
        Duty.BaseValue = MainForm.DryCDuty.BaseValue
        AirOn.BaseValue = MainForm.DryCAmbient.BaseValue
        FluidOn.BaseValue = MainForm.DryCFluidIn.BaseValue
        FluidOff.BaseValue = MainForm.DryCFluidOut.BaseValue
        FlowRate.BaseValue = MainForm.DryCFlowRate.BaseValue

    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DoRecalc returns no status and reports failures in its own message boxes, so the dialog
        ' closes with OK even when recalculation failed.
        DoRecalc()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub DoRecalc()

        Dim timer As New DRARONIX.Utility.StepTimer
        timer.AddStep("Reload")

        ' A fresh engine is built on every OK, so nothing carries over from an earlier
        ' recalculation except what Reload restores.
        Dim ProductSelector As IProductSelector = New ProductSelectorClass()
        ProductSelector.ProductType = MainForm.ProductType
        ' UpdateDisplay parses the results as XML, so this format must stay XML.
        ProductSelector.Parameters("ResultsFormat") = "text/xml"
        ProductSelector.Parameters("LogLevel") = OptionsForm.LogLevel.Value

        ProductSelector.Reload(MainForm.ResultsDoc.OuterXml)
        ' Requirements are set after the previous results are reloaded; keep that order.
        ProductSelector.Requirements("Duty") = Duty.BaseValue
        ProductSelector.Requirements("Ambient") = AirOn.BaseValue
        ProductSelector.Requirements("fluidin") = FluidOn.BaseValue
        ProductSelector.Requirements("fluidout") = FluidOff.BaseValue
        ProductSelector.Requirements("flowrate") = FlowRate.BaseValue
        ProductSelector.Requirements("conntype") = ConnType.SelectedItem
        ProductSelector.Requirements("sections") = Sections.BaseValue

        ' Joins the first cell of each selected results row with commas. For example, rows with
        ' ids A12 and B7 give "A12,B7", and no selection gives an empty string.
        Dim sb1 As New StringBuilder()
        Dim i As Integer
        For i = 0 To MainForm.ResultsGrid.SelectedRows.Count - 1
            If sb1.Length > 0 Then sb1.Append(",")
            sb1.Append(MainForm.ResultsGrid.SelectedRows(i).Cells(0).Value)
        Next

        timer.AddStep("Recalculate")
        Try
            ' The selected mode and the id list go to the engine together. A False return carries
            ' its reason in the engine's Error, which is shown instead of updating anything.
            If ProductSelector.Recalculate(RecalcChoiceList.SelectedItem, sb1.ToString()) Then
                UpdateDisplay(ProductSelector.Results)
                MainForm.ShowDiagnostics(ProductSelector)
            Else
                MsgBox(ProductSelector.Error.Description, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            'Exception will buble up several level of COM components
            Dim msg As String = ex.Message
            ' Collects each message down the inner-exception chain, one per line, so the innermost
            ' cause is shown too.
            While ex.InnerException IsNot Nothing
                ex = ex.InnerException
                msg &= vbCrLf & ex.Message
            End While
            MsgBox(msg)
        End Try
     
    End Sub

    Private Sub UpdateDisplay(ByVal xml As String)

        Dim doc As New XmlDocument
        doc.LoadXml(xml)
        ' Only rows carrying a recalc attribute are touched. Each call pairs a specification-grid
        ' row name with the engine attribute holding its new value.
        For Each row As XmlNode In doc.SelectNodes("//results/row[@recalc]")
            UpdateCellText(row, "capacity", "recalcduty")
            UpdateCellText(row, "airon", "recalcairon")
            UpdateCellText(row, "airoff", "recalcairoff")
            UpdateCellText(row, "fluidin", "recalcfluidon")
            UpdateCellText(row, "fluidout", "recalcfluidoff")
            UpdateCellText(row, "fluidpd", "recalcfluidpd")
            UpdateCellText(row, "flowrate", "recalcflowrate")
            UpdateCellText(row, "sections", "recalcsections")
            UpdateCellText(row, "circuits", "recalccircuits")
            UpdateCellText(row, "conntype", "recalcconntype")
            UpdateCellText(row, "connsize", "recalcconnsize")
            UpdateCellText(row, "part", "recalcpart")
            UpdateCellText(row, "circuiting", "recalccircuiting")
            ' The sections cell also keeps a per-coil figure in its Tag, stored raw without unit
            ' conversion.
            UpdateCellTag(row, "sections", "recalcsectionspercoil")


        Next

    End Sub

    Private Sub UpdateCellText(ByVal xml As XmlNode, ByVal rowName As String, ByVal recalcName As String)
        Dim id As String = xml.Attributes("id").Value
        Dim cell As DataGridViewCell = FindGridCell(MainForm.SpecificationGrid, id, rowName)
        If cell Is Nothing Then Exit Sub
        Dim val As String = cell.Value
        ' Strips an earlier "old (new)" annotation so repeated recalculations don't stack. The
        ' character before "(" is dropped as well: "12.5 (13.1)" gives n=5 and keeps "12.5". A "("
        ' at position 0 leaves the text whole.
        Dim n As Integer = val.IndexOf("(")
        If n > 0 Then val = val.Substring(0, n - 1)
        Dim att As XmlAttribute = xml.Attributes(recalcName)
        Dim figure As String = If(att Is Nothing, Nothing, InDisplayUnits(rowName, att.Value))
        ' When the engine gives no value or the converted figure equals the current text, the cell
        ' is left unchanged. Otherwise the old and new figures are combined through the
        ' TempRecalcFormat setting.
        If att IsNot Nothing AndAlso figure <> val Then
            cell.Value = String.Format(My.Settings.TempRecalcFormat, val, figure)
        End If

        ' A new part also renames that row's price column header in the options grid. Any failure
        ' there, such as a missing attribute, is ignored.
        If rowName = "part" Then
            Try
                cell = FindGridCell(MainForm.OptionsGrid, xml.Attributes("id").Value, "price")
                If cell IsNot Nothing Then MainForm.OptionsGrid.Columns(cell.ColumnIndex).HeaderText = xml.Attributes(recalcName).Value
            Catch ex As Exception

            End Try
        End If

    End Sub


    ''' <summary>The engine's figure, in base units, in the spec sheet's unit system as its cells show them.</summary>
    Private Function InDisplayUnits(ByVal rowName As String, ByVal figure As String) As String
        Dim column As DataColumn = MainForm.ResultsDataset.Tables("row").Columns(rowName)
        ' Figures with no unit category, such as part or connection type, pass through as the
        ' engine wrote them.
        If column Is Nothing OrElse Not column.ExtendedProperties.Contains("UnitCategory") Then Return figure
        Dim quantity As New Brinebex.Ixvofen.SelProg.Variable(rowName, CStr(column.ExtendedProperties("UnitCategory")))
        quantity.Unit = quantity.UnitCategory.UnitBySystem(MainForm.SpecificationGridUnitSystem)
        ' The invariant culture reads "12.5" the same on any machine locale.
        quantity.BaseValue = Double.Parse(figure, Globalization.CultureInfo.InvariantCulture)
        Return quantity.ToString("V")
    End Function

    Private Sub UpdateCellTag(ByVal xml As XmlNode, ByVal rowName As String, ByVal recalcName As String)
        Dim id As String = xml.Attributes("id").Value
        Dim cell As DataGridViewCell = FindGridCell(MainForm.SpecificationGrid, id, rowName)
        If cell Is Nothing Then Exit Sub
        ' A Tag that is Nothing is compared as an empty string.
        Dim val As String = If(cell.Tag, "")
        Dim n As Integer = val.IndexOf("(")
        If n > 0 Then val = val.Substring(0, n - 1)
        Dim att As XmlAttribute = xml.Attributes(recalcName)
        If att Is Nothing Then Exit Sub
        Dim val2 As String = att.Value
        If val2 <> val Then
            cell.Tag = att.Value
        End If

    End Sub


    Private Sub RecalcChoiceList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecalcChoiceList.SelectedIndexChanged
        ' Index 0 shows the air-on and fluid inputs, 1 shows the duty and fluid inputs, and 2
        ' shows only the connection inputs. Any other index, such as -1, leaves the panels as they
        ' were.
        Select Case RecalcChoiceList.SelectedIndex
            Case 0
                DutyPanel.Hide()
                AirOnPanel.Show()
                FluidDataPanel.Show()
                ConnDataPanel.Hide()
            Case 1
                DutyPanel.Show()
                AirOnPanel.Hide()
                FluidDataPanel.Show()
                ConnDataPanel.Hide()
            Case 2
                DutyPanel.Hide()
                AirOnPanel.Hide()
                FluidDataPanel.Hide()
                ConnDataPanel.Show()
        End Select
    End Sub
End Class
