' Partial piece of the main window form that declares its controls and adds one handler that shows
' the start of an update check in the status bar. The controls include the group boxes, combo
' lists and picture boxes for fan type, FPI and condenser connection unit system, the context
' menus for results, project and specification, and the toolbar items, grids and status labels.
' The update handler can be called from any thread. It hands itself back to the form's UI thread
' before it touches the status label.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared WithEvents so that methods in this class can attach to the
    ''' controls' events with Handles clauses. If a field is later assigned a new control, those
    ''' handlers detach from the old instance and attach to the new one.
    ''' </summary>
    Friend WithEvents GlyCFanBox As System.Windows.Forms.GroupBox
    Friend WithEvents GlyCFanTypeList As System.Windows.Forms.ComboBox
    Friend WithEvents GlyCFanTypeImage As System.Windows.Forms.PictureBox
    Friend WithEvents GlyCFPIBox As System.Windows.Forms.GroupBox
    Friend WithEvents GlyCFPIList As System.Windows.Forms.ComboBox
    Friend WithEvents GlyCFPIImage As System.Windows.Forms.PictureBox
    Friend WithEvents ResultsContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProjectContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PropertiesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecentFilesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BelowRecentMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintPartialButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProductTypeList As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ModelNameFilter As DRARONIX.Windows.Forms.CueToolStripTextBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LargerTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallerTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiscountsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpecContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RecalculateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlyCFluidOut As ValueWithUnits
    Friend WithEvents GlyCFluidIn As ValueWithUnits
    Friend WithEvents DryCFluidIn As ValueWithUnits
    Friend WithEvents DryCFluidOut As ValueWithUnits
    Friend WithEvents ExportExcelButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HideColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SpecificationGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Notes As System.Windows.Forms.TextBox
    Friend WithEvents CustomizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents OptionsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents NotesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CultureLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents VersionLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents UpdatesAvailableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigureUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UnitSystemList As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ResetColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CondConnUnitSystemBox As System.Windows.Forms.GroupBox
    Friend WithEvents CondConnUnitSystemList As System.Windows.Forms.ComboBox
    Friend WithEvents CondConnUnitSystemImage As System.Windows.Forms.PictureBox
    Friend WithEvents AdvancedProperties As System.Windows.Forms.PictureBox
    Friend WithEvents CondAdiaProps As System.Windows.Forms.PictureBox
    Friend WithEvents DrycAdiaProps As System.Windows.Forms.PictureBox
    Friend WithEvents AdiabaticToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This field is Shared, so there is one ContextMenuStrip for the whole type and every MainForm
    ''' instance refers to the same object. It is created when the class is first used, before any
    ''' form constructor runs.
    ''' </summary>
    Shared EmptyContextMenuStrip As New ContextMenuStrip

#Region " Auto Updater "

    ''' <summary>
    ''' The OnBegin event can be raised on a thread other than the one that created the form.
    ''' Controls may only be changed on their owning thread, so the method first checks
    ''' InvokeRequired and takes one of two paths depending on the calling thread.
    ''' </summary>
    Private Sub Updater_Begin(ByVal sender As Object) Handles Updater.OnBegin
        If Me.InvokeRequired Then
            ' Invoke runs this same method again on the UI thread, where InvokeRequired is False,
            ' so the Else branch does the work. Invoke is synchronous, so the raising thread waits
            ' until the label is set. The sender is wrapped in an object array to match the
            ' delegate's single parameter.
            Me.Invoke(New UpdaterDelegate(AddressOf Updater_Begin), New Object() {sender})
        Else
            ' This branch runs only on the UI thread, so the status label is always changed by the
            ' thread that owns it.
            StatusLabel.Text = "Checking for updates..."
        End If
    End Sub
#End Region

End Class
