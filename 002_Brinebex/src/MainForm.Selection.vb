' Runs product selections from the main form for three product kinds and switches the visible
' input panel when a product-type toolbar button is clicked. Each Do…Select method builds a new
' ProductSelectorClass and fills two dictionaries. Parameters gets output, logging, language and
' limit settings, and Requirements gets values from the form and OptionsForm, with numbers written
' as invariant-culture strings. It then calls Select, loads Results into the dataset, and fills
' the grid and shows the results tab when ResultsCount is above zero. The condenser and dry-cooler
' paths check their inputs first and return early with a message, without selecting. State shared
' across methods includes ProductType, ResultsCount, the tab control and the options form.
Imports DRADEVOProductSelector

Imports DRARONIX.Utility

Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.Windows.Forms

Partial Public Class MainForm

#Region " Form - Selection Methods "

    ''' <summary>
    ''' The clicked button becomes the only checked button among toolbar items whose names end in
    ''' "Select". A TableLayoutPanel on TabPage1 stays visible only if its first four name
    ''' characters match the button's. For example, CondSelect gives "Cond", which shows
    ''' CondLayoutPanel and hides the others. Every TableLayoutPanel there therefore needs a name of
    ''' at least four characters.
    ''' </summary>
    Private Sub ProductType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CoolSelect.Click, CondSelect.Click, DryCSelect.Click, GlyCSelect.Click

        Dim button As ToolStripButton = CType(sender, ToolStripButton)
        button.Checked = True

        ' Items are cast to ToolStripButton only after the name check, so any item on this strip
        ' whose name ends in "Select" must be a ToolStripButton.
        For Each tsi As ToolStripItem In button.Owner.Items
            If tsi.Name.EndsWith("Select") AndAlso Not Equals(tsi, button) Then
                ' button.Checked was just set to True, so this always unchecks the sibling.
                CType(tsi, ToolStripButton).Checked = Not button.Checked
            End If
        Next

        For Each ctrl As Control In TabPage1.Controls
            If TypeOf ctrl Is TableLayoutPanel Then
                With CType(ctrl, TableLayoutPanel)
                    .Visible = (.Name.Substring(0, 4) = button.Name.Substring(0, 4))
                End With
            End If
        Next

        TabControl1.SelectedIndex = 0

        ' ProductTypeList is synchronised to the current ProductType value through its index. This
        ' method does not change ProductType itself.
        ProductTypeList.SelectedIndex = GetIndexOfValue(ProductTypeList.Items, ProductType)

    End Sub

    ''' <summary>
    ''' Builds the cooler request from the Cool* controls, runs the selection and shows the results.
    ''' No validation is done before Select.
    ''' </summary>
    Private Sub DoCoolSelect()

        ' The timer records named steps and a row counter around the selection, loading and grid
        ' phases.
        Dim TheTimer As New StepTimer()
        Dim CoolSelector As New ProductSelectorClass()

        With CoolSelector

            .ProductType = ProductType

            .Parameters("ResultsFormat") = "text/xml"
            .Parameters("LogLevel") = OptionsForm.LogLevel.Value
            .Parameters("AnsiCodePage") = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage
            ' Strips the translator file's suffix and folder to get the language code. For
            ' example, a path ending in "\en.lng.xml" becomes "en".
            .Parameters("Language") = System.IO.Path.GetFileName(MyTranslator.Filename.Replace(".lng.xml", ""))
            .Parameters("MaxSelections") = OptionsForm.MaxSelections.Value

            ' Range filters come from per-product-type settings on OptionsForm. The second
            ' NormalizeFilter argument is True only for the model filter typed on the main form.
            .Requirements("RangeNameFilter") = NormalizeFilter(OptionsForm.RangeNameFilter(ProductType), False)
            .Requirements("RangeStatusFilter") = NormalizeFilter(OptionsForm.RangeStatusFilter(ProductType), False)
            .Requirements("ModelNameFilter") = NormalizeFilter(ModelNameFilter.Text, True)
            ' Numbers are sent as "F2" strings in the invariant culture, so the decimal separator
            ' is always a dot whatever the user's locale. For example, 12.5 becomes "12.50".
            .Requirements("Duty") = CoolDuty.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            If CoolGrossOption.Checked Then
                .Requirements("DutyMethod") = "Gross"
            Else
                .Requirements("DutyMethod") = "Net"
            End If

            .Requirements("Refrigerant") = ListUtil.GetSelectedValue(CoolRefrigerantList)
            .Requirements("Circulation") = CoolCirculationList.SelectedItem.ToString()

            .Requirements("TD") = CoolTD.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            ' The helper finds the checked radio button in the CoolDT1 group, and that button's
            ' visible Text is sent as the method value. Renaming or translating those buttons
            ' therefore changes what the selector receives.
            Dim dt1Group As New RadioButtonGroupHelper(CoolDT1)
            .Requirements("TDMethod") = dt1Group.SelectedItem.Text
            If CoolDewPoint.Checked Then
                .Requirements("TDType") = "Dew"
            Else
                .Requirements("TDType") = "Mid"
            End If
            .Requirements("TDTolMin") = OptionsForm.TdTolMinusCool.Value.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("TDTolMax") = OptionsForm.TdTolPlusCool.Value.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("EvapTemp") = CoolEvapTemp.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("FinMatl") = ListUtil.GetSelectedValue(CoolMaterialList)
            .Requirements("FinSpacing") = CoolFPIList.SelectedItem.ToString()
            ' Orientation, defrost option and fan type are sent as list positions rather than
            ' values, so reordering those lists changes the meaning of the request.
            .Requirements("Orientation") = CoolOrientationList.SelectedIndex
            .Requirements("DefrostOption") = CoolDefrostList.SelectedIndex
            .Requirements("ElecSupply") = ListUtil.GetSelectedValue(CoolSupplyList)
            .Requirements("FanType") = CoolFanTypeList.SelectedIndex

            TheTimer.AddStep("Select")
            ' Select must run after every requirement is set, because values added later are not
            ' part of this selection.
            .Select()

            TheTimer.AddStep("Dataset")
            ' ResultsCount is read only after the dataset has been loaded from this selector's
            ' Results.
            LoadResultsDataset(.Results)
            TheTimer.AddCounter("Rows", ResultsCount)
            If ResultsCount > 0 Then
                TheTimer.AddStep("Grid")
                PopulateResultsGrid()
                TabControl1.SelectedIndex = 1
                ' The warning needs both more rows than the limit and a positive limit. For
                ' example, 25 rows with a limit of 20 warns, while a limit of 0 never warns.
                If ResultsCount > OptionsForm.MaxSelections.Value AndAlso OptionsForm.MaxSelections.Value > 0 Then
                    MsgBox(MyTranslator.Translate("phrases:MaxSelectionsExceeded"), MsgBoxStyle.Exclamation, MyTranslator.Translate("phrases:Warning"))
                End If
            End If

            ' Diagnostics are shown whether or not any rows were returned.
            ShowDiagnostics(CoolSelector)

        End With

    End Sub

    ''' <summary>
    ''' Builds the condenser request. Unlike the cooler path, it removes non-adiabatic ranges from
    ''' the range filter, sends importance weights from the trackbars, and rejects an out-of-range
    ''' TD before selecting.
    ''' </summary>
    Private Sub DoCondSelect()

        Dim TheTimer As New StepTimer()
        Dim myCondSelector As New ProductSelectorClass()

        With myCondSelector

            .ProductType = ProductType

            .Parameters("ResultsFormat") = "text/xml"
            .Parameters("LogLevel") = OptionsForm.LogLevel.Value
            .Parameters("AnsiCodePage") = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage
            .Parameters("Language") = System.IO.Path.GetFileName(MyTranslator.Filename.Replace(".lng.xml", ""))
            .Parameters("MaxSelections") = OptionsForm.MaxSelections.Value

            .Requirements("RangeNameFilter") = NormalizeFilter(ExcludeNonAdiabaticRanges(OptionsForm.RangeNameFilter(ProductType)), False)
            .Requirements("RangeStatusFilter") = NormalizeFilter(OptionsForm.RangeStatusFilter(ProductType), False)
            .Requirements("ModelNameFilter") = NormalizeFilter(ModelNameFilter.Text, True)

            .Requirements("COPImportance") = CondEnergyEffTrackBar.Value
            .Requirements("FootprintImportance") = CondFootprintTrackBar.Value
            .Requirements("PriceImportance") = CondPriceTrackBar.Value
            .Requirements("ShowAllResults") = ListUtil.GetSelectedValue(CondShowAllBox)
            ' ExportTopNResults is always -1 on this path.
            .Requirements("ExportTopNResults") = -1

            .Requirements("Duty") = CondDuty.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("DutyType") = "DT1"
            .Requirements("Refrigerant") = ListUtil.GetSelectedValue(CondRefrigerantList)
            .Requirements("Ambient") = CondAmbient.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("TD") = CondTD.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            ' TD is checked in base units against 7 to 21 K, with a 0.01 margin on both sides. For
            ' example, 6.995 passes and 6.98 fails. The limits are converted into the TD control's
            ' display unit so the message matches what the user typed.
            If CondTD.BaseValue < 6.99 OrElse CondTD.BaseValue > 21.01 Then
                Dim tdMin As String = UnitConverter.Default.Convert(7, "K", CondTD.DisplayUnit.Name)
                Dim tdMax As String = UnitConverter.Default.Convert(21, "K", CondTD.DisplayUnit.Name)

                Dim msg As String = String.Format(MyTranslator.Translate("CondTDRangeError"), tdMin, tdMax, CondTD.DisplayUnit.Symbol)

                ' On failure, the input tab is shown again and the condenser panel is revealed, so
                ' the user can see the offending field.
                TabControl1.SelectedIndex = 0
                Dim c As Control = CondLayoutPanel
                ' Walks up from the panel, making each hidden control visible until it reaches one
                ' that is already visible or a control with no parent.
                Do Until c.Parent Is Nothing Or c.Visible
                    c.Visible = True
                    c = c.Parent
                Loop

                MsgBox(msg, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Leaving here skips Select, the dataset load and diagnostics, so the requirements
                ' set so far are discarded with the selector.
                Exit Sub

            End If

            .Requirements("TDMethod") = "DT1"
            If CondDewPoint.Checked Then
                .Requirements("TDType") = "Dew"
            Else
                .Requirements("TDType") = "Mid"
            End If

            .Requirements("TDTolMax") = OptionsForm.TDTolPlusCond.Value.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("HotGasTemp") = AdvancedPropertiesForm.HotGasTemperature.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("Noise") = CondNoise.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            ' Noise distance is sent as its display value together with its display unit, unlike
            ' the other quantities, which use base values.
            .Requirements("NoiseDistance") = CondDistance.DisplayValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("NoiseDistanceUnit") = CondDistance.DisplayUnit.ToString
            .Requirements("NoiseTolMin") = OptionsForm.NoiseTolMinus.Value
            .Requirements("NoiseTolMax") = OptionsForm.NoiseTolPlus.Value
            ' NoiseType is set only when the noise unit's name ends in "mean" or "power", checked
            ' without regard to case. Otherwise the key is never added to this new selector.
            If CondNoise.DisplayUnit.Name.ToLower().EndsWith("mean") Then
                .Requirements("NoiseType") = "mean"
            End If
            If CondNoise.DisplayUnit.Name.ToLower().EndsWith("power") Then
                .Requirements("NoiseType") = "power"
            End If

            .Requirements("FinMatl") = ListUtil.GetSelectedValue(CondMaterialList)
            If CondHoriButton.Checked Then
                .Requirements("Vertical") = "0"
            Else
                .Requirements("Vertical") = "1"
            End If

            ' The subcooling option is taken from OptionsForm only when a subcooling section is
            ' requested. Otherwise an empty option is sent.
            If CondYesButton.Checked Then
                .Requirements("SubCoolingSection") = 1
                .Requirements("SubCoolingOption") = OptionsForm.SubcoolingSpec.SelectedValue
            Else
                .Requirements("SubCoolingSection") = 0
                .Requirements("SubCoolingOption") = ""
            End If

            .Requirements("Altitude") = CondAltitude.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("ElecSupply") = ListUtil.GetSelectedValue(CondSupplyList)
            ' Only the first character of the selected connection unit system is sent. An empty
            ' value sends an empty string.
            .Requirements("ConnUnitSystem") = Strings.Left(CStr(CondConnUnitSystemList.SelectedValue), 1)

            TheTimer.AddStep("Select")
            .Select()

            TheTimer.AddStep("Dataset")
            LoadResultsDataset(.Results)
            TheTimer.AddCounter("Rows", ResultsCount)
            If ResultsCount > 0 Then
                TheTimer.AddStep("Grid")
                PopulateResultsGrid()
                TabControl1.SelectedIndex = 1
                If ResultsCount > OptionsForm.MaxSelections.Value AndAlso OptionsForm.MaxSelections.Value > 0 Then
                    MsgBox(MyTranslator.Translate("phrases:MaxSelectionsExceeded"), MsgBoxStyle.Exclamation, MyTranslator.Translate("phrases:Warning"))
                End If
            End If

            ShowDiagnostics(myCondSelector)

        End With

    End Sub

    ''' <summary>
    ''' Builds the dry-cooler request. It adds the AutoRecalcDuty setting and selection-speed and
    ''' spare-tube tolerances, and it requires exactly three of duty, fluid in, fluid out and flow
    ''' rate before selecting.
    ''' </summary>
    Private Sub DoDrycSelect()

        Dim TheTimer As New StepTimer()
        Dim dryCSelector As New ProductSelectorClass()

        With dryCSelector

            .ProductType = ProductType

            .Parameters("ResultsFormat") = "text/xml"
            .Parameters("LogLevel") = OptionsForm.LogLevel.Value
            .Parameters("AnsiCodePage") = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage
            .Parameters("Language") = System.IO.Path.GetFileName(MyTranslator.Filename.Replace(".lng.xml", ""))
            .Parameters("MaxSelections") = OptionsForm.MaxSelections.Value
            .Parameters("AutoRecalcDuty") = My.Settings.AutoRecalcDuty

            .Requirements("RangeNameFilter") = NormalizeFilter(ExcludeNonAdiabaticRanges(OptionsForm.RangeNameFilter(ProductType)), False)
            .Requirements("RangeStatusFilter") = NormalizeFilter(OptionsForm.RangeStatusFilter(ProductType), False)
            .Requirements("ModelNameFilter") = NormalizeFilter(ModelNameFilter.Text, True)


            .Requirements("COPImportance") = DryCEnergyEffTrackBar.Value
            .Requirements("FootprintImportance") = DryCFootprintTrackBar.Value
            .Requirements("PriceImportance") = DryCPriceTrackBar.Value
            .Requirements("ShowAllResults") = ListUtil.GetSelectedValue(DrycShowAllBox)

            .Requirements("Duty") = DryCDuty.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("Ambient") = DryCAmbient.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("FluidIn") = DryCFluidIn.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("FluidOut") = DryCFluidOut.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("PreferredAmbient") = OptionsForm.AmbientTolMinus.Value.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("AmbientTolMax") = OptionsForm.AmbientTolPlus.Value.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            .Requirements("Fluid") = ListUtil.GetSelectedValue(DryCFluidList)
            ' The percentage is rounded to a whole number. For example, 30.4 is sent as "30".
            .Requirements("Percentage") = DryCPercent.BaseValue.ToString("F0", Globalization.CultureInfo.InvariantCulture)

            .Requirements("Noise") = DryCNoise.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("NoiseDistance") = DryCDistance.DisplayValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("NoiseDistanceUnit") = DryCDistance.DisplayUnit.ToString
            .Requirements("NoiseTolMin") = OptionsForm.NoiseTolMinus.Value
            .Requirements("NoiseTolMax") = OptionsForm.NoiseTolPlus.Value
            If DryCNoise.DisplayUnit.Name.ToLower().EndsWith("mean") Then
                .Requirements("NoiseType") = "mean"
            End If
            If DryCNoise.DisplayUnit.Name.ToLower().EndsWith("power") Then
                .Requirements("NoiseType") = "power"
            End If

            .Requirements("PressureDrop") = DryCPressureDrop.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("FlowRate") = DryCFlowRate.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)

            If DryCHoriButton.Checked Then
                .Requirements("Vertical") = "0"
            Else
                .Requirements("Vertical") = "1"
            End If
            .Requirements("FinMatl") = ListUtil.GetSelectedValue(DryCMaterialList)

            .Requirements("Altitude") = DryCAltitude.BaseValue.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            .Requirements("ElecSupply") = ListUtil.GetSelectedValue(DryCSupplyList)
            .Requirements("ConnEnds") = Strings.Left(OptionsForm.AcceptConnEnds.SelectedItem.ToString(), 1)

            ' TolsSelectionSpeed is normalized (divided by 10) before it is sent.
            Dim selectionSpeed As Double = Convert.ToDouble(OptionsForm.DrycSelectionSpeed.Value)
            selectionSpeed = selectionSpeed / 10
            ' For example, a speed setting of 25 becomes 2.5 and is sent as "2.5".
            .Requirements("TolsSelectionSpeed") = selectionSpeed.ToString("F1", Globalization.CultureInfo.InvariantCulture)
            .Requirements("TolsMaxTubes") = OptionsForm.MaxSpareTubes.Value

            ' ===== Input validation =====
            ' Exactly 3 of the 4 inputs must be given.

            Dim inputCount As Integer = 0

            ' The check parses back the formatted strings, so rounding applies first, and 0.004
            ' becomes "0.00" and counts as not given. Duty and flow rate count only when positive,
            ' while the fluid temperatures count whenever they are non-zero, so negative
            ' temperatures count. For example, duty 50, fluid in 40, fluid out 35 and flow 0 give
            ' a count of 3, and the selection proceeds.
            If Double.Parse(CStr(dryCSelector.Requirements("Duty")), Globalization.CultureInfo.InvariantCulture) > 0 Then
                inputCount += 1
            End If

            If Double.Parse(CStr(dryCSelector.Requirements("FluidIn")), Globalization.CultureInfo.InvariantCulture) <> 0 Then
                inputCount += 1
            End If

            If Double.Parse(CStr(dryCSelector.Requirements("FluidOut")), Globalization.CultureInfo.InvariantCulture) <> 0 Then
                inputCount += 1
            End If

            If Double.Parse(CStr(dryCSelector.Requirements("FlowRate")), Globalization.CultureInfo.InvariantCulture) > 0 Then
                inputCount += 1
            End If

            ' With any count other than three, the input tab and dry-cooler panel are revealed by
            ' the same parent walk used for the condenser. The method then returns without
            ' selecting or showing diagnostics.
            If inputCount <> 3 Then
                TabControl1.SelectedIndex = 0
                Dim c As Control = DryCLayoutPanel
                Do Until c.Parent Is Nothing Or c.Visible
                    c.Visible = True
                    c = c.Parent
                Loop

                MsgBox(MyTranslator.Translate("ExactlyThreeOfFour"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' ==========================

            TheTimer.AddStep("Select")
            ' Select runs only after the three-of-four check has passed.
            .Select()

            TheTimer.AddStep("Dataset")
            LoadResultsDataset(.Results)
            TheTimer.AddCounter("Rows", ResultsCount)
            If ResultsCount > 0 Then
                TheTimer.AddStep("Grid")
                PopulateResultsGrid()
                TabControl1.SelectedIndex = 1
                If ResultsCount > OptionsForm.MaxSelections.Value AndAlso OptionsForm.MaxSelections.Value > 0 Then
                    MsgBox(MyTranslator.Translate("phrases:MaxSelectionsExceeded"), MsgBoxStyle.Exclamation, MyTranslator.Translate("phrases:Warning"))
                End If
            End If

            ' Diagnostics are shown for every dry-cooler run that passed validation, even when it
            ' returned no rows.
            ShowDiagnostics(dryCSelector)

        End With

    End Sub

#End Region

End Class
