<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecalcForm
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.RecalcPrompt = New System.Windows.Forms.Label
        Me.RecalcChoiceList = New System.Windows.Forms.ComboBox
        Me.RecalcRevisedPrompt = New System.Windows.Forms.Label
        Me.AirOnLabel = New System.Windows.Forms.Label
        Me.ConnDataPanel = New System.Windows.Forms.Panel
        Me.SectionsLabel = New System.Windows.Forms.Label
        Me.ConnTypeLabel = New System.Windows.Forms.Label
        Me.Sections = New ValueWithUnits
        Me.ConnType = New System.Windows.Forms.ComboBox
        Me.DutyPanel = New System.Windows.Forms.Panel
        Me.DutyLabel = New System.Windows.Forms.Label
        Me.Duty = New ValueWithUnits
        Me.AirOnPanel = New System.Windows.Forms.Panel
        Me.AirOn = New ValueWithUnits
        Me.FluidDataPanel = New System.Windows.Forms.Panel
        Me.FlowRateLabel = New System.Windows.Forms.Label
        Me.FluidOffLabel = New System.Windows.Forms.Label
        Me.FluidOnLabel = New System.Windows.Forms.Label
        Me.FlowRate = New ValueWithUnits
        Me.FluidOff = New ValueWithUnits
        Me.FluidOn = New ValueWithUnits
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ConnDataPanel.SuspendLayout()
        Me.DutyPanel.SuspendLayout()
        Me.AirOnPanel.SuspendLayout()
        Me.FluidDataPanel.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(369, 337)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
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
        'RecalcPrompt
        '
        Me.RecalcPrompt.AutoSize = True
        Me.RecalcPrompt.Location = New System.Drawing.Point(17, 16)
        Me.RecalcPrompt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RecalcPrompt.Name = "RecalcPrompt"
        Me.RecalcPrompt.Size = New System.Drawing.Size(381, 17)
        Me.RecalcPrompt.TabIndex = 1
        Me.RecalcPrompt.Text = "What would you like to recalculate for the selected models?"
        '
        'RecalcChoiceList
        '
        Me.RecalcChoiceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecalcChoiceList.FormattingEnabled = True
        Me.RecalcChoiceList.Items.AddRange(New Object() {"Capacity", "Air On", "Connections"})
        Me.RecalcChoiceList.Location = New System.Drawing.Point(21, 36)
        Me.RecalcChoiceList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RecalcChoiceList.Name = "RecalcChoiceList"
        Me.RecalcChoiceList.Size = New System.Drawing.Size(541, 24)
        Me.RecalcChoiceList.TabIndex = 2
        '
        'RecalcRevisedPrompt
        '
        Me.RecalcRevisedPrompt.AutoSize = True
        Me.RecalcRevisedPrompt.Location = New System.Drawing.Point(17, 85)
        Me.RecalcRevisedPrompt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RecalcRevisedPrompt.Name = "RecalcRevisedPrompt"
        Me.RecalcRevisedPrompt.Size = New System.Drawing.Size(272, 17)
        Me.RecalcRevisedPrompt.TabIndex = 3
        Me.RecalcRevisedPrompt.Text = "Please specify your revised requirements:"
        '
        'AirOnLabel
        '
        Me.AirOnLabel.AutoSize = True
        Me.AirOnLabel.Location = New System.Drawing.Point(4, 6)
        Me.AirOnLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AirOnLabel.Name = "AirOnLabel"
        Me.AirOnLabel.Size = New System.Drawing.Size(48, 17)
        Me.AirOnLabel.TabIndex = 12
        Me.AirOnLabel.Text = "Air On"
        '
        'ConnDataPanel
        '
        Me.ConnDataPanel.Controls.Add(Me.SectionsLabel)
        Me.ConnDataPanel.Controls.Add(Me.ConnTypeLabel)
        Me.ConnDataPanel.Controls.Add(Me.Sections)
        Me.ConnDataPanel.Controls.Add(Me.ConnType)
        Me.ConnDataPanel.Location = New System.Drawing.Point(21, 116)
        Me.ConnDataPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnDataPanel.Name = "ConnDataPanel"
        Me.ConnDataPanel.Size = New System.Drawing.Size(543, 59)
        Me.ConnDataPanel.TabIndex = 20
        '
        'SectionsLabel
        '
        Me.SectionsLabel.AutoSize = True
        Me.SectionsLabel.Location = New System.Drawing.Point(201, 6)
        Me.SectionsLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SectionsLabel.Name = "SectionsLabel"
        Me.SectionsLabel.Size = New System.Drawing.Size(122, 17)
        Me.SectionsLabel.TabIndex = 25
        Me.SectionsLabel.Text = "Sections (per coil)"
        '
        'ConnTypeLabel
        '
        Me.ConnTypeLabel.AutoSize = True
        Me.ConnTypeLabel.Location = New System.Drawing.Point(4, 0)
        Me.ConnTypeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnTypeLabel.Name = "ConnTypeLabel"
        Me.ConnTypeLabel.Size = New System.Drawing.Size(73, 17)
        Me.ConnTypeLabel.TabIndex = 23
        Me.ConnTypeLabel.Text = "ConnType"
        '
        'Sections
        '
        Me.Sections.AutoSize = True
        Me.Sections.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Sections.BaseValue = 0
        Me.Sections.Location = New System.Drawing.Point(205, 26)
        Me.Sections.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.Sections.Name = "Sections"
        Me.Sections.SelectOnFocus = True
        Me.Sections.Size = New System.Drawing.Size(87, 26)
        Me.Sections.TabIndex = 21
        Me.Sections.UnitCategory = "Unitless"
        Me.Sections.Value = 0
        Me.Sections.ValueWidth = 80
        '
        'ConnType
        '
        Me.ConnType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConnType.FormattingEnabled = True
        Me.ConnType.Items.AddRange(New Object() {"Stub", "BSP", "Flange"})
        Me.ConnType.Location = New System.Drawing.Point(8, 26)
        Me.ConnType.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnType.Name = "ConnType"
        Me.ConnType.Size = New System.Drawing.Size(160, 24)
        Me.ConnType.TabIndex = 20
        '
        'DutyPanel
        '
        Me.DutyPanel.Controls.Add(Me.DutyLabel)
        Me.DutyPanel.Controls.Add(Me.Duty)
        Me.DutyPanel.Location = New System.Drawing.Point(21, 116)
        Me.DutyPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DutyPanel.Name = "DutyPanel"
        Me.DutyPanel.Size = New System.Drawing.Size(211, 60)
        Me.DutyPanel.TabIndex = 21
        '
        'DutyLabel
        '
        Me.DutyLabel.AutoSize = True
        Me.DutyLabel.Location = New System.Drawing.Point(0, 6)
        Me.DutyLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DutyLabel.Name = "DutyLabel"
        Me.DutyLabel.Size = New System.Drawing.Size(37, 17)
        Me.DutyLabel.TabIndex = 15
        Me.DutyLabel.Text = "Duty"
        '
        'Duty
        '
        Me.Duty.AutoSize = True
        Me.Duty.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Duty.BaseValue = 0
        Me.Duty.Location = New System.Drawing.Point(8, 26)
        Me.Duty.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.Duty.Name = "Duty"
        Me.Duty.SelectOnFocus = True
        Me.Duty.Size = New System.Drawing.Size(115, 26)
        Me.Duty.TabIndex = 14
        Me.Duty.UnitCategory = "Duty"
        Me.Duty.Value = 0
        Me.Duty.ValueWidth = 80
        '
        'AirOnPanel
        '
        Me.AirOnPanel.Controls.Add(Me.AirOn)
        Me.AirOnPanel.Controls.Add(Me.AirOnLabel)
        Me.AirOnPanel.Location = New System.Drawing.Point(21, 117)
        Me.AirOnPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AirOnPanel.Name = "AirOnPanel"
        Me.AirOnPanel.Size = New System.Drawing.Size(143, 60)
        Me.AirOnPanel.TabIndex = 22
        '
        'AirOn
        '
        Me.AirOn.AutoSize = True
        Me.AirOn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AirOn.BaseValue = 0
        Me.AirOn.Location = New System.Drawing.Point(8, 26)
        Me.AirOn.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.AirOn.Name = "AirOn"
        Me.AirOn.SelectOnFocus = True
        Me.AirOn.Size = New System.Drawing.Size(110, 26)
        Me.AirOn.TabIndex = 5
        Me.AirOn.UnitCategory = "Temperature"
        Me.AirOn.Value = 0
        Me.AirOn.ValueWidth = 80
        '
        'FluidDataPanel
        '
        Me.FluidDataPanel.Controls.Add(Me.FlowRateLabel)
        Me.FluidDataPanel.Controls.Add(Me.FluidOffLabel)
        Me.FluidDataPanel.Controls.Add(Me.FluidOnLabel)
        Me.FluidDataPanel.Controls.Add(Me.FlowRate)
        Me.FluidDataPanel.Controls.Add(Me.FluidOff)
        Me.FluidDataPanel.Controls.Add(Me.FluidOn)
        Me.FluidDataPanel.Location = New System.Drawing.Point(21, 183)
        Me.FluidDataPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FluidDataPanel.Name = "FluidDataPanel"
        Me.FluidDataPanel.Size = New System.Drawing.Size(540, 54)
        Me.FluidDataPanel.TabIndex = 23
        '
        'FlowRateLabel
        '
        Me.FlowRateLabel.AutoSize = True
        Me.FlowRateLabel.Location = New System.Drawing.Point(393, -2)
        Me.FlowRateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FlowRateLabel.Name = "FlowRateLabel"
        Me.FlowRateLabel.Size = New System.Drawing.Size(70, 17)
        Me.FlowRateLabel.TabIndex = 22
        Me.FlowRateLabel.Text = "Flow Rate"
        '
        'FluidOffLabel
        '
        Me.FluidOffLabel.AutoSize = True
        Me.FluidOffLabel.Location = New System.Drawing.Point(201, -2)
        Me.FluidOffLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FluidOffLabel.Name = "FluidOffLabel"
        Me.FluidOffLabel.Size = New System.Drawing.Size(65, 17)
        Me.FluidOffLabel.TabIndex = 21
        Me.FluidOffLabel.Text = "Fluid Out"
        '
        'FluidOnLabel
        '
        Me.FluidOnLabel.AutoSize = True
        Me.FluidOnLabel.Location = New System.Drawing.Point(4, -2)
        Me.FluidOnLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FluidOnLabel.Name = "FluidOnLabel"
        Me.FluidOnLabel.Size = New System.Drawing.Size(53, 17)
        Me.FluidOnLabel.TabIndex = 20
        Me.FluidOnLabel.Text = "Fluid In"
        '
        'FlowRate
        '
        Me.FlowRate.AutoSize = True
        Me.FlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowRate.BaseValue = 0
        Me.FlowRate.Location = New System.Drawing.Point(397, 17)
        Me.FlowRate.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.FlowRate.Name = "FlowRate"
        Me.FlowRate.SelectOnFocus = True
        Me.FlowRate.Size = New System.Drawing.Size(109, 26)
        Me.FlowRate.TabIndex = 19
        Me.FlowRate.UnitCategory = "FlowRate"
        Me.FlowRate.Value = 0
        Me.FlowRate.ValueWidth = 80
        '
        'FluidOff
        '
        Me.FluidOff.AutoSize = True
        Me.FluidOff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FluidOff.BaseValue = 0
        Me.FluidOff.Location = New System.Drawing.Point(205, 17)
        Me.FluidOff.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.FluidOff.Name = "FluidOff"
        Me.FluidOff.SelectOnFocus = True
        Me.FluidOff.Size = New System.Drawing.Size(110, 26)
        Me.FluidOff.TabIndex = 18
        Me.FluidOff.UnitCategory = "Temperature"
        Me.FluidOff.Value = 0
        Me.FluidOff.ValueWidth = 80
        '
        'FluidOn
        '
        Me.FluidOn.AutoSize = True
        Me.FluidOn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FluidOn.BaseValue = 0
        Me.FluidOn.Location = New System.Drawing.Point(8, 17)
        Me.FluidOn.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.FluidOn.Name = "FluidOn"
        Me.FluidOn.SelectOnFocus = True
        Me.FluidOn.Size = New System.Drawing.Size(110, 26)
        Me.FluidOn.TabIndex = 17
        Me.FluidOn.UnitCategory = "Temperature"
        Me.FluidOn.Value = 0
        Me.FluidOn.ValueWidth = 80
        '
        'RecalcForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(580, 388)
        Me.Controls.Add(Me.FluidDataPanel)
        Me.Controls.Add(Me.AirOnPanel)
        Me.Controls.Add(Me.ConnDataPanel)
        Me.Controls.Add(Me.DutyPanel)
        Me.Controls.Add(Me.RecalcRevisedPrompt)
        Me.Controls.Add(Me.RecalcChoiceList)
        Me.Controls.Add(Me.RecalcPrompt)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecalcForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Recalculate"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ConnDataPanel.ResumeLayout(False)
        Me.ConnDataPanel.PerformLayout()
        Me.DutyPanel.ResumeLayout(False)
        Me.DutyPanel.PerformLayout()
        Me.AirOnPanel.ResumeLayout(False)
        Me.AirOnPanel.PerformLayout()
        Me.FluidDataPanel.ResumeLayout(False)
        Me.FluidDataPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RecalcPrompt As System.Windows.Forms.Label
    Friend WithEvents RecalcChoiceList As System.Windows.Forms.ComboBox
    Friend WithEvents RecalcRevisedPrompt As System.Windows.Forms.Label
    Friend WithEvents AirOn As ValueWithUnits
    Friend WithEvents AirOnLabel As System.Windows.Forms.Label
    Friend WithEvents ConnDataPanel As System.Windows.Forms.Panel
    Friend WithEvents SectionsLabel As System.Windows.Forms.Label
    Friend WithEvents ConnTypeLabel As System.Windows.Forms.Label
    Friend WithEvents Sections As ValueWithUnits
    Friend WithEvents ConnType As System.Windows.Forms.ComboBox
    Friend WithEvents DutyPanel As System.Windows.Forms.Panel
    Friend WithEvents DutyLabel As System.Windows.Forms.Label
    Friend WithEvents Duty As ValueWithUnits
    Friend WithEvents AirOnPanel As System.Windows.Forms.Panel
    Friend WithEvents FluidDataPanel As System.Windows.Forms.Panel
    Friend WithEvents FlowRateLabel As System.Windows.Forms.Label
    Friend WithEvents FluidOffLabel As System.Windows.Forms.Label
    Friend WithEvents FluidOnLabel As System.Windows.Forms.Label
    Friend WithEvents FlowRate As ValueWithUnits
    Friend WithEvents FluidOff As ValueWithUnits
    Friend WithEvents FluidOn As ValueWithUnits
End Class
