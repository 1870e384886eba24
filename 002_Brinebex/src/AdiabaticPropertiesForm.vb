' Edits the adiabatic settings of the product type MainForm currently holds, "cond" or "dryc". Dry
' bulb, relative humidity and wet bulb stay coupled through the ASHRAE psychrometric calls at the
' pressure of that product's altitude. Each change of these re-derives the allowed range and
' default of the preferred ambient, and a change of the preferred ambient refreshes the estimated
' annual hours. OK writes the result back to MainForm's ambient field, status icon and per-product
' AdiabaticHelper, and Reset goes through that same path using the helper's stored dry bulb.
Imports System.ComponentModel
Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.SelProg
Imports Brinebex.Ixvofen.Windows
Imports Brinebex.Ixvofen.Windows.Forms

Public Class AdiabaticPropertiesForm
    ''' <summary>
    ''' One calculator is shared by every instance of the form, and PreferredAmbient_ValueChanged
    ''' loads it with the current temperatures before each read.
    ''' </summary>
    Private Shared AdiabaticCalculator As New Brinebex.Ixvofen.SelProg.AdiabaticCalculator
#Region "Class Level"
    Public ReadOnly Property Altitude As Double
        Get
            ' Any other product type falls through, and the property returns the Double default of
            ' 0 as the altitude.
            Select Case MainForm.ProductType
                Case "cond" : Return MainForm.CondAltitude.BaseValue
                Case "dryc" : Return MainForm.DryCAltitude.BaseValue
            End Select
        End Get
    End Property

#End Region

