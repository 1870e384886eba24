Imports System.Windows.Forms
Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.SelProg
Imports Brinebex.Ixvofen.SelProgNet

''' <summary>Jobs P14-P17: Tools and View menu dialogs, and the panels' pictures.</summary>
<Collection("Program")>
Public Class DialogTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so MainFormHost.Fresh runs before
    ''' each one. The Program collection keeps these tests from running in parallel with the other
    ''' tests in that collection.
    ''' </summary>
    Public Sub New()
        MainFormHost.Fresh()
    End Sub

    ''' <summary>
    ''' Fixes the air flow at 10.4 and two coils per unit, so only the climate and the coil size
    ''' vary between cases. AutoEnhanceNozzleRows is off, so NozzleRows stays at the standard count
    ''' set here.
    ''' </summary>
    Private Shared Function Adiabatic(dryBulb As Double, rh As Double, airOn As Double, width As UInteger, length As UInteger) As AdiabaticCalculator
        Dim c As New AdiabaticCalculator With {.AirFlow = 10.4, .CoilsPerUnit = 2, .CoilWidth = width, .CoilLength = length, .AutoEnhanceNozzleRows = False}
        ' NozzleRowsStd is read after the initializer has set the flow and coil size, so it sees
        ' those values.
        c.NozzleRows = c.NozzleRowsStd
        c.AirOnDryBulb = dryBulb
        c.AirOnRelativeHumidity = rh
        c.AirOnEffective = airOn
        Return c
    End Function

    ' Opens a dialog as the user does and runs the steps in it; message boxes over it get OK.
    Private Shared Sub InDialog(open As Action, steps As Action)
        Dim dialog As Form = Nothing
        ' Clearing first means Captions holds only the forms closed during this dialog.
        MainFormHost.Captions.Clear()
        ' A Windows Forms timer ticks through the message loop, so it keeps firing while open()
        ' sits inside the dialog's modal loop.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' ToList takes a copy, because closing a form changes OpenForms during the
                    ' loop.
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal).ToList()
                        If dialog Is Nothing Then
                            ' The first modal form seen is the dialog. BeginInvoke queues steps to
                            ' run after this tick returns, inside the dialog's own loop. Any later
                            ' modal form has its caption recorded and is closed.
                            dialog = f : f.BeginInvoke(steps)
                        ElseIf f IsNot dialog Then
                            MainFormHost.Captions.Add(f.Text) : f.Close()
                        End If
                    Next
                End Sub
            timer.Start()
            ' open returns once the dialog has closed. Leaving Using then disposes the timer,
            ' which stops the ticks. If no modal form appears, steps never runs.
            open()
        End Using
    End Sub

    ''' <summary>
    ''' PictureBox has no PerformClick. Invoking the protected Control.OnClick raises its Click
    ''' event as a user's click would.
    ''' </summary>
    Private Shared Sub Click(picture As PictureBox)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(picture, {EventArgs.Empty})
    End Sub

    Private Shared Function Selected(form As MainForm) As DataRow()
        MainFormHost.Answering(Sub() form.SelectButton.PerformClick())
        ' With no results dataset, an empty array is returned, so Assert.All and Assert.Empty
        ' still work.
        Return If(form.ResultsDataset Is Nothing, {}, form.ResultsDataset.Tables("row").Select("visible = 1"))
    End Function

    <Fact>
    Public Sub P14_OptionsAreSavedReadBackAndReachTheSelection()
        Dim form As MainForm = MainFormHost.Window()
        Dim options As OptionsForm = Global.My.MyProject.Forms.OptionsForm
        Assert.Equal(Translation.Translator.Default.Culture.NativeName, options.LanguageList.Text)
        Dim saved = Global.My.MySettings.Default.OptionsForm
        Try
            options.Show()
            options.NoiseTolPlus.Value = 5
            options.RecentFilesAsSubMenu.Checked = False
            options.OK_Button.PerformClick()
            ' The closed form is gone; the selection's new one reads the saved options.
            Dim reread As OptionsForm = Global.My.MyProject.Forms.OptionsForm
            ' The reread instance is a new one, so matching values show that OK saved the options
            ' to the settings.
            Assert.Equal({"5", "False"}, {CStr(reread.NoiseTolPlus.Value), CStr(reread.RecentFilesAsSubMenu.Checked)})
            MainFormHost.Answering(Sub() form.CondSelect.PerformClick())
            Selected(form)
            ' Lowering the XML's case lets the NoiseTolPlus value of 5 be found as
            ' noisetolmax="5", whatever case the attribute uses.
            Assert.Contains("noisetolmax=""5""", form.ResultsDoc.OuterXml.ToLower())
        Finally
            Global.My.MySettings.Default.OptionsForm = saved
            ' Assigning Nothing to a My.Forms instance disposes it, so the next test gets a fresh
            ' options form.
            Global.My.MyProject.Forms.OptionsForm = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub P14_DiscountSetAndMultiplierGiveTheNetPrice()
        Dim discounts As New DiscountManager With {.ProductType = "cond", .Multiplier = 0.9, .CustAcct = "10001"}
        Assert.Equal("NETT", discounts.SelectedItem.Name)
        ' Under LIST, 12900 × 0.9 = 11610. The NETT set gives 6966, which is 11610 × 0.6. The
        ' account 10001 picks NETT without the group being set.
        Assert.Equal(6966.0, discounts.NettPrice("CDX", 12900))
        discounts.CustGroup = "NETT"
        Assert.Equal(6966.0, discounts.NettPrice("CDX", 12900))
        discounts.CustGroup = "LIST"
        Assert.Equal(11610.0, discounts.NettPrice("CDX", 12900))
    End Sub

    <Fact>
    Public Sub P14_NoDiscountSetsGiveAMessageInsteadOfTheDialog()
        Dim form As MainForm = MainFormHost.Window()
        ' The sets are copied before clearing, so the Finally block can put them back.
        Dim sets = form.DiscountManager.DiscountSets.ToList()
        form.DiscountManager.DiscountSets.Clear()
        Try
            MainFormHost.Answering(Sub() form.DiscountsToolStripMenuItem.PerformClick())
            ' The only caption recorded is the program's title, meaning a message box appeared and
            ' no discount dialog opened.
            Assert.Equal({form.AppTitle}, MainFormHost.Captions)
        Finally
            sets.ForEach(Sub(s) form.DiscountManager.DiscountSets.Add(s))
        End Try
    End Sub

    <Fact>
    Public Sub P14_ARangeWithAnEmptyDescriptionIsListedWithoutOne()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, {"[Range]", "Description=", "Status=Current"})
        Assert.Equal("", New DataManager.Range(file).Description)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub P15_AdiabaticCalculatorOnTwoClimates()
        ' The same 1200 by 4800 coil in a mild and a dry, hot climate. The strings fix the
        ' rounding of each figure checked.
        Dim temperate = Adiabatic(30, 40, 21.5, 1200, 4800)
        Dim desert = Adiabatic(40, 15, 25, 1200, 4800)
        Assert.True(temperate.Calculate() AndAlso desert.Calculate())
        Assert.Equal("20.05 1320h 3 MN-010 PMP-04 237750", String.Format("{0:F2} {1}h {2} {3} {4} {5}", temperate.AirOnWetBulb, temperate.EstimatedAnnualOperatingHours, temperate.WaterFlow, temperate.NozzleId, temperate.PumpId, temperate.EstimatedAnnualWaterConsumption))
        Assert.Equal("20.32 1070h 6 385250", String.Format("{0:F2} {1}h {2} {3}", desert.AirOnWetBulb, desert.EstimatedAnnualOperatingHours, desert.WaterFlow, desert.EstimatedAnnualWaterConsumption))
    End Sub

    <Fact>
    Public Sub P15_FailedNozzleSelectionFailsTheCalculation()
        ' Two nozzles for 3 l/min: more than any nozzle passes, though a pump could deliver it.
        Dim tooFew = Adiabatic(30, 40, 21.5, 500, 300)
        Assert.False(tooFew.Calculate())
        Assert.True(tooFew.NozzleSelectionFailed)
    End Sub

    <Fact>
    Public Sub P15_PagedLookupTableKeepsEveryPage()
        ' Two pages share the same row and column keys. Deleting the file before the lookups shows
        ' the table holds its data after construction.
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, {"[a]" & vbTab & "0" & vbTab & "10", "1" & vbTab & "1" & vbTab & "2", "[b]" & vbTab & "0" & vbTab & "10", "2" & vbTab & "3" & vbTab & "4"})
        Dim table As New LookupTables.LookupTable(file)
        IO.File.Delete(file)
        ' Page a, row 1, column 10 gives 2 and page b, row 2, column 10 gives 4, so the second
        ' page did not overwrite the first.
        Assert.Equal({2.0, 4.0}, {CDbl(table.Lookup("a", 1.0, 10.0)), CDbl(table.Lookup("b", 2.0, 10.0))})
    End Sub

    <Fact>
    Public Sub P15_TextLookupTableTakesTheNearerRow()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, {"[p]" & vbTab & "A" & vbTab & "B", "1" & vbTab & "x" & vbTab & "y", "3" & vbTab & "z" & vbTab & "w"})
        Dim table As New LookupTables.LookupTable(file)
        IO.File.Delete(file)
        ' 2.4 lies nearer row 3 than row 1, giving z in column A; 1.4 lies nearer row 1, giving y
        ' in column B.
        Assert.Equal({"z", "y"}, {table.Lookup(2.4, "A"), table.Lookup(1.4, "B")})
    End Sub

    <Fact>
    Public Sub P15_AdiabaticDialogSetsTheAirOnAndKeepsAdiabaticRanges()
        Dim form As MainForm = MainFormHost.Window()
        Dim dialog As AdiabaticPropertiesForm = Global.My.MyProject.Forms.AdiabaticPropertiesForm
        Dim helper As AdiabaticParameters = form.AdiabaticHelper("cond")
        ' CondSelect is clicked first, so the condenser panel is current when its picture is
        ' clicked.
        MainFormHost.Answering(Sub() form.CondSelect.PerformClick())
        Try
            InDialog(Sub() Click(form.CondAdiaProps),
                Sub()
                    dialog.RHPercent.BaseValue = 40
                    ' The 120 is expected not to take: the helper ends at 40, and the one recorded
                    ' caption is the form closed over the dialog.
                    dialog.RHPercent.BaseValue = 120
                    dialog.OK_Button.PerformClick()
                End Sub)
            Assert.Single(MainFormHost.Captions)
            Assert.Equal({"40", "20", "True"}, {helper.RelativeHumidity.ToString("F0"), helper.WetBulb.ToString("F0"), CStr(helper.Enabled)})
            Assert.Equal(helper.PreferredAirOn, form.CondAmbient.BaseValue)
            Assert.All(Selected(form), Sub(r) Assert.Equal("CDX", r("range")))
        Finally
            helper.Enabled = False
            ' Restores the disabled helper and the 30 ambient that the other tests start from.
            form.CondAmbient.BaseValue = 30
        End Try
    End Sub

    <Fact>
    Public Sub P16_HotGasTemperatureReachesTheCondenserSelection()
        Dim form As MainForm = MainFormHost.Window()
        Dim dialog As AdvancedPropertiesForm = Global.My.MyProject.Forms.AdvancedPropertiesForm
        MainFormHost.Answering(Sub() form.CondSelect.PerformClick())
        Try
            InDialog(Sub() Click(form.AdvancedProperties),
                Sub()
                    ' Ten kelvin over the standard 67 gives the 77 checked below.
                    dialog.HotGasTemperature.BaseValue = dialog.StdHotGasTemp.BaseValue + 10
                    dialog.OK_Button.PerformClick()
                End Sub)
            ' Standard hot gas: ambient 30 + TD 15 + R404A's 22 K from Refrig.Dat.
            Assert.Equal(77.0, form.UserHotGasTemp, 1)
            Assert.All(Selected(form), Sub(r) Assert.Equal(77.0, CDbl(r("hotgastemp")), 1))
        Finally
            dialog.HotGasTemperature.BaseValue = 0
            ' Both are reset to 0 so later selections use the standard hot gas again.
            form.UserHotGasTemp = 0
        End Try
    End Sub

    <Fact>
    Public Sub P16_SpecialFluidIsWrittenReadBackAndSelected()
        Dim form As MainForm = MainFormHost.Window()
        Dim dialog As SpecialFluidForm = Global.My.MyProject.Forms.SpecialFluidForm
        Dim density As String = "789"
        ' The lambda reads density when it runs, so changing the variable later changes what the
        ' second fill writes.
        Dim fill As Action =
            Sub()
                dialog.SpecialFluidName.Text = "Ethyl Alcohol"
                dialog.Density.Text = density
                dialog.Viscosity.Text = "0.00197"
                dialog.SpecificHeat.Text = "2.5"
                dialog.ThermalCond.Text = "0.177"
                dialog.OK_Button.PerformClick()
            End Sub
        MainFormHost.Answering(Sub() form.DryCSelect.PerformClick())
        Try
            form.DryCDuty.BaseValue = 116
            ' Selecting entry 4 of the fluid list opens the special fluid dialog, and fill
            ' completes it.
            InDialog(Sub() form.DryCFluidList.SelectedIndex = 4, fill)
            ' A new SpecialFluid reads back what the dialog wrote.
            Dim fluid As New SpecialFluid
            Assert.Equal({"Ethyl Alcohol", "789", "2.5"}, {fluid.Name, fluid.Density.ToString("F0"), fluid.SpecificHeat.ToString("F1")})
            ' The same duty takes a flow in proportion to 1/(density x specific heat): water 4190, this 1972.
            Dim alcohol As DataRow() = Selected(form)
            form.DryCFluidList.SelectedIndex = 3
            ' 4190 / 1972.5 ≈ 2.12, which matches 2.1 at one decimal.
            Assert.Equal(2.1, CDbl(alcohol(0)("flowrate")) / CDbl(Selected(form)(0)("flowrate")), 1)
            ' An empty density is written as 0, which the engine refuses with its message.
            density = ""
            InDialog(Sub() form.DryCFluidList.SelectedIndex = 4, fill)
            Assert.Empty(Selected(form))
            Assert.Contains("no usable density", Global.My.MyProject.Forms.DiagnosticsForm.SelectionXmlText.Text)
        Finally
            form.DryCFluidList.SelectedIndex = 0
            ' Deleting other.flu leaves no special fluid file for later tests.
            IO.File.Delete(Path.Combine(DataManager.Default.DataPath, "other.flu"))
        End Try
    End Sub

    <Fact>
    Public Sub P17_UnitSystemConvertsEveryValueAndViewMenuHidesBars()
        Dim form As MainForm = MainFormHost.Window()
        Dim duty As Double = form.CondDuty.BaseValue
        Dim system As Object = form.UnitSystem
        Try
            form.UnitSystem = "Imperial"
            Assert.Equal("Btu/hr", form.CondDuty.DisplayUnit.Symbol)
            Assert.Equal(UnitConverter.Default.Convert(duty, "kW", "Btu/hr"), form.CondDuty.DisplayValue, 0)
            ' Only the display changes; the base value in kW stays the same to two decimals.
            Assert.Equal(duty, form.CondDuty.BaseValue, 2)
        Finally
            form.UnitSystem = system
        End Try
        ' Each click toggles a bar. The first pass expects them hidden, and the second shows them
        ' again, leaving the view as it started.
        For Each shown In {False, True}
            form.ToolBarToolStripMenuItem.PerformClick()
            form.StatusBarToolStripMenuItem.PerformClick()
            Assert.Equal({shown, shown}, {form.ToolStrip1.Visible, form.StatusStrip.Visible})
        Next
    End Sub

    <Fact>
    Public Sub P17_UsageLogCountsAProductTypeWithAnApostrophe()
        Dim saved As String = Global.My.MySettings.Default.UsageLog
        Try
            Dim logger As New UsageLogger()
            logger.Log("it's")
            logger.Close()
            ' The apostrophe stays literal inside the double-quoted attribute, and the one logged
            ' selection counts as 1.
            Assert.Contains("<Selection type=""it's"" count=""1"" />", Global.My.MySettings.Default.UsageLog)
        Finally
            Global.My.MySettings.Default.UsageLog = saved
        End Try
    End Sub

    <Fact>
    Public Sub P17_DiagnosticsFiltersByXPathAndReportsABadOne()
        Using diagnostics As New DiagnosticsForm
            diagnostics.Show()
            diagnostics.LoadXmlData("<selection><row model=""A1"" /><row model=""B2"" /></selection>")
            diagnostics.TabControl1.SelectedTab = diagnostics.SelectionTab
            ' The order matters: an attribute query, then an empty one that brings the whole
            ' document back, then a malformed expression.
            For Each query In {"//row[2]/@model", "", "//row["}
                diagnostics.XpathExpression.Text = query
                diagnostics.XPathQuery.PerformClick()
                If query = "//row[2]/@model" Then Assert.Equal("model=""B2""", diagnostics.SelectionXmlText.Text.Trim())
            Next
            ' The empty query brought the document back, so the error is the XPath's own.
            Assert.Matches("^An error occurred filtering(?s)(?!.*root level)", diagnostics.SelectionXmlText.Text)
        End Using
    End Sub

End Class
