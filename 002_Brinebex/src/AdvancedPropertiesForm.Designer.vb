<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedPropertiesForm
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
        Me.HotGasLabel = New System.Windows.Forms.Label()
        Me.CondTempLabel = New System.Windows.Forms.Label()
        Me.HotGasDefLabel = New System.Windows.Forms.Label()
        Me.StdHotGasTemp = New ValueWithUnits()
        Me.CondTemp = New ValueWithUnits()
        Me.HotGasTemperature = New ValueWithUnits()
        Me.Reset_Button = New System.Windows.Forms.Button()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 149)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 7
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
        'HotGasLabel
        '
        Me.HotGasLabel.AutoSize = True
        Me.HotGasLabel.Location = New System.Drawing.Point(12, 90)
        Me.HotGasLabel.Name = "HotGasLabel"
        Me.HotGasLabel.Size = New System.Drawing.Size(264, 17)
        Me.HotGasLabel.TabIndex = 4
        Me.HotGasLabel.Text = "User-Defined Hot Gas Inlet Temperature"
        '
        'CondTempLabel
        '
        Me.CondTempLabel.AutoSize = True
        Me.CondTempLabel.Location = New System.Drawing.Point(12, 21)
        Me.CondTempLabel.Name = "CondTempLabel"
        Me.CondTempLabel.Size = New System.Drawing.Size(169, 17)
        Me.CondTempLabel.TabIndex = 0
        Me.CondTempLabel.Text = "Condensing Temperature"
        '
        'HotGasDefLabel
        '
        Me.HotGasDefLabel.AutoSize = True
        Me.HotGasDefLabel.Location = New System.Drawing.Point(12, 55)
        Me.HotGasDefLabel.Name = "HotGasDefLabel"
        Me.HotGasDefLabel.Size = New System.Drawing.Size(238, 17)
        Me.HotGasDefLabel.TabIndex = 2
        Me.HotGasDefLabel.Text = "Standard Hot Gas Inlet Temperature"
        '
        'StdHotGasTemp
        '
        Me.StdHotGasTemp.AutoSize = True
        Me.StdHotGasTemp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.StdHotGasTemp.BaseValue = 0.0R
        Me.StdHotGasTemp.Enabled = False
        Me.StdHotGasTemp.Location = New System.Drawing.Point(356, 51)
        Me.StdHotGasTemp.Margin = New System.Windows.Forms.Padding(4)
        Me.StdHotGasTemp.Name = "StdHotGasTemp"
        Me.StdHotGasTemp.SelectOnFocus = True
        Me.StdHotGasTemp.Size = New System.Drawing.Size(111, 26)
        Me.StdHotGasTemp.TabIndex = 3
        Me.StdHotGasTemp.UnitCategory = "Temperature"
        Me.StdHotGasTemp.Value = 0.0R
        Me.StdHotGasTemp.ValueWidth = 80
        '
        'CondTemp
        '
        Me.CondTemp.AutoSize = True
        Me.CondTemp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CondTemp.BaseValue = 0.0R
        Me.CondTemp.Enabled = False
        Me.CondTemp.Location = New System.Drawing.Point(356, 17)
        Me.CondTemp.Margin = New System.Windows.Forms.Padding(4)
        Me.CondTemp.Name = "CondTemp"
        Me.CondTemp.SelectOnFocus = True
        Me.CondTemp.Size = New System.Drawing.Size(111, 26)
        Me.CondTemp.TabIndex = 1
        Me.CondTemp.UnitCategory = "Temperature"
        Me.CondTemp.Value = 0.0R
        Me.CondTemp.ValueWidth = 80
        '
        'HotGasTemperature
        '
        Me.HotGasTemperature.AutoSize = True
        Me.HotGasTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HotGasTemperature.BaseValue = 0.0R
        Me.HotGasTemperature.Location = New System.Drawing.Point(356, 86)
        Me.HotGasTemperature.Margin = New System.Windows.Forms.Padding(4)
        Me.HotGasTemperature.Name = "HotGasTemperature"
        Me.HotGasTemperature.SelectOnFocus = True
        Me.HotGasTemperature.Size = New System.Drawing.Size(111, 26)
        Me.HotGasTemperature.TabIndex = 5
        Me.HotGasTemperature.UnitCategory = "Temperature"
        Me.HotGasTemperature.Value = 0.0R
        Me.HotGasTemperature.ValueWidth = 80
        '
        'Reset_Button
        '
        Me.Reset_Button.Location = New System.Drawing.Point(15, 153)
        Me.Reset_Button.Name = "Reset_Button"
        Me.Reset_Button.Size = New System.Drawing.Size(89, 28)
        Me.Reset_Button.TabIndex = 6
        Me.Reset_Button.Text = "Reset"
        Me.Reset_Button.UseVisualStyleBackColor = True
        '
        'AdvancedPropertiesForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(488, 200)
        Me.Controls.Add(Me.Reset_Button)
        Me.Controls.Add(Me.StdHotGasTemp)
        Me.Controls.Add(Me.HotGasDefLabel)
        Me.Controls.Add(Me.CondTemp)
        Me.Controls.Add(Me.CondTempLabel)
        Me.Controls.Add(Me.HotGasTemperature)
        Me.Controls.Add(Me.HotGasLabel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedPropertiesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced Selection Properties"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents HotGasLabel As System.Windows.Forms.Label
    Friend WithEvents HotGasTemperature As ValueWithUnits
    Friend WithEvents CondTemp As ValueWithUnits
    Friend WithEvents CondTempLabel As System.Windows.Forms.Label
    Friend WithEvents StdHotGasTemp As ValueWithUnits
    Friend WithEvents HotGasDefLabel As System.Windows.Forms.Label
    Friend WithEvents Reset_Button As System.Windows.Forms.Button

End Class
