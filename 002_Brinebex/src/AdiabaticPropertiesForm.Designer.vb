<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdiabaticPropertiesForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PreferredLabel = New System.Windows.Forms.Label()
        Me.DryBulbLabel = New System.Windows.Forms.Label()
        Me.WetBulbLabel = New System.Windows.Forms.Label()
        Me.RHLabel = New System.Windows.Forms.Label()
        Me.MinAmbientLabel = New System.Windows.Forms.Label()
        Me.MinAmbient = New ValueWithUnits()
        Me.RHPercent = New ValueWithUnits()
        Me.WbTemp = New ValueWithUnits()
        Me.DbTemp = New ValueWithUnits()
        Me.PreferredAmbient = New ValueWithUnits()
        Me.Reset_Button = New System.Windows.Forms.Button()
        Me.EstAnnualHoursLabel = New System.Windows.Forms.Label()
        Me.EstAnnualHours = New ValueWithUnits()
        Me.WaterSupplyPressureLabel = New System.Windows.Forms.Label()
        Me.WaterSupplyPressure = New ValueWithUnits()
        Me.SpargePipeMaterialLabel = New System.Windows.Forms.Label()
        Me.SpargePipeMaterial = New System.Windows.Forms.ComboBox()
        Me.AutoEnhanceOption = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 321)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'PreferredLabel
        '
        Me.PreferredLabel.AutoSize = True
        Me.PreferredLabel.Location = New System.Drawing.Point(12, 137)
        Me.PreferredLabel.Name = "PreferredLabel"
        Me.PreferredLabel.Size = New System.Drawing.Size(242, 17)
        Me.PreferredLabel.TabIndex = 8
        Me.PreferredLabel.Text = "User's Preferred Air On Temperature"
        '
        'DryBulbLabel
        '
        Me.DryBulbLabel.AutoSize = True
        Me.DryBulbLabel.Location = New System.Drawing.Point(12, 17)
        Me.DryBulbLabel.Name = "DryBulbLabel"
        Me.DryBulbLabel.Size = New System.Drawing.Size(203, 17)
        Me.DryBulbLabel.TabIndex = 0
        Me.DryBulbLabel.Text = "Ambient Dry Bulb Temperature"
        '
        'WetBulbLabel
        '
        Me.WetBulbLabel.AutoSize = True
        Me.WetBulbLabel.Location = New System.Drawing.Point(12, 77)
        Me.WetBulbLabel.Name = "WetBulbLabel"
        Me.WetBulbLabel.Size = New System.Drawing.Size(206, 17)
        Me.WetBulbLabel.TabIndex = 4
        Me.WetBulbLabel.Text = "Ambient Wet Bulb Temperature"
        '
        'RHLabel
        '
        Me.RHLabel.AutoSize = True
        Me.RHLabel.Location = New System.Drawing.Point(12, 47)
        Me.RHLabel.Name = "RHLabel"
        Me.RHLabel.Size = New System.Drawing.Size(172, 17)
        Me.RHLabel.TabIndex = 2
        Me.RHLabel.Text = "Ambient Relative Humidity"
        '
        'MinAmbientLabel
        '
        Me.MinAmbientLabel.AutoSize = True
        Me.MinAmbientLabel.Location = New System.Drawing.Point(12, 107)
        Me.MinAmbientLabel.Name = "MinAmbientLabel"
        Me.MinAmbientLabel.Size = New System.Drawing.Size(254, 17)
        Me.MinAmbientLabel.TabIndex = 6
        Me.MinAmbientLabel.Text = "Minimum Available Air On Temperature"
        '
        'MinAmbient
        '
        Me.MinAmbient.AutoSize = True
        Me.MinAmbient.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MinAmbient.BaseValue = 0R
        Me.MinAmbient.Enabled = False
        Me.MinAmbient.Location = New System.Drawing.Point(356, 107)
        Me.MinAmbient.Margin = New System.Windows.Forms.Padding(4)
        Me.MinAmbient.Name = "MinAmbient"
        Me.MinAmbient.SelectOnFocus = True
        Me.MinAmbient.Size = New System.Drawing.Size(111, 26)
        Me.MinAmbient.SuppressEvents = False
        Me.MinAmbient.TabIndex = 7
        Me.MinAmbient.TabStop = False
        Me.MinAmbient.UnitCategory = "Temperature"
        Me.MinAmbient.Value = 0R
        Me.MinAmbient.ValueWidth = 80
        '
        'RHPercent
        '
        Me.RHPercent.AutoSize = True
        Me.RHPercent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RHPercent.BaseValue = 50.0R
        Me.RHPercent.Location = New System.Drawing.Point(356, 47)
        Me.RHPercent.Margin = New System.Windows.Forms.Padding(4)
        Me.RHPercent.Name = "RHPercent"
        Me.RHPercent.SelectOnFocus = True
        Me.RHPercent.Size = New System.Drawing.Size(108, 26)
        Me.RHPercent.SuppressEvents = False
        Me.RHPercent.TabIndex = 3
        Me.RHPercent.UnitCategory = "Percentage"
        Me.RHPercent.Value = 50.0R
        Me.RHPercent.ValueWidth = 80
        '
        'WbTemp
        '
        Me.WbTemp.AutoSize = True
        Me.WbTemp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WbTemp.BaseValue = 0R
        Me.WbTemp.Location = New System.Drawing.Point(356, 77)
        Me.WbTemp.Margin = New System.Windows.Forms.Padding(4)
        Me.WbTemp.Name = "WbTemp"
        Me.WbTemp.SelectOnFocus = True
        Me.WbTemp.Size = New System.Drawing.Size(111, 26)
        Me.WbTemp.SuppressEvents = False
        Me.WbTemp.TabIndex = 5
        Me.WbTemp.UnitCategory = "Temperature"
        Me.WbTemp.Value = 0R
        Me.WbTemp.ValueWidth = 80
        '
        'DbTemp
        '
        Me.DbTemp.AutoSize = True
        Me.DbTemp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DbTemp.BaseValue = 0R
        Me.DbTemp.Location = New System.Drawing.Point(356, 17)
        Me.DbTemp.Margin = New System.Windows.Forms.Padding(4)
        Me.DbTemp.Name = "DbTemp"
        Me.DbTemp.SelectOnFocus = True
        Me.DbTemp.Size = New System.Drawing.Size(111, 26)
        Me.DbTemp.SuppressEvents = False
        Me.DbTemp.TabIndex = 1
        Me.DbTemp.UnitCategory = "Temperature"
        Me.DbTemp.Value = 0R
        Me.DbTemp.ValueWidth = 80
        '
        'PreferredAmbient
        '
        Me.PreferredAmbient.AutoSize = True
        Me.PreferredAmbient.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PreferredAmbient.BaseValue = 0R
        Me.PreferredAmbient.Location = New System.Drawing.Point(356, 137)
        Me.PreferredAmbient.Margin = New System.Windows.Forms.Padding(4)
        Me.PreferredAmbient.Name = "PreferredAmbient"
        Me.PreferredAmbient.SelectOnFocus = True
        Me.PreferredAmbient.Size = New System.Drawing.Size(111, 26)
        Me.PreferredAmbient.SuppressEvents = False
        Me.PreferredAmbient.TabIndex = 9
        Me.PreferredAmbient.UnitCategory = "Temperature"
        Me.PreferredAmbient.Value = 0R
        Me.PreferredAmbient.ValueWidth = 80
        '
        'Reset_Button
        '
        Me.Reset_Button.Location = New System.Drawing.Point(12, 325)
        Me.Reset_Button.Name = "Reset_Button"
        Me.Reset_Button.Size = New System.Drawing.Size(89, 28)
        Me.Reset_Button.TabIndex = 10
        Me.Reset_Button.Text = "Reset"
        Me.Reset_Button.UseVisualStyleBackColor = True
        '
        'EstAnnualHoursLabel
        '
        Me.EstAnnualHoursLabel.AutoSize = True
        Me.EstAnnualHoursLabel.Location = New System.Drawing.Point(12, 168)
        Me.EstAnnualHoursLabel.Name = "EstAnnualHoursLabel"
        Me.EstAnnualHoursLabel.Size = New System.Drawing.Size(243, 17)
        Me.EstAnnualHoursLabel.TabIndex = 12
        Me.EstAnnualHoursLabel.Text = "Estimated Annual Hours of Operation"
        '
        'EstAnnualHours
        '
        Me.EstAnnualHours.AutoSize = True
        Me.EstAnnualHours.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.EstAnnualHours.BaseValue = 0R
        Me.EstAnnualHours.Enabled = False
        Me.EstAnnualHours.Location = New System.Drawing.Point(356, 167)
        Me.EstAnnualHours.Margin = New System.Windows.Forms.Padding(4)
        Me.EstAnnualHours.Name = "EstAnnualHours"
        Me.EstAnnualHours.SelectOnFocus = True
        Me.EstAnnualHours.Size = New System.Drawing.Size(88, 26)
        Me.EstAnnualHours.SuppressEvents = False
        Me.EstAnnualHours.TabIndex = 13
        Me.EstAnnualHours.UnitCategory = "Unitless"
        Me.EstAnnualHours.Value = 0R
        Me.EstAnnualHours.ValueWidth = 80
        '
        'WaterSupplyPressureLabel
        '
        Me.WaterSupplyPressureLabel.AutoSize = True
        Me.WaterSupplyPressureLabel.Location = New System.Drawing.Point(12, 198)
        Me.WaterSupplyPressureLabel.Name = "WaterSupplyPressureLabel"
        Me.WaterSupplyPressureLabel.Size = New System.Drawing.Size(154, 17)
        Me.WaterSupplyPressureLabel.TabIndex = 14
        Me.WaterSupplyPressureLabel.Text = "Water Supply Pressure"
        '
        'WaterSupplyPressure
        '
        Me.WaterSupplyPressure.AutoSize = True
        Me.WaterSupplyPressure.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WaterSupplyPressure.BaseValue = 2.5R
        Me.WaterSupplyPressure.Location = New System.Drawing.Point(356, 197)
        Me.WaterSupplyPressure.Margin = New System.Windows.Forms.Padding(4)
        Me.WaterSupplyPressure.Name = "WaterSupplyPressure"
        Me.WaterSupplyPressure.SelectOnFocus = True
        Me.WaterSupplyPressure.Size = New System.Drawing.Size(117, 26)
        Me.WaterSupplyPressure.SuppressEvents = False
        Me.WaterSupplyPressure.TabIndex = 15
        Me.WaterSupplyPressure.UnitCategory = "Pressure"
        Me.WaterSupplyPressure.Value = 2.5R
        Me.WaterSupplyPressure.ValueWidth = 80
        '
        'SpargePipeMaterialLabel
        '
        Me.SpargePipeMaterialLabel.AutoSize = True
        Me.SpargePipeMaterialLabel.Location = New System.Drawing.Point(12, 258)
        Me.SpargePipeMaterialLabel.Name = "SpargePipeMaterialLabel"
        Me.SpargePipeMaterialLabel.Size = New System.Drawing.Size(140, 17)
        Me.SpargePipeMaterialLabel.TabIndex = 16
        Me.SpargePipeMaterialLabel.Text = "Sparge Pipe Material"
        Me.SpargePipeMaterialLabel.Visible = False
        '
        'SpargePipeMaterial
        '
        Me.SpargePipeMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpargePipeMaterial.FormattingEnabled = True
        Me.SpargePipeMaterial.Items.AddRange(New Object() {"PVC", "Copper"})
        Me.SpargePipeMaterial.Location = New System.Drawing.Point(356, 258)
        Me.SpargePipeMaterial.Name = "SpargePipeMaterial"
        Me.SpargePipeMaterial.Size = New System.Drawing.Size(73, 24)
        Me.SpargePipeMaterial.TabIndex = 18
        Me.SpargePipeMaterial.Visible = False
        '
        'AutoEnhanceOption
        '
        Me.AutoEnhanceOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoEnhanceOption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AutoEnhanceOption.Location = New System.Drawing.Point(12, 228)
        Me.AutoEnhanceOption.Name = "AutoEnhanceOption"
        Me.AutoEnhanceOption.Size = New System.Drawing.Size(417, 24)
        Me.AutoEnhanceOption.TabIndex = 17
        Me.AutoEnhanceOption.Text = "Automatically Add Nozzles If Required"
        Me.ToolTip1.SetToolTip(Me.AutoEnhanceOption, "Extra nozzles will incur extra cost.  Please refer to the factory for details.")
        Me.AutoEnhanceOption.UseVisualStyleBackColor = True
        '
        'AdiabaticPropertiesForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(488, 372)
        Me.Controls.Add(Me.AutoEnhanceOption)
        Me.Controls.Add(Me.SpargePipeMaterial)
        Me.Controls.Add(Me.SpargePipeMaterialLabel)
        Me.Controls.Add(Me.WaterSupplyPressure)
        Me.Controls.Add(Me.WaterSupplyPressureLabel)
        Me.Controls.Add(Me.EstAnnualHours)
        Me.Controls.Add(Me.EstAnnualHoursLabel)
        Me.Controls.Add(Me.Reset_Button)
        Me.Controls.Add(Me.MinAmbient)
        Me.Controls.Add(Me.MinAmbientLabel)
        Me.Controls.Add(Me.RHPercent)
        Me.Controls.Add(Me.RHLabel)
        Me.Controls.Add(Me.WbTemp)
        Me.Controls.Add(Me.WetBulbLabel)
        Me.Controls.Add(Me.DbTemp)
        Me.Controls.Add(Me.DryBulbLabel)
        Me.Controls.Add(Me.PreferredAmbient)
        Me.Controls.Add(Me.PreferredLabel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdiabaticPropertiesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adiabatic Selection Properties"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PreferredLabel As System.Windows.Forms.Label
    Friend WithEvents PreferredAmbient As ValueWithUnits
    Friend WithEvents DbTemp As ValueWithUnits
    Friend WithEvents DryBulbLabel As System.Windows.Forms.Label
    Friend WithEvents WbTemp As ValueWithUnits
    Friend WithEvents WetBulbLabel As System.Windows.Forms.Label
    Friend WithEvents RHPercent As ValueWithUnits
    Friend WithEvents RHLabel As System.Windows.Forms.Label
    Friend WithEvents MinAmbient As ValueWithUnits
    Friend WithEvents MinAmbientLabel As System.Windows.Forms.Label
    Friend WithEvents Reset_Button As System.Windows.Forms.Button
    Friend WithEvents EstAnnualHoursLabel As System.Windows.Forms.Label
    Friend WithEvents EstAnnualHours As ValueWithUnits
    Friend WithEvents WaterSupplyPressureLabel As System.Windows.Forms.Label
    Friend WithEvents WaterSupplyPressure As ValueWithUnits
    Friend WithEvents SpargePipeMaterialLabel As System.Windows.Forms.Label
    Friend WithEvents SpargePipeMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents AutoEnhanceOption As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