#Region "Control Event Handlers"
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        If PreferredAmbient.TextBox1.Text = "" OrElse PreferredAmbient.BaseValue = 0 Then
            ' Reset the preferred ambient to the default value using the Changed handler.
            PreferredAmbient.NumericUpDown1.Text = PreferredAmbient.NumericUpDown1.Text
        End If
        Dim airOnTemp As ValueWithUnits = Nothing
        Dim adiaPropsIcon As PictureBox = Nothing
        ' Selects the product's ambient field and status icon; both are written below.
        Select Case MainForm.ProductType
            Case "cond"
                airOnTemp = MainForm.CondAmbient
                adiaPropsIcon = MainForm.CondAdiaProps
            Case "dryc"
                airOnTemp = MainForm.DryCAmbient
                adiaPropsIcon = MainForm.DrycAdiaProps
            Case Else
        End Select
        airOnTemp.BaseValue = PreferredAmbient.BaseValue
        ' Equal temperatures mean no adiabatic cooling is asked for, so the plain icon is shown
        ' and the helper is switched off with a zero preferred air-on. Otherwise the helper keeps
        ' all four readings, which Reset and SetDefaultPreferredAmbient later read back.
        If PreferredAmbient.BaseValue = DbTemp.BaseValue Then
            adiaPropsIcon.Image = My.Resources.AdvGear
            airOnTemp.BaseValue = DbTemp.BaseValue
            With MainForm.AdiabaticHelper(MainForm.ProductType)
                .Enabled = False
                .PreferredAirOn = 0
            End With
        Else
            adiaPropsIcon.Image = My.Resources.AdvGearRed
            airOnTemp.BaseValue = PreferredAmbient.BaseValue
            With MainForm.AdiabaticHelper(MainForm.ProductType)
                .Enabled = True
                .PreferredAirOn = PreferredAmbient.BaseValue
                .DryBulb = DbTemp.BaseValue
                .RelativeHumidity = RHPercent.BaseValue
                .WetBulb = WbTemp.BaseValue
            End With
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on every value change of RH or dry bulb, and also on activation
    ''' and reset. A zero humidity skips the wet-bulb update, but the preferred ambient is still
    ''' re-derived.
    ''' </summary>
    Private Sub RHPercent_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RHPercent.ValueChanged, DbTemp.ValueChanged
        If RHPercent.BaseValue > 0 Then
            Try
                Cursor = Cursors.WaitCursor
                Dim wb = ASHRAE.WetBulb(DbTemp.BaseValue, RHPercent.BaseValue, ASHRAE.AltitudeToPressure(Altitude))
                ' Events are suppressed so that writing the wet bulb does not fire WbTemp_Leave,
                ' which would recompute RH from it and loop back here.
                WbTemp.SuppressEvents = True
                WbTemp.BaseValue = wb
                WbTemp.SuppressEvents = False
            Catch ex As ArgumentOutOfRangeException
                ' ASHRAE checks its inputs, e.g. an RH over 100, which the up-down would swallow:
                ' the message is shown and the humidity goes back to that of the wet bulb.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                RHPercent.BaseValue = ASHRAE.RH(DbTemp.BaseValue, WbTemp.BaseValue, ASHRAE.AltitudeToPressure(Altitude))
            Finally
                Cursor = Cursors.Default
                Me.Enabled = True
            End Try
        End If
        Try
            ' Any failure while re-deriving the preferred ambient is swallowed here.
            SetDefaultPreferredAmbient()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of RHPercent_Leave: a positive wet bulb yields the RH at the same pressure, with RH
    ''' events suppressed for the same reason.
    ''' </summary>
    Private Sub WbTemp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WbTemp.ValueChanged
        If WbTemp.BaseValue > 0 Then
            Try
                Cursor = Cursors.WaitCursor
                Dim rh = ASHRAE.RH(DbTemp.BaseValue, WbTemp.BaseValue, ASHRAE.AltitudeToPressure(Altitude))
                RHPercent.SuppressEvents = True
                RHPercent.BaseValue = rh
                RHPercent.SuppressEvents = False
            Catch ex As ArgumentOutOfRangeException
                ' E.g. a wet bulb above the dry bulb: shown, and the wet bulb of the humidity restored.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                WbTemp.BaseValue = ASHRAE.WetBulb(DbTemp.BaseValue, RHPercent.BaseValue, ASHRAE.AltitudeToPressure(Altitude))
            Finally
                Cursor = Cursors.Default
                Me.Enabled = True
            End Try
        End If
        Try
            SetDefaultPreferredAmbient()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetDefaultPreferredAmbient()
        ' The lowest allowed air-on is the wet bulb plus 10% of the wet-bulb depression. For
        ' example, a dry bulb of 35 and a wet bulb of 24 give 24 + 0.1 × 11 = 25.1.
        Dim minAmbient = WbTemp.BaseValue + (0.1 * (DbTemp.BaseValue - WbTemp.BaseValue))    ' 10% approach.
        ' The up-down limits are in display units while minAmbient and DbTemp are base values,
        ' hence the conversion; the dry bulb is the upper limit.
        PreferredAmbient.NumericUpDown1.Minimum = UnitConverter.Default.Convert(minAmbient, _
            PreferredAmbient.BaseUnit.Name, PreferredAmbient.DisplayUnit.Name)
        PreferredAmbient.NumericUpDown1.Maximum = UnitConverter.Default.Convert(DbTemp.BaseValue, _
            PreferredAmbient.BaseUnit.Name, PreferredAmbient.DisplayUnit.Name)
        Me.MinAmbient.BaseValue = minAmbient
        Dim airOnTolerance As Double
        Select Case MainForm.ProductType
            Case "cond"
                ' The tolerance comes from the options form for each product type, and any other
                ' type adds 0.
                airOnTolerance = CDbl(OptionsForm.TDTolPlusCond.Value)
            Case "dryc"
                airOnTolerance = CDbl(OptionsForm.AmbientTolPlus.Value)
        End Select
        ' Round to the nearest tenth.  The upDown displays only so many digits.
        Dim defaultPreferredAmbient = Math.Round(minAmbient + airOnTolerance, 1) ' We want to see the zero after the decimal.
        ' With a tolerance of 2, 25.1 becomes 27.1, capped at the dry bulb. An enabled helper then
        ' overrides this with its stored preferred air-on, and if that assignment throws, the
        ' capped default remains.
        Try
            Dim helper = MainForm.AdiabaticHelper(MainForm.ProductType)
            PreferredAmbient.BaseValue = Math.Min(defaultPreferredAmbient, DbTemp.BaseValue)
            If helper.Enabled Then
                Try : PreferredAmbient.BaseValue = helper.PreferredAirOn : Catch ex As Exception : End Try
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AdiabaticPropertiesForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each activation recomputes the wet bulb and the preferred ambient from the current
        ' inputs, so the preferred value is replaced by the default unless the helper is enabled.
        Refresh()
        RHPercent_Leave(sender, e)
        ' When no material is chosen, the list is scrolled to its first entry.
        If SpargePipeMaterial.SelectedIndex < 0 Then
            ListUtil.ScrollToIndex(SpargePipeMaterial, 0)
        End If
    End Sub

    Private Sub Reset_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset_Button.Click
        With MainForm.AdiabaticHelper(MainForm.ProductType)
            ' Restores the helper's stored dry bulb, and the explicit call recomputes the wet bulb
            ' whether or not ValueChanged fired.
            DbTemp.BaseValue = .DryBulb
            RHPercent_Leave(sender, e)
            PreferredAmbient.BaseValue = .DryBulb    ' Reset the PreferredAmbient to DryBulbTemp
            ' With the preferred ambient set to the same stored dry bulb, OK takes its
            ' equal-temperature branch, so a reset disables the helper, shows the plain icon and
            ' closes the dialog.
            OK_Button_Click(sender, e)
        End With
    End Sub
    Private Sub PreferredAmbient_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreferredAmbient.ValueChanged
        Try
            ' The calculator works from the dry bulb, the wet bulb and the effective air-on, and
            ' any exception from these steps shows 0 hours.
            With AdiabaticCalculator
                .AirOnDryBulb = DbTemp.BaseValue
                .AirOnWetBulb = WbTemp.BaseValue

                .AirOnEffective = PreferredAmbient.BaseValue
                EstAnnualHours.BaseValue = .EstimatedAnnualOperatingHours
            End With
        Catch ex As Exception
            EstAnnualHours.BaseValue = 0 ' Value could not be calculated to a valid double value.
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Acts only when the helper is enabled, and then runs the full reset, which also sets
    ''' DialogResult to OK and closes the form.
    ''' </summary>
    Friend Sub Reset()
        With MainForm.AdiabaticHelper(MainForm.ProductType)
            If .Enabled Then
                Reset_Button_Click(Me, Nothing) ' Resets the properties to the defaults and updates the helper object values.
            End If
        End With
    End Sub

End Class
