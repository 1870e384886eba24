<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpecialFluidForm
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TypicalValuesBox = New System.Windows.Forms.GroupBox()
        Me.CopyLink = New System.Windows.Forms.LinkLabel()
        Me.TVThermalCond = New System.Windows.Forms.Label()
        Me.TVSpecificHeat = New System.Windows.Forms.Label()
        Me.TVViscosity = New System.Windows.Forms.Label()
        Me.TVDensity = New System.Windows.Forms.Label()
        Me.TVSpecialFluidName = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SpecialFluidBox = New System.Windows.Forms.GroupBox()
        Me.SpecialFluidName = New System.Windows.Forms.TextBox()
        Me.ThermalCond = New System.Windows.Forms.TextBox()
        Me.SpecificHeat = New System.Windows.Forms.TextBox()
        Me.Viscosity = New System.Windows.Forms.TextBox()
        Me.Density = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AverageTempWarning = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout
        Me.TabControl1.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.TypicalValuesBox.SuspendLayout
        Me.SpecialFluidBox.SuspendLayout
        Me.SuspendLayout
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(421, 348)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(16, 15)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(600, 326)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TypicalValuesBox)
        Me.TabPage1.Controls.Add(Me.SpecialFluidBox)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(592, 297)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Special Fluid"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'TypicalValuesBox
        '
        Me.TypicalValuesBox.Controls.Add(Me.CopyLink)
        Me.TypicalValuesBox.Controls.Add(Me.TVThermalCond)
        Me.TypicalValuesBox.Controls.Add(Me.TVSpecificHeat)
        Me.TypicalValuesBox.Controls.Add(Me.TVViscosity)
        Me.TypicalValuesBox.Controls.Add(Me.TVDensity)
        Me.TypicalValuesBox.Controls.Add(Me.TVSpecialFluidName)
        Me.TypicalValuesBox.Controls.Add(Me.Label8)
        Me.TypicalValuesBox.Controls.Add(Me.Label7)
        Me.TypicalValuesBox.Controls.Add(Me.Label6)
        Me.TypicalValuesBox.Controls.Add(Me.Label5)
        Me.TypicalValuesBox.Location = New System.Drawing.Point(339, 28)
        Me.TypicalValuesBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TypicalValuesBox.Name = "TypicalValuesBox"
        Me.TypicalValuesBox.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TypicalValuesBox.Size = New System.Drawing.Size(224, 246)
        Me.TypicalValuesBox.TabIndex = 1
        Me.TypicalValuesBox.TabStop = false
        Me.TypicalValuesBox.Text = "Typical Values"
        '
        'CopyLink
        '
        Me.CopyLink.AutoSize = true
        Me.CopyLink.Location = New System.Drawing.Point(92, 219)
        Me.CopyLink.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CopyLink.Name = "CopyLink"
        Me.CopyLink.Size = New System.Drawing.Size(40, 17)
        Me.CopyLink.TabIndex = 14
        Me.CopyLink.TabStop = true
        Me.CopyLink.Text = "Copy"
        '
        'TVThermalCond
        '
        Me.TVThermalCond.AutoSize = true
        Me.TVThermalCond.Location = New System.Drawing.Point(29, 188)
        Me.TVThermalCond.Name = "TVThermalCond"
        Me.TVThermalCond.Size = New System.Drawing.Size(97, 17)
        Me.TVThermalCond.TabIndex = 13
        Me.TVThermalCond.Text = "Thermal Cond"
        '
        'TVSpecificHeat
        '
        Me.TVSpecificHeat.AutoSize = true
        Me.TVSpecificHeat.Location = New System.Drawing.Point(29, 153)
        Me.TVSpecificHeat.Name = "TVSpecificHeat"
        Me.TVSpecificHeat.Size = New System.Drawing.Size(91, 17)
        Me.TVSpecificHeat.TabIndex = 12
        Me.TVSpecificHeat.Text = "Specific Heat"
        '
        'TVViscosity
        '
        Me.TVViscosity.AutoSize = true
        Me.TVViscosity.Location = New System.Drawing.Point(29, 114)
        Me.TVViscosity.Name = "TVViscosity"
        Me.TVViscosity.Size = New System.Drawing.Size(63, 17)
        Me.TVViscosity.TabIndex = 11
        Me.TVViscosity.Text = "Viscosity"
        '
        'TVDensity
        '
        Me.TVDensity.AutoSize = true
        Me.TVDensity.Location = New System.Drawing.Point(29, 81)
        Me.TVDensity.Name = "TVDensity"
        Me.TVDensity.Size = New System.Drawing.Size(55, 17)
        Me.TVDensity.TabIndex = 10
        Me.TVDensity.Text = "Density"
        '
        'TVSpecialFluidName
        '
        Me.TVSpecialFluidName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TVSpecialFluidName.FormattingEnabled = true
        Me.TVSpecialFluidName.Items.AddRange(New Object() {"CS 10", "Transcaline Oil", "Ethyl Alcohol"})
        Me.TVSpecialFluidName.Location = New System.Drawing.Point(28, 37)
        Me.TVSpecialFluidName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TVSpecialFluidName.Name = "TVSpecialFluidName"
        Me.TVSpecialFluidName.Size = New System.Drawing.Size(167, 24)
        Me.TVSpecialFluidName.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(149, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 17)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "W/mK"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(147, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "kJ/kg°C"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(147, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Ns/m2"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(147, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "kg/m3"
        '
        'SpecialFluidBox
        '
        Me.SpecialFluidBox.Controls.Add(Me.SpecialFluidName)
        Me.SpecialFluidBox.Controls.Add(Me.ThermalCond)
        Me.SpecialFluidBox.Controls.Add(Me.SpecificHeat)
        Me.SpecialFluidBox.Controls.Add(Me.Viscosity)
        Me.SpecialFluidBox.Controls.Add(Me.Density)
        Me.SpecialFluidBox.Controls.Add(Me.Label4)
        Me.SpecialFluidBox.Controls.Add(Me.Label3)
        Me.SpecialFluidBox.Controls.Add(Me.Label2)
        Me.SpecialFluidBox.Controls.Add(Me.Label1)
        Me.SpecialFluidBox.Location = New System.Drawing.Point(24, 28)
        Me.SpecialFluidBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SpecialFluidBox.Name = "SpecialFluidBox"
        Me.SpecialFluidBox.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SpecialFluidBox.Size = New System.Drawing.Size(297, 246)
        Me.SpecialFluidBox.TabIndex = 0
        Me.SpecialFluidBox.TabStop = false
        Me.SpecialFluidBox.Text = "Special Fluid"
        '
        'SpecialFluidName
        '
        Me.SpecialFluidName.Location = New System.Drawing.Point(20, 39)
        Me.SpecialFluidName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SpecialFluidName.Name = "SpecialFluidName"
        Me.SpecialFluidName.Size = New System.Drawing.Size(261, 22)
        Me.SpecialFluidName.TabIndex = 0
        '
        'ThermalCond
        '
        Me.ThermalCond.Location = New System.Drawing.Point(200, 183)
        Me.ThermalCond.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ThermalCond.Name = "ThermalCond"
        Me.ThermalCond.Size = New System.Drawing.Size(81, 22)
        Me.ThermalCond.TabIndex = 4
        '
        'SpecificHeat
        '
        Me.SpecificHeat.Location = New System.Drawing.Point(200, 146)
        Me.SpecificHeat.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SpecificHeat.Name = "SpecificHeat"
        Me.SpecificHeat.Size = New System.Drawing.Size(81, 22)
        Me.SpecificHeat.TabIndex = 3
        '
        'Viscosity
        '
        Me.Viscosity.Location = New System.Drawing.Point(200, 110)
        Me.Viscosity.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Viscosity.Name = "Viscosity"
        Me.Viscosity.Size = New System.Drawing.Size(81, 22)
        Me.Viscosity.TabIndex = 2
        '
        'Density
        '
        Me.Density.Location = New System.Drawing.Point(200, 76)
        Me.Density.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Density.Name = "Density"
        Me.Density.Size = New System.Drawing.Size(81, 22)
        Me.Density.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(17, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Thermal Conductivity"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(17, 153)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Specific Heat"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(17, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Viscosity"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(17, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Density"
        '
        'AverageTempWarning
        '
        Me.AverageTempWarning.AutoSize = true
        Me.AverageTempWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.AverageTempWarning.ForeColor = System.Drawing.Color.Red
        Me.AverageTempWarning.Location = New System.Drawing.Point(17, 358)
        Me.AverageTempWarning.Name = "AverageTempWarning"
        Me.AverageTempWarning.Size = New System.Drawing.Size(345, 17)
        Me.AverageTempWarning.TabIndex = 2
        Me.AverageTempWarning.Text = "Please specify values at AVERAGE fluid temperature."
        '
        'SpecialFluidForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(632, 399)
        Me.Controls.Add(Me.AverageTempWarning)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "SpecialFluidForm"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Special Fluid Requirements"
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.TypicalValuesBox.ResumeLayout(false)
        Me.TypicalValuesBox.PerformLayout
        Me.SpecialFluidBox.ResumeLayout(false)
        Me.SpecialFluidBox.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SpecialFluidBox As System.Windows.Forms.GroupBox
    Friend WithEvents TypicalValuesBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ThermalCond As System.Windows.Forms.TextBox
    Friend WithEvents SpecificHeat As System.Windows.Forms.TextBox
    Friend WithEvents Viscosity As System.Windows.Forms.TextBox
    Friend WithEvents Density As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TVSpecialFluidName As System.Windows.Forms.ComboBox
    Friend WithEvents SpecialFluidName As System.Windows.Forms.TextBox
    Friend WithEvents TVDensity As System.Windows.Forms.Label
    Friend WithEvents TVViscosity As System.Windows.Forms.Label
    Friend WithEvents TVThermalCond As System.Windows.Forms.Label
    Friend WithEvents TVSpecificHeat As System.Windows.Forms.Label
    Friend WithEvents CopyLink As System.Windows.Forms.LinkLabel
    Friend WithEvents AverageTempWarning As System.Windows.Forms.Label
End Class
