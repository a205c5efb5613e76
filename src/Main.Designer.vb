Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tcMain = New System.Windows.Forms.TabControl
        Me.tpgInputData = New System.Windows.Forms.TabPage
        Me.tcInputData = New System.Windows.Forms.TabControl
        Me.tpgDataFiles = New System.Windows.Forms.TabPage
        Me.btnExit = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnNewConfig = New System.Windows.Forms.Button
        Me.gbxProgramConfig = New System.Windows.Forms.GroupBox
        Me.btnEditConfig = New System.Windows.Forms.Button
        Me.lblDirtyConfig = New System.Windows.Forms.Label
        Me.btnSaveConfigAs = New System.Windows.Forms.Button
        Me.btnLoadLastConfig = New System.Windows.Forms.Button
        Me.btnLoadConfig = New System.Windows.Forms.Button
        Me.btnBrowseConfig = New System.Windows.Forms.Button
        Me.txtConfigFile = New System.Windows.Forms.TextBox
        Me.btnSaveConfig = New System.Windows.Forms.Button
        Me.gbxOutputFiles = New System.Windows.Forms.GroupBox
        Me.chkOverwriteWarning = New System.Windows.Forms.CheckBox
        Me.optExcelXLSX = New System.Windows.Forms.RadioButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtOutputFileQualifier = New System.Windows.Forms.TextBox
        Me.chkOutputLowestQ = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.optExcelWorkbook = New System.Windows.Forms.RadioButton
        Me.optCommaDelimited = New System.Windows.Forms.RadioButton
        Me.optTabDelimited = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnBrowseOutput = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtOutputFolder = New System.Windows.Forms.TextBox
        Me.gbxInputFiles = New System.Windows.Forms.GroupBox
        Me.SiteListOverlay = New System.Windows.Forms.ListBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.showVerticalLines = New System.Windows.Forms.CheckBox
        Me.SiteListAll = New System.Windows.Forms.CheckBox
        Me.SelectedSiteListBox = New System.Windows.Forms.CheckedListBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.SiteComboBox = New System.Windows.Forms.ComboBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.DateTimeComboBox = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnApplyMV = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.cmbDateFormat = New System.Windows.Forms.ComboBox
        Me.lblUncWorksheetName = New System.Windows.Forms.Label
        Me.lblConcWorksheetName = New System.Windows.Forms.Label
        Me.btnLoadUnc = New System.Windows.Forms.Button
        Me.btnLoadConc = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.optExcludeMVSamples = New System.Windows.Forms.RadioButton
        Me.optReplaceMVPoints = New System.Windows.Forms.RadioButton
        Me.optEndTime = New System.Windows.Forms.RadioButton
        Me.optBeginTime = New System.Windows.Forms.RadioButton
        Me.lblDateTimeConvention = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtMissingValue = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnBrowseConc = New System.Windows.Forms.Button
        Me.btnBrowseUnc = New System.Windows.Forms.Button
        Me.lblUnc = New System.Windows.Forms.Label
        Me.txtUncData = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtConcData = New System.Windows.Forms.TextBox
        Me.tpgConcentrationUncertainty = New System.Windows.Forms.TabPage
        Me.Label55 = New System.Windows.Forms.Label
        Me.btnUnsort = New System.Windows.Forms.Button
        Me.btnTotalVar = New System.Windows.Forms.Button
        Me.scMD_CU = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgvInputData = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcCat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcPctModSamples = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcPctRawSamples = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.pbxCUScatterPlot = New System.Windows.Forms.PictureBox
        Me.cmsGraph = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAddToNotes = New System.Windows.Forms.ToolStripMenuItem
        Me.tssAddToNotes = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiEnableConstraint = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiPullToX = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiPullToY = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFactorName = New System.Windows.Forms.ToolStripMenuItem
        Me.tstxtFactorName = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tss6 = New System.Windows.Forms.ToolStripSeparator
        Me.FloatingWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveAsGIFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsBMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsPNGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsTIFFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GraphEachFactor = New System.Windows.Forms.ToolStripMenuItem
        Me.GraphEachSpecies = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.StackedGraphsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtEMU = New System.Windows.Forms.TextBox
        Me.btnBad = New System.Windows.Forms.Button
        Me.btnWeak = New System.Windows.Forms.Button
        Me.btnStrong = New System.Windows.Forms.Button
        Me.tpgConcentrationScatterPlot = New System.Windows.Forms.TabPage
        Me.scMD_CSP = New System.Windows.Forms.SplitContainer
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.Label10 = New System.Windows.Forms.Label
        Me.lstCSPYAxis = New System.Windows.Forms.ListBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lstCSPXAxis = New System.Windows.Forms.ListBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.pbxCScatterPlot = New System.Windows.Forms.PictureBox
        Me.tpgConcentrationTimeSeries = New System.Windows.Forms.TabPage
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer
        Me.btnClearSelections = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.clbSpecies = New System.Windows.Forms.CheckedListBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.scMD_CTS2 = New System.Windows.Forms.SplitContainer
        Me.pbxCTimeSeries = New System.Windows.Forms.PictureBox
        Me.chkLogScale = New System.Windows.Forms.CheckBox
        Me.btnRemoveSamples = New System.Windows.Forms.Button
        Me.btnRight = New System.Windows.Forms.Button
        Me.btnIncludeSamples = New System.Windows.Forms.Button
        Me.btnLeft = New System.Windows.Forms.Button
        Me.tpgDataExceptions = New System.Windows.Forms.TabPage
        Me.txtDataExceptions = New System.Windows.Forms.TextBox
        Me.cmsText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveToAFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tpgModelExecution = New System.Windows.Forms.TabPage
        Me.tcModelExecution = New System.Windows.Forms.TabControl
        Me.tpgBaseModelRuns = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.gbxBaseDISP = New System.Windows.Forms.GroupBox
        Me.dgvBaseBSDISP = New System.Windows.Forms.DataGridView
        Me.dgvcDISP = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn54 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcCat2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn56 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnStartBaseBSDISPRuns = New System.Windows.Forms.Button
        Me.gbxBootRuns = New System.Windows.Forms.GroupBox
        Me.btnSuggestBS = New System.Windows.Forms.Button
        Me.Label50 = New System.Windows.Forms.Label
        Me.txtSelectedBootstrapBaseRun = New System.Windows.Forms.TextBox
        Me.btnStartBootRuns = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtBootBlockSize = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtBootRandomSeed = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtNumBootRuns = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtMinCorr = New System.Windows.Forms.TextBox
        Me.gbxDISPRuns = New System.Windows.Forms.GroupBox
        Me.btnStartDISPRuns = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtSelectedDISPBaseRun = New System.Windows.Forms.TextBox
        Me.gbxFactorNames = New System.Windows.Forms.GroupBox
        Me.btnRebuildFactorNames = New System.Windows.Forms.Button
        Me.btnUpdateDiagFiles = New System.Windows.Forms.Button
        Me.btnApplyToAllRuns = New System.Windows.Forms.Button
        Me.dgvFactorNames = New System.Windows.Forms.DataGridView
        Me.gbxBaseRuns = New System.Windows.Forms.GroupBox
        Me.chkRandomStart = New System.Windows.Forms.CheckBox
        Me.lblSeedNumber = New System.Windows.Forms.Label
        Me.txtSeedNumber = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.txtNumBaseRuns = New System.Windows.Forms.TextBox
        Me.btnStartBaseRuns = New System.Windows.Forms.Button
        Me.Label49 = New System.Windows.Forms.Label
        Me.txtNumBaseFactors = New System.Windows.Forms.TextBox
        Me.gbxBaseRunSummary = New System.Windows.Forms.GroupBox
        Me.dgvBaseRuns = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.QTrue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkAdvancedModeling = New System.Windows.Forms.CheckBox
        Me.gbxBaseRunProgress = New System.Windows.Forms.GroupBox
        Me.btnStopRuns = New System.Windows.Forms.Button
        Me.pgbRuns = New System.Windows.Forms.ProgressBar
        Me.tpgBaseModelResults = New System.Windows.Forms.TabPage
        Me.tcBaseModelResults = New System.Windows.Forms.TabControl
        Me.tpgResidualAnalysis = New System.Windows.Forms.TabPage
        Me.btnPenttiPlot = New System.Windows.Forms.Button
        Me.chkAutoscaleHistogram = New System.Windows.Forms.CheckBox
        Me.lstSpecies = New System.Windows.Forms.ListBox
        Me.pbxHistogram = New System.Windows.Forms.PictureBox
        Me.txtASRGT = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.optSpeciesByDates = New System.Windows.Forms.RadioButton
        Me.optDatesBySpecies = New System.Windows.Forms.RadioButton
        Me.dgvResiduals = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tspResidAnal = New System.Windows.Forms.ToolStrip
        Me.tscbResidualAnalysisRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tpgObservedPredictedSP = New System.Windows.Forms.TabPage
        Me.tspOPScatterPlot = New System.Windows.Forms.ToolStrip
        Me.tscbOPScatterPlotRuns = New System.Windows.Forms.ToolStripComboBox
        Me.scBM_BMR_OPSP = New System.Windows.Forms.SplitContainer
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dgvBaseStats = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Category = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InterceptSE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SlopeSE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.pbxOPScatterPlot = New System.Windows.Forms.PictureBox
        Me.tpgObservedPredictedTS = New System.Windows.Forms.TabPage
        Me.tspOPTimeSeries = New System.Windows.Forms.ToolStrip
        Me.tscbOPTimeSeriesRuns = New System.Windows.Forms.ToolStripComboBox
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lbSpecies = New System.Windows.Forms.ListBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.pbxOPTimeSeries = New System.Windows.Forms.PictureBox
        Me.tpgProfilesContributions = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.pbxSpeciesProfile = New System.Windows.Forms.PictureBox
        Me.pbxFactorContributions = New System.Windows.Forms.PictureBox
        Me.tspProfileContrib = New System.Windows.Forms.ToolStrip
        Me.tsbMassUnits = New System.Windows.Forms.ToolStripButton
        Me.tsbBaseQQexp = New System.Windows.Forms.ToolStripButton
        Me.tscbPCRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbPCFactors = New System.Windows.Forms.ToolStripComboBox
        Me.tpgFactorFingerprints = New System.Windows.Forms.TabPage
        Me.pbxFactorFingerprints = New System.Windows.Forms.PictureBox
        Me.tspBFF = New System.Windows.Forms.ToolStrip
        Me.tscbBFFRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tpgAggregateContributions = New System.Windows.Forms.TabPage
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer
        Me.pbxBP0 = New System.Windows.Forms.PictureBox
        Me.SplitContainer12 = New System.Windows.Forms.SplitContainer
        Me.pbxBP1 = New System.Windows.Forms.PictureBox
        Me.pbxBP2 = New System.Windows.Forms.PictureBox
        Me.tspAggContribs = New System.Windows.Forms.ToolStrip
        Me.tscbACRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbACFactors = New System.Windows.Forms.ToolStripComboBox
        Me.tpgGSpacePlot = New System.Windows.Forms.TabPage
        Me.scBM_BMR_GSP = New System.Windows.Forms.SplitContainer
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer
        Me.Label13 = New System.Windows.Forms.Label
        Me.lstGSSPYAxis = New System.Windows.Forms.ListBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lstGSSPXAxis = New System.Windows.Forms.ListBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.pbxGSScatterPlot = New System.Windows.Forms.PictureBox
        Me.tspGSScatterPlot = New System.Windows.Forms.ToolStrip
        Me.tscbBGSRuns = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStrip9 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel19 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButton85 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton86 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton87 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton88 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel20 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButton89 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton90 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton91 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton92 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton93 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton94 = New System.Windows.Forms.ToolStripButton
        Me.tpgFactorContributions = New System.Windows.Forms.TabPage
        Me.pnlBFTimeSeries = New System.Windows.Forms.Panel
        Me.pbxBFTimeSeries = New System.Windows.Forms.PictureBox
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer
        Me.dgvFPieChart = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AverageAmbientConcentration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pbxFPieChart = New System.Windows.Forms.PictureBox
        Me.tspFPieChart = New System.Windows.Forms.ToolStrip
        Me.tscbFPCRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tpgDiagnostics = New System.Windows.Forms.TabPage
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.rtbBaseDiag = New System.Windows.Forms.RichTextBox
        Me.rtbBaseRunStats = New System.Windows.Forms.RichTextBox
        Me.tpgBaseModelBootstrapResults = New System.Windows.Forms.TabPage
        Me.tcBootstrapResults = New System.Windows.Forms.TabControl
        Me.tpgBaseBootstrapBoxPlots = New System.Windows.Forms.TabPage
        Me.SplitContainer19 = New System.Windows.Forms.SplitContainer
        Me.pbxBootBoxPlot0 = New System.Windows.Forms.PictureBox
        Me.pbxBootBoxPlot1 = New System.Windows.Forms.PictureBox
        Me.tspBootBoxPlots = New System.Windows.Forms.ToolStrip
        Me.tscbBBSRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbBBSFactors = New System.Windows.Forms.ToolStripComboBox
        Me.tpgBaseBootstrapSummary = New System.Windows.Forms.TabPage
        Me.txtBSSummary = New System.Windows.Forms.TextBox
        Me.tpgBaseModelBSDISPResults = New System.Windows.Forms.TabPage
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpgBaseBSDISPBoxPlots = New System.Windows.Forms.TabPage
        Me.SplitContainer24 = New System.Windows.Forms.SplitContainer
        Me.pbxBaseBSDISPBoxPlot0 = New System.Windows.Forms.PictureBox
        Me.pbxBaseBSDISPBoxPlot1 = New System.Windows.Forms.PictureBox
        Me.tspBaseBSDISPBoxPlots = New System.Windows.Forms.ToolStrip
        Me.tscbBaseBSDISPRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbBaseBSDISPFactors = New System.Windows.Forms.ToolStripComboBox
        Me.tpgBaseBSDISPSummary = New System.Windows.Forms.TabPage
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtBaseBSDISPSummary = New System.Windows.Forms.TextBox
        Me.tpgBaseModelDISPResults = New System.Windows.Forms.TabPage
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.tpgBaseDISPBoxPlots = New System.Windows.Forms.TabPage
        Me.SplitContainer25 = New System.Windows.Forms.SplitContainer
        Me.pbxBaseDISPBoxPlot0 = New System.Windows.Forms.PictureBox
        Me.pbxBaseDISPBoxPlot1 = New System.Windows.Forms.PictureBox
        Me.tspBaseDISPBoxPlots = New System.Windows.Forms.ToolStrip
        Me.tscbBaseDISPRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbBaseDISPFactors = New System.Windows.Forms.ToolStripComboBox
        Me.tpgBaseDISPSummary = New System.Windows.Forms.TabPage
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.txtBaseDISPSummary = New System.Windows.Forms.TextBox
        Me.tpgBaseEESummary = New System.Windows.Forms.TabPage
        Me.tsEESummary = New System.Windows.Forms.ToolStrip
        Me.tscbEESRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbEESFactors = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tttbIRMax = New System.Windows.Forms.ToolStripTextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.SplitContainer26 = New System.Windows.Forms.SplitContainer
        Me.pbxEESConcentration = New System.Windows.Forms.PictureBox
        Me.pbxEESRatio = New System.Windows.Forms.PictureBox
        Me.tpgRotationalTools = New System.Windows.Forms.TabPage
        Me.tcRotationalTools = New System.Windows.Forms.TabControl
        Me.tpgFpeakRotation = New System.Windows.Forms.TabPage
        Me.tcFpeakRotation = New System.Windows.Forms.TabControl
        Me.tpgFpeakModelRuns = New System.Windows.Forms.TabPage
        Me.gbxFpeakBootstrapping = New System.Windows.Forms.GroupBox
        Me.btnFpeakSuggestBS = New System.Windows.Forms.Button
        Me.btnStartFpeakBootRuns = New System.Windows.Forms.Button
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtFpeakBootBlockSize = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtNumFpeakBootRuns = New System.Windows.Forms.TextBox
        Me.txtFpeakBootRandomSeed = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtFpeakMinCorr = New System.Windows.Forms.TextBox
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.btnSaveNotes = New System.Windows.Forms.Button
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.gbxFpeakRuns = New System.Windows.Forms.GroupBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.chkFpeak2 = New System.Windows.Forms.CheckBox
        Me.txtFpeak2 = New System.Windows.Forms.TextBox
        Me.chkFpeak3 = New System.Windows.Forms.CheckBox
        Me.txtFpeak3 = New System.Windows.Forms.TextBox
        Me.chkFpeak4 = New System.Windows.Forms.CheckBox
        Me.txtFpeak4 = New System.Windows.Forms.TextBox
        Me.chkFpeak5 = New System.Windows.Forms.CheckBox
        Me.txtFpeak5 = New System.Windows.Forms.TextBox
        Me.chkFpeak1 = New System.Windows.Forms.CheckBox
        Me.txtFpeak1 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.txtSelectedFpeakBaseRun = New System.Windows.Forms.TextBox
        Me.btnStartFpeakRuns = New System.Windows.Forms.Button
        Me.gbxFpeakProgress = New System.Windows.Forms.GroupBox
        Me.btnStopFpeakRuns = New System.Windows.Forms.Button
        Me.pgbFpeakRun = New System.Windows.Forms.ProgressBar
        Me.gbxFpeakRunSummary = New System.Windows.Forms.GroupBox
        Me.dgvFpeakRuns = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Strength = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dQRobust = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.percentdQrobust = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Aux = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tpgFpeakProfilesContribs = New System.Windows.Forms.TabPage
        Me.tspFpeakProfileContrib = New System.Windows.Forms.ToolStrip
        Me.tsbFpeakMassUnits = New System.Windows.Forms.ToolStripButton
        Me.tscbFP = New System.Windows.Forms.ToolStripComboBox
        Me.tscbFPFactors = New System.Windows.Forms.ToolStripComboBox
        Me.SplitContainer13 = New System.Windows.Forms.SplitContainer
        Me.pbxFpeakSpeciesProfile = New System.Windows.Forms.PictureBox
        Me.pbxFpeakFactorContributions = New System.Windows.Forms.PictureBox
        Me.tpgFpeakFactorFingerprints = New System.Windows.Forms.TabPage
        Me.tspFFF = New System.Windows.Forms.ToolStrip
        Me.tscbFFFRuns = New System.Windows.Forms.ToolStripComboBox
        Me.pbxFpeakFactorFingerprints = New System.Windows.Forms.PictureBox
        Me.tpgFpeakFactorContributions = New System.Windows.Forms.TabPage
        Me.pnlFpFTimeSeries = New System.Windows.Forms.Panel
        Me.pbxFpFTimeSeries = New System.Windows.Forms.PictureBox
        Me.SplitContainer23 = New System.Windows.Forms.SplitContainer
        Me.dgvFpPieChart = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn46 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn47 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn48 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn49 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn50 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn51 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn52 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn53 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pbxFpPieChart = New System.Windows.Forms.PictureBox
        Me.tspFPPieChart = New System.Windows.Forms.ToolStrip
        Me.tscbFpPCRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tpgFpeakDiag = New System.Windows.Forms.TabPage
        Me.rtbFpeakDiag = New System.Windows.Forms.RichTextBox
        Me.tpgFpeakBootstrapBoxPlots = New System.Windows.Forms.TabPage
        Me.tspFpeakBootBoxPlots = New System.Windows.Forms.ToolStrip
        Me.tscbFBSRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbFBSFactors = New System.Windows.Forms.ToolStripComboBox
        Me.SplitContainer22 = New System.Windows.Forms.SplitContainer
        Me.pbxFpeakBootBoxPlot0 = New System.Windows.Forms.PictureBox
        Me.pbxFpeakBootBoxPlot1 = New System.Windows.Forms.PictureBox
        Me.tpgFpeakBootstrapSummary = New System.Windows.Forms.TabPage
        Me.txtFpeakBSSummary = New System.Windows.Forms.TextBox
        Me.tpgFpeakGSpace = New System.Windows.Forms.TabPage
        Me.tspFpeakGSScatterPlot = New System.Windows.Forms.ToolStrip
        Me.BaseRun = New System.Windows.Forms.ToolStripButton
        Me.Delta = New System.Windows.Forms.ToolStripButton
        Me.tscbFPGS = New System.Windows.Forms.ToolStripComboBox
        Me.scRT_FRN_GSP = New System.Windows.Forms.SplitContainer
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.SplitContainer15 = New System.Windows.Forms.SplitContainer
        Me.Label15 = New System.Windows.Forms.Label
        Me.lstFpGSSPYAxis = New System.Windows.Forms.ListBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.lstFpGSSPXAxis = New System.Windows.Forms.ListBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.pbxFpeakGSScatterPlot = New System.Windows.Forms.PictureBox
        Me.tpgGControls = New System.Windows.Forms.TabPage
        Me.tcConstraints = New System.Windows.Forms.TabControl
        Me.tpgConstrainedRun = New System.Windows.Forms.TabPage
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.gbxConstrainedDISP = New System.Windows.Forms.GroupBox
        Me.dgvConstrainedBSDISP = New System.Windows.Forms.DataGridView
        Me.dgvcDISP3 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn55 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcCat3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn58 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnStartConstrainedBSDISPRuns = New System.Windows.Forms.Button
        Me.gbxConstrainedBootstrapping = New System.Windows.Forms.GroupBox
        Me.btnConstrainedSuggestBS = New System.Windows.Forms.Button
        Me.btnStartConstrainedBootRuns = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtConstrainedBootBlockSize = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtNumConstrainedBootRuns = New System.Windows.Forms.TextBox
        Me.txtConstrainedBootRandomSeed = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtConstrainedMinCorr = New System.Windows.Forms.TextBox
        Me.gbxConstraintDISPRuns = New System.Windows.Forms.GroupBox
        Me.btnStartConstrainedDISPRuns = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtSelectedConstrainedDISPBaseRun = New System.Windows.Forms.TextBox
        Me.gbxExpressions = New System.Windows.Forms.GroupBox
        Me.dgvExpressions = New System.Windows.Forms.DataGridView
        Me.dgvcExpression = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcdQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcContribution = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcExpressionIndices = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcPercentdQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gbxExpressionBuilder = New System.Windows.Forms.GroupBox
        Me.gbxCustom = New System.Windows.Forms.GroupBox
        Me.btnExpClear = New System.Windows.Forms.Button
        Me.optProfiles = New System.Windows.Forms.RadioButton
        Me.btnFactorElement = New System.Windows.Forms.Button
        Me.optContributions = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtExpression = New System.Windows.Forms.TextBox
        Me.btnTimes = New System.Windows.Forms.Button
        Me.lstExpFactor = New System.Windows.Forms.ListBox
        Me.btnDivide = New System.Windows.Forms.Button
        Me.lblFactor = New System.Windows.Forms.Label
        Me.btnMinus = New System.Windows.Forms.Button
        Me.lstExpElement = New System.Windows.Forms.ListBox
        Me.btnPlus = New System.Windows.Forms.Button
        Me.lblElement = New System.Windows.Forms.Label
        Me.btnCustomAddExpression = New System.Windows.Forms.Button
        Me.gbxRatio = New System.Windows.Forms.GroupBox
        Me.txtRatioValue = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.lstRatioSpecies2 = New System.Windows.Forms.ListBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.lstRatioFactor = New System.Windows.Forms.ListBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.lstRatioSpecies1 = New System.Windows.Forms.ListBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.btnRatioAddExpression = New System.Windows.Forms.Button
        Me.gbxMassBalance = New System.Windows.Forms.GroupBox
        Me.btnClearRight = New System.Windows.Forms.Button
        Me.btnClearLeft = New System.Windows.Forms.Button
        Me.btnMBAddRight = New System.Windows.Forms.Button
        Me.btnMBAddLeft = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtMBRight = New System.Windows.Forms.TextBox
        Me.txtMBLeft = New System.Windows.Forms.TextBox
        Me.txtMBCoef = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.lstMBFactor = New System.Windows.Forms.ListBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.lstMBSpecies = New System.Windows.Forms.ListBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.btnMBAddExpression = New System.Windows.Forms.Button
        Me.optCustom = New System.Windows.Forms.RadioButton
        Me.optRatio = New System.Windows.Forms.RadioButton
        Me.optMassBalance = New System.Windows.Forms.RadioButton
        Me.btnShowHide = New System.Windows.Forms.Button
        Me.btnRemoveAllExpressions = New System.Windows.Forms.Button
        Me.btnRemoveSelectedExpressions = New System.Windows.Forms.Button
        Me.gbxConstraints = New System.Windows.Forms.GroupBox
        Me.btnAddConstraints = New System.Windows.Forms.Button
        Me.btnRemoveAllConstraints = New System.Windows.Forms.Button
        Me.btnRemoveSelectedConstraints = New System.Windows.Forms.Button
        Me.dgvConstraints = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Element = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Type = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Target = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Min = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Max = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvcPctdQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gbxConstrainedRun = New System.Windows.Forms.GroupBox
        Me.dgvConstrainedRuns = New System.Windows.Forms.DataGridView
        Me.dgvcdQRobust = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PctDQRobust = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.QAux = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtSelectedConstrainedBaseRun = New System.Windows.Forms.TextBox
        Me.btnStartConstrainedRuns = New System.Windows.Forms.Button
        Me.gbxAdvRunProgress = New System.Windows.Forms.GroupBox
        Me.btnStopConstrainedRuns = New System.Windows.Forms.Button
        Me.pgbConstrainedRun = New System.Windows.Forms.ProgressBar
        Me.tpgConstrainedProfilesContributions = New System.Windows.Forms.TabPage
        Me.tspConstrainedProfileContrib = New System.Windows.Forms.ToolStrip
        Me.tsbConstrainedMassUnits = New System.Windows.Forms.ToolStripButton
        Me.tsbConstrainedQQexp = New System.Windows.Forms.ToolStripButton
        Me.tscbCPCFactors = New System.Windows.Forms.ToolStripComboBox
        Me.SplitContainer16 = New System.Windows.Forms.SplitContainer
        Me.pbxConstrainedSpeciesProfile = New System.Windows.Forms.PictureBox
        Me.pbxConstrainedFactorContributions = New System.Windows.Forms.PictureBox
        Me.tpgConstrainedFactorFingerprints = New System.Windows.Forms.TabPage
        Me.pbxConstrainedFactorFingerprints = New System.Windows.Forms.PictureBox
        Me.tpgConstrainedGSpacePlot = New System.Windows.Forms.TabPage
        Me.scRT_C_GSP = New System.Windows.Forms.SplitContainer
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.SplitContainer18 = New System.Windows.Forms.SplitContainer
        Me.Label20 = New System.Windows.Forms.Label
        Me.lstConstrainedGSSPYAxis = New System.Windows.Forms.ListBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.lstConstrainedGSSPXAxis = New System.Windows.Forms.ListBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.pbxConstrainedGSScatterPlot = New System.Windows.Forms.PictureBox
        Me.tspConstrainedGSScatterPlot = New System.Windows.Forms.ToolStrip
        Me.tpgConstrainedFactorContributions = New System.Windows.Forms.TabPage
        Me.pnlCFTimeSeries = New System.Windows.Forms.Panel
        Me.pbxCFTimeSeries = New System.Windows.Forms.PictureBox
        Me.SplitContainer21 = New System.Windows.Forms.SplitContainer
        Me.dgvCPieChart = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn44 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pbxCPieChart = New System.Windows.Forms.PictureBox
        Me.tpgConstrainedDiagnostics = New System.Windows.Forms.TabPage
        Me.rtbConstrainedDiag = New System.Windows.Forms.RichTextBox
        Me.tpgConstrainedBootstrapBoxPlots = New System.Windows.Forms.TabPage
        Me.SplitContainer20 = New System.Windows.Forms.SplitContainer
        Me.pbxConstrainedBootBoxPlot0 = New System.Windows.Forms.PictureBox
        Me.pbxConstrainedBootBoxPlot1 = New System.Windows.Forms.PictureBox
        Me.tspConstrainedBootBoxPlots = New System.Windows.Forms.ToolStrip
        Me.tscbCBSRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbCBSFactors = New System.Windows.Forms.ToolStripComboBox
        Me.tpgConstrainedBootstrapSummary = New System.Windows.Forms.TabPage
        Me.txtConstrainedBSSummary = New System.Windows.Forms.TextBox
        Me.tpgConstrainedBSDISPBoxPlots = New System.Windows.Forms.TabPage
        Me.tpgConstrainedBSDISPSummary = New System.Windows.Forms.TabPage
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.txtConstrainedBSDISPSummary = New System.Windows.Forms.TextBox
        Me.tpgConstrainedDISPSummary = New System.Windows.Forms.TabPage
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.txtConstrainedDISPSummary = New System.Windows.Forms.TextBox
        Me.tpgConstrainedEESummary = New System.Windows.Forms.TabPage
        Me.tsCEESummary = New System.Windows.Forms.ToolStrip
        Me.tscbCEESRuns = New System.Windows.Forms.ToolStripComboBox
        Me.tscbCEESFactors = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.tttbCIRMax = New System.Windows.Forms.ToolStripTextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.SplitContainer27 = New System.Windows.Forms.SplitContainer
        Me.pbxCEESConcentration = New System.Windows.Forms.PictureBox
        Me.pbxCEESRatio = New System.Windows.Forms.PictureBox
        Me.tpgHelp = New System.Windows.Forms.TabPage
        Me.tcHelp = New System.Windows.Forms.TabControl
        Me.tpgAbout = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pbxAbout = New System.Windows.Forms.PictureBox
        Me.txtAboutDesc = New System.Windows.Forms.TextBox
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.lblAboutVer = New System.Windows.Forms.Label
        Me.tpgUserGuide = New System.Windows.Forms.TabPage
        Me.wbUserGuide = New System.Windows.Forms.WebBrowser
        Me.tpgReleaseNotes = New System.Windows.Forms.TabPage
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.tpgAcknowledgements = New System.Windows.Forms.TabPage
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.EnableEditingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVTS = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVSP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVFG = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVSL = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVTB = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVSB = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVQC = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWRC = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWSC = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuWTH = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWTV = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWAI = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHAcknowledgments = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ssMain = New System.Windows.Forms.StatusStrip
        Me.tsslHelp = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslWidth = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssl1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssl2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssl3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssl4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssl5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssl6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.mnuFOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHUG = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.tcMain.SuspendLayout()
        Me.tpgInputData.SuspendLayout()
        Me.tcInputData.SuspendLayout()
        Me.tpgDataFiles.SuspendLayout()
        Me.gbxProgramConfig.SuspendLayout()
        Me.gbxOutputFiles.SuspendLayout()
        Me.gbxInputFiles.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tpgConcentrationUncertainty.SuspendLayout()
        Me.scMD_CU.Panel1.SuspendLayout()
        Me.scMD_CU.Panel2.SuspendLayout()
        Me.scMD_CU.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvInputData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pbxCUScatterPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsGraph.SuspendLayout()
        Me.tpgConcentrationScatterPlot.SuspendLayout()
        Me.scMD_CSP.Panel1.SuspendLayout()
        Me.scMD_CSP.Panel2.SuspendLayout()
        Me.scMD_CSP.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.pbxCScatterPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgConcentrationTimeSeries.SuspendLayout()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.scMD_CTS2.Panel1.SuspendLayout()
        Me.scMD_CTS2.Panel2.SuspendLayout()
        Me.scMD_CTS2.SuspendLayout()
        CType(Me.pbxCTimeSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgDataExceptions.SuspendLayout()
        Me.cmsText.SuspendLayout()
        Me.tpgModelExecution.SuspendLayout()
        Me.tcModelExecution.SuspendLayout()
        Me.tpgBaseModelRuns.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.gbxBaseDISP.SuspendLayout()
        CType(Me.dgvBaseBSDISP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBootRuns.SuspendLayout()
        Me.gbxDISPRuns.SuspendLayout()
        Me.gbxFactorNames.SuspendLayout()
        CType(Me.dgvFactorNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBaseRuns.SuspendLayout()
        Me.gbxBaseRunSummary.SuspendLayout()
        CType(Me.dgvBaseRuns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBaseRunProgress.SuspendLayout()
        Me.tpgBaseModelResults.SuspendLayout()
        Me.tcBaseModelResults.SuspendLayout()
        Me.tpgResidualAnalysis.SuspendLayout()
        CType(Me.pbxHistogram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvResiduals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspResidAnal.SuspendLayout()
        Me.tpgObservedPredictedSP.SuspendLayout()
        Me.tspOPScatterPlot.SuspendLayout()
        Me.scBM_BMR_OPSP.Panel1.SuspendLayout()
        Me.scBM_BMR_OPSP.Panel2.SuspendLayout()
        Me.scBM_BMR_OPSP.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvBaseStats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.pbxOPScatterPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgObservedPredictedTS.SuspendLayout()
        Me.tspOPTimeSeries.SuspendLayout()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.pbxOPTimeSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgProfilesContributions.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.pbxSpeciesProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFactorContributions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspProfileContrib.SuspendLayout()
        Me.tpgFactorFingerprints.SuspendLayout()
        CType(Me.pbxFactorFingerprints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspBFF.SuspendLayout()
        Me.tpgAggregateContributions.SuspendLayout()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.Panel2.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        CType(Me.pbxBP0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer12.Panel1.SuspendLayout()
        Me.SplitContainer12.Panel2.SuspendLayout()
        Me.SplitContainer12.SuspendLayout()
        CType(Me.pbxBP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxBP2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspAggContribs.SuspendLayout()
        Me.tpgGSpacePlot.SuspendLayout()
        Me.scBM_BMR_GSP.Panel1.SuspendLayout()
        Me.scBM_BMR_GSP.Panel2.SuspendLayout()
        Me.scBM_BMR_GSP.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.pbxGSScatterPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspGSScatterPlot.SuspendLayout()
        Me.ToolStrip9.SuspendLayout()
        Me.tpgFactorContributions.SuspendLayout()
        Me.pnlBFTimeSeries.SuspendLayout()
        CType(Me.pbxBFTimeSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        CType(Me.dgvFPieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFPieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspFPieChart.SuspendLayout()
        Me.tpgDiagnostics.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.tpgBaseModelBootstrapResults.SuspendLayout()
        Me.tcBootstrapResults.SuspendLayout()
        Me.tpgBaseBootstrapBoxPlots.SuspendLayout()
        Me.SplitContainer19.Panel1.SuspendLayout()
        Me.SplitContainer19.Panel2.SuspendLayout()
        Me.SplitContainer19.SuspendLayout()
        CType(Me.pbxBootBoxPlot0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxBootBoxPlot1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspBootBoxPlots.SuspendLayout()
        Me.tpgBaseBootstrapSummary.SuspendLayout()
        Me.tpgBaseModelBSDISPResults.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpgBaseBSDISPBoxPlots.SuspendLayout()
        Me.SplitContainer24.Panel1.SuspendLayout()
        Me.SplitContainer24.Panel2.SuspendLayout()
        Me.SplitContainer24.SuspendLayout()
        CType(Me.pbxBaseBSDISPBoxPlot0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxBaseBSDISPBoxPlot1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspBaseBSDISPBoxPlots.SuspendLayout()
        Me.tpgBaseBSDISPSummary.SuspendLayout()
        Me.tpgBaseModelDISPResults.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.tpgBaseDISPBoxPlots.SuspendLayout()
        Me.SplitContainer25.Panel1.SuspendLayout()
        Me.SplitContainer25.Panel2.SuspendLayout()
        Me.SplitContainer25.SuspendLayout()
        CType(Me.pbxBaseDISPBoxPlot0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxBaseDISPBoxPlot1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspBaseDISPBoxPlots.SuspendLayout()
        Me.tpgBaseDISPSummary.SuspendLayout()
        Me.tpgBaseEESummary.SuspendLayout()
        Me.tsEESummary.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SplitContainer26.Panel1.SuspendLayout()
        Me.SplitContainer26.Panel2.SuspendLayout()
        Me.SplitContainer26.SuspendLayout()
        CType(Me.pbxEESConcentration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxEESRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgRotationalTools.SuspendLayout()
        Me.tcRotationalTools.SuspendLayout()
        Me.tpgFpeakRotation.SuspendLayout()
        Me.tcFpeakRotation.SuspendLayout()
        Me.tpgFpeakModelRuns.SuspendLayout()
        Me.gbxFpeakBootstrapping.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.gbxFpeakRuns.SuspendLayout()
        Me.gbxFpeakProgress.SuspendLayout()
        Me.gbxFpeakRunSummary.SuspendLayout()
        CType(Me.dgvFpeakRuns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgFpeakProfilesContribs.SuspendLayout()
        Me.tspFpeakProfileContrib.SuspendLayout()
        Me.SplitContainer13.Panel1.SuspendLayout()
        Me.SplitContainer13.Panel2.SuspendLayout()
        Me.SplitContainer13.SuspendLayout()
        CType(Me.pbxFpeakSpeciesProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFpeakFactorContributions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgFpeakFactorFingerprints.SuspendLayout()
        Me.tspFFF.SuspendLayout()
        CType(Me.pbxFpeakFactorFingerprints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgFpeakFactorContributions.SuspendLayout()
        Me.pnlFpFTimeSeries.SuspendLayout()
        CType(Me.pbxFpFTimeSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer23.Panel1.SuspendLayout()
        Me.SplitContainer23.Panel2.SuspendLayout()
        Me.SplitContainer23.SuspendLayout()
        CType(Me.dgvFpPieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFpPieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspFPPieChart.SuspendLayout()
        Me.tpgFpeakDiag.SuspendLayout()
        Me.tpgFpeakBootstrapBoxPlots.SuspendLayout()
        Me.tspFpeakBootBoxPlots.SuspendLayout()
        Me.SplitContainer22.Panel1.SuspendLayout()
        Me.SplitContainer22.Panel2.SuspendLayout()
        Me.SplitContainer22.SuspendLayout()
        CType(Me.pbxFpeakBootBoxPlot0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFpeakBootBoxPlot1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgFpeakBootstrapSummary.SuspendLayout()
        Me.tpgFpeakGSpace.SuspendLayout()
        Me.tspFpeakGSScatterPlot.SuspendLayout()
        Me.scRT_FRN_GSP.Panel1.SuspendLayout()
        Me.scRT_FRN_GSP.Panel2.SuspendLayout()
        Me.scRT_FRN_GSP.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.SplitContainer15.Panel1.SuspendLayout()
        Me.SplitContainer15.Panel2.SuspendLayout()
        Me.SplitContainer15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        CType(Me.pbxFpeakGSScatterPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgGControls.SuspendLayout()
        Me.tcConstraints.SuspendLayout()
        Me.tpgConstrainedRun.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.gbxConstrainedDISP.SuspendLayout()
        CType(Me.dgvConstrainedBSDISP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxConstrainedBootstrapping.SuspendLayout()
        Me.gbxConstraintDISPRuns.SuspendLayout()
        Me.gbxExpressions.SuspendLayout()
        CType(Me.dgvExpressions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxExpressionBuilder.SuspendLayout()
        Me.gbxCustom.SuspendLayout()
        Me.gbxRatio.SuspendLayout()
        Me.gbxMassBalance.SuspendLayout()
        Me.gbxConstraints.SuspendLayout()
        CType(Me.dgvConstraints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxConstrainedRun.SuspendLayout()
        CType(Me.dgvConstrainedRuns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAdvRunProgress.SuspendLayout()
        Me.tpgConstrainedProfilesContributions.SuspendLayout()
        Me.tspConstrainedProfileContrib.SuspendLayout()
        Me.SplitContainer16.Panel1.SuspendLayout()
        Me.SplitContainer16.Panel2.SuspendLayout()
        Me.SplitContainer16.SuspendLayout()
        CType(Me.pbxConstrainedSpeciesProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
        Me.InitializeComponentPart8()
        Me.InitializeComponentPart9()
        Me.InitializeComponentPart10()
        Me.InitializeComponentPart11()
    End Sub

End Class
