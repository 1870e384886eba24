' Lets the user enter a special fluid's name, density, viscosity, specific heat and thermal
' conductivity, and keeps these in "other.flu" under the data path. A drop-down fills a read-only
' reference panel with fixed presets, and the copy link moves those preset values into the
' editable fields. On load, the form reads the file and scales each value back by the factors the
' save divided or multiplied by. OK writes the file before closing, and Cancel closes without
' writing.
Option Compare Text

Imports System.IO

Public Class SpecialFluidForm

    ''' <summary>
    ''' The file is written before the OK result is set, so the caller sees OK only after the save
    ''' has returned.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        SaveSpecialFluid()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The reference panel gets the first preset's values before the file is read, so it shows them
    ''' even when the file is absent or unreadable.
    ''' </summary>
    Private Sub SpecialFluid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TVSpecialFluidName.Text = "CS 10"
        Me.TVDensity.Text = String.Format("{0:G4}", 886)
        Me.TVViscosity.Text = String.Format("{0:G5}", 0.008417)
        Me.TVSpecificHeat.Text = String.Format("{0:G5}", 1.89)
        Me.TVThermalCond.Text = String.Format("{0:G5}", 0.133)
        ' Any read or parse error is swallowed, and editable fields already set before the failure
        ' keep their loaded values.
        Try
            LoadSpecialFluid()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each index matches one preset in the drop-down's list order, and any other index leaves the
    ''' panel unchanged.
    ''' </summary>
    Private Sub TVSpecialFluidName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVSpecialFluidName.SelectedIndexChanged
        Select Case TVSpecialFluidName.SelectedIndex
            Case 0
                Me.TVDensity.Text = String.Format("{0:G4}", 886)
                Me.TVViscosity.Text = String.Format("{0:G5}", 0.008417)
                Me.TVSpecificHeat.Text = String.Format("{0:G5}", 1.89)
                Me.TVThermalCond.Text = String.Format("{0:G5}", 0.133)
            Case 1
                Me.TVDensity.Text = String.Format("{0:G4}", 875)
                Me.TVViscosity.Text = String.Format("{0:G5}", 0.00455)
                Me.TVSpecificHeat.Text = String.Format("{0:G5}", 1.89)
                Me.TVThermalCond.Text = String.Format("{0:G5}", 0.133)
            Case 2
                Me.TVDensity.Text = String.Format("{0:G4}", 789)
                Me.TVViscosity.Text = String.Format("{0:G5}", 0.00197)
                Me.TVSpecificHeat.Text = String.Format("{0:G5}", 2.5)
                Me.TVThermalCond.Text = String.Format("{0:G5}", 0.177)
        End Select
    End Sub

    ''' <summary>
    ''' Formats to five significant digits, with a null culture meaning the current one.
    ''' </summary>
    Private Function DoubleToString(ByVal value As Double, ByVal culture As System.Globalization.CultureInfo) As String
        If culture Is Nothing Then
            culture = System.Globalization.CultureInfo.CurrentCulture
        End If
        Return value.ToString("G5", culture)
    End Function

    ''' <summary>
    ''' Tries the given culture first and then the invariant culture; if both fail, TryParse leaves
    ''' the result at 0.
    ''' </summary>
    Private Function StringToDouble(ByVal s As String, ByVal culture As System.Globalization.CultureInfo) As Double
        If culture Is Nothing Then
            culture = System.Globalization.CultureInfo.CurrentCulture
        End If
        Dim value As Double
        If Not Double.TryParse(s, System.Globalization.NumberStyles.Float, culture, value) Then
            Double.TryParse(s, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Turns an invariant-culture number from the file into a current-culture string for display.
    ''' </summary>
    Private Function LoadValue(ByVal s As String) As String
        Return DoubleToString(StringToDouble(s, System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture)
    End Function

    Private Function SaveValue(ByVal s As String) As String
        Return StringToDouble(DoubleToString(s, System.Globalization.CultureInfo.CurrentCulture), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The file has two header lines, then four tab-separated property lines whose second field
    ''' holds the value, then an optional blank line and the name. For example, a stored density of
    ''' 55.306 times 16.02 gives 886.00212, shown as 886.
    ''' </summary>
    Private Sub LoadSpecialFluid()
        Dim FluidFile As String = Path.Combine(DataManager.Default.DataPath, "other.flu")
        If Not File.Exists(FluidFile) Then Exit Sub
        Using reader As New StreamReader(FluidFile)
            reader.ReadLine() 'name
            reader.ReadLine() 'references
            ' Reading parts(1) throws if a line has no tab, which ends the load in the caller's
            ' Catch.
            Dim parts() As String = Split(reader.ReadLine, vbTab)
            Me.Density.Text = String.Format("{0:G4}", LoadValue(parts(1)) * 16.02)
            parts = Split(reader.ReadLine, vbTab)
            Me.Viscosity.Text = String.Format("{0:G5}", LoadValue(parts(1)) / 2419)
            parts = Split(reader.ReadLine, vbTab)
            Me.SpecificHeat.Text = String.Format("{0:G5}", LoadValue(parts(1)) / 0.2388)
            parts = Split(reader.ReadLine, vbTab)
            Me.ThermalCond.Text = String.Format("{0:G5}", LoadValue(parts(1)) / 0.5777)
            ' Only files that carry the trailing blank line and name restore the fluid name.
            If Not reader.EndOfStream Then
                reader.ReadLine()
                Me.SpecialFluidName.Text = reader.ReadLine
            End If
            reader.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Overwrites any existing file. Values are parsed in the current culture, scaled, and written
    ''' in the invariant culture so that LoadSpecialFluid can read them back wherever it runs.
    ''' </summary>
    Private Sub SaveSpecialFluid()
        Dim FluidFile As String = Path.Combine(DataManager.Default.DataPath, "other.flu")
        Using writer As New StreamWriter(FluidFile)
            Dim sb As New System.Text.StringBuilder
            ' These two fixed lines fill the two header lines that LoadSpecialFluid skips.
            sb.AppendLine(vbTab + "-100" + vbTab + "300")
            sb.AppendLine("1100" + vbTab + "-100" + vbTab + "-100")
            ' For example, 886 / 16.02 = 55.3059, written as 55.306, and the factor is undone by
            ' multiplying on load. Each value is written twice, and the loader reads only the
            ' first copy.
            Dim val As Double = StringToDouble(Density.Text, System.Globalization.CultureInfo.CurrentCulture) / 16.02
            Dim s As String = DoubleToString(val, System.Globalization.CultureInfo.InvariantCulture)
            sb.AppendLine("2100" + vbTab + s + vbTab + s)
            val = StringToDouble(Viscosity.Text, System.Globalization.CultureInfo.CurrentCulture) * 2419
            s = DoubleToString(val, System.Globalization.CultureInfo.InvariantCulture)
            sb.AppendLine("3100" + vbTab + s + vbTab + s)
            val = StringToDouble(SpecificHeat.Text, System.Globalization.CultureInfo.CurrentCulture) * 0.2388
            s = DoubleToString(val, System.Globalization.CultureInfo.InvariantCulture)
            sb.AppendLine("4100" + vbTab + s + vbTab + s)
            val = StringToDouble(ThermalCond.Text, System.Globalization.CultureInfo.CurrentCulture) * 0.5777
            s = DoubleToString(val, System.Globalization.CultureInfo.InvariantCulture)
            sb.AppendLine("5100" + vbTab + s + vbTab + s)
            ' The blank line is the separator that LoadSpecialFluid skips before reading the name.
            sb.AppendLine()
            sb.AppendLine(SpecialFluidName.Text)
            writer.Write(sb.ToString)
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Copies the chosen preset from the reference panel into the editable fields that
    ''' SaveSpecialFluid reads.
    ''' </summary>
    Private Sub CopyLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CopyLink.LinkClicked
        SpecialFluidName.Text = TVSpecialFluidName.SelectedItem.ToString
        Density.Text = TVDensity.Text
        Viscosity.Text = TVViscosity.Text
        SpecificHeat.Text = TVSpecificHeat.Text
        ThermalCond.Text = TVThermalCond.Text
    End Sub
End Class
