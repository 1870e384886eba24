<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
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
        Me.components = New System.ComponentModel.Container
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.RangesPage = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ProposedOption = New System.Windows.Forms.CheckBox
        Me.ObsoleteOption = New System.Windows.Forms.CheckBox
        Me.CurrentOption = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckAllNone = New System.Windows.Forms.CheckBox
        Me.RangeList = New System.Windows.Forms.CheckedListBox
        Me.TolerancesPage = New System.Windows.Forms.TabPage
        Me.SubcoolingSpec = New System.Windows.Forms.ComboBox
        Me.SubcoolingSpecLabel = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TDTolPlusCond = New System.Windows.Forms.NumericUpDown
        Me.TDTolMinusCond = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.AcceptConnEnds = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.AcceptLowPd = New System.Windows.Forms.ComboBox
        Me.PressureDropLabel = New System.Windows.Forms.Label
        Me.MaxSpareTubes = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.NoiseTolPlus = New System.Windows.Forms.NumericUpDown
        Me.NoiseTolMinus = New System.Windows.Forms.NumericUpDown
        Me.AmbientTolPlus = New System.Windows.Forms.NumericUpDown
        Me.AmbientTolMinus = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TdTolPlusCool = New System.Windows.Forms.NumericUpDown
        Me.TdTolMinusCool = New System.Windows.Forms.NumericUpDown
        Me.MinusLabel = New System.Windows.Forms.Label
        Me.PlusLabel = New System.Windows.Forms.Label
        Me.TDTolLabel = New System.Windows.Forms.Label
        Me.AdvancedPage = New System.Windows.Forms.TabPage
        Me.DrycSelectionSpeed = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.ColourButton = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.LogLevel = New System.Windows.Forms.NumericUpDown
        Me.LogLevelLabel = New System.Windows.Forms.Label
        Me.MaxSelections = New System.Windows.Forms.NumericUpDown
        Me.MaxSelectionsLabel = New System.Windows.Forms.Label
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.LanguageList = New System.Windows.Forms.ComboBox
        Me.ProductTypeAsDropDown = New System.Windows.Forms.CheckBox
        Me.RecentFilesAsSubMenu = New System.Windows.Forms.CheckBox
        Me.CompressProjectFiles = New System.Windows.Forms.CheckBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.RangesPage.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TolerancesPage.SuspendLayout()
        CType(Me.TDTolPlusCond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDTolMinusCond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxSpareTubes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoiseTolPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoiseTolMinus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmbientTolPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmbientTolMinus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TdTolPlusCool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TdTolMinusCool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedPage.SuspendLayout()
        CType(Me.DrycSelectionSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxSelections, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(421, 348)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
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
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 1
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
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Cancel"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.RangesPage)
        Me.TabControl1.Controls.Add(Me.TolerancesPage)
        Me.TabControl1.Controls.Add(Me.AdvancedPage)
        Me.TabControl1.Location = New System.Drawing.Point(16, 15)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(600, 326)
        Me.TabControl1.TabIndex = 0
        '
        'RangesPage
        '
        Me.RangesPage.Controls.Add(Me.GroupBox2)
        Me.RangesPage.Controls.Add(Me.GroupBox1)
        Me.RangesPage.Controls.Add(Me.RangeList)
        Me.RangesPage.Location = New System.Drawing.Point(4, 25)
        Me.RangesPage.Margin = New System.Windows.Forms.Padding(4)
        Me.RangesPage.Name = "RangesPage"
        Me.RangesPage.Padding = New System.Windows.Forms.Padding(4)
        Me.RangesPage.Size = New System.Drawing.Size(592, 297)
        Me.RangesPage.TabIndex = 0
        Me.RangesPage.Text = "Ranges"
        Me.RangesPage.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ProposedOption)
        Me.GroupBox2.Controls.Add(Me.ObsoleteOption)
        Me.GroupBox2.Controls.Add(Me.CurrentOption)
        Me.GroupBox2.Location = New System.Drawing.Point(197, 224)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(384, 57)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Show"
        '
        'ProposedOption
        '
        Me.ProposedOption.AutoSize = True
        Me.ProposedOption.Location = New System.Drawing.Point(252, 23)
        Me.ProposedOption.Margin = New System.Windows.Forms.Padding(4)
        Me.ProposedOption.Name = "ProposedOption"
        Me.ProposedOption.Size = New System.Drawing.Size(91, 21)
        Me.ProposedOption.TabIndex = 3
        Me.ProposedOption.Text = "Proposed"
        Me.ProposedOption.UseVisualStyleBackColor = True
        '
        'ObsoleteOption
        '
        Me.ObsoleteOption.AutoSize = True
        Me.ObsoleteOption.Location = New System.Drawing.Point(20, 23)
        Me.ObsoleteOption.Margin = New System.Windows.Forms.Padding(4)
        Me.ObsoleteOption.Name = "ObsoleteOption"
        Me.ObsoleteOption.Size = New System.Drawing.Size(87, 21)
        Me.ObsoleteOption.TabIndex = 1
        Me.ObsoleteOption.Text = "Obsolete"
        Me.ObsoleteOption.UseVisualStyleBackColor = True
        '
        'CurrentOption
        '
        Me.CurrentOption.AutoSize = True
        Me.CurrentOption.Checked = True
        Me.CurrentOption.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CurrentOption.Location = New System.Drawing.Point(141, 23)
        Me.CurrentOption.Margin = New System.Windows.Forms.Padding(4)
        Me.CurrentOption.Name = "CurrentOption"
        Me.CurrentOption.Size = New System.Drawing.Size(77, 21)
        Me.CurrentOption.TabIndex = 2
        Me.CurrentOption.Text = "Current"
        Me.CurrentOption.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckAllNone)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 224)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(153, 57)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select"
        '
        'CheckAllNone
        '
        Me.CheckAllNone.AutoSize = True
        Me.CheckAllNone.Location = New System.Drawing.Point(21, 20)
        Me.CheckAllNone.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckAllNone.Name = "CheckAllNone"
        Me.CheckAllNone.Size = New System.Drawing.Size(83, 21)
        Me.CheckAllNone.TabIndex = 4
        Me.CheckAllNone.Text = "All/None"
        Me.CheckAllNone.UseVisualStyleBackColor = True
        '
        'RangeList
        '
        Me.RangeList.CheckOnClick = True
        Me.RangeList.FormattingEnabled = True
        Me.RangeList.Location = New System.Drawing.Point(9, 9)
        Me.RangeList.Margin = New System.Windows.Forms.Padding(4)
        Me.RangeList.Name = "RangeList"
        Me.RangeList.Size = New System.Drawing.Size(571, 174)
        Me.RangeList.TabIndex = 0
        '
        'TolerancesPage
        '
        Me.TolerancesPage.Controls.Add(Me.SubcoolingSpec)
        Me.TolerancesPage.Controls.Add(Me.SubcoolingSpecLabel)
        Me.TolerancesPage.Controls.Add(Me.Label10)
        Me.TolerancesPage.Controls.Add(Me.TDTolPlusCond)
        Me.TolerancesPage.Controls.Add(Me.TDTolMinusCond)
        Me.TolerancesPage.Controls.Add(Me.Label9)
        Me.TolerancesPage.Controls.Add(Me.AcceptConnEnds)
        Me.TolerancesPage.Controls.Add(Me.Label7)
        Me.TolerancesPage.Controls.Add(Me.AcceptLowPd)
        Me.TolerancesPage.Controls.Add(Me.PressureDropLabel)
        Me.TolerancesPage.Controls.Add(Me.MaxSpareTubes)
        Me.TolerancesPage.Controls.Add(Me.Label6)
        Me.TolerancesPage.Controls.Add(Me.Label5)
        Me.TolerancesPage.Controls.Add(Me.Label4)
        Me.TolerancesPage.Controls.Add(Me.NoiseTolPlus)
        Me.TolerancesPage.Controls.Add(Me.NoiseTolMinus)
        Me.TolerancesPage.Controls.Add(Me.AmbientTolPlus)
        Me.TolerancesPage.Controls.Add(Me.AmbientTolMinus)
        Me.TolerancesPage.Controls.Add(Me.Label3)
        Me.TolerancesPage.Controls.Add(Me.Label2)
        Me.TolerancesPage.Controls.Add(Me.Label1)
        Me.TolerancesPage.Controls.Add(Me.TdTolPlusCool)
        Me.TolerancesPage.Controls.Add(Me.TdTolMinusCool)
        Me.TolerancesPage.Controls.Add(Me.MinusLabel)
        Me.TolerancesPage.Controls.Add(Me.PlusLabel)
        Me.TolerancesPage.Controls.Add(Me.TDTolLabel)
        Me.TolerancesPage.Location = New System.Drawing.Point(4, 25)
        Me.TolerancesPage.Margin = New System.Windows.Forms.Padding(4)
        Me.TolerancesPage.Name = "TolerancesPage"
        Me.TolerancesPage.Padding = New System.Windows.Forms.Padding(4)
        Me.TolerancesPage.Size = New System.Drawing.Size(592, 297)
        Me.TolerancesPage.TabIndex = 2
        Me.TolerancesPage.Text = "Tolerances"
        Me.TolerancesPage.UseVisualStyleBackColor = True
        '
        'SubcoolingSpec
        '
        Me.SubcoolingSpec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SubcoolingSpec.FormattingEnabled = True
        Me.SubcoolingSpec.Items.AddRange(New Object() {"SC7", "SC5"})
        Me.SubcoolingSpec.Location = New System.Drawing.Point(367, 253)
        Me.SubcoolingSpec.Margin = New System.Windows.Forms.Padding(4)
        Me.SubcoolingSpec.Name = "SubcoolingSpec"
        Me.SubcoolingSpec.Size = New System.Drawing.Size(192, 24)
        Me.SubcoolingSpec.TabIndex = 11
        '
        'SubcoolingSpecLabel
        '
        Me.SubcoolingSpecLabel.AutoSize = True
        Me.SubcoolingSpecLabel.Location = New System.Drawing.Point(23, 256)
        Me.SubcoolingSpecLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubcoolingSpecLabel.Name = "SubcoolingSpecLabel"
        Me.SubcoolingSpecLabel.Size = New System.Drawing.Size(162, 17)
        Me.SubcoolingSpecLabel.TabIndex = 24
        Me.SubcoolingSpecLabel.Text = "Subcooling Specification"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(515, 69)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 17)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "K"
        '
        'TDTolPlusCond
        '
        Me.TDTolPlusCond.DecimalPlaces = 1
        Me.TDTolPlusCond.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TDTolPlusCond.Location = New System.Drawing.Point(449, 66)
        Me.TDTolPlusCond.Margin = New System.Windows.Forms.Padding(4)
        Me.TDTolPlusCond.Name = "TDTolPlusCond"
        Me.TDTolPlusCond.Size = New System.Drawing.Size(57, 22)
        Me.TDTolPlusCond.TabIndex = 3
        Me.TDTolPlusCond.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.TDTolPlusCond, "This tolerance affects condenser selection only.")
        Me.TDTolPlusCond.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'TDTolMinusCond
        '
        Me.TDTolMinusCond.DecimalPlaces = 1
        Me.TDTolMinusCond.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TDTolMinusCond.Location = New System.Drawing.Point(367, 66)
        Me.TDTolMinusCond.Margin = New System.Windows.Forms.Padding(4)
        Me.TDTolMinusCond.Name = "TDTolMinusCond"
        Me.TDTolMinusCond.ReadOnly = True
        Me.TDTolMinusCond.Size = New System.Drawing.Size(57, 22)
        Me.TDTolMinusCond.TabIndex = 2
        Me.TDTolMinusCond.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.TDTolMinusCond, "This tolerance affects condenser selection only.")
        Me.TDTolMinusCond.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 69)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(249, 17)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Temperature Difference (Condensers)"
        '
        'AcceptConnEnds
        '
        Me.AcceptConnEnds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AcceptConnEnds.FormattingEnabled = True
        Me.AcceptConnEnds.Items.AddRange(New Object() {"Same", "Opposite", "Either"})
        Me.AcceptConnEnds.Location = New System.Drawing.Point(367, 221)
        Me.AcceptConnEnds.Margin = New System.Windows.Forms.Padding(4)
        Me.AcceptConnEnds.Name = "AcceptConnEnds"
        Me.AcceptConnEnds.Size = New System.Drawing.Size(192, 24)
        Me.AcceptConnEnds.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 224)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 17)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Accept connection at end"
        '
        'AcceptLowPd
        '
        Me.AcceptLowPd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AcceptLowPd.Enabled = False
        Me.AcceptLowPd.FormattingEnabled = True
        Me.AcceptLowPd.Items.AddRange(New Object() {"No", "Yes"})
        Me.AcceptLowPd.Location = New System.Drawing.Point(367, 189)
        Me.AcceptLowPd.Margin = New System.Windows.Forms.Padding(4)
        Me.AcceptLowPd.Name = "AcceptLowPd"
        Me.AcceptLowPd.Size = New System.Drawing.Size(56, 24)
        Me.AcceptLowPd.TabIndex = 9
        '
        'PressureDropLabel
        '
        Me.PressureDropLabel.AutoSize = True
        Me.PressureDropLabel.Location = New System.Drawing.Point(23, 192)
        Me.PressureDropLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PressureDropLabel.Name = "PressureDropLabel"
        Me.PressureDropLabel.Size = New System.Drawing.Size(198, 17)
        Me.PressureDropLabel.TabIndex = 16
        Me.PressureDropLabel.Text = "Accept low fluid pressure drop"
        '
        'MaxSpareTubes
        '
        Me.MaxSpareTubes.Location = New System.Drawing.Point(367, 159)
        Me.MaxSpareTubes.Margin = New System.Windows.Forms.Padding(4)
        Me.MaxSpareTubes.Name = "MaxSpareTubes"
        Me.MaxSpareTubes.Size = New System.Drawing.Size(57, 22)
        Me.MaxSpareTubes.TabIndex = 8
        Me.MaxSpareTubes.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.MaxSpareTubes.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(515, 132)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 17)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "dB(A)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(515, 100)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 17)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "°C"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(515, 39)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 17)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "K"
        '
        'NoiseTolPlus
        '
        Me.NoiseTolPlus.Location = New System.Drawing.Point(449, 129)
        Me.NoiseTolPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.NoiseTolPlus.Name = "NoiseTolPlus"
        Me.NoiseTolPlus.Size = New System.Drawing.Size(57, 22)
        Me.NoiseTolPlus.TabIndex = 7
        Me.NoiseTolPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.NoiseTolPlus.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'NoiseTolMinus
        '
        Me.NoiseTolMinus.Location = New System.Drawing.Point(367, 129)
        Me.NoiseTolMinus.Margin = New System.Windows.Forms.Padding(4)
        Me.NoiseTolMinus.Name = "NoiseTolMinus"
        Me.NoiseTolMinus.Size = New System.Drawing.Size(57, 22)
        Me.NoiseTolMinus.TabIndex = 6
        Me.NoiseTolMinus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.NoiseTolMinus.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'AmbientTolPlus
        '
        Me.AmbientTolPlus.DecimalPlaces = 1
        Me.AmbientTolPlus.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AmbientTolPlus.Location = New System.Drawing.Point(449, 97)
        Me.AmbientTolPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.AmbientTolPlus.Name = "AmbientTolPlus"
        Me.AmbientTolPlus.Size = New System.Drawing.Size(57, 22)
        Me.AmbientTolPlus.TabIndex = 5
        Me.AmbientTolPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.AmbientTolPlus, "This tolerance affects dry cooler selection only.")
        Me.AmbientTolPlus.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'AmbientTolMinus
        '
        Me.AmbientTolMinus.DecimalPlaces = 1
        Me.AmbientTolMinus.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AmbientTolMinus.Location = New System.Drawing.Point(367, 97)
        Me.AmbientTolMinus.Margin = New System.Windows.Forms.Padding(4)
        Me.AmbientTolMinus.Name = "AmbientTolMinus"
        Me.AmbientTolMinus.Size = New System.Drawing.Size(57, 22)
        Me.AmbientTolMinus.TabIndex = 4
        Me.AmbientTolMinus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.AmbientTolMinus, "This tolerance affects dry cooler selection only.")
        Me.AmbientTolMinus.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 161)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(163, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Maximum Unused Tubes"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 132)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Noise Level"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 100)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Ambient Temperature (Dry Coolers)"
        '
        'TdTolPlusCool
        '
        Me.TdTolPlusCool.DecimalPlaces = 1
        Me.TdTolPlusCool.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TdTolPlusCool.Location = New System.Drawing.Point(449, 37)
        Me.TdTolPlusCool.Margin = New System.Windows.Forms.Padding(4)
        Me.TdTolPlusCool.Name = "TdTolPlusCool"
        Me.TdTolPlusCool.Size = New System.Drawing.Size(57, 22)
        Me.TdTolPlusCool.TabIndex = 1
        Me.TdTolPlusCool.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.TdTolPlusCool, "This tolerance affects cooler selection only.")
        Me.TdTolPlusCool.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'TdTolMinusCool
        '
        Me.TdTolMinusCool.DecimalPlaces = 1
        Me.TdTolMinusCool.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TdTolMinusCool.Location = New System.Drawing.Point(367, 36)
        Me.TdTolMinusCool.Margin = New System.Windows.Forms.Padding(4)
        Me.TdTolMinusCool.Name = "TdTolMinusCool"
        Me.TdTolMinusCool.Size = New System.Drawing.Size(57, 22)
        Me.TdTolMinusCool.TabIndex = 0
        Me.TdTolMinusCool.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.TdTolMinusCool, "This tolerance affects cooler selection only.")
        Me.TdTolMinusCool.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'MinusLabel
        '
        Me.MinusLabel.AutoSize = True
        Me.MinusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinusLabel.Location = New System.Drawing.Point(385, 16)
        Me.MinusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MinusLabel.Name = "MinusLabel"
        Me.MinusLabel.Size = New System.Drawing.Size(16, 20)
        Me.MinusLabel.TabIndex = 2
        Me.MinusLabel.Text = "-"
        '
        'PlusLabel
        '
        Me.PlusLabel.AutoSize = True
        Me.PlusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlusLabel.Location = New System.Drawing.Point(463, 16)
        Me.PlusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PlusLabel.Name = "PlusLabel"
        Me.PlusLabel.Size = New System.Drawing.Size(17, 17)
        Me.PlusLabel.TabIndex = 1
        Me.PlusLabel.Text = "+"
        '
        'TDTolLabel
        '
        Me.TDTolLabel.AutoSize = True
        Me.TDTolLabel.Location = New System.Drawing.Point(23, 39)
        Me.TDTolLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TDTolLabel.Name = "TDTolLabel"
        Me.TDTolLabel.Size = New System.Drawing.Size(221, 17)
        Me.TDTolLabel.TabIndex = 0
        Me.TDTolLabel.Text = "Temperature Difference (Coolers)"
        '
        'AdvancedPage
        '
        Me.AdvancedPage.Controls.Add(Me.DrycSelectionSpeed)
        Me.AdvancedPage.Controls.Add(Me.Label11)
        Me.AdvancedPage.Controls.Add(Me.ColourButton)
        Me.AdvancedPage.Controls.Add(Me.Label8)
        Me.AdvancedPage.Controls.Add(Me.LogLevel)
        Me.AdvancedPage.Controls.Add(Me.LogLevelLabel)
        Me.AdvancedPage.Controls.Add(Me.MaxSelections)
        Me.AdvancedPage.Controls.Add(Me.MaxSelectionsLabel)
        Me.AdvancedPage.Controls.Add(Me.LanguageLabel)
        Me.AdvancedPage.Controls.Add(Me.LanguageList)
        Me.AdvancedPage.Controls.Add(Me.ProductTypeAsDropDown)
        Me.AdvancedPage.Controls.Add(Me.RecentFilesAsSubMenu)
        Me.AdvancedPage.Controls.Add(Me.CompressProjectFiles)
        Me.AdvancedPage.Location = New System.Drawing.Point(4, 25)
        Me.AdvancedPage.Margin = New System.Windows.Forms.Padding(4)
        Me.AdvancedPage.Name = "AdvancedPage"
        Me.AdvancedPage.Padding = New System.Windows.Forms.Padding(4)
        Me.AdvancedPage.Size = New System.Drawing.Size(592, 297)
        Me.AdvancedPage.TabIndex = 1
        Me.AdvancedPage.Text = "Advanced"
        Me.AdvancedPage.UseVisualStyleBackColor = True
        '
        'DrycSelectionSpeed
        '
        Me.DrycSelectionSpeed.Location = New System.Drawing.Point(349, 169)
        Me.DrycSelectionSpeed.Margin = New System.Windows.Forms.Padding(4)
        Me.DrycSelectionSpeed.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.DrycSelectionSpeed.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DrycSelectionSpeed.Name = "DrycSelectionSpeed"
        Me.DrycSelectionSpeed.Size = New System.Drawing.Size(68, 22)
        Me.DrycSelectionSpeed.TabIndex = 6
        Me.DrycSelectionSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.DrycSelectionSpeed, "1 = slow, but will consider all options; 9 = fast, but may exclude some valid opt" & _
        "ions.")
        Me.DrycSelectionSpeed.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(19, 171)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(186, 17)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Dry Cooler Selection Speed:"
        '
        'ColourButton
        '
        Me.ColourButton.Location = New System.Drawing.Point(349, 231)
        Me.ColourButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ColourButton.Name = "ColourButton"
        Me.ColourButton.Size = New System.Drawing.Size(68, 28)
        Me.ColourButton.TabIndex = 10
        Me.ColourButton.Text = "..."
        Me.ColourButton.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 236)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(133, 17)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Background Colour:"
        '
        'LogLevel
        '
        Me.LogLevel.Location = New System.Drawing.Point(349, 198)
        Me.LogLevel.Margin = New System.Windows.Forms.Padding(4)
        Me.LogLevel.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.LogLevel.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.LogLevel.Name = "LogLevel"
        Me.LogLevel.Size = New System.Drawing.Size(68, 22)
        Me.LogLevel.TabIndex = 8
        Me.LogLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.LogLevel.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'LogLevelLabel
        '
        Me.LogLevelLabel.AutoSize = True
        Me.LogLevelLabel.Location = New System.Drawing.Point(19, 201)
        Me.LogLevelLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LogLevelLabel.Name = "LogLevelLabel"
        Me.LogLevelLabel.Size = New System.Drawing.Size(298, 17)
        Me.LogLevelLabel.TabIndex = 7
        Me.LogLevelLabel.Text = "Level of detail in logfile (-1 to disable logging):"
        '
        'MaxSelections
        '
        Me.MaxSelections.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.MaxSelections.Location = New System.Drawing.Point(349, 138)
        Me.MaxSelections.Margin = New System.Windows.Forms.Padding(4)
        Me.MaxSelections.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MaxSelections.Name = "MaxSelections"
        Me.MaxSelections.Size = New System.Drawing.Size(68, 22)
        Me.MaxSelections.TabIndex = 5
        Me.MaxSelections.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.MaxSelections.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'MaxSelectionsLabel
        '
        Me.MaxSelectionsLabel.AutoSize = True
        Me.MaxSelectionsLabel.Location = New System.Drawing.Point(19, 140)
        Me.MaxSelectionsLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MaxSelectionsLabel.Name = "MaxSelectionsLabel"
        Me.MaxSelectionsLabel.Size = New System.Drawing.Size(205, 17)
        Me.MaxSelectionsLabel.TabIndex = 5
        Me.MaxSelectionsLabel.Text = "Maximum number of selections:"
        '
        'LanguageLabel
        '
        Me.LanguageLabel.AutoSize = True
        Me.LanguageLabel.Location = New System.Drawing.Point(19, 108)
        Me.LanguageLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LanguageLabel.Name = "LanguageLabel"
        Me.LanguageLabel.Size = New System.Drawing.Size(76, 17)
        Me.LanguageLabel.TabIndex = 4
        Me.LanguageLabel.Text = "Language:"
        '
        'LanguageList
        '
        Me.LanguageList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageList.Location = New System.Drawing.Point(164, 105)
        Me.LanguageList.Margin = New System.Windows.Forms.Padding(4)
        Me.LanguageList.Name = "LanguageList"
        Me.LanguageList.Size = New System.Drawing.Size(252, 24)
        Me.LanguageList.TabIndex = 3
        '
        'ProductTypeAsDropDown
        '
        Me.ProductTypeAsDropDown.AutoSize = True
        Me.ProductTypeAsDropDown.Location = New System.Drawing.Point(23, 76)
        Me.ProductTypeAsDropDown.Margin = New System.Windows.Forms.Padding(4)
        Me.ProductTypeAsDropDown.Name = "ProductTypeAsDropDown"
        Me.ProductTypeAsDropDown.Size = New System.Drawing.Size(416, 21)
        Me.ProductTypeAsDropDown.TabIndex = 2
        Me.ProductTypeAsDropDown.Text = "Show the product type as a dropdown list (instead of buttons)"
        Me.ProductTypeAsDropDown.UseVisualStyleBackColor = True
        '
        'RecentFilesAsSubMenu
        '
        Me.RecentFilesAsSubMenu.AutoSize = True
        Me.RecentFilesAsSubMenu.Checked = True
        Me.RecentFilesAsSubMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RecentFilesAsSubMenu.Location = New System.Drawing.Point(23, 48)
        Me.RecentFilesAsSubMenu.Margin = New System.Windows.Forms.Padding(4)
        Me.RecentFilesAsSubMenu.Name = "RecentFilesAsSubMenu"
        Me.RecentFilesAsSubMenu.Size = New System.Drawing.Size(239, 21)
        Me.RecentFilesAsSubMenu.TabIndex = 1
        Me.RecentFilesAsSubMenu.Text = "Show Recent Files as a submenu"
        Me.RecentFilesAsSubMenu.UseVisualStyleBackColor = True
        '
        'CompressProjectFiles
        '
        Me.CompressProjectFiles.AutoSize = True
        Me.CompressProjectFiles.Checked = True
        Me.CompressProjectFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CompressProjectFiles.Location = New System.Drawing.Point(23, 20)
        Me.CompressProjectFiles.Margin = New System.Windows.Forms.Padding(4)
        Me.CompressProjectFiles.Name = "CompressProjectFiles"
        Me.CompressProjectFiles.Size = New System.Drawing.Size(301, 21)
        Me.CompressProjectFiles.TabIndex = 0
        Me.CompressProjectFiles.Text = "Compress Project files (to save disk space)"
        Me.CompressProjectFiles.UseVisualStyleBackColor = True
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(632, 399)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OptionsForm"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.RangesPage.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TolerancesPage.ResumeLayout(False)
        Me.TolerancesPage.PerformLayout()
        CType(Me.TDTolPlusCond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDTolMinusCond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxSpareTubes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoiseTolPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoiseTolMinus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmbientTolPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmbientTolMinus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TdTolPlusCool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TdTolMinusCool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedPage.ResumeLayout(False)
        Me.AdvancedPage.PerformLayout()
        CType(Me.DrycSelectionSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxSelections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents RangesPage As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedPage As System.Windows.Forms.TabPage
    Friend WithEvents RangeList As System.Windows.Forms.CheckedListBox
    Friend WithEvents ProposedOption As System.Windows.Forms.CheckBox
    Friend WithEvents CurrentOption As System.Windows.Forms.CheckBox
    Friend WithEvents ObsoleteOption As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAllNone As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CompressProjectFiles As System.Windows.Forms.CheckBox
    Friend WithEvents RecentFilesAsSubMenu As System.Windows.Forms.CheckBox
    Friend WithEvents ProductTypeAsDropDown As System.Windows.Forms.CheckBox
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageList As System.Windows.Forms.ComboBox
    Friend WithEvents MaxSelections As System.Windows.Forms.NumericUpDown
    Friend WithEvents MaxSelectionsLabel As System.Windows.Forms.Label
    Friend WithEvents TolerancesPage As System.Windows.Forms.TabPage
    Friend WithEvents TDTolLabel As System.Windows.Forms.Label
    Friend WithEvents TdTolPlusCool As System.Windows.Forms.NumericUpDown
    Friend WithEvents TdTolMinusCool As System.Windows.Forms.NumericUpDown
    Friend WithEvents MinusLabel As System.Windows.Forms.Label
    Friend WithEvents PlusLabel As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NoiseTolPlus As System.Windows.Forms.NumericUpDown
    Friend WithEvents NoiseTolMinus As System.Windows.Forms.NumericUpDown
    Friend WithEvents AmbientTolPlus As System.Windows.Forms.NumericUpDown
    Friend WithEvents AmbientTolMinus As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PressureDropLabel As System.Windows.Forms.Label
    Friend WithEvents MaxSpareTubes As System.Windows.Forms.NumericUpDown
    Friend WithEvents AcceptLowPd As System.Windows.Forms.ComboBox
    Friend WithEvents AcceptConnEnds As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LogLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents LogLevelLabel As System.Windows.Forms.Label
    Friend WithEvents ColourButton As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TDTolPlusCond As System.Windows.Forms.NumericUpDown
    Friend WithEvents TDTolMinusCond As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DrycSelectionSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SubcoolingSpec As System.Windows.Forms.ComboBox
    Friend WithEvents SubcoolingSpecLabel As System.Windows.Forms.Label
End Class
