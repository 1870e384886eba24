<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiagnosticsForm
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.LogfileFilter = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.XpathExpression = New DRARONIX.Windows.Forms.CueToolStripTextBox
        Me.XPathQuery = New System.Windows.Forms.ToolStripButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.LogfileTab = New System.Windows.Forms.TabPage
        Me.LogfileText = New System.Windows.Forms.TextBox
        Me.SelectionTab = New System.Windows.Forms.TabPage
        Me.SelectionXmlText = New System.Windows.Forms.TextBox
        Me.ProjectTab = New System.Windows.Forms.TabPage
        Me.ProjectXmlText = New System.Windows.Forms.TextBox
        Me.UsageTab = New System.Windows.Forms.TabPage
        Me.UsageXmlText = New System.Windows.Forms.TextBox
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.LogfileTab.SuspendLayout()
        Me.SelectionTab.SuspendLayout()
        Me.ProjectTab.SuspendLayout()
        Me.UsageTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 522)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(843, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogfileFilter, Me.XpathExpression, Me.XPathQuery})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(843, 27)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'LogfileFilter
        '
        Me.LogfileFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6})
        Me.LogfileFilter.Image = Global.My.Resources.Resources.Filter2HS
        Me.LogfileFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LogfileFilter.Name = "LogfileFilter"
        Me.LogfileFilter.Size = New System.Drawing.Size(71, 24)
        Me.LogfileFilter.Text = "Filter"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(86, 24)
        Me.ToolStripMenuItem2.Text = "9"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(86, 24)
        Me.ToolStripMenuItem3.Text = "7"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(86, 24)
        Me.ToolStripMenuItem4.Text = "5"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(86, 24)
        Me.ToolStripMenuItem5.Text = "3"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(86, 24)
        Me.ToolStripMenuItem6.Text = "1"
        '
        'XpathExpression
        '
        Me.XpathExpression.CueText = "XPath expression"
        Me.XpathExpression.Name = "XpathExpression"
        Me.XpathExpression.Size = New System.Drawing.Size(265, 27)
        '
        'XPathQuery
        '
        Me.XPathQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.XPathQuery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.XPathQuery.Name = "XPathQuery"
        Me.XPathQuery.Size = New System.Drawing.Size(23, 24)
        Me.XPathQuery.Text = "Query"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.LogfileTab)
        Me.TabControl1.Controls.Add(Me.SelectionTab)
        Me.TabControl1.Controls.Add(Me.ProjectTab)
        Me.TabControl1.Controls.Add(Me.UsageTab)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 27)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(843, 495)
        Me.TabControl1.TabIndex = 6
        '
        'LogfileTab
        '
        Me.LogfileTab.Controls.Add(Me.LogfileText)
        Me.LogfileTab.Location = New System.Drawing.Point(4, 25)
        Me.LogfileTab.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LogfileTab.Name = "LogfileTab"
        Me.LogfileTab.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LogfileTab.Size = New System.Drawing.Size(835, 466)
        Me.LogfileTab.TabIndex = 0
        Me.LogfileTab.Text = "Logfile"
        Me.LogfileTab.UseVisualStyleBackColor = True
        '
        'LogfileText
        '
        Me.LogfileText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogfileText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogfileText.Location = New System.Drawing.Point(4, 4)
        Me.LogfileText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LogfileText.Multiline = True
        Me.LogfileText.Name = "LogfileText"
        Me.LogfileText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.LogfileText.Size = New System.Drawing.Size(827, 458)
        Me.LogfileText.TabIndex = 3
        Me.LogfileText.WordWrap = False
        '
        'SelectionTab
        '
        Me.SelectionTab.Controls.Add(Me.SelectionXmlText)
        Me.SelectionTab.Location = New System.Drawing.Point(4, 25)
        Me.SelectionTab.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SelectionTab.Name = "SelectionTab"
        Me.SelectionTab.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SelectionTab.Size = New System.Drawing.Size(835, 457)
        Me.SelectionTab.TabIndex = 1
        Me.SelectionTab.Text = "Selection"
        Me.SelectionTab.UseVisualStyleBackColor = True
        '
        'SelectionXmlText
        '
        Me.SelectionXmlText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectionXmlText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectionXmlText.Location = New System.Drawing.Point(4, 4)
        Me.SelectionXmlText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SelectionXmlText.Multiline = True
        Me.SelectionXmlText.Name = "SelectionXmlText"
        Me.SelectionXmlText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.SelectionXmlText.Size = New System.Drawing.Size(823, 473)
        Me.SelectionXmlText.TabIndex = 1
        Me.SelectionXmlText.WordWrap = False
        '
        'ProjectTab
        '
        Me.ProjectTab.Controls.Add(Me.ProjectXmlText)
        Me.ProjectTab.Location = New System.Drawing.Point(4, 25)
        Me.ProjectTab.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ProjectTab.Name = "ProjectTab"
        Me.ProjectTab.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ProjectTab.Size = New System.Drawing.Size(835, 457)
        Me.ProjectTab.TabIndex = 2
        Me.ProjectTab.Text = "Project"
        Me.ProjectTab.UseVisualStyleBackColor = True
        '
        'ProjectXmlText
        '
        Me.ProjectXmlText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProjectXmlText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProjectXmlText.Location = New System.Drawing.Point(4, 4)
        Me.ProjectXmlText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ProjectXmlText.Multiline = True
        Me.ProjectXmlText.Name = "ProjectXmlText"
        Me.ProjectXmlText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ProjectXmlText.Size = New System.Drawing.Size(823, 473)
        Me.ProjectXmlText.TabIndex = 2
        Me.ProjectXmlText.WordWrap = False
        '
        'UsageTab
        '
        Me.UsageTab.Controls.Add(Me.UsageXmlText)
        Me.UsageTab.Location = New System.Drawing.Point(4, 25)
        Me.UsageTab.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UsageTab.Name = "UsageTab"
        Me.UsageTab.Size = New System.Drawing.Size(835, 457)
        Me.UsageTab.TabIndex = 3
        Me.UsageTab.Text = "Usage"
        Me.UsageTab.UseVisualStyleBackColor = True
        '
        'UsageXmlText
        '
        Me.UsageXmlText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsageXmlText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsageXmlText.Location = New System.Drawing.Point(0, 0)
        Me.UsageXmlText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UsageXmlText.Multiline = True
        Me.UsageXmlText.Name = "UsageXmlText"
        Me.UsageXmlText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.UsageXmlText.Size = New System.Drawing.Size(831, 480)
        Me.UsageXmlText.TabIndex = 3
        Me.UsageXmlText.WordWrap = False
        '
        'DiagnosticsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(843, 544)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "DiagnosticsForm"
        Me.Text = "DiagnosticsForm"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.LogfileTab.ResumeLayout(False)
        Me.LogfileTab.PerformLayout()
        Me.SelectionTab.ResumeLayout(False)
        Me.SelectionTab.PerformLayout()
        Me.ProjectTab.ResumeLayout(False)
        Me.ProjectTab.PerformLayout()
        Me.UsageTab.ResumeLayout(False)
        Me.UsageTab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents LogfileFilter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XPathQuery As System.Windows.Forms.ToolStripButton
    Friend WithEvents XpathExpression As DRARONIX.Windows.Forms.CueToolStripTextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents LogfileTab As System.Windows.Forms.TabPage
    Friend WithEvents LogfileText As System.Windows.Forms.TextBox
    Friend WithEvents SelectionTab As System.Windows.Forms.TabPage
    Friend WithEvents SelectionXmlText As System.Windows.Forms.TextBox
    Friend WithEvents ProjectTab As System.Windows.Forms.TabPage
    Friend WithEvents ProjectXmlText As System.Windows.Forms.TextBox
    Friend WithEvents UsageTab As System.Windows.Forms.TabPage
    Friend WithEvents UsageXmlText As System.Windows.Forms.TextBox
End Class
