<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen1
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
    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DetailsLayoutPanel As System.Windows.Forms.TableLayoutPanel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.BrinebexLogoLeft = New System.Windows.Forms.PictureBox
        Me.BrinebexIxvofenLogo = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.BrinebexHxLogo = New System.Windows.Forms.PictureBox
        Me.DetailsLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.Copyright = New System.Windows.Forms.Label
        Me.Version = New System.Windows.Forms.Label
        Me.TechInfoLink = New System.Windows.Forms.LinkLabel
        Me.ApplicationTitle = New System.Windows.Forms.Label
        Me.CloseLabel = New System.Windows.Forms.LinkLabel
        Me.ReleaseInfo = New System.Windows.Forms.Label
        Me.BrinebexLogo = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainLayoutPanel.SuspendLayout()
        CType(Me.BrinebexLogoLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BrinebexIxvofenLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.BrinebexHxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsLayoutPanel.SuspendLayout()
        CType(Me.BrinebexLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainLayoutPanel.ColumnCount = 2
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.Controls.Add(Me.BrinebexLogoLeft, 0, 1)
        Me.MainLayoutPanel.Controls.Add(Me.BrinebexIxvofenLogo, 0, 5)
        Me.MainLayoutPanel.Controls.Add(Me.TableLayoutPanel1, 0, 4)
        Me.MainLayoutPanel.Controls.Add(Me.DetailsLayoutPanel, 1, 5)
        Me.MainLayoutPanel.Controls.Add(Me.ApplicationTitle, 0, 2)
        Me.MainLayoutPanel.Controls.Add(Me.CloseLabel, 1, 0)
        Me.MainLayoutPanel.Controls.Add(Me.ReleaseInfo, 0, 3)
        Me.MainLayoutPanel.Controls.Add(Me.BrinebexLogo, 1, 1)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        Me.MainLayoutPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.MainLayoutPanel.RowCount = 6
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.MainLayoutPanel.Size = New System.Drawing.Size(661, 373)
        Me.MainLayoutPanel.TabIndex = 0
        '
        'BrinebexLogoLeft
        '
        Me.BrinebexLogoLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrinebexLogoLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BrinebexLogoLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BrinebexLogoLeft.Location = New System.Drawing.Point(9, 31)
        Me.BrinebexLogoLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.BrinebexLogoLeft.Name = "BrinebexLogoLeft"
        Me.BrinebexLogoLeft.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.BrinebexLogoLeft.Size = New System.Drawing.Size(317, 64)
        Me.BrinebexLogoLeft.TabIndex = 9
        Me.BrinebexLogoLeft.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BrinebexLogoLeft, "Visit the Lantabex website.")
        '
        'BrinebexIxvofenLogo
        '
        Me.BrinebexIxvofenLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BrinebexIxvofenLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BrinebexIxvofenLogo.InitialImage = Nothing
        Me.BrinebexIxvofenLogo.Location = New System.Drawing.Point(9, 306)
        Me.BrinebexIxvofenLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.BrinebexIxvofenLogo.Name = "BrinebexIxvofenLogo"
        Me.BrinebexIxvofenLogo.Size = New System.Drawing.Size(317, 63)
        Me.BrinebexIxvofenLogo.TabIndex = 8
        Me.BrinebexIxvofenLogo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BrinebexIxvofenLogo, "Visit the Ixvofen website.")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.MainLayoutPanel.SetColumnSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.BrinebexHxLogo, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 189)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(643, 66)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'BrinebexHxLogo
        '
        Me.BrinebexHxLogo.BackColor = System.Drawing.Color.Transparent
        Me.BrinebexHxLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrinebexHxLogo.InitialImage = Nothing
        Me.BrinebexHxLogo.Location = New System.Drawing.Point(0, 0)
        Me.BrinebexHxLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.BrinebexHxLogo.Name = "BrinebexHxLogo"
        Me.BrinebexHxLogo.Size = New System.Drawing.Size(643, 71)
        Me.BrinebexHxLogo.TabIndex = 6
        Me.BrinebexHxLogo.TabStop = False
        '
        'DetailsLayoutPanel
        '
        Me.DetailsLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DetailsLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.DetailsLayoutPanel.ColumnCount = 1
        Me.DetailsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.DetailsLayoutPanel.Controls.Add(Me.Copyright, 0, 1)
        Me.DetailsLayoutPanel.Controls.Add(Me.Version, 0, 0)
        Me.DetailsLayoutPanel.Controls.Add(Me.TechInfoLink, 0, 2)
        Me.DetailsLayoutPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DetailsLayoutPanel.Location = New System.Drawing.Point(334, 295)
        Me.DetailsLayoutPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.DetailsLayoutPanel.Name = "DetailsLayoutPanel"
        Me.DetailsLayoutPanel.RowCount = 4
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.DetailsLayoutPanel.Size = New System.Drawing.Size(318, 74)
        Me.DetailsLayoutPanel.TabIndex = 1
        '
        'Copyright
        '
        Me.Copyright.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(4, 18)
        Me.Copyright.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(319, 18)
        Me.Copyright.TabIndex = 2
        Me.Copyright.Text = "Copyright"
        Me.Copyright.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Version
        '
        Me.Version.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(4, 0)
        Me.Version.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(319, 18)
        Me.Version.TabIndex = 1
        Me.Version.Text = "Version {0}.{1}.{2}"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TechInfoLink
        '
        Me.TechInfoLink.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TechInfoLink.AutoSize = True
        Me.TechInfoLink.Location = New System.Drawing.Point(180, 36)
        Me.TechInfoLink.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TechInfoLink.Name = "TechInfoLink"
        Me.TechInfoLink.Size = New System.Drawing.Size(143, 17)
        Me.TechInfoLink.TabIndex = 3
        Me.TechInfoLink.TabStop = True
        Me.TechInfoLink.Text = "Technical Information"
        Me.TechInfoLink.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.TechInfoLink, "Display technical information about this program.")
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.MainLayoutPanel.SetColumnSpan(Me.ApplicationTitle, 2)
        Me.ApplicationTitle.Font = New System.Drawing.Font("Arial Black", 15.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.ForeColor = System.Drawing.Color.Black
        Me.ApplicationTitle.Location = New System.Drawing.Point(9, 102)
        Me.ApplicationTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(643, 43)
        Me.ApplicationTitle.TabIndex = 0
        Me.ApplicationTitle.Text = "APPLICATION TITLE"
        Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'CloseLabel
        '
        Me.CloseLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseLabel.AutoSize = True
        Me.CloseLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CloseLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.CloseLabel.Location = New System.Drawing.Point(630, 6)
        Me.CloseLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CloseLabel.Name = "CloseLabel"
        Me.CloseLabel.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.CloseLabel.Size = New System.Drawing.Size(22, 19)
        Me.CloseLabel.TabIndex = 3
        Me.CloseLabel.TabStop = True
        Me.CloseLabel.Text = "X"
        Me.CloseLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.CloseLabel, "Close this window.")
        Me.CloseLabel.Visible = False
        '
        'ReleaseInfo
        '
        Me.ReleaseInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReleaseInfo.AutoSize = True
        Me.MainLayoutPanel.SetColumnSpan(Me.ReleaseInfo, 2)
        Me.ReleaseInfo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ReleaseInfo.Location = New System.Drawing.Point(13, 158)
        Me.ReleaseInfo.Margin = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.ReleaseInfo.Name = "ReleaseInfo"
        Me.ReleaseInfo.Size = New System.Drawing.Size(639, 17)
        Me.ReleaseInfo.TabIndex = 4
        Me.ReleaseInfo.Text = "Release 1.0.0 (Programs 2010-11-01, Data 2010-11-23)"
        '
        'BrinebexLogo
        '
        Me.BrinebexLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrinebexLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BrinebexLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BrinebexLogo.Location = New System.Drawing.Point(335, 31)
        Me.BrinebexLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.BrinebexLogo.Name = "BrinebexLogo"
        Me.BrinebexLogo.Size = New System.Drawing.Size(317, 64)
        Me.BrinebexLogo.TabIndex = 6
        Me.BrinebexLogo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BrinebexLogo, "Visit the Lantabex website.")
        '
        'SplashScreen1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(661, 373)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.MainLayoutPanel.PerformLayout()
        CType(Me.BrinebexLogoLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BrinebexIxvofenLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.BrinebexHxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsLayoutPanel.ResumeLayout(False)
        Me.DetailsLayoutPanel.PerformLayout()
        CType(Me.BrinebexLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TechInfoLink As System.Windows.Forms.LinkLabel
    Friend WithEvents CloseLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ReleaseInfo As System.Windows.Forms.Label
    Friend WithEvents BrinebexLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BrinebexHxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents BrinebexIxvofenLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BrinebexLogoLeft As System.Windows.Forms.PictureBox

End Class
