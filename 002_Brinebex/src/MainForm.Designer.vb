Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripContainer = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.VersionLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CultureLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.TreeView = New System.Windows.Forms.TreeView()
        Me.ProjectContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PropertiesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeNodeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.PrintTest = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CondLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CondConnUnitSystemBox = New System.Windows.Forms.GroupBox()
        Me.CondConnUnitSystemList = New System.Windows.Forms.ComboBox()
        Me.CondConnUnitSystemImage = New System.Windows.Forms.PictureBox()
        Me.CondSupplyBox = New System.Windows.Forms.GroupBox()
        Me.CondSupplyList = New System.Windows.Forms.ComboBox()
        Me.CondElecImage = New System.Windows.Forms.PictureBox()
        Me.CondAltitudeBox = New System.Windows.Forms.GroupBox()
        Me.CondAltitude = New ValueWithUnits()
        Me.CondAltitudeImage = New System.Windows.Forms.PictureBox()
        Me.CondTDBox = New System.Windows.Forms.GroupBox()
        Me.AdvancedProperties = New System.Windows.Forms.PictureBox()
        Me.CondMidPoint = New System.Windows.Forms.RadioButton()
        Me.CondDewPoint = New System.Windows.Forms.RadioButton()
        Me.CondTD = New ValueWithUnits()
        Me.CondTDImage = New System.Windows.Forms.PictureBox()
        Me.CondMaterialBox = New System.Windows.Forms.GroupBox()
        Me.CondMaterialList = New System.Windows.Forms.ComboBox()
        Me.CondMaterialImage = New System.Windows.Forms.PictureBox()
        Me.CondOrientationBox = New System.Windows.Forms.GroupBox()
        Me.CondVertButton = New System.Windows.Forms.RadioButton()
        Me.CondHoriButton = New System.Windows.Forms.RadioButton()
        Me.CondVertImage = New System.Windows.Forms.PictureBox()
        Me.CondHoriImage = New System.Windows.Forms.PictureBox()
        Me.CondSubCoolBox = New System.Windows.Forms.GroupBox()
        Me.CondNoButton = New System.Windows.Forms.RadioButton()
        Me.CondYesButton = New System.Windows.Forms.RadioButton()
        Me.CondSubCoolImage = New System.Windows.Forms.PictureBox()
        Me.CondNoiseBox = New System.Windows.Forms.GroupBox()
        Me.CondAtLabel = New System.Windows.Forms.Label()
        Me.CondDistance = New ValueWithUnits()
        Me.CondNoise = New ValueWithUnits()
        Me.CondNoiseImage = New System.Windows.Forms.PictureBox()
        Me.CondDutyBox = New System.Windows.Forms.GroupBox()
        Me.CondDuty = New ValueWithUnits()
        Me.CondDutyImage = New System.Windows.Forms.PictureBox()
        Me.CondRefrigBox = New System.Windows.Forms.GroupBox()
        Me.CondRefrigerantList = New System.Windows.Forms.ComboBox()
        Me.CondRefrigImage = New System.Windows.Forms.PictureBox()
        Me.CondAmbientBox = New System.Windows.Forms.GroupBox()
        Me.CondAdiaProps = New System.Windows.Forms.PictureBox()
        Me.CondAmbient = New ValueWithUnits()
        Me.CondAmbientImage = New System.Windows.Forms.PictureBox()
        Me.CondImportanceBox = New System.Windows.Forms.GroupBox()
        Me.CondShowAllLabel = New System.Windows.Forms.Label()
        Me.CondShowAllBox = New System.Windows.Forms.ComboBox()
        Me.CondPriceLabel = New System.Windows.Forms.Label()
        Me.CondFootprintLabel = New System.Windows.Forms.Label()
        Me.CondEnergyEffLabel = New System.Windows.Forms.Label()
        Me.CondPriceTrackBar = New System.Windows.Forms.TrackBar()
        Me.CondFootprintTrackBar = New System.Windows.Forms.TrackBar()
        Me.CondEnergyEffTrackBar = New System.Windows.Forms.TrackBar()
        Me.DryCLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DryCImportanceBox = New System.Windows.Forms.GroupBox()
        Me.DryCShowAllLabel = New System.Windows.Forms.Label()
        Me.DrycShowAllBox = New System.Windows.Forms.ComboBox()
        Me.DryCPriceLabel = New System.Windows.Forms.Label()
        Me.DryCFootprintLabel = New System.Windows.Forms.Label()
        Me.DryCEnergyEffLabel = New System.Windows.Forms.Label()
        Me.DryCPriceTrackBar = New System.Windows.Forms.TrackBar()
        Me.DryCFootprintTrackBar = New System.Windows.Forms.TrackBar()
        Me.DryCEnergyEffTrackBar = New System.Windows.Forms.TrackBar()
        Me.DryCFlowRateBox = New System.Windows.Forms.GroupBox()
        Me.DryCFlowRate = New ValueWithUnits()
        Me.DryCFlowRateImage = New System.Windows.Forms.PictureBox()
        Me.DryCPressureDropBox = New System.Windows.Forms.GroupBox()
        Me.DryCPressureDrop = New ValueWithUnits()
        Me.DryCPressureDropImage = New System.Windows.Forms.PictureBox()
        Me.DryCFluidBox = New System.Windows.Forms.GroupBox()
        Me.DryCFluidList = New System.Windows.Forms.ComboBox()
        Me.DryCPercent = New ValueWithUnits()
        Me.DryCFluidImage = New System.Windows.Forms.PictureBox()
        Me.DryCDutyBox = New System.Windows.Forms.GroupBox()
        Me.DryCDuty = New ValueWithUnits()
        Me.DryCDutyImage = New System.Windows.Forms.PictureBox()
        Me.DryCNoiseBox = New System.Windows.Forms.GroupBox()
        Me.DryCAtLabel = New System.Windows.Forms.Label()
        Me.DryCDistance = New ValueWithUnits()
        Me.DryCNoise = New ValueWithUnits()
        Me.DryCNoiseImage = New System.Windows.Forms.PictureBox()
        Me.DryCAmbientBox = New System.Windows.Forms.GroupBox()
        Me.DrycAdiaProps = New System.Windows.Forms.PictureBox()
        Me.DryCAmbient = New ValueWithUnits()
        Me.DryCAmbientImage = New System.Windows.Forms.PictureBox()
        Me.DryCFluidInBox = New System.Windows.Forms.GroupBox()
        Me.DryCFluidIn = New ValueWithUnits()
        Me.DryCFluidInImage = New System.Windows.Forms.PictureBox()
        Me.DryCFluidOutBox = New System.Windows.Forms.GroupBox()
        Me.DryCFluidOut = New ValueWithUnits()
        Me.DryCFluidOutImage = New System.Windows.Forms.PictureBox()
        Me.DryCSupplyBox = New System.Windows.Forms.GroupBox()
        Me.DryCSupplyList = New System.Windows.Forms.ComboBox()
        Me.DryCSupplyImage = New System.Windows.Forms.PictureBox()
        Me.DryCAltitudeBox = New System.Windows.Forms.GroupBox()
        Me.DryCAltitude = New ValueWithUnits()
        Me.DryCAltitudeImage = New System.Windows.Forms.PictureBox()
        Me.DryCMaterialBox = New System.Windows.Forms.GroupBox()
        Me.DryCMaterialList = New System.Windows.Forms.ComboBox()
        Me.DryCMaterialImage = New System.Windows.Forms.PictureBox()
        Me.DryCOrientationBox = New System.Windows.Forms.GroupBox()
        Me.DryCVertButton = New System.Windows.Forms.RadioButton()
        Me.DryCHoriButton = New System.Windows.Forms.RadioButton()
        Me.DryCVertImage = New System.Windows.Forms.PictureBox()
        Me.DryCHoriImage = New System.Windows.Forms.PictureBox()
        Me.CoolLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CoolDutyBox = New System.Windows.Forms.GroupBox()
        Me.CoolNetOption = New System.Windows.Forms.RadioButton()
        Me.CoolGrossOption = New System.Windows.Forms.RadioButton()
        Me.CoolDuty = New ValueWithUnits()
        Me.CoolDutyImage = New System.Windows.Forms.PictureBox()
        Me.CoolFanBox = New System.Windows.Forms.GroupBox()
        Me.CoolFanTypeList = New System.Windows.Forms.ComboBox()
        Me.CoolFanTypeImage = New System.Windows.Forms.PictureBox()
        Me.CoolSupplyBox = New System.Windows.Forms.GroupBox()
        Me.CoolSupplyList = New System.Windows.Forms.ComboBox()
        Me.CoolSupplyImage = New System.Windows.Forms.PictureBox()
        Me.CoolFPIBox = New System.Windows.Forms.GroupBox()
        Me.CoolFPIList = New System.Windows.Forms.ComboBox()
        Me.CoolFPIImage = New System.Windows.Forms.PictureBox()
        Me.CoolTDBox = New System.Windows.Forms.GroupBox()
        Me.CoolTDImage = New System.Windows.Forms.PictureBox()
        Me.CoolTD = New ValueWithUnits()
        Me.CoolDT1 = New System.Windows.Forms.RadioButton()
        Me.CoolDTM = New System.Windows.Forms.RadioButton()
        Me.DryCDewPanel = New System.Windows.Forms.Panel()
        Me.CoolDewPoint = New System.Windows.Forms.RadioButton()
        Me.CoolMidPoint = New System.Windows.Forms.RadioButton()
        Me.CoolEvapTempBox = New System.Windows.Forms.GroupBox()
        Me.CoolEvapTemp = New ValueWithUnits()
        Me.CoolEvapTempImage = New System.Windows.Forms.PictureBox()
        Me.CoolMaterialBox = New System.Windows.Forms.GroupBox()
        Me.CoolMaterialList = New System.Windows.Forms.ComboBox()
        Me.CoolMaterialImage = New System.Windows.Forms.PictureBox()
        Me.CoolOrientationBox = New System.Windows.Forms.GroupBox()
        Me.CoolOrientationList = New System.Windows.Forms.ComboBox()
        Me.CoolOrientationImage = New System.Windows.Forms.PictureBox()
        Me.CoolDefrostBox = New System.Windows.Forms.GroupBox()
        Me.CoolDefrostList = New System.Windows.Forms.ComboBox()
        Me.CoolDefrostImage = New System.Windows.Forms.PictureBox()
        Me.CoolRefrigBox = New System.Windows.Forms.GroupBox()
        Me.CoolCirculationList = New System.Windows.Forms.ComboBox()
        Me.CoolRefrigerantList = New System.Windows.Forms.ComboBox()
        Me.CoolRefrigImage = New System.Windows.Forms.PictureBox()
        Me.GlyCLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.GlyCFluidOutBox = New System.Windows.Forms.GroupBox()
        Me.GlyCFluidOut = New ValueWithUnits()
        Me.GlyCFluidOutImage = New System.Windows.Forms.PictureBox()
        Me.GlyCFluidBox = New System.Windows.Forms.GroupBox()
        Me.GlyCFluidList = New System.Windows.Forms.ComboBox()
        Me.GlyCPercent = New ValueWithUnits()
        Me.GlyCFluidImage = New System.Windows.Forms.PictureBox()
        Me.GlyCDefrostBox = New System.Windows.Forms.GroupBox()
        Me.GlyCDefrostList = New System.Windows.Forms.ComboBox()
        Me.GlyCDefrostImage = New System.Windows.Forms.PictureBox()
        Me.GlyCDutyBox = New System.Windows.Forms.GroupBox()
        Me.GlyCDuty = New ValueWithUnits()
        Me.GlyCDutyImage = New System.Windows.Forms.PictureBox()
        Me.GlyCFluidInBox = New System.Windows.Forms.GroupBox()
        Me.GlyCFluidIn = New ValueWithUnits()
        Me.GlyCFluidInImage = New System.Windows.Forms.PictureBox()
        Me.GlyCAmbientBox = New System.Windows.Forms.GroupBox()
        Me.GlyCAmbient = New ValueWithUnits()
        Me.GlyCAmbientImage = New System.Windows.Forms.PictureBox()
        Me.GlyCFlowRateBox = New System.Windows.Forms.GroupBox()
        Me.GlyCFlowRate = New ValueWithUnits()
        Me.GlyCFlowRateImage = New System.Windows.Forms.PictureBox()
        Me.GlyCMaterialBox = New System.Windows.Forms.GroupBox()
        Me.GlyCMaterialList = New System.Windows.Forms.ComboBox()
        Me.GlyCMaterialImage = New System.Windows.Forms.PictureBox()
        Me.GlyCFPIBox = New System.Windows.Forms.GroupBox()
        Me.GlyCFPIList = New System.Windows.Forms.ComboBox()
        Me.GlyCFPIImage = New System.Windows.Forms.PictureBox()
        Me.GlyCSupplyBox = New System.Windows.Forms.GroupBox()
        Me.GlyCSupplyList = New System.Windows.Forms.ComboBox()
        Me.GlyCSupplyImage = New System.Windows.Forms.PictureBox()
        Me.GlyCFanBox = New System.Windows.Forms.GroupBox()
        Me.GlyCFanTypeList = New System.Windows.Forms.ComboBox()
        Me.GlyCFanTypeImage = New System.Windows.Forms.PictureBox()
        Me.GlyCOrientationBox = New System.Windows.Forms.GroupBox()
        Me.GlyCOrientationList = New System.Windows.Forms.ComboBox()
        Me.GlyCOrientationImage = New System.Windows.Forms.PictureBox()
        Me.GlyCPressureDropBox = New System.Windows.Forms.GroupBox()
        Me.GlyCPressureDrop = New ValueWithUnits()
        Me.GlyCPressureDropImage = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.ResultsContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SpecificationGrid = New System.Windows.Forms.DataGridView()
        Me.SpecContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RecalculateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdiabaticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Notes = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.OptionsGrid = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.CoolSelect = New System.Windows.Forms.ToolStripButton()
        Me.CondSelect = New System.Windows.Forms.ToolStripButton()
        Me.DryCSelect = New System.Windows.Forms.ToolStripButton()
        Me.GlyCSelect = New System.Windows.Forms.ToolStripButton()
        Me.ProductTypeList = New System.Windows.Forms.ToolStripComboBox()
        Me.ModelNameFilter = New DRARONIX.Windows.Forms.CueToolStripTextBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintPartialButton = New System.Windows.Forms.ToolStripButton()
        Me.ExportExcelButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnitSystemList = New System.Windows.Forms.ToolStripComboBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboveRecentMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentFilesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BelowRecentMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewDiagnostics = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.LargerTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmallerTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiscountsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdatesAvailableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ListViewLargeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ListViewSmallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.OrientationImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.ContentPanel.SuspendLayout()
        Me.ToolStripContainer.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.ProjectContextMenu.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.CondLayoutPanel.SuspendLayout()
        Me.CondConnUnitSystemBox.SuspendLayout()
        CType(Me.CondConnUnitSystemImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondSupplyBox.SuspendLayout()
        CType(Me.CondElecImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondAltitudeBox.SuspendLayout()
        CType(Me.CondAltitudeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondTDBox.SuspendLayout()
        CType(Me.AdvancedProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CondTDImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondMaterialBox.SuspendLayout()
        CType(Me.CondMaterialImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondOrientationBox.SuspendLayout()
        CType(Me.CondVertImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CondHoriImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondSubCoolBox.SuspendLayout()
        CType(Me.CondSubCoolImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondNoiseBox.SuspendLayout()
        CType(Me.CondNoiseImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondDutyBox.SuspendLayout()
        CType(Me.CondDutyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondRefrigBox.SuspendLayout()
        CType(Me.CondRefrigImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondAmbientBox.SuspendLayout()
        CType(Me.CondAdiaProps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CondAmbientImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CondImportanceBox.SuspendLayout()
        CType(Me.CondPriceTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CondFootprintTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CondEnergyEffTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCLayoutPanel.SuspendLayout()
        Me.DryCImportanceBox.SuspendLayout()
        CType(Me.DryCPriceTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DryCFootprintTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DryCEnergyEffTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCFlowRateBox.SuspendLayout()
        CType(Me.DryCFlowRateImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCPressureDropBox.SuspendLayout()
        CType(Me.DryCPressureDropImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCFluidBox.SuspendLayout()
        CType(Me.DryCFluidImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCDutyBox.SuspendLayout()
        CType(Me.DryCDutyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCNoiseBox.SuspendLayout()
        CType(Me.DryCNoiseImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCAmbientBox.SuspendLayout()
        CType(Me.DrycAdiaProps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DryCAmbientImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCFluidInBox.SuspendLayout()
        CType(Me.DryCFluidInImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCFluidOutBox.SuspendLayout()
        CType(Me.DryCFluidOutImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCSupplyBox.SuspendLayout()
        CType(Me.DryCSupplyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCAltitudeBox.SuspendLayout()
        CType(Me.DryCAltitudeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCMaterialBox.SuspendLayout()
        CType(Me.DryCMaterialImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCOrientationBox.SuspendLayout()
        CType(Me.DryCVertImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DryCHoriImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolLayoutPanel.SuspendLayout()
        Me.CoolDutyBox.SuspendLayout()
        CType(Me.CoolDutyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolFanBox.SuspendLayout()
        CType(Me.CoolFanTypeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolSupplyBox.SuspendLayout()
        CType(Me.CoolSupplyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolFPIBox.SuspendLayout()
        CType(Me.CoolFPIImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolTDBox.SuspendLayout()
        CType(Me.CoolTDImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DryCDewPanel.SuspendLayout()
        Me.CoolEvapTempBox.SuspendLayout()
        CType(Me.CoolEvapTempImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolMaterialBox.SuspendLayout()
        CType(Me.CoolMaterialImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolOrientationBox.SuspendLayout()
        CType(Me.CoolOrientationImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolDefrostBox.SuspendLayout()
        CType(Me.CoolDefrostImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CoolRefrigBox.SuspendLayout()
        CType(Me.CoolRefrigImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCLayoutPanel.SuspendLayout()
        Me.GlyCFluidOutBox.SuspendLayout()
        CType(Me.GlyCFluidOutImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCFluidBox.SuspendLayout()
        CType(Me.GlyCFluidImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCDefrostBox.SuspendLayout()
        CType(Me.GlyCDefrostImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCDutyBox.SuspendLayout()
        CType(Me.GlyCDutyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCFluidInBox.SuspendLayout()
        CType(Me.GlyCFluidInImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCAmbientBox.SuspendLayout()
        CType(Me.GlyCAmbientImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCFlowRateBox.SuspendLayout()
        CType(Me.GlyCFlowRateImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCMaterialBox.SuspendLayout()
        CType(Me.GlyCMaterialImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCFPIBox.SuspendLayout()
        CType(Me.GlyCFPIImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCSupplyBox.SuspendLayout()
        CType(Me.GlyCSupplyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCFanBox.SuspendLayout()
        CType(Me.GlyCFanTypeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCOrientationBox.SuspendLayout()
        CType(Me.GlyCOrientationImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GlyCPressureDropBox.SuspendLayout()
        CType(Me.GlyCPressureDropImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ResultsContextMenu.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SpecificationGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpecContextMenu.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.OptionsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer
        '
        '
        'ToolStripContainer.BottomToolStripPanel
        '
        Me.ToolStripContainer.BottomToolStripPanel.Controls.Add(Me.StatusStrip)
        '
        'ToolStripContainer.ContentPanel
        '
        Me.ToolStripContainer.ContentPanel.Controls.Add(Me.SplitContainer)
        resources.ApplyResources(Me.ToolStripContainer.ContentPanel, "ToolStripContainer.ContentPanel")
        resources.ApplyResources(Me.ToolStripContainer, "ToolStripContainer")
        Me.ToolStripContainer.Name = "ToolStripContainer"
        '
        'ToolStripContainer.TopToolStripPanel
        '
        Me.ToolStripContainer.TopToolStripPanel.Controls.Add(Me.MenuStrip)
        '
        'StatusStrip
        '
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.VersionLabel, Me.CultureLabel})
        Me.StatusStrip.Name = "StatusStrip"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        resources.ApplyResources(Me.StatusLabel, "StatusLabel")
        '
        'VersionLabel
        '
        Me.VersionLabel.Name = "VersionLabel"
        resources.ApplyResources(Me.VersionLabel, "VersionLabel")
        Me.VersionLabel.Spring = True
        '
        'CultureLabel
        '
        Me.CultureLabel.Name = "CultureLabel"
        resources.ApplyResources(Me.CultureLabel, "CultureLabel")
        Me.CultureLabel.Spring = True
        '
        'SplitContainer
        '
        resources.ApplyResources(Me.SplitContainer, "SplitContainer")
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.TreeView)
        Me.SplitContainer.Panel1.Controls.Add(Me.ToolStrip2)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer.Panel2.Controls.Add(Me.ToolStrip1)
        '
        'TreeView
        '
        Me.TreeView.AllowDrop = True
        Me.TreeView.ContextMenuStrip = Me.ProjectContextMenu
        resources.ApplyResources(Me.TreeView, "TreeView")
        Me.TreeView.ImageList = Me.TreeNodeImageList
        Me.TreeView.LabelEdit = True
        Me.TreeView.Name = "TreeView"
        Me.TreeView.ShowLines = False
        '
        'ProjectContextMenu
        '
        Me.ProjectContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PropertiesMenuItem, Me.ClearAllMenuItem, Me.RenameMenuItem, Me.DeleteMenuItem, Me.ToolStripSeparator7, Me.CancelMenuItem})
        Me.ProjectContextMenu.Name = "ProjectContextMenu"
        resources.ApplyResources(Me.ProjectContextMenu, "ProjectContextMenu")
        '
        'PropertiesMenuItem
        '
        Me.PropertiesMenuItem.Name = "PropertiesMenuItem"
        resources.ApplyResources(Me.PropertiesMenuItem, "PropertiesMenuItem")
        '
        'ClearAllMenuItem
        '
        Me.ClearAllMenuItem.Name = "ClearAllMenuItem"
        resources.ApplyResources(Me.ClearAllMenuItem, "ClearAllMenuItem")
        '
        'RenameMenuItem
        '
        Me.RenameMenuItem.Name = "RenameMenuItem"
        resources.ApplyResources(Me.RenameMenuItem, "RenameMenuItem")
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        resources.ApplyResources(Me.DeleteMenuItem, "DeleteMenuItem")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'CancelMenuItem
        '
        Me.CancelMenuItem.Name = "CancelMenuItem"
        resources.ApplyResources(Me.CancelMenuItem, "CancelMenuItem")
        '
        'TreeNodeImageList
        '
        Me.TreeNodeImageList.ImageStream = CType(resources.GetObject("TreeNodeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeNodeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeNodeImageList.Images.SetKeyName(0, "ClosedFolder")
        Me.TreeNodeImageList.Images.SetKeyName(1, "OpenFolder")
        '
        'ToolStrip2
        '
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintTest})
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'PrintTest
        '
        Me.PrintTest.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintTest.Image = Global.My.Resources.Resources.PrintHS
        resources.ApplyResources(Me.PrintTest, "PrintTest")
        Me.PrintTest.Name = "PrintTest"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CondLayoutPanel)
        Me.TabPage1.Controls.Add(Me.DryCLayoutPanel)
        Me.TabPage1.Controls.Add(Me.CoolLayoutPanel)
        Me.TabPage1.Controls.Add(Me.GlyCLayoutPanel)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CondLayoutPanel
        '
        resources.ApplyResources(Me.CondLayoutPanel, "CondLayoutPanel")
        Me.CondLayoutPanel.Controls.Add(Me.CondConnUnitSystemBox, 4, 4)
        Me.CondLayoutPanel.Controls.Add(Me.CondSupplyBox, 2, 4)
        Me.CondLayoutPanel.Controls.Add(Me.CondAltitudeBox, 0, 4)
        Me.CondLayoutPanel.Controls.Add(Me.CondTDBox, 0, 2)
        Me.CondLayoutPanel.Controls.Add(Me.CondMaterialBox, 0, 3)
        Me.CondLayoutPanel.Controls.Add(Me.CondOrientationBox, 2, 3)
        Me.CondLayoutPanel.Controls.Add(Me.CondSubCoolBox, 4, 3)
        Me.CondLayoutPanel.Controls.Add(Me.CondNoiseBox, 3, 2)
        Me.CondLayoutPanel.Controls.Add(Me.CondDutyBox, 0, 1)
        Me.CondLayoutPanel.Controls.Add(Me.CondRefrigBox, 2, 1)
        Me.CondLayoutPanel.Controls.Add(Me.CondAmbientBox, 4, 1)
        Me.CondLayoutPanel.Controls.Add(Me.CondImportanceBox, 0, 0)
        Me.CondLayoutPanel.Name = "CondLayoutPanel"
        '
        'CondConnUnitSystemBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondConnUnitSystemBox, 2)
        Me.CondConnUnitSystemBox.Controls.Add(Me.CondConnUnitSystemList)
        Me.CondConnUnitSystemBox.Controls.Add(Me.CondConnUnitSystemImage)
        resources.ApplyResources(Me.CondConnUnitSystemBox, "CondConnUnitSystemBox")
        Me.CondConnUnitSystemBox.Name = "CondConnUnitSystemBox"
        Me.CondConnUnitSystemBox.TabStop = False
        '
        'CondConnUnitSystemList
        '
        Me.CondConnUnitSystemList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CondConnUnitSystemList.FormattingEnabled = True
        Me.CondConnUnitSystemList.Items.AddRange(New Object() {resources.GetString("CondConnUnitSystemList.Items"), resources.GetString("CondConnUnitSystemList.Items1"), resources.GetString("CondConnUnitSystemList.Items2")})
        resources.ApplyResources(Me.CondConnUnitSystemList, "CondConnUnitSystemList")
        Me.CondConnUnitSystemList.Name = "CondConnUnitSystemList"
        '
        'CondConnUnitSystemImage
        '
        Me.CondConnUnitSystemImage.Image = Global.My.Resources.Resources.ConnUnitSystem
        resources.ApplyResources(Me.CondConnUnitSystemImage, "CondConnUnitSystemImage")
        Me.CondConnUnitSystemImage.Name = "CondConnUnitSystemImage"
        Me.CondConnUnitSystemImage.TabStop = False
        '
        'CondSupplyBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondSupplyBox, 2)
        Me.CondSupplyBox.Controls.Add(Me.CondSupplyList)
        Me.CondSupplyBox.Controls.Add(Me.CondElecImage)
        resources.ApplyResources(Me.CondSupplyBox, "CondSupplyBox")
        Me.CondSupplyBox.Name = "CondSupplyBox"
        Me.CondSupplyBox.TabStop = False
        '
        'CondSupplyList
        '
        Me.CondSupplyList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CondSupplyList.FormattingEnabled = True
        Me.CondSupplyList.Items.AddRange(New Object() {resources.GetString("CondSupplyList.Items"), resources.GetString("CondSupplyList.Items1"), resources.GetString("CondSupplyList.Items2"), resources.GetString("CondSupplyList.Items3"), resources.GetString("CondSupplyList.Items4"), resources.GetString("CondSupplyList.Items5"), resources.GetString("CondSupplyList.Items6"), resources.GetString("CondSupplyList.Items7"), resources.GetString("CondSupplyList.Items8")})
        resources.ApplyResources(Me.CondSupplyList, "CondSupplyList")
        Me.CondSupplyList.Name = "CondSupplyList"
        '
        'CondElecImage
        '
        Me.CondElecImage.Image = Global.My.Resources.Resources.ELEC1
        resources.ApplyResources(Me.CondElecImage, "CondElecImage")
        Me.CondElecImage.Name = "CondElecImage"
        Me.CondElecImage.TabStop = False
        '
        'CondAltitudeBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondAltitudeBox, 2)
        Me.CondAltitudeBox.Controls.Add(Me.CondAltitude)
        Me.CondAltitudeBox.Controls.Add(Me.CondAltitudeImage)
        resources.ApplyResources(Me.CondAltitudeBox, "CondAltitudeBox")
        Me.CondAltitudeBox.Name = "CondAltitudeBox"
        Me.CondAltitudeBox.TabStop = False
        '
        'CondAltitude
        '
        resources.ApplyResources(Me.CondAltitude, "CondAltitude")
        Me.CondAltitude.BaseValue = 0R
        Me.CondAltitude.Name = "CondAltitude"
        Me.CondAltitude.SelectOnFocus = True
        Me.CondAltitude.SuppressEvents = False
        Me.CondAltitude.UnitCategory = "Altitude"
        Me.CondAltitude.Value = 0R
        Me.CondAltitude.ValueWidth = 50
        '
        'CondAltitudeImage
        '
        Me.CondAltitudeImage.Image = Global.My.Resources.Resources.ALTI
        resources.ApplyResources(Me.CondAltitudeImage, "CondAltitudeImage")
        Me.CondAltitudeImage.Name = "CondAltitudeImage"
        Me.CondAltitudeImage.TabStop = False
        '
        'CondTDBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondTDBox, 3)
        Me.CondTDBox.Controls.Add(Me.AdvancedProperties)
        Me.CondTDBox.Controls.Add(Me.CondMidPoint)
        Me.CondTDBox.Controls.Add(Me.CondDewPoint)
        Me.CondTDBox.Controls.Add(Me.CondTD)
        Me.CondTDBox.Controls.Add(Me.CondTDImage)
        resources.ApplyResources(Me.CondTDBox, "CondTDBox")
        Me.CondTDBox.Name = "CondTDBox"
        Me.CondTDBox.TabStop = False
        '
        'AdvancedProperties
        '
        Me.AdvancedProperties.Image = Global.My.Resources.Resources.AdvGear
        resources.ApplyResources(Me.AdvancedProperties, "AdvancedProperties")
        Me.AdvancedProperties.Name = "AdvancedProperties"
        Me.AdvancedProperties.TabStop = False
        Me.ToolTip.SetToolTip(Me.AdvancedProperties, resources.GetString("AdvancedProperties.ToolTip"))
        '
        'CondMidPoint
        '
        resources.ApplyResources(Me.CondMidPoint, "CondMidPoint")
        Me.CondMidPoint.Name = "CondMidPoint"
        Me.CondMidPoint.TabStop = True
        Me.CondMidPoint.UseVisualStyleBackColor = True
        '
        'CondDewPoint
        '
        resources.ApplyResources(Me.CondDewPoint, "CondDewPoint")
        Me.CondDewPoint.Checked = True
        Me.CondDewPoint.Name = "CondDewPoint"
        Me.CondDewPoint.TabStop = True
        Me.CondDewPoint.UseVisualStyleBackColor = True
        '
        'CondTD
        '
        resources.ApplyResources(Me.CondTD, "CondTD")
        Me.CondTD.BaseValue = 15.0R
        Me.CondTD.Name = "CondTD"
        Me.CondTD.SelectOnFocus = True
        Me.CondTD.SuppressEvents = False
        Me.CondTD.UnitCategory = "TemperatureDifference"
        Me.CondTD.Value = 15.0R
        Me.CondTD.ValueWidth = 80
        '
        'CondTDImage
        '
        Me.CondTDImage.Image = Global.My.Resources.Resources.TD1
        resources.ApplyResources(Me.CondTDImage, "CondTDImage")
        Me.CondTDImage.Name = "CondTDImage"
        Me.CondTDImage.TabStop = False
        '
        'CondMaterialBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondMaterialBox, 2)
        Me.CondMaterialBox.Controls.Add(Me.CondMaterialList)
        Me.CondMaterialBox.Controls.Add(Me.CondMaterialImage)
        resources.ApplyResources(Me.CondMaterialBox, "CondMaterialBox")
        Me.CondMaterialBox.Name = "CondMaterialBox"
        Me.CondMaterialBox.TabStop = False
        '
        'CondMaterialList
        '
        Me.CondMaterialList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CondMaterialList.FormattingEnabled = True
        Me.CondMaterialList.Items.AddRange(New Object() {resources.GetString("CondMaterialList.Items"), resources.GetString("CondMaterialList.Items1"), resources.GetString("CondMaterialList.Items2"), resources.GetString("CondMaterialList.Items3"), resources.GetString("CondMaterialList.Items4")})
        resources.ApplyResources(Me.CondMaterialList, "CondMaterialList")
        Me.CondMaterialList.Name = "CondMaterialList"
        '
        'CondMaterialImage
        '
        Me.CondMaterialImage.Image = Global.My.Resources.Resources.FIN1
        resources.ApplyResources(Me.CondMaterialImage, "CondMaterialImage")
        Me.CondMaterialImage.InitialImage = Global.My.Resources.Resources.FIN
        Me.CondMaterialImage.Name = "CondMaterialImage"
        Me.CondMaterialImage.TabStop = False
        '
        'CondOrientationBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondOrientationBox, 2)
        Me.CondOrientationBox.Controls.Add(Me.CondVertButton)
        Me.CondOrientationBox.Controls.Add(Me.CondHoriButton)
        Me.CondOrientationBox.Controls.Add(Me.CondVertImage)
        Me.CondOrientationBox.Controls.Add(Me.CondHoriImage)
        resources.ApplyResources(Me.CondOrientationBox, "CondOrientationBox")
        Me.CondOrientationBox.Name = "CondOrientationBox"
        Me.CondOrientationBox.TabStop = False
        '
        'CondVertButton
        '
        resources.ApplyResources(Me.CondVertButton, "CondVertButton")
        Me.CondVertButton.Name = "CondVertButton"
        Me.CondVertButton.TabStop = True
        Me.CondVertButton.UseVisualStyleBackColor = True
        '
        'CondHoriButton
        '
        resources.ApplyResources(Me.CondHoriButton, "CondHoriButton")
        Me.CondHoriButton.Checked = True
        Me.CondHoriButton.Name = "CondHoriButton"
        Me.CondHoriButton.TabStop = True
        Me.CondHoriButton.UseVisualStyleBackColor = True
        '
        'CondVertImage
        '
        Me.CondVertImage.Image = Global.My.Resources.Resources.VERT
        resources.ApplyResources(Me.CondVertImage, "CondVertImage")
        Me.CondVertImage.InitialImage = Global.My.Resources.Resources.HORI
        Me.CondVertImage.Name = "CondVertImage"
        Me.CondVertImage.TabStop = False
        '
        'CondHoriImage
        '
        Me.CondHoriImage.Image = Global.My.Resources.Resources.HORI
        resources.ApplyResources(Me.CondHoriImage, "CondHoriImage")
        Me.CondHoriImage.InitialImage = Global.My.Resources.Resources.HORI
        Me.CondHoriImage.Name = "CondHoriImage"
        Me.CondHoriImage.TabStop = False
        '
        'CondSubCoolBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondSubCoolBox, 2)
        Me.CondSubCoolBox.Controls.Add(Me.CondNoButton)
        Me.CondSubCoolBox.Controls.Add(Me.CondYesButton)
        Me.CondSubCoolBox.Controls.Add(Me.CondSubCoolImage)
        resources.ApplyResources(Me.CondSubCoolBox, "CondSubCoolBox")
        Me.CondSubCoolBox.Name = "CondSubCoolBox"
        Me.CondSubCoolBox.TabStop = False
        '
        'CondNoButton
        '
        resources.ApplyResources(Me.CondNoButton, "CondNoButton")
        Me.CondNoButton.Checked = True
        Me.CondNoButton.Name = "CondNoButton"
        Me.CondNoButton.TabStop = True
        Me.CondNoButton.UseVisualStyleBackColor = True
        '
        'CondYesButton
        '
        resources.ApplyResources(Me.CondYesButton, "CondYesButton")
        Me.CondYesButton.Name = "CondYesButton"
        Me.CondYesButton.UseVisualStyleBackColor = True
        '
        'CondSubCoolImage
        '
        Me.CondSubCoolImage.Image = Global.My.Resources.Resources.SUBCOOL
        resources.ApplyResources(Me.CondSubCoolImage, "CondSubCoolImage")
        Me.CondSubCoolImage.Name = "CondSubCoolImage"
        Me.CondSubCoolImage.TabStop = False
        '
        'CondNoiseBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondNoiseBox, 3)
        Me.CondNoiseBox.Controls.Add(Me.CondAtLabel)
        Me.CondNoiseBox.Controls.Add(Me.CondDistance)
        Me.CondNoiseBox.Controls.Add(Me.CondNoise)
        Me.CondNoiseBox.Controls.Add(Me.CondNoiseImage)
        resources.ApplyResources(Me.CondNoiseBox, "CondNoiseBox")
        Me.CondNoiseBox.Name = "CondNoiseBox"
        Me.CondNoiseBox.TabStop = False
        '
        'CondAtLabel
        '
        resources.ApplyResources(Me.CondAtLabel, "CondAtLabel")
        Me.CondAtLabel.Name = "CondAtLabel"
        '
        'CondDistance
        '
        resources.ApplyResources(Me.CondDistance, "CondDistance")
        Me.CondDistance.BaseValue = 10.0R
        Me.CondDistance.Name = "CondDistance"
        Me.CondDistance.SelectOnFocus = True
        Me.CondDistance.SuppressEvents = False
        Me.CondDistance.UnitCategory = "Altitude"
        Me.CondDistance.Value = 10.0R
        Me.CondDistance.ValueWidth = 50
        '
        'CondNoise
        '
        resources.ApplyResources(Me.CondNoise, "CondNoise")
        Me.CondNoise.BaseValue = 70.0R
        Me.CondNoise.Name = "CondNoise"
        Me.CondNoise.SelectOnFocus = True
        Me.CondNoise.SuppressEvents = False
        Me.CondNoise.UnitCategory = "Noise"
        Me.CondNoise.Value = 70.0R
        Me.CondNoise.ValueWidth = 50
        '
        'CondNoiseImage
        '
        Me.CondNoiseImage.Image = Global.My.Resources.Resources.NOISE
        resources.ApplyResources(Me.CondNoiseImage, "CondNoiseImage")
        Me.CondNoiseImage.InitialImage = Global.My.Resources.Resources.NOISE
        Me.CondNoiseImage.Name = "CondNoiseImage"
        Me.CondNoiseImage.TabStop = False
        '
        'CondDutyBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondDutyBox, 2)
        Me.CondDutyBox.Controls.Add(Me.CondDuty)
        Me.CondDutyBox.Controls.Add(Me.CondDutyImage)
        resources.ApplyResources(Me.CondDutyBox, "CondDutyBox")
        Me.CondDutyBox.Name = "CondDutyBox"
        Me.CondDutyBox.TabStop = False
        '
        'CondDuty
        '
        resources.ApplyResources(Me.CondDuty, "CondDuty")
        Me.CondDuty.BaseValue = 100.0R
        Me.CondDuty.Name = "CondDuty"
        Me.CondDuty.SelectOnFocus = True
        Me.CondDuty.SuppressEvents = False
        Me.CondDuty.UnitCategory = "Duty"
        Me.CondDuty.Value = 100.0R
        Me.CondDuty.ValueWidth = 80
        '
        'CondDutyImage
        '
        Me.CondDutyImage.Image = Global.My.Resources.Resources.DUTY
        resources.ApplyResources(Me.CondDutyImage, "CondDutyImage")
        Me.CondDutyImage.Name = "CondDutyImage"
        Me.CondDutyImage.TabStop = False
        '
        'CondRefrigBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondRefrigBox, 2)
        Me.CondRefrigBox.Controls.Add(Me.CondRefrigerantList)
        Me.CondRefrigBox.Controls.Add(Me.CondRefrigImage)
        resources.ApplyResources(Me.CondRefrigBox, "CondRefrigBox")
        Me.CondRefrigBox.Name = "CondRefrigBox"
        Me.CondRefrigBox.TabStop = False
        '
        'CondRefrigerantList
        '
        Me.CondRefrigerantList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CondRefrigerantList.FormattingEnabled = True
        Me.CondRefrigerantList.Items.AddRange(New Object() {resources.GetString("CondRefrigerantList.Items"), resources.GetString("CondRefrigerantList.Items1"), resources.GetString("CondRefrigerantList.Items2"), resources.GetString("CondRefrigerantList.Items3"), resources.GetString("CondRefrigerantList.Items4"), resources.GetString("CondRefrigerantList.Items5")})
        resources.ApplyResources(Me.CondRefrigerantList, "CondRefrigerantList")
        Me.CondRefrigerantList.Name = "CondRefrigerantList"
        '
        'CondRefrigImage
        '
        Me.CondRefrigImage.Image = Global.My.Resources.Resources.REFRIG1
        resources.ApplyResources(Me.CondRefrigImage, "CondRefrigImage")
        Me.CondRefrigImage.Name = "CondRefrigImage"
        Me.CondRefrigImage.TabStop = False
        '
        'CondAmbientBox
        '
        Me.CondLayoutPanel.SetColumnSpan(Me.CondAmbientBox, 2)
        Me.CondAmbientBox.Controls.Add(Me.CondAdiaProps)
        Me.CondAmbientBox.Controls.Add(Me.CondAmbient)
        Me.CondAmbientBox.Controls.Add(Me.CondAmbientImage)
        resources.ApplyResources(Me.CondAmbientBox, "CondAmbientBox")
        Me.CondAmbientBox.Name = "CondAmbientBox"
        Me.CondAmbientBox.TabStop = False
        '
        'CondAdiaProps
        '
        Me.CondAdiaProps.Image = Global.My.Resources.Resources.AdvGear
        resources.ApplyResources(Me.CondAdiaProps, "CondAdiaProps")
        Me.CondAdiaProps.Name = "CondAdiaProps"
        Me.CondAdiaProps.TabStop = False
        Me.ToolTip.SetToolTip(Me.CondAdiaProps, resources.GetString("CondAdiaProps.ToolTip"))
        '
        'CondAmbient
        '
        resources.ApplyResources(Me.CondAmbient, "CondAmbient")
        Me.CondAmbient.BaseValue = 30.0R
        Me.CondAmbient.Name = "CondAmbient"
        Me.CondAmbient.SelectOnFocus = True
        Me.CondAmbient.SuppressEvents = False
        Me.CondAmbient.UnitCategory = "Temperature"
        Me.CondAmbient.Value = 30.0R
        Me.CondAmbient.ValueWidth = 50
        '
        'CondAmbientImage
        '
        Me.CondAmbientImage.Image = Global.My.Resources.Resources.AMBITEMP
        resources.ApplyResources(Me.CondAmbientImage, "CondAmbientImage")
        Me.CondAmbientImage.Name = "CondAmbientImage"
        Me.CondAmbientImage.TabStop = False
        '
        'CondImportanceBox
        '
        resources.ApplyResources(Me.CondImportanceBox, "CondImportanceBox")
        Me.CondLayoutPanel.SetColumnSpan(Me.CondImportanceBox, 6)
        Me.CondImportanceBox.Controls.Add(Me.CondShowAllLabel)
        Me.CondImportanceBox.Controls.Add(Me.CondShowAllBox)
        Me.CondImportanceBox.Controls.Add(Me.CondPriceLabel)
        Me.CondImportanceBox.Controls.Add(Me.CondFootprintLabel)
        Me.CondImportanceBox.Controls.Add(Me.CondEnergyEffLabel)
        Me.CondImportanceBox.Controls.Add(Me.CondPriceTrackBar)
        Me.CondImportanceBox.Controls.Add(Me.CondFootprintTrackBar)
        Me.CondImportanceBox.Controls.Add(Me.CondEnergyEffTrackBar)
        Me.CondImportanceBox.Name = "CondImportanceBox"
        Me.CondImportanceBox.TabStop = False
        '
        'CondShowAllLabel
        '
        resources.ApplyResources(Me.CondShowAllLabel, "CondShowAllLabel")
        Me.CondShowAllLabel.Name = "CondShowAllLabel"
        '
        'CondShowAllBox
        '
        Me.CondShowAllBox.FormattingEnabled = True
        Me.CondShowAllBox.Items.AddRange(New Object() {resources.GetString("CondShowAllBox.Items"), resources.GetString("CondShowAllBox.Items1")})
        resources.ApplyResources(Me.CondShowAllBox, "CondShowAllBox")
        Me.CondShowAllBox.Name = "CondShowAllBox"
        '
        'CondPriceLabel
        '
        resources.ApplyResources(Me.CondPriceLabel, "CondPriceLabel")
        Me.CondPriceLabel.Name = "CondPriceLabel"
        '
        'CondFootprintLabel
        '
        resources.ApplyResources(Me.CondFootprintLabel, "CondFootprintLabel")
        Me.CondFootprintLabel.Name = "CondFootprintLabel"
        '
        'CondEnergyEffLabel
        '
        resources.ApplyResources(Me.CondEnergyEffLabel, "CondEnergyEffLabel")
        Me.CondEnergyEffLabel.Name = "CondEnergyEffLabel"
        '
        'CondPriceTrackBar
        '
        resources.ApplyResources(Me.CondPriceTrackBar, "CondPriceTrackBar")
        Me.CondPriceTrackBar.LargeChange = 1
        Me.CondPriceTrackBar.Name = "CondPriceTrackBar"
        Me.CondPriceTrackBar.Value = 10
        '
        'CondFootprintTrackBar
        '
        resources.ApplyResources(Me.CondFootprintTrackBar, "CondFootprintTrackBar")
        Me.CondFootprintTrackBar.LargeChange = 1
        Me.CondFootprintTrackBar.Maximum = 6
        Me.CondFootprintTrackBar.Name = "CondFootprintTrackBar"
        '
        'CondEnergyEffTrackBar
        '
        resources.ApplyResources(Me.CondEnergyEffTrackBar, "CondEnergyEffTrackBar")
        Me.CondEnergyEffTrackBar.BackColor = System.Drawing.SystemColors.Control
        Me.CondEnergyEffTrackBar.LargeChange = 1
        Me.CondEnergyEffTrackBar.Maximum = 6
        Me.CondEnergyEffTrackBar.Name = "CondEnergyEffTrackBar"
        '
        'DryCLayoutPanel
        '
        resources.ApplyResources(Me.DryCLayoutPanel, "DryCLayoutPanel")
        Me.DryCLayoutPanel.Controls.Add(Me.DryCImportanceBox, 0, 0)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCFlowRateBox, 4, 3)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCPressureDropBox, 0, 3)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCFluidBox, 0, 2)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCDutyBox, 0, 1)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCNoiseBox, 6, 2)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCAmbientBox, 3, 1)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCFluidInBox, 6, 1)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCFluidOutBox, 9, 1)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCSupplyBox, 8, 4)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCAltitudeBox, 4, 4)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCMaterialBox, 0, 4)
        Me.DryCLayoutPanel.Controls.Add(Me.DryCOrientationBox, 8, 3)
        Me.DryCLayoutPanel.Name = "DryCLayoutPanel"
        '
        'DryCImportanceBox
        '
        resources.ApplyResources(Me.DryCImportanceBox, "DryCImportanceBox")
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCImportanceBox, 12)
        Me.DryCImportanceBox.Controls.Add(Me.DryCShowAllLabel)
        Me.DryCImportanceBox.Controls.Add(Me.DrycShowAllBox)
        Me.DryCImportanceBox.Controls.Add(Me.DryCPriceLabel)
        Me.DryCImportanceBox.Controls.Add(Me.DryCFootprintLabel)
        Me.DryCImportanceBox.Controls.Add(Me.DryCEnergyEffLabel)
        Me.DryCImportanceBox.Controls.Add(Me.DryCPriceTrackBar)
        Me.DryCImportanceBox.Controls.Add(Me.DryCFootprintTrackBar)
        Me.DryCImportanceBox.Controls.Add(Me.DryCEnergyEffTrackBar)
        Me.DryCImportanceBox.Name = "DryCImportanceBox"
        Me.DryCImportanceBox.TabStop = False
        '
        'DryCShowAllLabel
        '
        resources.ApplyResources(Me.DryCShowAllLabel, "DryCShowAllLabel")
        Me.DryCShowAllLabel.Name = "DryCShowAllLabel"
        '
        'DrycShowAllBox
        '
        Me.DrycShowAllBox.FormattingEnabled = True
        Me.DrycShowAllBox.Items.AddRange(New Object() {resources.GetString("DrycShowAllBox.Items"), resources.GetString("DrycShowAllBox.Items1")})
        resources.ApplyResources(Me.DrycShowAllBox, "DrycShowAllBox")
        Me.DrycShowAllBox.Name = "DrycShowAllBox"
        '
        'DryCPriceLabel
        '
        resources.ApplyResources(Me.DryCPriceLabel, "DryCPriceLabel")
        Me.DryCPriceLabel.Name = "DryCPriceLabel"
        '
        'DryCFootprintLabel
        '
        resources.ApplyResources(Me.DryCFootprintLabel, "DryCFootprintLabel")
        Me.DryCFootprintLabel.Name = "DryCFootprintLabel"
        '
        'DryCEnergyEffLabel
        '
        resources.ApplyResources(Me.DryCEnergyEffLabel, "DryCEnergyEffLabel")
        Me.DryCEnergyEffLabel.Name = "DryCEnergyEffLabel"
        '
        'DryCPriceTrackBar
        '
        resources.ApplyResources(Me.DryCPriceTrackBar, "DryCPriceTrackBar")
        Me.DryCPriceTrackBar.LargeChange = 1
        Me.DryCPriceTrackBar.Name = "DryCPriceTrackBar"
        Me.DryCPriceTrackBar.Value = 10
        '
        'DryCFootprintTrackBar
        '
        resources.ApplyResources(Me.DryCFootprintTrackBar, "DryCFootprintTrackBar")
        Me.DryCFootprintTrackBar.LargeChange = 1
        Me.DryCFootprintTrackBar.Maximum = 6
        Me.DryCFootprintTrackBar.Name = "DryCFootprintTrackBar"
        '
        'DryCEnergyEffTrackBar
        '
        resources.ApplyResources(Me.DryCEnergyEffTrackBar, "DryCEnergyEffTrackBar")
        Me.DryCEnergyEffTrackBar.LargeChange = 1
        Me.DryCEnergyEffTrackBar.Maximum = 6
        Me.DryCEnergyEffTrackBar.Name = "DryCEnergyEffTrackBar"
        '
        'DryCFlowRateBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCFlowRateBox, 4)
        Me.DryCFlowRateBox.Controls.Add(Me.DryCFlowRate)
        Me.DryCFlowRateBox.Controls.Add(Me.DryCFlowRateImage)
        resources.ApplyResources(Me.DryCFlowRateBox, "DryCFlowRateBox")
        Me.DryCFlowRateBox.Name = "DryCFlowRateBox"
        Me.DryCFlowRateBox.TabStop = False
        '
        'DryCFlowRate
        '
        resources.ApplyResources(Me.DryCFlowRate, "DryCFlowRate")
        Me.DryCFlowRate.BaseValue = 0.0R
        Me.DryCFlowRate.Name = "DryCFlowRate"
        Me.DryCFlowRate.SelectOnFocus = True
        Me.DryCFlowRate.SuppressEvents = False
        Me.DryCFlowRate.UnitCategory = "FlowRate"
        Me.DryCFlowRate.Value = 0.0R
        Me.DryCFlowRate.ValueWidth = 50
        '
        'DryCFlowRateImage
        '
        Me.DryCFlowRateImage.Image = Global.My.Resources.Resources.flowrt
        resources.ApplyResources(Me.DryCFlowRateImage, "DryCFlowRateImage")
        Me.DryCFlowRateImage.InitialImage = Global.My.Resources.Resources.flowrt
        Me.DryCFlowRateImage.Name = "DryCFlowRateImage"
        Me.DryCFlowRateImage.TabStop = False
        '
        'DryCPressureDropBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCPressureDropBox, 4)
        Me.DryCPressureDropBox.Controls.Add(Me.DryCPressureDrop)
        Me.DryCPressureDropBox.Controls.Add(Me.DryCPressureDropImage)
        resources.ApplyResources(Me.DryCPressureDropBox, "DryCPressureDropBox")
        Me.DryCPressureDropBox.Name = "DryCPressureDropBox"
        Me.DryCPressureDropBox.TabStop = False
        '
        'DryCPressureDrop
        '
        resources.ApplyResources(Me.DryCPressureDrop, "DryCPressureDrop")
        Me.DryCPressureDrop.BaseValue = 90.0R
        Me.DryCPressureDrop.Name = "DryCPressureDrop"
        Me.DryCPressureDrop.SelectOnFocus = True
        Me.DryCPressureDrop.SuppressEvents = False
        Me.DryCPressureDrop.UnitCategory = "FluidPressureDrop"
        Me.DryCPressureDrop.Value = 90.0R
        Me.DryCPressureDrop.ValueWidth = 50
        '
        'DryCPressureDropImage
        '
        Me.DryCPressureDropImage.Image = Global.My.Resources.Resources.pdrop
        resources.ApplyResources(Me.DryCPressureDropImage, "DryCPressureDropImage")
        Me.DryCPressureDropImage.InitialImage = Global.My.Resources.Resources.pdrop
        Me.DryCPressureDropImage.Name = "DryCPressureDropImage"
        Me.DryCPressureDropImage.TabStop = False
        '
        'DryCFluidBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCFluidBox, 6)
        Me.DryCFluidBox.Controls.Add(Me.DryCFluidList)
        Me.DryCFluidBox.Controls.Add(Me.DryCPercent)
        Me.DryCFluidBox.Controls.Add(Me.DryCFluidImage)
        resources.ApplyResources(Me.DryCFluidBox, "DryCFluidBox")
        Me.DryCFluidBox.Name = "DryCFluidBox"
        Me.DryCFluidBox.TabStop = False
        '
        'DryCFluidList
        '
        Me.DryCFluidList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DryCFluidList.FormattingEnabled = True
        Me.DryCFluidList.Items.AddRange(New Object() {resources.GetString("DryCFluidList.Items"), resources.GetString("DryCFluidList.Items1"), resources.GetString("DryCFluidList.Items2"), resources.GetString("DryCFluidList.Items3"), resources.GetString("DryCFluidList.Items4")})
        resources.ApplyResources(Me.DryCFluidList, "DryCFluidList")
        Me.DryCFluidList.Name = "DryCFluidList"
        '
        'DryCPercent
        '
        resources.ApplyResources(Me.DryCPercent, "DryCPercent")
        Me.DryCPercent.BaseValue = 30.0R
        Me.DryCPercent.Name = "DryCPercent"
        Me.DryCPercent.SelectOnFocus = True
        Me.DryCPercent.SuppressEvents = False
        Me.DryCPercent.UnitCategory = "Percentage"
        Me.DryCPercent.Value = 30.0R
        Me.DryCPercent.ValueWidth = 50
        '
        'DryCFluidImage
        '
        Me.DryCFluidImage.Image = Global.My.Resources.Resources.fluid1
        resources.ApplyResources(Me.DryCFluidImage, "DryCFluidImage")
        Me.DryCFluidImage.InitialImage = Global.My.Resources.Resources.fluid1
        Me.DryCFluidImage.Name = "DryCFluidImage"
        Me.DryCFluidImage.TabStop = False
        '
        'DryCDutyBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCDutyBox, 3)
        Me.DryCDutyBox.Controls.Add(Me.DryCDuty)
        Me.DryCDutyBox.Controls.Add(Me.DryCDutyImage)
        resources.ApplyResources(Me.DryCDutyBox, "DryCDutyBox")
        Me.DryCDutyBox.Name = "DryCDutyBox"
        Me.DryCDutyBox.TabStop = False
        '
        'DryCDuty
        '
        resources.ApplyResources(Me.DryCDuty, "DryCDuty")
        Me.DryCDuty.BaseValue = 500.0R
        Me.DryCDuty.Name = "DryCDuty"
        Me.DryCDuty.SelectOnFocus = True
        Me.DryCDuty.SuppressEvents = False
        Me.DryCDuty.UnitCategory = "Duty"
        Me.DryCDuty.Value = 500.0R
        Me.DryCDuty.ValueWidth = 80
        '
        'DryCDutyImage
        '
        Me.DryCDutyImage.Image = Global.My.Resources.Resources.DUTY
        resources.ApplyResources(Me.DryCDutyImage, "DryCDutyImage")
        Me.DryCDutyImage.InitialImage = Global.My.Resources.Resources.DUTY
        Me.DryCDutyImage.Name = "DryCDutyImage"
        Me.DryCDutyImage.TabStop = False
        '
        'DryCNoiseBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCNoiseBox, 6)
        Me.DryCNoiseBox.Controls.Add(Me.DryCAtLabel)
        Me.DryCNoiseBox.Controls.Add(Me.DryCDistance)
        Me.DryCNoiseBox.Controls.Add(Me.DryCNoise)
        Me.DryCNoiseBox.Controls.Add(Me.DryCNoiseImage)
        resources.ApplyResources(Me.DryCNoiseBox, "DryCNoiseBox")
        Me.DryCNoiseBox.Name = "DryCNoiseBox"
        Me.DryCNoiseBox.TabStop = False
        '
        'DryCAtLabel
        '
        resources.ApplyResources(Me.DryCAtLabel, "DryCAtLabel")
        Me.DryCAtLabel.Name = "DryCAtLabel"
        '
        'DryCDistance
        '
        resources.ApplyResources(Me.DryCDistance, "DryCDistance")
        Me.DryCDistance.BaseValue = 10.0R
        Me.DryCDistance.Name = "DryCDistance"
        Me.DryCDistance.SelectOnFocus = True
        Me.DryCDistance.SuppressEvents = False
        Me.DryCDistance.UnitCategory = "Altitude"
        Me.DryCDistance.Value = 10.0R
        Me.DryCDistance.ValueWidth = 50
        '
        'DryCNoise
        '
        resources.ApplyResources(Me.DryCNoise, "DryCNoise")
        Me.DryCNoise.BaseValue = 70.0R
        Me.DryCNoise.Name = "DryCNoise"
        Me.DryCNoise.SelectOnFocus = True
        Me.DryCNoise.SuppressEvents = False
        Me.DryCNoise.UnitCategory = "Noise"
        Me.DryCNoise.Value = 70.0R
        Me.DryCNoise.ValueWidth = 50
        '
        'DryCNoiseImage
        '
        Me.DryCNoiseImage.Image = Global.My.Resources.Resources.NOISE
        resources.ApplyResources(Me.DryCNoiseImage, "DryCNoiseImage")
        Me.DryCNoiseImage.InitialImage = Global.My.Resources.Resources.NOISE
        Me.DryCNoiseImage.Name = "DryCNoiseImage"
        Me.DryCNoiseImage.TabStop = False
        '
        'DryCAmbientBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCAmbientBox, 3)
        Me.DryCAmbientBox.Controls.Add(Me.DrycAdiaProps)
        Me.DryCAmbientBox.Controls.Add(Me.DryCAmbient)
        Me.DryCAmbientBox.Controls.Add(Me.DryCAmbientImage)
        resources.ApplyResources(Me.DryCAmbientBox, "DryCAmbientBox")
        Me.DryCAmbientBox.Name = "DryCAmbientBox"
        Me.DryCAmbientBox.TabStop = False
        '
        'DrycAdiaProps
        '
        Me.DrycAdiaProps.Image = Global.My.Resources.Resources.AdvGear
        resources.ApplyResources(Me.DrycAdiaProps, "DrycAdiaProps")
        Me.DrycAdiaProps.Name = "DrycAdiaProps"
        Me.DrycAdiaProps.TabStop = False
        Me.ToolTip.SetToolTip(Me.DrycAdiaProps, resources.GetString("DrycAdiaProps.ToolTip"))
        '
        'DryCAmbient
        '
        resources.ApplyResources(Me.DryCAmbient, "DryCAmbient")
        Me.DryCAmbient.BaseValue = 32.0R
        Me.DryCAmbient.Name = "DryCAmbient"
        Me.DryCAmbient.SelectOnFocus = True
        Me.DryCAmbient.SuppressEvents = False
        Me.DryCAmbient.UnitCategory = "Temperature"
        Me.DryCAmbient.Value = 32.0R
        Me.DryCAmbient.ValueWidth = 50
        '
        'DryCAmbientImage
        '
        Me.DryCAmbientImage.Image = Global.My.Resources.Resources.AMBITEMP
        resources.ApplyResources(Me.DryCAmbientImage, "DryCAmbientImage")
        Me.DryCAmbientImage.InitialImage = Global.My.Resources.Resources.AMBITEMP
        Me.DryCAmbientImage.Name = "DryCAmbientImage"
        Me.DryCAmbientImage.TabStop = False
        '
        'DryCFluidInBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCFluidInBox, 3)
        Me.DryCFluidInBox.Controls.Add(Me.DryCFluidIn)
        Me.DryCFluidInBox.Controls.Add(Me.DryCFluidInImage)
        resources.ApplyResources(Me.DryCFluidInBox, "DryCFluidInBox")
        Me.DryCFluidInBox.Name = "DryCFluidInBox"
        Me.DryCFluidInBox.TabStop = False
        '
        'DryCFluidIn
        '
        resources.ApplyResources(Me.DryCFluidIn, "DryCFluidIn")
        Me.DryCFluidIn.BaseValue = 48.0R
        Me.DryCFluidIn.Name = "DryCFluidIn"
        Me.DryCFluidIn.SelectOnFocus = True
        Me.DryCFluidIn.SuppressEvents = False
        Me.DryCFluidIn.UnitCategory = "Temperature"
        Me.DryCFluidIn.Value = 48.0R
        Me.DryCFluidIn.ValueWidth = 50
        '
        'DryCFluidInImage
        '
        Me.DryCFluidInImage.Image = Global.My.Resources.Resources.fluidin
        resources.ApplyResources(Me.DryCFluidInImage, "DryCFluidInImage")
        Me.DryCFluidInImage.InitialImage = Global.My.Resources.Resources.fluidin
        Me.DryCFluidInImage.Name = "DryCFluidInImage"
        Me.DryCFluidInImage.TabStop = False
        '
        'DryCFluidOutBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCFluidOutBox, 3)
        Me.DryCFluidOutBox.Controls.Add(Me.DryCFluidOut)
        Me.DryCFluidOutBox.Controls.Add(Me.DryCFluidOutImage)
        resources.ApplyResources(Me.DryCFluidOutBox, "DryCFluidOutBox")
        Me.DryCFluidOutBox.Name = "DryCFluidOutBox"
        Me.DryCFluidOutBox.TabStop = False
        '
        'DryCFluidOut
        '
        resources.ApplyResources(Me.DryCFluidOut, "DryCFluidOut")
        Me.DryCFluidOut.BaseValue = 43.0R
        Me.DryCFluidOut.Name = "DryCFluidOut"
        Me.DryCFluidOut.SelectOnFocus = True
        Me.DryCFluidOut.SuppressEvents = False
        Me.DryCFluidOut.UnitCategory = "Temperature"
        Me.DryCFluidOut.Value = 43.0R
        Me.DryCFluidOut.ValueWidth = 50
        '
        'DryCFluidOutImage
        '
        Me.DryCFluidOutImage.Image = Global.My.Resources.Resources.fluidout
        resources.ApplyResources(Me.DryCFluidOutImage, "DryCFluidOutImage")
        Me.DryCFluidOutImage.InitialImage = Global.My.Resources.Resources.fluidout
        Me.DryCFluidOutImage.Name = "DryCFluidOutImage"
        Me.DryCFluidOutImage.TabStop = False
        '
        'DryCSupplyBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCSupplyBox, 4)
        Me.DryCSupplyBox.Controls.Add(Me.DryCSupplyList)
        Me.DryCSupplyBox.Controls.Add(Me.DryCSupplyImage)
        resources.ApplyResources(Me.DryCSupplyBox, "DryCSupplyBox")
        Me.DryCSupplyBox.Name = "DryCSupplyBox"
        Me.DryCSupplyBox.TabStop = False
        '
        'DryCSupplyList
        '
        Me.DryCSupplyList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DryCSupplyList.FormattingEnabled = True
        Me.DryCSupplyList.Items.AddRange(New Object() {resources.GetString("DryCSupplyList.Items"), resources.GetString("DryCSupplyList.Items1"), resources.GetString("DryCSupplyList.Items2"), resources.GetString("DryCSupplyList.Items3"), resources.GetString("DryCSupplyList.Items4"), resources.GetString("DryCSupplyList.Items5"), resources.GetString("DryCSupplyList.Items6"), resources.GetString("DryCSupplyList.Items7"), resources.GetString("DryCSupplyList.Items8")})
        resources.ApplyResources(Me.DryCSupplyList, "DryCSupplyList")
        Me.DryCSupplyList.Name = "DryCSupplyList"
        '
        'DryCSupplyImage
        '
        Me.DryCSupplyImage.Image = Global.My.Resources.Resources.ELEC1
        resources.ApplyResources(Me.DryCSupplyImage, "DryCSupplyImage")
        Me.DryCSupplyImage.Name = "DryCSupplyImage"
        Me.DryCSupplyImage.TabStop = False
        '
        'DryCAltitudeBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCAltitudeBox, 4)
        Me.DryCAltitudeBox.Controls.Add(Me.DryCAltitude)
        Me.DryCAltitudeBox.Controls.Add(Me.DryCAltitudeImage)
        resources.ApplyResources(Me.DryCAltitudeBox, "DryCAltitudeBox")
        Me.DryCAltitudeBox.Name = "DryCAltitudeBox"
        Me.DryCAltitudeBox.TabStop = False
        '
        'DryCAltitude
        '
        resources.ApplyResources(Me.DryCAltitude, "DryCAltitude")
        Me.DryCAltitude.BaseValue = 0.0R
        Me.DryCAltitude.Name = "DryCAltitude"
        Me.DryCAltitude.SelectOnFocus = True
        Me.DryCAltitude.SuppressEvents = False
        Me.DryCAltitude.UnitCategory = "Altitude"
        Me.DryCAltitude.Value = 0.0R
        Me.DryCAltitude.ValueWidth = 50
        '
        'DryCAltitudeImage
        '
        Me.DryCAltitudeImage.Image = Global.My.Resources.Resources.ALTI
        resources.ApplyResources(Me.DryCAltitudeImage, "DryCAltitudeImage")
        Me.DryCAltitudeImage.Name = "DryCAltitudeImage"
        Me.DryCAltitudeImage.TabStop = False
        '
        'DryCMaterialBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCMaterialBox, 4)
        Me.DryCMaterialBox.Controls.Add(Me.DryCMaterialList)
        Me.DryCMaterialBox.Controls.Add(Me.DryCMaterialImage)
        resources.ApplyResources(Me.DryCMaterialBox, "DryCMaterialBox")
        Me.DryCMaterialBox.Name = "DryCMaterialBox"
        Me.DryCMaterialBox.TabStop = False
        '
        'DryCMaterialList
        '
        Me.DryCMaterialList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DryCMaterialList.FormattingEnabled = True
        Me.DryCMaterialList.Items.AddRange(New Object() {resources.GetString("DryCMaterialList.Items"), resources.GetString("DryCMaterialList.Items1"), resources.GetString("DryCMaterialList.Items2"), resources.GetString("DryCMaterialList.Items3"), resources.GetString("DryCMaterialList.Items4")})
        resources.ApplyResources(Me.DryCMaterialList, "DryCMaterialList")
        Me.DryCMaterialList.Name = "DryCMaterialList"
        '
        'DryCMaterialImage
        '
        Me.DryCMaterialImage.Image = Global.My.Resources.Resources.FIN1
        resources.ApplyResources(Me.DryCMaterialImage, "DryCMaterialImage")
        Me.DryCMaterialImage.InitialImage = Global.My.Resources.Resources.FIN
        Me.DryCMaterialImage.Name = "DryCMaterialImage"
        Me.DryCMaterialImage.TabStop = False
        '
        'DryCOrientationBox
        '
        Me.DryCLayoutPanel.SetColumnSpan(Me.DryCOrientationBox, 4)
        Me.DryCOrientationBox.Controls.Add(Me.DryCVertButton)
        Me.DryCOrientationBox.Controls.Add(Me.DryCHoriButton)
        Me.DryCOrientationBox.Controls.Add(Me.DryCVertImage)
        Me.DryCOrientationBox.Controls.Add(Me.DryCHoriImage)
        resources.ApplyResources(Me.DryCOrientationBox, "DryCOrientationBox")
        Me.DryCOrientationBox.Name = "DryCOrientationBox"
        Me.DryCOrientationBox.TabStop = False
        '
        'DryCVertButton
        '
        resources.ApplyResources(Me.DryCVertButton, "DryCVertButton")
        Me.DryCVertButton.Name = "DryCVertButton"
        Me.DryCVertButton.TabStop = True
        Me.DryCVertButton.UseVisualStyleBackColor = True
        '
        'DryCHoriButton
        '
        resources.ApplyResources(Me.DryCHoriButton, "DryCHoriButton")
        Me.DryCHoriButton.Checked = True
        Me.DryCHoriButton.Name = "DryCHoriButton"
        Me.DryCHoriButton.TabStop = True
        Me.DryCHoriButton.UseVisualStyleBackColor = True
        '
        'DryCVertImage
        '
        Me.DryCVertImage.Image = Global.My.Resources.Resources.VERT
        resources.ApplyResources(Me.DryCVertImage, "DryCVertImage")
        Me.DryCVertImage.InitialImage = Global.My.Resources.Resources.HORI
        Me.DryCVertImage.Name = "DryCVertImage"
        Me.DryCVertImage.TabStop = False
        '
        'DryCHoriImage
        '
        Me.DryCHoriImage.Image = Global.My.Resources.Resources.HORI
        resources.ApplyResources(Me.DryCHoriImage, "DryCHoriImage")
        Me.DryCHoriImage.InitialImage = Global.My.Resources.Resources.HORI
        Me.DryCHoriImage.Name = "DryCHoriImage"
        Me.DryCHoriImage.TabStop = False
        '
        'CoolLayoutPanel
        '
        resources.ApplyResources(Me.CoolLayoutPanel, "CoolLayoutPanel")
        Me.CoolLayoutPanel.Controls.Add(Me.CoolDutyBox, 0, 0)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolFanBox, 4, 3)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolSupplyBox, 2, 3)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolFPIBox, 0, 3)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolTDBox, 0, 1)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolEvapTempBox, 4, 1)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolMaterialBox, 0, 2)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolOrientationBox, 2, 2)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolDefrostBox, 4, 2)
        Me.CoolLayoutPanel.Controls.Add(Me.CoolRefrigBox, 3, 0)
        Me.CoolLayoutPanel.Name = "CoolLayoutPanel"
        '
        'CoolDutyBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolDutyBox, 3)
        Me.CoolDutyBox.Controls.Add(Me.CoolNetOption)
        Me.CoolDutyBox.Controls.Add(Me.CoolGrossOption)
        Me.CoolDutyBox.Controls.Add(Me.CoolDuty)
        Me.CoolDutyBox.Controls.Add(Me.CoolDutyImage)
        resources.ApplyResources(Me.CoolDutyBox, "CoolDutyBox")
        Me.CoolDutyBox.Name = "CoolDutyBox"
        Me.CoolDutyBox.TabStop = False
        '
        'CoolNetOption
        '
        resources.ApplyResources(Me.CoolNetOption, "CoolNetOption")
        Me.CoolNetOption.Name = "CoolNetOption"
        Me.CoolNetOption.UseVisualStyleBackColor = True
        '
        'CoolGrossOption
        '
        resources.ApplyResources(Me.CoolGrossOption, "CoolGrossOption")
        Me.CoolGrossOption.Checked = True
        Me.CoolGrossOption.Name = "CoolGrossOption"
        Me.CoolGrossOption.TabStop = True
        Me.CoolGrossOption.UseVisualStyleBackColor = True
        '
        'CoolDuty
        '
        resources.ApplyResources(Me.CoolDuty, "CoolDuty")
        Me.CoolDuty.BaseValue = 5.0R
        Me.CoolDuty.Name = "CoolDuty"
        Me.CoolDuty.SelectOnFocus = True
        Me.CoolDuty.SuppressEvents = False
        Me.CoolDuty.UnitCategory = "Duty"
        Me.CoolDuty.Value = 5.0R
        Me.CoolDuty.ValueWidth = 80
        '
        'CoolDutyImage
        '
        Me.CoolDutyImage.Image = Global.My.Resources.Resources.coolduty1
        resources.ApplyResources(Me.CoolDutyImage, "CoolDutyImage")
        Me.CoolDutyImage.Name = "CoolDutyImage"
        Me.CoolDutyImage.TabStop = False
        '
        'CoolFanBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolFanBox, 2)
        Me.CoolFanBox.Controls.Add(Me.CoolFanTypeList)
        Me.CoolFanBox.Controls.Add(Me.CoolFanTypeImage)
        resources.ApplyResources(Me.CoolFanBox, "CoolFanBox")
        Me.CoolFanBox.Name = "CoolFanBox"
        Me.CoolFanBox.TabStop = False
        '
        'CoolFanTypeList
        '
        Me.CoolFanTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolFanTypeList.FormattingEnabled = True
        Me.CoolFanTypeList.Items.AddRange(New Object() {resources.GetString("CoolFanTypeList.Items"), resources.GetString("CoolFanTypeList.Items1"), resources.GetString("CoolFanTypeList.Items2"), resources.GetString("CoolFanTypeList.Items3")})
        resources.ApplyResources(Me.CoolFanTypeList, "CoolFanTypeList")
        Me.CoolFanTypeList.Name = "CoolFanTypeList"
        '
        'CoolFanTypeImage
        '
        Me.CoolFanTypeImage.Image = Global.My.Resources.Resources.Fan2
        resources.ApplyResources(Me.CoolFanTypeImage, "CoolFanTypeImage")
        Me.CoolFanTypeImage.Name = "CoolFanTypeImage"
        Me.CoolFanTypeImage.TabStop = False
        '
        'CoolSupplyBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolSupplyBox, 2)
        Me.CoolSupplyBox.Controls.Add(Me.CoolSupplyList)
        Me.CoolSupplyBox.Controls.Add(Me.CoolSupplyImage)
        resources.ApplyResources(Me.CoolSupplyBox, "CoolSupplyBox")
        Me.CoolSupplyBox.Name = "CoolSupplyBox"
        Me.CoolSupplyBox.TabStop = False
        '
        'CoolSupplyList
        '
        Me.CoolSupplyList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolSupplyList.FormattingEnabled = True
        Me.CoolSupplyList.Items.AddRange(New Object() {resources.GetString("CoolSupplyList.Items"), resources.GetString("CoolSupplyList.Items1"), resources.GetString("CoolSupplyList.Items2"), resources.GetString("CoolSupplyList.Items3"), resources.GetString("CoolSupplyList.Items4"), resources.GetString("CoolSupplyList.Items5"), resources.GetString("CoolSupplyList.Items6"), resources.GetString("CoolSupplyList.Items7")})
        resources.ApplyResources(Me.CoolSupplyList, "CoolSupplyList")
        Me.CoolSupplyList.Name = "CoolSupplyList"
        '
        'CoolSupplyImage
        '
        Me.CoolSupplyImage.Image = Global.My.Resources.Resources.ELEC1
        resources.ApplyResources(Me.CoolSupplyImage, "CoolSupplyImage")
        Me.CoolSupplyImage.Name = "CoolSupplyImage"
        Me.CoolSupplyImage.TabStop = False
        '
        'CoolFPIBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolFPIBox, 2)
        Me.CoolFPIBox.Controls.Add(Me.CoolFPIList)
        Me.CoolFPIBox.Controls.Add(Me.CoolFPIImage)
        resources.ApplyResources(Me.CoolFPIBox, "CoolFPIBox")
        Me.CoolFPIBox.Name = "CoolFPIBox"
        Me.CoolFPIBox.TabStop = False
        '
        'CoolFPIList
        '
        Me.CoolFPIList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolFPIList.FormattingEnabled = True
        Me.CoolFPIList.Items.AddRange(New Object() {resources.GetString("CoolFPIList.Items"), resources.GetString("CoolFPIList.Items1"), resources.GetString("CoolFPIList.Items2"), resources.GetString("CoolFPIList.Items3"), resources.GetString("CoolFPIList.Items4"), resources.GetString("CoolFPIList.Items5"), resources.GetString("CoolFPIList.Items6"), resources.GetString("CoolFPIList.Items7"), resources.GetString("CoolFPIList.Items8")})
        resources.ApplyResources(Me.CoolFPIList, "CoolFPIList")
        Me.CoolFPIList.Name = "CoolFPIList"
        '
        'CoolFPIImage
        '
        Me.CoolFPIImage.Image = Global.My.Resources.Resources.fpi1
        resources.ApplyResources(Me.CoolFPIImage, "CoolFPIImage")
        Me.CoolFPIImage.Name = "CoolFPIImage"
        Me.CoolFPIImage.TabStop = False
        '
        'CoolTDBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolTDBox, 4)
        Me.CoolTDBox.Controls.Add(Me.CoolTDImage)
        Me.CoolTDBox.Controls.Add(Me.CoolTD)
        Me.CoolTDBox.Controls.Add(Me.CoolDT1)
        Me.CoolTDBox.Controls.Add(Me.CoolDTM)
        Me.CoolTDBox.Controls.Add(Me.DryCDewPanel)
        resources.ApplyResources(Me.CoolTDBox, "CoolTDBox")
        Me.CoolTDBox.Name = "CoolTDBox"
        Me.CoolTDBox.TabStop = False
        '
        'CoolTDImage
        '
        Me.CoolTDImage.Image = Global.My.Resources.Resources.TD1
        resources.ApplyResources(Me.CoolTDImage, "CoolTDImage")
        Me.CoolTDImage.Name = "CoolTDImage"
        Me.CoolTDImage.TabStop = False
        '
        'CoolTD
        '
        resources.ApplyResources(Me.CoolTD, "CoolTD")
        Me.CoolTD.BaseValue = 8.0R
        Me.CoolTD.Name = "CoolTD"
        Me.CoolTD.SelectOnFocus = True
        Me.CoolTD.SuppressEvents = False
        Me.CoolTD.UnitCategory = "TemperatureDifference"
        Me.CoolTD.Value = 8.0R
        Me.CoolTD.ValueWidth = 80
        '
        'CoolDT1
        '
        resources.ApplyResources(Me.CoolDT1, "CoolDT1")
        Me.CoolDT1.Checked = True
        Me.CoolDT1.Name = "CoolDT1"
        Me.CoolDT1.TabStop = True
        Me.CoolDT1.UseVisualStyleBackColor = True
        '
        'CoolDTM
        '
        resources.ApplyResources(Me.CoolDTM, "CoolDTM")
        Me.CoolDTM.Name = "CoolDTM"
        Me.CoolDTM.UseVisualStyleBackColor = True
        '
        'DryCDewPanel
        '
        Me.DryCDewPanel.Controls.Add(Me.CoolDewPoint)
        Me.DryCDewPanel.Controls.Add(Me.CoolMidPoint)
        resources.ApplyResources(Me.DryCDewPanel, "DryCDewPanel")
        Me.DryCDewPanel.Name = "DryCDewPanel"
        '
        'CoolDewPoint
        '
        resources.ApplyResources(Me.CoolDewPoint, "CoolDewPoint")
        Me.CoolDewPoint.Checked = True
        Me.CoolDewPoint.Name = "CoolDewPoint"
        Me.CoolDewPoint.TabStop = True
        Me.CoolDewPoint.UseVisualStyleBackColor = True
        '
        'CoolMidPoint
        '
        resources.ApplyResources(Me.CoolMidPoint, "CoolMidPoint")
        Me.CoolMidPoint.Name = "CoolMidPoint"
        Me.CoolMidPoint.UseVisualStyleBackColor = True
        '
        'CoolEvapTempBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolEvapTempBox, 2)
        Me.CoolEvapTempBox.Controls.Add(Me.CoolEvapTemp)
        Me.CoolEvapTempBox.Controls.Add(Me.CoolEvapTempImage)
        resources.ApplyResources(Me.CoolEvapTempBox, "CoolEvapTempBox")
        Me.CoolEvapTempBox.Name = "CoolEvapTempBox"
        Me.CoolEvapTempBox.TabStop = False
        '
        'CoolEvapTemp
        '
        resources.ApplyResources(Me.CoolEvapTemp, "CoolEvapTemp")
        Me.CoolEvapTemp.BaseValue = -8.0R
        Me.CoolEvapTemp.Name = "CoolEvapTemp"
        Me.CoolEvapTemp.SelectOnFocus = True
        Me.CoolEvapTemp.SuppressEvents = False
        Me.CoolEvapTemp.UnitCategory = "Temperature"
        Me.CoolEvapTemp.Value = -8.0R
        Me.CoolEvapTemp.ValueWidth = 80
        '
        'CoolEvapTempImage
        '
        Me.CoolEvapTempImage.Image = Global.My.Resources.Resources.evaptemp1
        resources.ApplyResources(Me.CoolEvapTempImage, "CoolEvapTempImage")
        Me.CoolEvapTempImage.Name = "CoolEvapTempImage"
        Me.CoolEvapTempImage.TabStop = False
        '
        'CoolMaterialBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolMaterialBox, 2)
        Me.CoolMaterialBox.Controls.Add(Me.CoolMaterialList)
        Me.CoolMaterialBox.Controls.Add(Me.CoolMaterialImage)
        resources.ApplyResources(Me.CoolMaterialBox, "CoolMaterialBox")
        Me.CoolMaterialBox.Name = "CoolMaterialBox"
        Me.CoolMaterialBox.TabStop = False
        '
        'CoolMaterialList
        '
        Me.CoolMaterialList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolMaterialList.FormattingEnabled = True
        Me.CoolMaterialList.Items.AddRange(New Object() {resources.GetString("CoolMaterialList.Items"), resources.GetString("CoolMaterialList.Items1"), resources.GetString("CoolMaterialList.Items2"), resources.GetString("CoolMaterialList.Items3"), resources.GetString("CoolMaterialList.Items4")})
        resources.ApplyResources(Me.CoolMaterialList, "CoolMaterialList")
        Me.CoolMaterialList.Name = "CoolMaterialList"
        '
        'CoolMaterialImage
        '
        Me.CoolMaterialImage.Image = Global.My.Resources.Resources.FIN1
        resources.ApplyResources(Me.CoolMaterialImage, "CoolMaterialImage")
        Me.CoolMaterialImage.InitialImage = Global.My.Resources.Resources.FIN
        Me.CoolMaterialImage.Name = "CoolMaterialImage"
        Me.CoolMaterialImage.TabStop = False
        '
        'CoolOrientationBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolOrientationBox, 2)
        Me.CoolOrientationBox.Controls.Add(Me.CoolOrientationList)
        Me.CoolOrientationBox.Controls.Add(Me.CoolOrientationImage)
        resources.ApplyResources(Me.CoolOrientationBox, "CoolOrientationBox")
        Me.CoolOrientationBox.Name = "CoolOrientationBox"
        Me.CoolOrientationBox.TabStop = False
        '
        'CoolOrientationList
        '
        Me.CoolOrientationList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolOrientationList.FormattingEnabled = True
        Me.CoolOrientationList.Items.AddRange(New Object() {resources.GetString("CoolOrientationList.Items"), resources.GetString("CoolOrientationList.Items1"), resources.GetString("CoolOrientationList.Items2"), resources.GetString("CoolOrientationList.Items3")})
        resources.ApplyResources(Me.CoolOrientationList, "CoolOrientationList")
        Me.CoolOrientationList.Name = "CoolOrientationList"
        '
        'CoolOrientationImage
        '
        Me.CoolOrientationImage.Image = Global.My.Resources.Resources.coolduty
        resources.ApplyResources(Me.CoolOrientationImage, "CoolOrientationImage")
        Me.CoolOrientationImage.Name = "CoolOrientationImage"
        Me.CoolOrientationImage.TabStop = False
        '
        'CoolDefrostBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolDefrostBox, 2)
        Me.CoolDefrostBox.Controls.Add(Me.CoolDefrostList)
        Me.CoolDefrostBox.Controls.Add(Me.CoolDefrostImage)
        resources.ApplyResources(Me.CoolDefrostBox, "CoolDefrostBox")
        Me.CoolDefrostBox.Name = "CoolDefrostBox"
        Me.CoolDefrostBox.TabStop = False
        '
        'CoolDefrostList
        '
        Me.CoolDefrostList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolDefrostList.FormattingEnabled = True
        Me.CoolDefrostList.Items.AddRange(New Object() {resources.GetString("CoolDefrostList.Items"), resources.GetString("CoolDefrostList.Items1"), resources.GetString("CoolDefrostList.Items2"), resources.GetString("CoolDefrostList.Items3"), resources.GetString("CoolDefrostList.Items4"), resources.GetString("CoolDefrostList.Items5"), resources.GetString("CoolDefrostList.Items6"), resources.GetString("CoolDefrostList.Items7"), resources.GetString("CoolDefrostList.Items8"), resources.GetString("CoolDefrostList.Items9"), resources.GetString("CoolDefrostList.Items10")})
        resources.ApplyResources(Me.CoolDefrostList, "CoolDefrostList")
        Me.CoolDefrostList.Name = "CoolDefrostList"
        '
        'CoolDefrostImage
        '
        Me.CoolDefrostImage.Image = Global.My.Resources.Resources.defrost2
        resources.ApplyResources(Me.CoolDefrostImage, "CoolDefrostImage")
        Me.CoolDefrostImage.Name = "CoolDefrostImage"
        Me.CoolDefrostImage.TabStop = False
        '
        'CoolRefrigBox
        '
        Me.CoolLayoutPanel.SetColumnSpan(Me.CoolRefrigBox, 3)
        Me.CoolRefrigBox.Controls.Add(Me.CoolCirculationList)
        Me.CoolRefrigBox.Controls.Add(Me.CoolRefrigerantList)
        Me.CoolRefrigBox.Controls.Add(Me.CoolRefrigImage)
        resources.ApplyResources(Me.CoolRefrigBox, "CoolRefrigBox")
        Me.CoolRefrigBox.Name = "CoolRefrigBox"
        Me.CoolRefrigBox.TabStop = False
        '
        'CoolCirculationList
        '
        Me.CoolCirculationList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolCirculationList.FormattingEnabled = True
        Me.CoolCirculationList.Items.AddRange(New Object() {resources.GetString("CoolCirculationList.Items"), resources.GetString("CoolCirculationList.Items1"), resources.GetString("CoolCirculationList.Items2")})
        resources.ApplyResources(Me.CoolCirculationList, "CoolCirculationList")
        Me.CoolCirculationList.Name = "CoolCirculationList"
        '
        'CoolRefrigerantList
        '
        Me.CoolRefrigerantList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolRefrigerantList.FormattingEnabled = True
        Me.CoolRefrigerantList.Items.AddRange(New Object() {resources.GetString("CoolRefrigerantList.Items"), resources.GetString("CoolRefrigerantList.Items1"), resources.GetString("CoolRefrigerantList.Items2"), resources.GetString("CoolRefrigerantList.Items3"), resources.GetString("CoolRefrigerantList.Items4"), resources.GetString("CoolRefrigerantList.Items5"), resources.GetString("CoolRefrigerantList.Items6")})
        resources.ApplyResources(Me.CoolRefrigerantList, "CoolRefrigerantList")
        Me.CoolRefrigerantList.Name = "CoolRefrigerantList"
        '
        'CoolRefrigImage
        '
        Me.CoolRefrigImage.Image = Global.My.Resources.Resources.REFRIG1
        resources.ApplyResources(Me.CoolRefrigImage, "CoolRefrigImage")
        Me.CoolRefrigImage.Name = "CoolRefrigImage"
        Me.CoolRefrigImage.TabStop = False
        '
        'GlyCLayoutPanel
        '
        resources.ApplyResources(Me.GlyCLayoutPanel, "GlyCLayoutPanel")
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCFluidOutBox, 9, 0)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCFluidBox, 0, 1)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCDefrostBox, 8, 2)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCDutyBox, 0, 0)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCFluidInBox, 6, 0)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCAmbientBox, 3, 0)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCFlowRateBox, 9, 1)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCMaterialBox, 0, 2)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCFPIBox, 0, 3)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCSupplyBox, 4, 3)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCFanBox, 8, 3)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCOrientationBox, 4, 2)
        Me.GlyCLayoutPanel.Controls.Add(Me.GlyCPressureDropBox, 6, 1)
        Me.GlyCLayoutPanel.Name = "GlyCLayoutPanel"
        '
        'GlyCFluidOutBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCFluidOutBox, 3)
        Me.GlyCFluidOutBox.Controls.Add(Me.GlyCFluidOut)
        Me.GlyCFluidOutBox.Controls.Add(Me.GlyCFluidOutImage)
        resources.ApplyResources(Me.GlyCFluidOutBox, "GlyCFluidOutBox")
        Me.GlyCFluidOutBox.Name = "GlyCFluidOutBox"
        Me.GlyCFluidOutBox.TabStop = False
        '
        'GlyCFluidOut
        '
        resources.ApplyResources(Me.GlyCFluidOut, "GlyCFluidOut")
        Me.GlyCFluidOut.BaseValue = 6.0R
        Me.GlyCFluidOut.Name = "GlyCFluidOut"
        Me.GlyCFluidOut.SelectOnFocus = True
        Me.GlyCFluidOut.SuppressEvents = False
        Me.GlyCFluidOut.UnitCategory = "Temperature"
        Me.GlyCFluidOut.Value = 6.0R
        Me.GlyCFluidOut.ValueWidth = 50
        '
        'GlyCFluidOutImage
        '
        Me.GlyCFluidOutImage.Image = Global.My.Resources.Resources.fluidout
        resources.ApplyResources(Me.GlyCFluidOutImage, "GlyCFluidOutImage")
        Me.GlyCFluidOutImage.InitialImage = Global.My.Resources.Resources.fluidout
        Me.GlyCFluidOutImage.Name = "GlyCFluidOutImage"
        Me.GlyCFluidOutImage.TabStop = False
        '
        'GlyCFluidBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCFluidBox, 6)
        Me.GlyCFluidBox.Controls.Add(Me.GlyCFluidList)
        Me.GlyCFluidBox.Controls.Add(Me.GlyCPercent)
        Me.GlyCFluidBox.Controls.Add(Me.GlyCFluidImage)
        resources.ApplyResources(Me.GlyCFluidBox, "GlyCFluidBox")
        Me.GlyCFluidBox.Name = "GlyCFluidBox"
        Me.GlyCFluidBox.TabStop = False
        '
        'GlyCFluidList
        '
        Me.GlyCFluidList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCFluidList.FormattingEnabled = True
        Me.GlyCFluidList.Items.AddRange(New Object() {resources.GetString("GlyCFluidList.Items"), resources.GetString("GlyCFluidList.Items1"), resources.GetString("GlyCFluidList.Items2"), resources.GetString("GlyCFluidList.Items3"), resources.GetString("GlyCFluidList.Items4")})
        resources.ApplyResources(Me.GlyCFluidList, "GlyCFluidList")
        Me.GlyCFluidList.Name = "GlyCFluidList"
        '
        'GlyCPercent
        '
        resources.ApplyResources(Me.GlyCPercent, "GlyCPercent")
        Me.GlyCPercent.BaseValue = 30.0R
        Me.GlyCPercent.Name = "GlyCPercent"
        Me.GlyCPercent.SelectOnFocus = True
        Me.GlyCPercent.SuppressEvents = False
        Me.GlyCPercent.UnitCategory = "Percentage"
        Me.GlyCPercent.Value = 30.0R
        Me.GlyCPercent.ValueWidth = 50
        '
        'GlyCFluidImage
        '
        Me.GlyCFluidImage.Image = Global.My.Resources.Resources.fluid1
        resources.ApplyResources(Me.GlyCFluidImage, "GlyCFluidImage")
        Me.GlyCFluidImage.InitialImage = Global.My.Resources.Resources.fluid1
        Me.GlyCFluidImage.Name = "GlyCFluidImage"
        Me.GlyCFluidImage.TabStop = False
        '
        'GlyCDefrostBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCDefrostBox, 4)
        Me.GlyCDefrostBox.Controls.Add(Me.GlyCDefrostList)
        Me.GlyCDefrostBox.Controls.Add(Me.GlyCDefrostImage)
        resources.ApplyResources(Me.GlyCDefrostBox, "GlyCDefrostBox")
        Me.GlyCDefrostBox.Name = "GlyCDefrostBox"
        Me.GlyCDefrostBox.TabStop = False
        '
        'GlyCDefrostList
        '
        Me.GlyCDefrostList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCDefrostList.FormattingEnabled = True
        Me.GlyCDefrostList.Items.AddRange(New Object() {resources.GetString("GlyCDefrostList.Items"), resources.GetString("GlyCDefrostList.Items1"), resources.GetString("GlyCDefrostList.Items2"), resources.GetString("GlyCDefrostList.Items3"), resources.GetString("GlyCDefrostList.Items4"), resources.GetString("GlyCDefrostList.Items5"), resources.GetString("GlyCDefrostList.Items6"), resources.GetString("GlyCDefrostList.Items7"), resources.GetString("GlyCDefrostList.Items8"), resources.GetString("GlyCDefrostList.Items9"), resources.GetString("GlyCDefrostList.Items10")})
        resources.ApplyResources(Me.GlyCDefrostList, "GlyCDefrostList")
        Me.GlyCDefrostList.Name = "GlyCDefrostList"
        '
        'GlyCDefrostImage
        '
        Me.GlyCDefrostImage.Image = Global.My.Resources.Resources.defrost2
        resources.ApplyResources(Me.GlyCDefrostImage, "GlyCDefrostImage")
        Me.GlyCDefrostImage.Name = "GlyCDefrostImage"
        Me.GlyCDefrostImage.TabStop = False
        '
        'GlyCDutyBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCDutyBox, 3)
        Me.GlyCDutyBox.Controls.Add(Me.GlyCDuty)
        Me.GlyCDutyBox.Controls.Add(Me.GlyCDutyImage)
        resources.ApplyResources(Me.GlyCDutyBox, "GlyCDutyBox")
        Me.GlyCDutyBox.Name = "GlyCDutyBox"
        Me.GlyCDutyBox.TabStop = False
        '
        'GlyCDuty
        '
        resources.ApplyResources(Me.GlyCDuty, "GlyCDuty")
        Me.GlyCDuty.BaseValue = 5.0R
        Me.GlyCDuty.Name = "GlyCDuty"
        Me.GlyCDuty.SelectOnFocus = True
        Me.GlyCDuty.SuppressEvents = False
        Me.GlyCDuty.UnitCategory = "Duty"
        Me.GlyCDuty.Value = 5.0R
        Me.GlyCDuty.ValueWidth = 80
        '
        'GlyCDutyImage
        '
        Me.GlyCDutyImage.Image = Global.My.Resources.Resources.coolduty1
        resources.ApplyResources(Me.GlyCDutyImage, "GlyCDutyImage")
        Me.GlyCDutyImage.InitialImage = Global.My.Resources.Resources.DUTY
        Me.GlyCDutyImage.Name = "GlyCDutyImage"
        Me.GlyCDutyImage.TabStop = False
        '
        'GlyCFluidInBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCFluidInBox, 3)
        Me.GlyCFluidInBox.Controls.Add(Me.GlyCFluidIn)
        Me.GlyCFluidInBox.Controls.Add(Me.GlyCFluidInImage)
        resources.ApplyResources(Me.GlyCFluidInBox, "GlyCFluidInBox")
        Me.GlyCFluidInBox.Name = "GlyCFluidInBox"
        Me.GlyCFluidInBox.TabStop = False
        '
        'GlyCFluidIn
        '
        resources.ApplyResources(Me.GlyCFluidIn, "GlyCFluidIn")
        Me.GlyCFluidIn.BaseValue = 3.0R
        Me.GlyCFluidIn.Name = "GlyCFluidIn"
        Me.GlyCFluidIn.SelectOnFocus = True
        Me.GlyCFluidIn.SuppressEvents = False
        Me.GlyCFluidIn.UnitCategory = "Temperature"
        Me.GlyCFluidIn.Value = 3.0R
        Me.GlyCFluidIn.ValueWidth = 50
        '
        'GlyCFluidInImage
        '
        Me.GlyCFluidInImage.Image = Global.My.Resources.Resources.fluidin
        resources.ApplyResources(Me.GlyCFluidInImage, "GlyCFluidInImage")
        Me.GlyCFluidInImage.InitialImage = Global.My.Resources.Resources.fluidin
        Me.GlyCFluidInImage.Name = "GlyCFluidInImage"
        Me.GlyCFluidInImage.TabStop = False
        '
        'GlyCAmbientBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCAmbientBox, 3)
        Me.GlyCAmbientBox.Controls.Add(Me.GlyCAmbient)
        Me.GlyCAmbientBox.Controls.Add(Me.GlyCAmbientImage)
        resources.ApplyResources(Me.GlyCAmbientBox, "GlyCAmbientBox")
        Me.GlyCAmbientBox.Name = "GlyCAmbientBox"
        Me.GlyCAmbientBox.TabStop = False
        '
        'GlyCAmbient
        '
        resources.ApplyResources(Me.GlyCAmbient, "GlyCAmbient")
        Me.GlyCAmbient.BaseValue = 12.0R
        Me.GlyCAmbient.Name = "GlyCAmbient"
        Me.GlyCAmbient.SelectOnFocus = True
        Me.GlyCAmbient.SuppressEvents = False
        Me.GlyCAmbient.UnitCategory = "Temperature"
        Me.GlyCAmbient.Value = 12.0R
        Me.GlyCAmbient.ValueWidth = 50
        '
        'GlyCAmbientImage
        '
        Me.GlyCAmbientImage.Image = Global.My.Resources.Resources.AMBITEMP
        resources.ApplyResources(Me.GlyCAmbientImage, "GlyCAmbientImage")
        Me.GlyCAmbientImage.InitialImage = Global.My.Resources.Resources.AMBITEMP
        Me.GlyCAmbientImage.Name = "GlyCAmbientImage"
        Me.GlyCAmbientImage.TabStop = False
        '
        'GlyCFlowRateBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCFlowRateBox, 3)
        Me.GlyCFlowRateBox.Controls.Add(Me.GlyCFlowRate)
        Me.GlyCFlowRateBox.Controls.Add(Me.GlyCFlowRateImage)
        resources.ApplyResources(Me.GlyCFlowRateBox, "GlyCFlowRateBox")
        Me.GlyCFlowRateBox.Name = "GlyCFlowRateBox"
        Me.GlyCFlowRateBox.TabStop = False
        '
        'GlyCFlowRate
        '
        resources.ApplyResources(Me.GlyCFlowRate, "GlyCFlowRate")
        Me.GlyCFlowRate.BaseValue = 0.0R
        Me.GlyCFlowRate.Name = "GlyCFlowRate"
        Me.GlyCFlowRate.SelectOnFocus = True
        Me.GlyCFlowRate.SuppressEvents = False
        Me.GlyCFlowRate.UnitCategory = "FlowRate"
        Me.GlyCFlowRate.Value = 0.0R
        Me.GlyCFlowRate.ValueWidth = 50
        '
        'GlyCFlowRateImage
        '
        Me.GlyCFlowRateImage.Image = Global.My.Resources.Resources.flowrt
        resources.ApplyResources(Me.GlyCFlowRateImage, "GlyCFlowRateImage")
        Me.GlyCFlowRateImage.InitialImage = Global.My.Resources.Resources.flowrt
        Me.GlyCFlowRateImage.Name = "GlyCFlowRateImage"
        Me.GlyCFlowRateImage.TabStop = False
        '
        'GlyCMaterialBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCMaterialBox, 4)
        Me.GlyCMaterialBox.Controls.Add(Me.GlyCMaterialList)
        Me.GlyCMaterialBox.Controls.Add(Me.GlyCMaterialImage)
        resources.ApplyResources(Me.GlyCMaterialBox, "GlyCMaterialBox")
        Me.GlyCMaterialBox.Name = "GlyCMaterialBox"
        Me.GlyCMaterialBox.TabStop = False
        '
        'GlyCMaterialList
        '
        Me.GlyCMaterialList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCMaterialList.FormattingEnabled = True
        Me.GlyCMaterialList.Items.AddRange(New Object() {resources.GetString("GlyCMaterialList.Items"), resources.GetString("GlyCMaterialList.Items1"), resources.GetString("GlyCMaterialList.Items2"), resources.GetString("GlyCMaterialList.Items3"), resources.GetString("GlyCMaterialList.Items4")})
        resources.ApplyResources(Me.GlyCMaterialList, "GlyCMaterialList")
        Me.GlyCMaterialList.Name = "GlyCMaterialList"
        '
        'GlyCMaterialImage
        '
        Me.GlyCMaterialImage.Image = Global.My.Resources.Resources.FIN1
        resources.ApplyResources(Me.GlyCMaterialImage, "GlyCMaterialImage")
        Me.GlyCMaterialImage.InitialImage = Global.My.Resources.Resources.FIN
        Me.GlyCMaterialImage.Name = "GlyCMaterialImage"
        Me.GlyCMaterialImage.TabStop = False
        '
        'GlyCFPIBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCFPIBox, 4)
        Me.GlyCFPIBox.Controls.Add(Me.GlyCFPIList)
        Me.GlyCFPIBox.Controls.Add(Me.GlyCFPIImage)
        resources.ApplyResources(Me.GlyCFPIBox, "GlyCFPIBox")
        Me.GlyCFPIBox.Name = "GlyCFPIBox"
        Me.GlyCFPIBox.TabStop = False
        '
        'GlyCFPIList
        '
        resources.ApplyResources(Me.GlyCFPIList, "GlyCFPIList")
        Me.GlyCFPIList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCFPIList.FormattingEnabled = True
        Me.GlyCFPIList.Items.AddRange(New Object() {resources.GetString("GlyCFPIList.Items"), resources.GetString("GlyCFPIList.Items1"), resources.GetString("GlyCFPIList.Items2"), resources.GetString("GlyCFPIList.Items3"), resources.GetString("GlyCFPIList.Items4"), resources.GetString("GlyCFPIList.Items5"), resources.GetString("GlyCFPIList.Items6"), resources.GetString("GlyCFPIList.Items7")})
        Me.GlyCFPIList.Name = "GlyCFPIList"
        '
        'GlyCFPIImage
        '
        Me.GlyCFPIImage.Image = Global.My.Resources.Resources.fpi1
        resources.ApplyResources(Me.GlyCFPIImage, "GlyCFPIImage")
        Me.GlyCFPIImage.Name = "GlyCFPIImage"
        Me.GlyCFPIImage.TabStop = False
        '
        'GlyCSupplyBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCSupplyBox, 4)
        Me.GlyCSupplyBox.Controls.Add(Me.GlyCSupplyList)
        Me.GlyCSupplyBox.Controls.Add(Me.GlyCSupplyImage)
        resources.ApplyResources(Me.GlyCSupplyBox, "GlyCSupplyBox")
        Me.GlyCSupplyBox.Name = "GlyCSupplyBox"
        Me.GlyCSupplyBox.TabStop = False
        '
        'GlyCSupplyList
        '
        Me.GlyCSupplyList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCSupplyList.FormattingEnabled = True
        Me.GlyCSupplyList.Items.AddRange(New Object() {resources.GetString("GlyCSupplyList.Items"), resources.GetString("GlyCSupplyList.Items1"), resources.GetString("GlyCSupplyList.Items2"), resources.GetString("GlyCSupplyList.Items3"), resources.GetString("GlyCSupplyList.Items4"), resources.GetString("GlyCSupplyList.Items5"), resources.GetString("GlyCSupplyList.Items6"), resources.GetString("GlyCSupplyList.Items7")})
        resources.ApplyResources(Me.GlyCSupplyList, "GlyCSupplyList")
        Me.GlyCSupplyList.Name = "GlyCSupplyList"
        '
        'GlyCSupplyImage
        '
        Me.GlyCSupplyImage.Image = Global.My.Resources.Resources.ELEC1
        resources.ApplyResources(Me.GlyCSupplyImage, "GlyCSupplyImage")
        Me.GlyCSupplyImage.Name = "GlyCSupplyImage"
        Me.GlyCSupplyImage.TabStop = False
        '
        'GlyCFanBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCFanBox, 4)
        Me.GlyCFanBox.Controls.Add(Me.GlyCFanTypeList)
        Me.GlyCFanBox.Controls.Add(Me.GlyCFanTypeImage)
        resources.ApplyResources(Me.GlyCFanBox, "GlyCFanBox")
        Me.GlyCFanBox.Name = "GlyCFanBox"
        Me.GlyCFanBox.TabStop = False
        '
        'GlyCFanTypeList
        '
        Me.GlyCFanTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCFanTypeList.FormattingEnabled = True
        Me.GlyCFanTypeList.Items.AddRange(New Object() {resources.GetString("GlyCFanTypeList.Items"), resources.GetString("GlyCFanTypeList.Items1"), resources.GetString("GlyCFanTypeList.Items2"), resources.GetString("GlyCFanTypeList.Items3")})
        resources.ApplyResources(Me.GlyCFanTypeList, "GlyCFanTypeList")
        Me.GlyCFanTypeList.Name = "GlyCFanTypeList"
        '
        'GlyCFanTypeImage
        '
        Me.GlyCFanTypeImage.Image = Global.My.Resources.Resources.Fan2
        resources.ApplyResources(Me.GlyCFanTypeImage, "GlyCFanTypeImage")
        Me.GlyCFanTypeImage.Name = "GlyCFanTypeImage"
        Me.GlyCFanTypeImage.TabStop = False
        '
        'GlyCOrientationBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCOrientationBox, 4)
        Me.GlyCOrientationBox.Controls.Add(Me.GlyCOrientationList)
        Me.GlyCOrientationBox.Controls.Add(Me.GlyCOrientationImage)
        resources.ApplyResources(Me.GlyCOrientationBox, "GlyCOrientationBox")
        Me.GlyCOrientationBox.Name = "GlyCOrientationBox"
        Me.GlyCOrientationBox.TabStop = False
        '
        'GlyCOrientationList
        '
        Me.GlyCOrientationList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GlyCOrientationList.FormattingEnabled = True
        Me.GlyCOrientationList.Items.AddRange(New Object() {resources.GetString("GlyCOrientationList.Items"), resources.GetString("GlyCOrientationList.Items1"), resources.GetString("GlyCOrientationList.Items2"), resources.GetString("GlyCOrientationList.Items3")})
        resources.ApplyResources(Me.GlyCOrientationList, "GlyCOrientationList")
        Me.GlyCOrientationList.Name = "GlyCOrientationList"
        '
        'GlyCOrientationImage
        '
        Me.GlyCOrientationImage.Image = Global.My.Resources.Resources.coolduty1
        resources.ApplyResources(Me.GlyCOrientationImage, "GlyCOrientationImage")
        Me.GlyCOrientationImage.Name = "GlyCOrientationImage"
        Me.GlyCOrientationImage.TabStop = False
        '
        'GlyCPressureDropBox
        '
        Me.GlyCLayoutPanel.SetColumnSpan(Me.GlyCPressureDropBox, 3)
        Me.GlyCPressureDropBox.Controls.Add(Me.GlyCPressureDrop)
        Me.GlyCPressureDropBox.Controls.Add(Me.GlyCPressureDropImage)
        resources.ApplyResources(Me.GlyCPressureDropBox, "GlyCPressureDropBox")
        Me.GlyCPressureDropBox.Name = "GlyCPressureDropBox"
        Me.GlyCPressureDropBox.TabStop = False
        '
        'GlyCPressureDrop
        '
        resources.ApplyResources(Me.GlyCPressureDrop, "GlyCPressureDrop")
        Me.GlyCPressureDrop.BaseValue = 60.0R
        Me.GlyCPressureDrop.Name = "GlyCPressureDrop"
        Me.GlyCPressureDrop.SelectOnFocus = True
        Me.GlyCPressureDrop.SuppressEvents = False
        Me.GlyCPressureDrop.UnitCategory = "FluidPressureDrop"
        Me.GlyCPressureDrop.Value = 60.0R
        Me.GlyCPressureDrop.ValueWidth = 50
        '
        'GlyCPressureDropImage
        '
        Me.GlyCPressureDropImage.Image = Global.My.Resources.Resources.pdrop
        resources.ApplyResources(Me.GlyCPressureDropImage, "GlyCPressureDropImage")
        Me.GlyCPressureDropImage.InitialImage = Global.My.Resources.Resources.pdrop
        Me.GlyCPressureDropImage.Name = "GlyCPressureDropImage"
        Me.GlyCPressureDropImage.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ResultsGrid)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToOrderColumns = True
        Me.ResultsGrid.AutoGenerateColumns = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.ResultsContextMenu
        Me.ResultsGrid.DataSource = Me.BindingSource1
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ResultsGrid.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.ResultsGrid, "ResultsGrid")
        Me.ResultsGrid.Name = "ResultsGrid"
        Me.ResultsGrid.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.ResultsGrid.RowTemplate.Height = 24
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ResultsContextMenu
        '
        Me.ResultsContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToProjectToolStripMenuItem, Me.HideColumnToolStripMenuItem, Me.ResetColumnsToolStripMenuItem, Me.CustomizeToolStripMenuItem})
        Me.ResultsContextMenu.Name = "ResultsContextMenu"
        resources.ApplyResources(Me.ResultsContextMenu, "ResultsContextMenu")
        '
        'AddToProjectToolStripMenuItem
        '
        Me.AddToProjectToolStripMenuItem.Name = "AddToProjectToolStripMenuItem"
        resources.ApplyResources(Me.AddToProjectToolStripMenuItem, "AddToProjectToolStripMenuItem")
        '
        'HideColumnToolStripMenuItem
        '
        Me.HideColumnToolStripMenuItem.Name = "HideColumnToolStripMenuItem"
        resources.ApplyResources(Me.HideColumnToolStripMenuItem, "HideColumnToolStripMenuItem")
        '
        'ResetColumnsToolStripMenuItem
        '
        Me.ResetColumnsToolStripMenuItem.Name = "ResetColumnsToolStripMenuItem"
        resources.ApplyResources(Me.ResetColumnsToolStripMenuItem, "ResetColumnsToolStripMenuItem")
        '
        'CustomizeToolStripMenuItem
        '
        Me.CustomizeToolStripMenuItem.Name = "CustomizeToolStripMenuItem"
        resources.ApplyResources(Me.CustomizeToolStripMenuItem, "CustomizeToolStripMenuItem")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SpecificationGrid)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Notes)
        '
        'SpecificationGrid
        '
        Me.SpecificationGrid.AllowUserToAddRows = False
        Me.SpecificationGrid.AllowUserToDeleteRows = False
        Me.SpecificationGrid.AllowUserToOrderColumns = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SpecificationGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.SpecificationGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SpecificationGrid.ContextMenuStrip = Me.SpecContextMenu
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SpecificationGrid.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.SpecificationGrid, "SpecificationGrid")
        Me.SpecificationGrid.Name = "SpecificationGrid"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SpecificationGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.SpecificationGrid.RowTemplate.Height = 24
        '
        'SpecContextMenu
        '
        Me.SpecContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecalculateToolStripMenuItem, Me.AdiabaticToolStripMenuItem})
        Me.SpecContextMenu.Name = "SpecContextMenu"
        resources.ApplyResources(Me.SpecContextMenu, "SpecContextMenu")
        '
        'RecalculateToolStripMenuItem
        '
        Me.RecalculateToolStripMenuItem.Name = "RecalculateToolStripMenuItem"
        resources.ApplyResources(Me.RecalculateToolStripMenuItem, "RecalculateToolStripMenuItem")
        '
        'AdiabaticToolStripMenuItem
        '
        Me.AdiabaticToolStripMenuItem.Name = "AdiabaticToolStripMenuItem"
        resources.ApplyResources(Me.AdiabaticToolStripMenuItem, "AdiabaticToolStripMenuItem")
        '
        'Notes
        '
        resources.ApplyResources(Me.Notes, "Notes")
        Me.Notes.Name = "Notes"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.OptionsGrid)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'OptionsGrid
        '
        Me.OptionsGrid.AllowUserToAddRows = False
        Me.OptionsGrid.AllowUserToDeleteRows = False
        Me.OptionsGrid.AllowUserToOrderColumns = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.OptionsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.OptionsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.OptionsGrid.ContextMenuStrip = Me.SpecContextMenu
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.OptionsGrid.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.OptionsGrid, "OptionsGrid")
        Me.OptionsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.OptionsGrid.Name = "OptionsGrid"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.OptionsGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.OptionsGrid.RowTemplate.Height = 24
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CoolSelect, Me.CondSelect, Me.DryCSelect, Me.GlyCSelect, Me.ProductTypeList, Me.ModelNameFilter, Me.ToolStripSeparator3, Me.SelectButton, Me.ToolStripSeparator8, Me.PrintPartialButton, Me.ExportExcelButton, Me.ToolStripSeparator11, Me.UnitSystemList})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'CoolSelect
        '
        Me.CoolSelect.Checked = True
        Me.CoolSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CoolSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CoolSelect.Image = Global.My.Resources.Resources.cool
        resources.ApplyResources(Me.CoolSelect, "CoolSelect")
        Me.CoolSelect.Name = "CoolSelect"
        '
        'CondSelect
        '
        Me.CondSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CondSelect.Image = Global.My.Resources.Resources.COND
        resources.ApplyResources(Me.CondSelect, "CondSelect")
        Me.CondSelect.Name = "CondSelect"
        '
        'DryCSelect
        '
        Me.DryCSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DryCSelect.Image = Global.My.Resources.Resources.dryc1
        resources.ApplyResources(Me.DryCSelect, "DryCSelect")
        Me.DryCSelect.Name = "DryCSelect"
        '
        'GlyCSelect
        '
        Me.GlyCSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GlyCSelect.Image = Global.My.Resources.Resources.glyc
        resources.ApplyResources(Me.GlyCSelect, "GlyCSelect")
        Me.GlyCSelect.Name = "GlyCSelect"
        '
        'ProductTypeList
        '
        Me.ProductTypeList.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuItem
        Me.ProductTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProductTypeList.Items.AddRange(New Object() {resources.GetString("ProductTypeList.Items"), resources.GetString("ProductTypeList.Items1"), resources.GetString("ProductTypeList.Items2"), resources.GetString("ProductTypeList.Items3")})
        Me.ProductTypeList.Name = "ProductTypeList"
        resources.ApplyResources(Me.ProductTypeList, "ProductTypeList")
        '
        'ModelNameFilter
        '
        resources.ApplyResources(Me.ModelNameFilter, "ModelNameFilter")
        Me.ModelNameFilter.Name = "ModelNameFilter"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'SelectButton
        '
        Me.SelectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.SelectButton, "SelectButton")
        Me.SelectButton.Name = "SelectButton"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'PrintPartialButton
        '
        Me.PrintPartialButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.PrintPartialButton, "PrintPartialButton")
        Me.PrintPartialButton.Name = "PrintPartialButton"
        '
        'ExportExcelButton
        '
        Me.ExportExcelButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ExportExcelButton, "ExportExcelButton")
        Me.ExportExcelButton.Name = "ExportExcelButton"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'UnitSystemList
        '
        Me.UnitSystemList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UnitSystemList.DropDownWidth = 121
        Me.UnitSystemList.Items.AddRange(New Object() {resources.GetString("UnitSystemList.Items"), resources.GetString("UnitSystemList.Items1"), resources.GetString("UnitSystemList.Items2"), resources.GetString("UnitSystemList.Items3")})
        Me.UnitSystemList.Name = "UnitSystemList"
        resources.ApplyResources(Me.UnitSystemList, "UnitSystemList")
        '
        'MenuStrip
        '
        resources.ApplyResources(Me.MenuStrip, "MenuStrip")
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.UpdatesAvailableToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.ShowItemToolTips = True
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator2, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.AboveRecentMenuItem, Me.RecentFilesMenuItem, Me.BelowRecentMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'NewToolStripMenuItem
        '
        resources.ApplyResources(Me.NewToolStripMenuItem, "NewToolStripMenuItem")
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        '
        'OpenToolStripMenuItem
        '
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'SaveToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        resources.ApplyResources(Me.SaveAsToolStripMenuItem, "SaveAsToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'PrintToolStripMenuItem
        '
        resources.ApplyResources(Me.PrintToolStripMenuItem, "PrintToolStripMenuItem")
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        '
        'PrintPreviewToolStripMenuItem
        '
        resources.ApplyResources(Me.PrintPreviewToolStripMenuItem, "PrintPreviewToolStripMenuItem")
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        '
        'AboveRecentMenuItem
        '
        Me.AboveRecentMenuItem.Name = "AboveRecentMenuItem"
        resources.ApplyResources(Me.AboveRecentMenuItem, "AboveRecentMenuItem")
        '
        'RecentFilesMenuItem
        '
        Me.RecentFilesMenuItem.Name = "RecentFilesMenuItem"
        resources.ApplyResources(Me.RecentFilesMenuItem, "RecentFilesMenuItem")
        '
        'BelowRecentMenuItem
        '
        Me.BelowRecentMenuItem.Name = "BelowRecentMenuItem"
        resources.ApplyResources(Me.BelowRecentMenuItem, "BelowRecentMenuItem")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator4, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator5, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        '
        'UndoToolStripMenuItem
        '
        resources.ApplyResources(Me.UndoToolStripMenuItem, "UndoToolStripMenuItem")
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        '
        'RedoToolStripMenuItem
        '
        resources.ApplyResources(Me.RedoToolStripMenuItem, "RedoToolStripMenuItem")
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'CutToolStripMenuItem
        '
        resources.ApplyResources(Me.CutToolStripMenuItem, "CutToolStripMenuItem")
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        '
        'CopyToolStripMenuItem
        '
        resources.ApplyResources(Me.CopyToolStripMenuItem, "CopyToolStripMenuItem")
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        '
        'PasteToolStripMenuItem
        '
        resources.ApplyResources(Me.PasteToolStripMenuItem, "PasteToolStripMenuItem")
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        resources.ApplyResources(Me.SelectAllToolStripMenuItem, "SelectAllToolStripMenuItem")
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem, Me.FoldersToolStripMenuItem, Me.NotesToolStripMenuItem, Me.ToolStripSeparator10, Me.ViewDiagnostics, Me.ToolStripSeparator9, Me.LargerTextToolStripMenuItem, Me.SmallerTextToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        resources.ApplyResources(Me.ViewToolStripMenuItem, "ViewToolStripMenuItem")
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        resources.ApplyResources(Me.ToolBarToolStripMenuItem, "ToolBarToolStripMenuItem")
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        resources.ApplyResources(Me.StatusBarToolStripMenuItem, "StatusBarToolStripMenuItem")
        '
        'FoldersToolStripMenuItem
        '
        Me.FoldersToolStripMenuItem.Checked = True
        Me.FoldersToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FoldersToolStripMenuItem.Name = "FoldersToolStripMenuItem"
        resources.ApplyResources(Me.FoldersToolStripMenuItem, "FoldersToolStripMenuItem")
        '
        'NotesToolStripMenuItem
        '
        Me.NotesToolStripMenuItem.CheckOnClick = True
        Me.NotesToolStripMenuItem.Name = "NotesToolStripMenuItem"
        resources.ApplyResources(Me.NotesToolStripMenuItem, "NotesToolStripMenuItem")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'ViewDiagnostics
        '
        Me.ViewDiagnostics.CheckOnClick = True
        Me.ViewDiagnostics.Name = "ViewDiagnostics"
        resources.ApplyResources(Me.ViewDiagnostics, "ViewDiagnostics")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'LargerTextToolStripMenuItem
        '
        Me.LargerTextToolStripMenuItem.Name = "LargerTextToolStripMenuItem"
        resources.ApplyResources(Me.LargerTextToolStripMenuItem, "LargerTextToolStripMenuItem")
        '
        'SmallerTextToolStripMenuItem
        '
        Me.SmallerTextToolStripMenuItem.Name = "SmallerTextToolStripMenuItem"
        resources.ApplyResources(Me.SmallerTextToolStripMenuItem, "SmallerTextToolStripMenuItem")
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RangesToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.DiscountsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        resources.ApplyResources(Me.ToolsToolStripMenuItem, "ToolsToolStripMenuItem")
        '
        'RangesToolStripMenuItem
        '
        Me.RangesToolStripMenuItem.Name = "RangesToolStripMenuItem"
        resources.ApplyResources(Me.RangesToolStripMenuItem, "RangesToolStripMenuItem")
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        resources.ApplyResources(Me.OptionsToolStripMenuItem, "OptionsToolStripMenuItem")
        '
        'DiscountsToolStripMenuItem
        '
        Me.DiscountsToolStripMenuItem.Name = "DiscountsToolStripMenuItem"
        resources.ApplyResources(Me.DiscountsToolStripMenuItem, "DiscountsToolStripMenuItem")
        '
        'UpdatesAvailableToolStripMenuItem
        '
        Me.UpdatesAvailableToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.UpdatesAvailableToolStripMenuItem, "UpdatesAvailableToolStripMenuItem")
        Me.UpdatesAvailableToolStripMenuItem.ForeColor = System.Drawing.Color.Blue
        Me.UpdatesAvailableToolStripMenuItem.Name = "UpdatesAvailableToolStripMenuItem"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator6, Me.CheckForUpdatesToolStripMenuItem, Me.ConfigureUpdatesToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        resources.ApplyResources(Me.ContentsToolStripMenuItem, "ContentsToolStripMenuItem")
        '
        'IndexToolStripMenuItem
        '
        resources.ApplyResources(Me.IndexToolStripMenuItem, "IndexToolStripMenuItem")
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        '
        'SearchToolStripMenuItem
        '
        resources.ApplyResources(Me.SearchToolStripMenuItem, "SearchToolStripMenuItem")
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        resources.ApplyResources(Me.CheckForUpdatesToolStripMenuItem, "CheckForUpdatesToolStripMenuItem")
        '
        'ConfigureUpdatesToolStripMenuItem
        '
        Me.ConfigureUpdatesToolStripMenuItem.Name = "ConfigureUpdatesToolStripMenuItem"
        resources.ApplyResources(Me.ConfigureUpdatesToolStripMenuItem, "ConfigureUpdatesToolStripMenuItem")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'ListViewLargeImageList
        '
        Me.ListViewLargeImageList.ImageStream = CType(resources.GetObject("ListViewLargeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewLargeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewLargeImageList.Images.SetKeyName(0, "Graph1")
        Me.ListViewLargeImageList.Images.SetKeyName(1, "Graph2")
        Me.ListViewLargeImageList.Images.SetKeyName(2, "Graph3")
        '
        'ListViewSmallImageList
        '
        Me.ListViewSmallImageList.ImageStream = CType(resources.GetObject("ListViewSmallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewSmallImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewSmallImageList.Images.SetKeyName(0, "Graph1")
        Me.ListViewSmallImageList.Images.SetKeyName(1, "Graph2")
        Me.ListViewSmallImageList.Images.SetKeyName(2, "Graph3")
        '
        'OrientationImages
        '
        Me.OrientationImages.ImageStream = CType(resources.GetObject("OrientationImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.OrientationImages.TransparentColor = System.Drawing.Color.Transparent
        Me.OrientationImages.Images.SetKeyName(0, "ceil.gif")
        Me.OrientationImages.Images.SetKeyName(1, "dual.gif")
        Me.OrientationImages.Images.SetKeyName(2, "wall.gif")
        Me.OrientationImages.Images.SetKeyName(3, "floorh.gif")
        Me.OrientationImages.Images.SetKeyName(4, "floorv.gif")
        '
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripContainer)
        Me.Name = "MainForm"
        Me.ToolStripContainer.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ResumeLayout(False)
        Me.ToolStripContainer.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel1.PerformLayout()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.Panel2.PerformLayout()
        Me.SplitContainer.ResumeLayout(False)
        Me.ProjectContextMenu.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.CondLayoutPanel.ResumeLayout(False)
        Me.CondConnUnitSystemBox.ResumeLayout(False)
        CType(Me.CondConnUnitSystemImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondSupplyBox.ResumeLayout(False)
        CType(Me.CondElecImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondAltitudeBox.ResumeLayout(False)
        Me.CondAltitudeBox.PerformLayout()
        CType(Me.CondAltitudeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondTDBox.ResumeLayout(False)
        Me.CondTDBox.PerformLayout()
        CType(Me.AdvancedProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CondTDImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondMaterialBox.ResumeLayout(False)
        CType(Me.CondMaterialImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondOrientationBox.ResumeLayout(False)
        Me.CondOrientationBox.PerformLayout()
        CType(Me.CondVertImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CondHoriImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondSubCoolBox.ResumeLayout(False)
        Me.CondSubCoolBox.PerformLayout()
        CType(Me.CondSubCoolImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondNoiseBox.ResumeLayout(False)
        Me.CondNoiseBox.PerformLayout()
        CType(Me.CondNoiseImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondDutyBox.ResumeLayout(False)
        Me.CondDutyBox.PerformLayout()
        CType(Me.CondDutyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondRefrigBox.ResumeLayout(False)
        CType(Me.CondRefrigImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondAmbientBox.ResumeLayout(False)
        Me.CondAmbientBox.PerformLayout()
        CType(Me.CondAdiaProps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CondAmbientImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CondImportanceBox.ResumeLayout(False)
        Me.CondImportanceBox.PerformLayout()
        CType(Me.CondPriceTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CondFootprintTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CondEnergyEffTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCLayoutPanel.ResumeLayout(False)
        Me.DryCImportanceBox.ResumeLayout(False)
        Me.DryCImportanceBox.PerformLayout()
        CType(Me.DryCPriceTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DryCFootprintTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DryCEnergyEffTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCFlowRateBox.ResumeLayout(False)
        Me.DryCFlowRateBox.PerformLayout()
        CType(Me.DryCFlowRateImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCPressureDropBox.ResumeLayout(False)
        Me.DryCPressureDropBox.PerformLayout()
        CType(Me.DryCPressureDropImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCFluidBox.ResumeLayout(False)
        Me.DryCFluidBox.PerformLayout()
        CType(Me.DryCFluidImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCDutyBox.ResumeLayout(False)
        Me.DryCDutyBox.PerformLayout()
        CType(Me.DryCDutyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCNoiseBox.ResumeLayout(False)
        Me.DryCNoiseBox.PerformLayout()
        CType(Me.DryCNoiseImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCAmbientBox.ResumeLayout(False)
        Me.DryCAmbientBox.PerformLayout()
        CType(Me.DrycAdiaProps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DryCAmbientImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCFluidInBox.ResumeLayout(False)
        Me.DryCFluidInBox.PerformLayout()
        CType(Me.DryCFluidInImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCFluidOutBox.ResumeLayout(False)
        Me.DryCFluidOutBox.PerformLayout()
        CType(Me.DryCFluidOutImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCSupplyBox.ResumeLayout(False)
        CType(Me.DryCSupplyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCAltitudeBox.ResumeLayout(False)
        Me.DryCAltitudeBox.PerformLayout()
        CType(Me.DryCAltitudeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCMaterialBox.ResumeLayout(False)
        CType(Me.DryCMaterialImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCOrientationBox.ResumeLayout(False)
        Me.DryCOrientationBox.PerformLayout()
        CType(Me.DryCVertImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DryCHoriImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolLayoutPanel.ResumeLayout(False)
        Me.CoolDutyBox.ResumeLayout(False)
        Me.CoolDutyBox.PerformLayout()
        CType(Me.CoolDutyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolFanBox.ResumeLayout(False)
        CType(Me.CoolFanTypeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolSupplyBox.ResumeLayout(False)
        CType(Me.CoolSupplyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolFPIBox.ResumeLayout(False)
        CType(Me.CoolFPIImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolTDBox.ResumeLayout(False)
        Me.CoolTDBox.PerformLayout()
        CType(Me.CoolTDImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DryCDewPanel.ResumeLayout(False)
        Me.DryCDewPanel.PerformLayout()
        Me.CoolEvapTempBox.ResumeLayout(False)
        Me.CoolEvapTempBox.PerformLayout()
        CType(Me.CoolEvapTempImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolMaterialBox.ResumeLayout(False)
        CType(Me.CoolMaterialImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolOrientationBox.ResumeLayout(False)
        CType(Me.CoolOrientationImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolDefrostBox.ResumeLayout(False)
        CType(Me.CoolDefrostImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CoolRefrigBox.ResumeLayout(False)
        CType(Me.CoolRefrigImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCLayoutPanel.ResumeLayout(False)
        Me.GlyCFluidOutBox.ResumeLayout(False)
        Me.GlyCFluidOutBox.PerformLayout()
        CType(Me.GlyCFluidOutImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCFluidBox.ResumeLayout(False)
        Me.GlyCFluidBox.PerformLayout()
        CType(Me.GlyCFluidImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCDefrostBox.ResumeLayout(False)
        CType(Me.GlyCDefrostImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCDutyBox.ResumeLayout(False)
        Me.GlyCDutyBox.PerformLayout()
        CType(Me.GlyCDutyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCFluidInBox.ResumeLayout(False)
        Me.GlyCFluidInBox.PerformLayout()
        CType(Me.GlyCFluidInImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCAmbientBox.ResumeLayout(False)
        Me.GlyCAmbientBox.PerformLayout()
        CType(Me.GlyCAmbientImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCFlowRateBox.ResumeLayout(False)
        Me.GlyCFlowRateBox.PerformLayout()
        CType(Me.GlyCFlowRateImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCMaterialBox.ResumeLayout(False)
        CType(Me.GlyCMaterialImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCFPIBox.ResumeLayout(False)
        CType(Me.GlyCFPIImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCSupplyBox.ResumeLayout(False)
        CType(Me.GlyCSupplyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCFanBox.ResumeLayout(False)
        CType(Me.GlyCFanTypeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCOrientationBox.ResumeLayout(False)
        CType(Me.GlyCOrientationImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GlyCPressureDropBox.ResumeLayout(False)
        Me.GlyCPressureDropBox.PerformLayout()
        CType(Me.GlyCPressureDropImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResultsContextMenu.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.SpecificationGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpecContextMenu.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.OptionsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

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
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeNodeImageList As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboveRecentMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ListViewLargeImageList As System.Windows.Forms.ImageList
    Friend WithEvents ListViewSmallImageList As System.Windows.Forms.ImageList

End Class
