<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiscountsForm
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
        Me.DiscountSetList = New System.Windows.Forms.ComboBox()
        Me.DiscountsGrid = New System.Windows.Forms.DataGridView()
        Me.MultiplierLabel = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Multiplier = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DiscountsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Multiplier, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'DiscountSetList
        '
        Me.DiscountSetList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DiscountSetList.FormattingEnabled = True
        Me.DiscountSetList.Items.AddRange(New Object() {"Ixvofen List Prices", "My Nett Buying Prices", "My Customer's Nett Prices", "<New...>"})
        Me.DiscountSetList.Location = New System.Drawing.Point(17, 16)
        Me.DiscountSetList.Margin = New System.Windows.Forms.Padding(4)
        Me.DiscountSetList.Name = "DiscountSetList"
        Me.DiscountSetList.Size = New System.Drawing.Size(541, 24)
        Me.DiscountSetList.TabIndex = 1
        '
        'DiscountsGrid
        '
        Me.DiscountsGrid.AllowUserToAddRows = False
        Me.DiscountsGrid.AllowUserToDeleteRows = False
        Me.DiscountsGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DiscountsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DiscountsGrid.Location = New System.Drawing.Point(17, 64)
        Me.DiscountsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.DiscountsGrid.Name = "DiscountsGrid"
        Me.DiscountsGrid.RowTemplate.Height = 24
        Me.DiscountsGrid.Size = New System.Drawing.Size(543, 266)
        Me.DiscountsGrid.TabIndex = 2
        '
        'MultiplierLabel
        '
        Me.MultiplierLabel.AutoSize = True
        Me.MultiplierLabel.Location = New System.Drawing.Point(24, 347)
        Me.MultiplierLabel.Name = "MultiplierLabel"
        Me.MultiplierLabel.Size = New System.Drawing.Size(68, 17)
        Me.MultiplierLabel.TabIndex = 3
        Me.MultiplierLabel.Text = "Multiplier:"
        '
        'Multiplier
        '
        Me.Multiplier.DecimalPlaces = 4
        Me.Multiplier.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Multiplier.Location = New System.Drawing.Point(98, 345)
        Me.Multiplier.Name = "Multiplier"
        Me.Multiplier.Size = New System.Drawing.Size(79, 22)
        Me.Multiplier.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Multiplier, "MultiplierToolTip")
        Me.Multiplier.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DiscountsForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(580, 388)
        Me.Controls.Add(Me.Multiplier)
        Me.Controls.Add(Me.MultiplierLabel)
        Me.Controls.Add(Me.DiscountsGrid)
        Me.Controls.Add(Me.DiscountSetList)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DiscountsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DiscountsForm"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DiscountsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Multiplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents DiscountSetList As System.Windows.Forms.ComboBox
    Friend WithEvents DiscountsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MultiplierLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Multiplier As System.Windows.Forms.NumericUpDown
End Class
