' Lets the user override the hot gas temperature within a range set when the dialog becomes
' visible. OK hands the value to the main form and picks its gear icon, and Reset restores the
' standard value and then runs OK.
Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.LookupTables

Public Class AdvancedPropertiesForm

    ' This variable holds whether we have already connected to the refrigerant Data table 
    Private _RefrigerantData As LookupTable

    Public ReadOnly Property RefrigerantData() As LookupTable
        Get
            ' The table is opened on first access only and reused afterward.
            If _RefrigerantData Is Nothing Then
                _RefrigerantData = New LookupTable(Brinebex.Ixvofen.PathUtil.LocateFile("Refrig.Dat"))
            End If
            Return _RefrigerantData
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        ' A blank or zero entry falls back to the standard hot gas temperature.
        If (Me.HotGasTemperature.TextBox1.Text = "" OrElse Me.HotGasTemperature.BaseValue = 0.0#) Then
            Me.HotGasTemperature.NumericUpDown1.Text = Me.StdHotGasTemp.NumericUpDown1.Text
        End If
        ' A value equal to the standard is stored as 0 with the plain gear, and any other value is
        ' stored with the red gear.
        If (Me.HotGasTemperature.BaseValue = Me.StdHotGasTemp.BaseValue) Then
            My.Forms.MainForm.AdvancedProperties.Image = My.Resources.AdvGear
            My.Forms.MainForm.UserHotGasTemp = 0
        Else
            My.Forms.MainForm.AdvancedProperties.Image = My.Resources.AdvGearRed
            My.Forms.MainForm.UserHotGasTemp = Me.HotGasTemperature.BaseValue
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AdvancedPropertiesForm_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Setting boundaries for User-Defined Field
        If Me.Visible Then
            Dim diff As Double
            diff = Me.StdHotGasTemp.Value - Me.CondTemp.Value
            ' For example, condensing 40 and standard 70 give diff 30, so the range is 50 to 100.
            Me.HotGasTemperature.NumericUpDown1.Minimum = CDec(Me.CondTemp.Value + 10)
            Me.HotGasTemperature.NumericUpDown1.Maximum = CDec(Me.CondTemp.Value + 2 * diff)
            Me.HotGasTemperature.LinkLabel1.Enabled = False
        Else
            ' Once the dialog is hidden, the control returns to a wide 0 to 999 range.
            Me.HotGasTemperature.NumericUpDown1.Minimum = 0
            Me.HotGasTemperature.NumericUpDown1.Maximum = 999
            Me.HotGasTemperature.LinkLabel1.Enabled = True
        End If
    End Sub

    Private Sub Reset_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset_Button.Click
        Me.HotGasTemperature.NumericUpDown1.Text = Me.StdHotGasTemp.NumericUpDown1.Text
        ' Reusing the OK handler also updates the main form and closes the dialog.
        Me.OK_Button_Click(sender, e)
    End Sub

End Class
