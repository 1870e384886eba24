Imports System.Windows.Forms

<Collection("Program")>
Public Class MainFormTests

    Public Sub New()
        MainFormHost.Fresh()
    End Sub

    <Fact>
    Public Sub StartShowsTheProductPanelsAndMenus()
        Dim form As MainForm = MainFormHost.Window()
        Assert.True(form.CoolSelect.Visible AndAlso form.CondSelect.Visible AndAlso form.DryCSelect.Visible AndAlso form.GlyCSelect.Visible)
        Assert.Equal({"&File", "&Edit", "&View", "&Tools", "&Help"}, form.MenuStrip.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Available).Select(Function(i) i.Text).ToArray())
        Assert.Contains("New Project", form.Text)
    End Sub

    <Fact>
    Public Sub SplashShowsThePicturesTheLogoSettingsName()
        Using splash As New SplashScreen1
            splash.Show()
            Assert.True({splash.BrinebexLogo, splash.BrinebexIxvofenLogo, splash.BrinebexHxLogo}.All(Function(p) p.Image IsNot Nothing))
        End Using
    End Sub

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
        Assert.NotEqual(small, large)
        Assert.NotEmpty(SelectModels(form.CondSelect, form.CondDuty, 100))
        Assert.NotEmpty(SelectModels(form.DryCSelect, form.DryCDuty, 500))
        Assert.NotEmpty(SelectModels(form.GlyCSelect, form.GlyCDuty, 5))
        Assert.Empty(MainFormHost.Captions)
    End Sub

    <Fact>
    Public Sub CondenserTDOutOfRangeGivesAMessageAndNoSelection()
        Dim form As MainForm = MainFormHost.Window()
        SelectModels(form.CondSelect, form.CondDuty, 100)
        form.CondTD.BaseValue = 30
        Dim models As String() = SelectModels(form.CondSelect, form.CondDuty, 100)
        form.CondTD.BaseValue = 15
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
        discounts.DiscountSetList.SelectedValue = "NETT"
        Try
            form.UnitSystem = "SI"
            Dim si As Object = SelectPrice(form)
            form.UnitSystem = "Metric"
            Assert.Equal(si, SelectPrice(form))
            Assert.True(CDbl(si) < 12900)
        Finally
            discounts.DiscountSetList.SelectedValue = "LIST"
            form.UnitSystem = unitSystem
        End Try
    End Sub

    Private Shared Function SelectPrice(ByVal form As MainForm) As Object
        SelectModels(form.CondSelect, form.CondDuty, 100)
        Return form.ResultsGrid.Rows(0).Cells("price").Value
    End Function

End Class
