' Declares the state of the Main form: one field per Windows Forms control of a large tabbed
' window, a block of private TabPage references, and a few plain fields for flags, file names,
' graph mouse tracking and species counts. The controls include menus, tool strips, data grids,
' picture boxes, split containers and file dialogs. All are instance fields, so every member of
' one Main instance reads and writes the same copies. None has an initializer, so each starts at
' its type's default: Nothing for objects and strings, False for Booleans, zero for numbers, and
' all-zero Point and Rectangle values.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Bytescout.Spreadsheet
Imports Extreme
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private and not WithEvents, unlike the control fields below, so only this class can reach it
    ''' and no Handles clause can bind to it. Its type is the IContainer interface, so any container
    ''' implementation can be assigned. A standard Container disposes each component added to it
    ''' when the container itself is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. WithEvents lets a
    ''' method in this class subscribe to the control's events with a Handles clause. Visual Basic
    ''' wraps each WithEvents field in a property, so assigning a new control moves those handlers
    ''' from the old instance to the new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents mnuFOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableEditingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVSP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVFG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVSL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVTB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVSB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVQC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWSC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWTH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWTV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWAI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHUG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHAcknowledgments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Kept as a field, so one dialog object and any properties set on it last across showings
    ''' rather than being rebuilt on each use.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tpgInputData As System.Windows.Forms.TabPage
    Friend WithEvents tcInputData As System.Windows.Forms.TabControl
    Friend WithEvents tpgConcentrationScatterPlot As System.Windows.Forms.TabPage
    Friend WithEvents tpgConcentrationUncertainty As System.Windows.Forms.TabPage
    Friend WithEvents pbxCUScatterPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnBad As System.Windows.Forms.Button
    Friend WithEvents btnWeak As System.Windows.Forms.Button
    Friend WithEvents btnStrong As System.Windows.Forms.Button
    Friend WithEvents dgvInputData As System.Windows.Forms.DataGridView
    Friend WithEvents tpgResidualAnalysis As System.Windows.Forms.TabPage
    Friend WithEvents tpgProfilesContributions As System.Windows.Forms.TabPage
    Friend WithEvents tpgAggregateContributions As System.Windows.Forms.TabPage
    Friend WithEvents tpgObservedPredictedSP As System.Windows.Forms.TabPage
    Friend WithEvents tpgBaseBootstrapSummary As System.Windows.Forms.TabPage
    Friend WithEvents tpgBaseBootstrapBoxPlots As System.Windows.Forms.TabPage
    Friend WithEvents tpgFactorContributions As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspProfileContrib As System.Windows.Forms.ToolStrip
    Friend WithEvents tspAggContribs As System.Windows.Forms.ToolStrip
    Friend WithEvents tspOPScatterPlot As System.Windows.Forms.ToolStrip
    Friend WithEvents tspFPieChart As System.Windows.Forms.ToolStrip
    Friend WithEvents pbxFPieChart As System.Windows.Forms.PictureBox
    Friend WithEvents dgvFPieChart As System.Windows.Forms.DataGridView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents tpgGSpacePlot As System.Windows.Forms.TabPage
    Friend WithEvents dgvResiduals As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' RadioButtons that share one parent container uncheck each other automatically while
    ''' AutoCheck is on, which is its default. Buttons in different containers do not affect each
    ''' other.
    ''' </summary>
    Friend WithEvents optDatesBySpecies As System.Windows.Forms.RadioButton
    Friend WithEvents txtASRGT As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents optSpeciesByDates As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridViewTextBoxColumn36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBaseStats As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip9 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel19 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton85 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton86 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton87 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton88 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel20 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton89 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton90 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton91 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton92 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton93 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton94 As System.Windows.Forms.ToolStripButton
    Friend WithEvents pbxHistogram As System.Windows.Forms.PictureBox
    Friend WithEvents lstSpecies As System.Windows.Forms.ListBox
    Friend WithEvents pbxOPScatterPlot As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Like OpenFileDialog1, a single instance is held for the form's lifetime, so it can be shown
    ''' again with the same object.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pbxBootBoxPlot0 As System.Windows.Forms.PictureBox
    Friend WithEvents tspBootBoxPlots As System.Windows.Forms.ToolStrip
    Friend WithEvents tspGSScatterPlot As System.Windows.Forms.ToolStrip
    Friend WithEvents txtBSSummary As System.Windows.Forms.TextBox
    Friend WithEvents tspResidAnal As System.Windows.Forms.ToolStrip
    Friend WithEvents pbxBP0 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxBP1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxBP2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxBootBoxPlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmsGraph As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiPullToX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAsGIFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsBMPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsPNGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsTIFFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FloatingWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssl2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssl3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxSpeciesProfile As System.Windows.Forms.PictureBox
    Friend WithEvents pbxFactorContributions As System.Windows.Forms.PictureBox
    Friend WithEvents scMD_CU As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents scBM_BMR_OPSP As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GraphEachFactor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpgModelExecution As System.Windows.Forms.TabPage
    Friend WithEvents gbxBootRuns As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtSelectedBootstrapBaseRun As System.Windows.Forms.TextBox
    Friend WithEvents btnStartBootRuns As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtBootBlockSize As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtBootRandomSeed As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtNumBootRuns As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtMinCorr As System.Windows.Forms.TextBox
    Friend WithEvents gbxBaseRunProgress As System.Windows.Forms.GroupBox
    Friend WithEvents btnStopRuns As System.Windows.Forms.Button
    Friend WithEvents pgbRuns As System.Windows.Forms.ProgressBar
    Friend WithEvents gbxBaseRuns As System.Windows.Forms.GroupBox
    Friend WithEvents lblSeedNumber As System.Windows.Forms.Label
    Friend WithEvents txtSeedNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtNumBaseRuns As System.Windows.Forms.TextBox
    Friend WithEvents btnStartBaseRuns As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtNumBaseFactors As System.Windows.Forms.TextBox
    Friend WithEvents gbxBaseRunSummary As System.Windows.Forms.GroupBox
    Friend WithEvents dgvBaseRuns As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QTrue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpgConcentrationTimeSeries As System.Windows.Forms.TabPage
    Friend WithEvents tpgObservedPredictedTS As System.Windows.Forms.TabPage
    Friend WithEvents tpgDiagnostics As System.Windows.Forms.TabPage
    Friend WithEvents tpgFpeakProfilesContribs As System.Windows.Forms.TabPage
    Friend WithEvents tpgFpeakGSpace As System.Windows.Forms.TabPage
    Friend WithEvents tspFpeakGSScatterPlot As System.Windows.Forms.ToolStrip
    Friend WithEvents chkAutoscaleHistogram As System.Windows.Forms.CheckBox
    Friend WithEvents scMD_CSP As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lstCSPXAxis As System.Windows.Forms.ListBox
    Friend WithEvents lstCSPYAxis As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pbxCScatterPlot As System.Windows.Forms.PictureBox
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents pbxCTimeSeries As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' In a CheckedListBox the checked state of an item is separate from its selection:
    ''' CheckedItems and CheckedIndices can differ from SelectedItems and SelectedIndex.
    ''' </summary>
    Friend WithEvents clbSpecies As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnClearSelections As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSamples As System.Windows.Forms.Button
    Friend WithEvents btnIncludeSamples As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents tpgDataExceptions As System.Windows.Forms.TabPage
    Friend WithEvents txtDataExceptions As System.Windows.Forms.TextBox
    Friend WithEvents rtbBaseDiag As System.Windows.Forms.RichTextBox
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents lbSpecies As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents pbxOPTimeSeries As System.Windows.Forms.PictureBox
    Friend WithEvents scBM_BMR_GSP As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer9 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lstGSSPYAxis As System.Windows.Forms.ListBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lstGSSPXAxis As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents pbxGSScatterPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnSuggestBS As System.Windows.Forms.Button
    Friend WithEvents SplitContainer10 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer11 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer12 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnTotalVar As System.Windows.Forms.Button
    Friend WithEvents tsbMassUnits As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssl1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssl4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tpgFpeakDiag As System.Windows.Forms.TabPage
    Friend WithEvents rtbFpeakDiag As System.Windows.Forms.RichTextBox
    Friend WithEvents SplitContainer13 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxFpeakSpeciesProfile As System.Windows.Forms.PictureBox
    Friend WithEvents btnSaveConfigAs As System.Windows.Forms.Button
    Friend WithEvents btnLoadConc As System.Windows.Forms.Button
    Friend WithEvents btnLoadUnc As System.Windows.Forms.Button
    Friend WithEvents lblDirtyConfig As System.Windows.Forms.Label
    Friend WithEvents tsslHelp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslWidth As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents gbxCustom As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These three radio buttons follow the same rule given for optDatesBySpecies. They clear each
    ''' other only when they sit in the same container.
    ''' </summary>
    Friend WithEvents optCustom As System.Windows.Forms.RadioButton
    Friend WithEvents optRatio As System.Windows.Forms.RadioButton
    Friend WithEvents optMassBalance As System.Windows.Forms.RadioButton
    Friend WithEvents gbxRatio As System.Windows.Forms.GroupBox
    Friend WithEvents lstRatioFactor As System.Windows.Forms.ListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lstRatioSpecies1 As System.Windows.Forms.ListBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnRatioAddExpression As System.Windows.Forms.Button
    Friend WithEvents lstRatioSpecies2 As System.Windows.Forms.ListBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtRatioValue As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents gbxMassBalance As System.Windows.Forms.GroupBox
    Friend WithEvents txtMBCoef As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lstMBFactor As System.Windows.Forms.ListBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lstMBSpecies As System.Windows.Forms.ListBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents btnMBAddExpression As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtMBRight As System.Windows.Forms.TextBox
    Friend WithEvents txtMBLeft As System.Windows.Forms.TextBox
    Friend WithEvents btnMBAddLeft As System.Windows.Forms.Button
    Friend WithEvents btnMBAddRight As System.Windows.Forms.Button
    Friend WithEvents btnClearRight As System.Windows.Forms.Button
    Friend WithEvents btnClearLeft As System.Windows.Forms.Button
    Friend WithEvents gbxFactorNames As System.Windows.Forms.GroupBox
    Friend WithEvents dgvFactorNames As System.Windows.Forms.DataGridView
    Friend WithEvents btnUpdateDiagFiles As System.Windows.Forms.Button
    Friend WithEvents btnApplyToAllRuns As System.Windows.Forms.Button
    Friend WithEvents gbxDISPRuns As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartDISPRuns As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtSelectedDISPBaseRun As System.Windows.Forms.TextBox
    Friend WithEvents gbxConstraintDISPRuns As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartConstrainedDISPRuns As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtSelectedConstrainedDISPBaseRun As System.Windows.Forms.TextBox
    Friend WithEvents chkOutputLowestQ As System.Windows.Forms.CheckBox
    Friend WithEvents btnRebuildFactorNames As System.Windows.Forms.Button
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each of these ToolStripComboBox fields reports SelectedIndex -1 and SelectedItem Nothing
    ''' while no entry is chosen, including right after its Items are cleared. Code that reads them
    ''' must handle that case before indexing.
    ''' </summary>
    Friend WithEvents tscbResidualAnalysisRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbOPScatterPlotRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tspOPTimeSeries As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbOPTimeSeriesRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbPCRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbPCFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbACRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbACFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbBGSRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbFPCRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbBBSRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbBBSFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbFP As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbFPFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbFPGS As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BaseRun As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delta As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscbCPCFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbCBSRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbCBSFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveNotes As System.Windows.Forms.Button
    Friend WithEvents btnAddConstraints As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsText As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveToAFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAddToNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssAddToNotes As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEditConfig As System.Windows.Forms.Button
    Friend WithEvents tpgConstrainedFactorContributions As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer21 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvCPieChart As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn44 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbxCPieChart As System.Windows.Forms.PictureBox
    Friend WithEvents gbxFpeakBootstrapping As System.Windows.Forms.GroupBox
    Friend WithEvents btnFpeakSuggestBS As System.Windows.Forms.Button
    Friend WithEvents btnStartFpeakBootRuns As System.Windows.Forms.Button
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtFpeakBootBlockSize As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtNumFpeakBootRuns As System.Windows.Forms.TextBox
    Friend WithEvents txtFpeakBootRandomSeed As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtFpeakMinCorr As System.Windows.Forms.TextBox
    Friend WithEvents dgvcExpression As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcdQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcContribution As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcExpressionIndices As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcPercentdQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsbBaseQQexp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbConstrainedQQexp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tpgFpeakBootstrapBoxPlots As System.Windows.Forms.TabPage
    Friend WithEvents tpgFpeakBootstrapSummary As System.Windows.Forms.TabPage
    Friend WithEvents tspFpeakBootBoxPlots As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbFBSRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbFBSFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SplitContainer22 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxFpeakBootBoxPlot0 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxFpeakBootBoxPlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtFpeakBSSummary As System.Windows.Forms.TextBox
    Friend WithEvents btnUnsort As System.Windows.Forms.Button
    Friend WithEvents tpgFpeakFactorContributions As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer23 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvFpPieChart As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn46 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn47 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn48 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn51 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn53 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbxFpPieChart As System.Windows.Forms.PictureBox
    Friend WithEvents tspFPPieChart As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbFpPCRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents dgvcdQRobust As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PctDQRobust As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QAux As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpgFactorFingerprints As System.Windows.Forms.TabPage
    Friend WithEvents pbxFactorFingerprints As System.Windows.Forms.PictureBox
    Friend WithEvents tspBFF As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbBFFRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents pnlBFTimeSeries As System.Windows.Forms.Panel
    Friend WithEvents pbxBFTimeSeries As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFpFTimeSeries As System.Windows.Forms.Panel
    Friend WithEvents pbxFpFTimeSeries As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCFTimeSeries As System.Windows.Forms.Panel
    Friend WithEvents pbxCFTimeSeries As System.Windows.Forms.PictureBox
    Friend WithEvents txtEMU As System.Windows.Forms.TextBox
    Friend WithEvents tpgFpeakFactorFingerprints As System.Windows.Forms.TabPage
    Friend WithEvents tpgConstrainedFactorFingerprints As System.Windows.Forms.TabPage
    Friend WithEvents tspFFF As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbFFFRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents pbxFpeakFactorFingerprints As System.Windows.Forms.PictureBox
    Friend WithEvents pbxConstrainedFactorFingerprints As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents gbxBaseDISP As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartBaseBSDISPRuns As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtOutputFileQualifier As System.Windows.Forms.TextBox
    Friend WithEvents dgvBaseBSDISP As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Each cell of a DataGridViewCheckBoxColumn shows a check box, and the cell's Value holds the
    ''' check state rather than text.
    ''' </summary>
    Friend WithEvents dgvcDISP As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn54 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcCat2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn56 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpgBaseModelBSDISPResults As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpgBaseBSDISPBoxPlots As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer24 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxBaseBSDISPBoxPlot0 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxBaseBSDISPBoxPlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents tspBaseBSDISPBoxPlots As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbBaseBSDISPRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbBaseBSDISPFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tpgBaseBSDISPSummary As System.Windows.Forms.TabPage
    Friend WithEvents txtBaseBSDISPSummary As System.Windows.Forms.TextBox
    Friend WithEvents tpgConstrainedBSDISPBoxPlots As System.Windows.Forms.TabPage
    Friend WithEvents tpgConstrainedBSDISPSummary As System.Windows.Forms.TabPage
    Friend WithEvents gbxConstrainedDISP As System.Windows.Forms.GroupBox
    Friend WithEvents dgvConstrainedBSDISP As System.Windows.Forms.DataGridView
    Friend WithEvents btnStartConstrainedBSDISPRuns As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Element As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Because this field is a class member named Type, an unqualified Type inside this class
    ''' resolves to this column rather than to System.Type imported from System. Write System.Type
    ''' or GetType(...) when the reflection type is meant.
    ''' </summary>
    Friend WithEvents Type As System.Windows.Forms.DataGridViewComboBoxColumn
    ''' <summary>
    ''' An unqualified Value elsewhere in this class refers to this column. Inside a property Set
    ''' accessor, the accessor's own Value parameter takes precedence instead.
    ''' </summary>
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Target As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Unqualified Min and Max in this class name these columns. Math.Min and Math.Max stay
    ''' reachable only when qualified.
    ''' </summary>
    Friend WithEvents Min As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Max As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcPctdQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcDISP3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn55 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcCat3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn58 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents tssl5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tpgConstrainedDISPSummary As System.Windows.Forms.TabPage
    Friend WithEvents txtConstrainedDISPSummary As System.Windows.Forms.TextBox
    Friend WithEvents tpgBaseModelDISPResults As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents tpgBaseDISPBoxPlots As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer25 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxBaseDISPBoxPlot0 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxBaseDISPBoxPlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents tspBaseDISPBoxPlots As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbBaseDISPRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbBaseDISPFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tpgBaseDISPSummary As System.Windows.Forms.TabPage
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseDISPSummary As System.Windows.Forms.TextBox
    Friend WithEvents tssl6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Strength As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dQRobust As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents percentdQrobust As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aux As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblUncWorksheetName As System.Windows.Forms.Label
    Friend WithEvents lblConcWorksheetName As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents txtConstrainedBSDISPSummary As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents chkLogScale As System.Windows.Forms.CheckBox
    Friend WithEvents tpgBaseEESummary As System.Windows.Forms.TabPage
    Friend WithEvents pbxEESConcentration As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tsEESummary As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbEESRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbEESFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SplitContainer26 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxEESRatio As System.Windows.Forms.PictureBox
    Friend WithEvents tpgConstrainedEESummary As System.Windows.Forms.TabPage
    Friend WithEvents tsCEESummary As System.Windows.Forms.ToolStrip
    Friend WithEvents tscbCEESRuns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscbCEESFactors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer27 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxCEESConcentration As System.Windows.Forms.PictureBox
    Friend WithEvents pbxCEESRatio As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tttbIRMax As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tttbCIRMax As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents chkRandomStart As System.Windows.Forms.CheckBox
    Friend WithEvents scMD_CTS2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GraphEachSpecies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents rtbBaseRunStats As System.Windows.Forms.RichTextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmbDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents optExcelXLSX As System.Windows.Forms.RadioButton
    Friend WithEvents chkOverwriteWarning As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcCat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcPctModSamples As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcPctRawSamples As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents SiteComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    ''' <summary>
    ''' Same checked-versus-selected distinction as clbSpecies: ticking an entry does not select it,
    ''' and selecting one does not tick it.
    ''' </summary>
    Friend WithEvents SelectedSiteListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents SiteListAll As System.Windows.Forms.CheckBox
    Friend WithEvents showVerticalLines As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents SiteListOverlay As System.Windows.Forms.ListBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    ''' <summary>
    ''' These TabPage references are Private and plain, not WithEvents, so no Handles clause can
    ''' target them and code outside the class cannot see them. Holding a TabPage in a field keeps
    ''' the page and its child controls alive while it is not in any TabControl's TabPages
    ''' collection, so the same page object can be inserted again later.
    ''' </summary>
    Private hdntpgBaseModel As System.Windows.Forms.TabPage
    Private hdntpgRotationalTools As System.Windows.Forms.TabPage
    Private hdntpgConcentrationUncertainty As System.Windows.Forms.TabPage
    Private hdntpgConcentrationScatterPlot As System.Windows.Forms.TabPage
    Private hdntpgConcentrationTimeSeries As System.Windows.Forms.TabPage
    Private hdntpgDataExceptions As System.Windows.Forms.TabPage
    Private hdntpgBaseModelResults As System.Windows.Forms.TabPage
    Private hdntpgBaseBootstrapResults As System.Windows.Forms.TabPage
    Private hdntpgBaseBSDISPResults As System.Windows.Forms.TabPage
    Private hdntpgBaseDISPSummary As System.Windows.Forms.TabPage
    Private hdntpgBaseEESummary As System.Windows.Forms.TabPage
    Private hdntpgFpeakProfilesContributions As System.Windows.Forms.TabPage
    Private hdntpgFpeakFactorFingerprints As System.Windows.Forms.TabPage
    Private hdntpgFpeakGSpacePlot As System.Windows.Forms.TabPage
    Private hdntpgFpeakPieChart As System.Windows.Forms.TabPage
    Private hdntpgFpeakDiagnostics As System.Windows.Forms.TabPage
    Private hdntpgFpeakBootstrapBoxPlots As System.Windows.Forms.TabPage
    Private hdntpgFpeakBootstrapSummary As System.Windows.Forms.TabPage
    Private hdntpgConstrainedProfilesContributions As System.Windows.Forms.TabPage
    Private hdntpgConstrainedFactorFingerprints As System.Windows.Forms.TabPage
    Private hdntpgConstrainedGSpacePlot As System.Windows.Forms.TabPage
    Private hdntpgConstrainedPieChart As System.Windows.Forms.TabPage
    Private hdntpgConstrainedDiagnostics As System.Windows.Forms.TabPage
    Private hdntpgConstrainedBootstrapBoxPlots As System.Windows.Forms.TabPage
    Private hdntpgConstrainedBootstrapSummary As System.Windows.Forms.TabPage
    Private hdntpgConstrainedBSDISPBoxPlots As System.Windows.Forms.TabPage
    Private hdntpgConstrainedBSDISPSummary As System.Windows.Forms.TabPage
    Private hdntpgConstrainedDISPSummary As System.Windows.Forms.TabPage
    Private hdntpgConstrainedEESummary As System.Windows.Forms.TabPage

    ''' <summary>
    ''' A Dim at class level inside a class is Private. This flag and the Booleans that follow start
    ''' as False until some code sets them.
    ''' </summary>
    Dim loaded As Boolean
    Private cf As Point
    Dim stopButtonPressed As Boolean
    Dim conDataDirty As Boolean
    Dim uncDataDirty As Boolean
    ''' <summary>
    ''' These strings start as Nothing, not as an empty string. Visual Basic's = operator treats
    ''' Nothing and "" as equal, and String.IsNullOrEmpty covers both. Calling a member such as
    ''' Length on Nothing throws NullReferenceException.
    ''' </summary>
    Dim lastConcFile As String
    Dim lastUncFile As String
    ''' <summary>
    ''' A Short holds only -32768 to 32767. Storing an Integer here is a narrowing conversion, and
    ''' under Visual Basic's default integer overflow checking a value outside that range throws
    ''' OverflowException instead of wrapping.
    ''' </summary>
    Dim currentFilterIndex As Short

    'vars added to facilitate mouse handling
    Dim shiftKeyPressed As Boolean 'flag to determine if the shift key is pressed or not
    Dim mouseIsDown As Boolean 'flag to determine if the mouse is down
    Dim mouseDownX As Integer 'x position at the time of mouse down
    Dim mouseDownY As Integer 'y position at the time of mouse down
    ''' <summary>
    ''' Being Short, this and mouseUpSpecies can hold indexes only up to 32767. Assigning a larger
    ''' Integer index throws OverflowException under default overflow checking.
    ''' </summary>
    Dim mouseDownSpecies As Short 'species index at the time of mouse down
    Dim mouseUpSpecies As Short 'species index at the time of mouse up
    ''' <summary>
    ''' Point is a structure, so assigning currentMousePoint to lastMousePoint copies the X and Y
    ''' values. Later changes to one leave the other unchanged.
    ''' </summary>
    Dim currentMousePoint As Point 'point where the mouse is currently located
    Dim lastMousePoint As Point 'point where the mouse was last detected
    ''' <summary>
    ''' Rectangle is also a structure. Its default has X, Y, Width and Height all zero, which equals
    ''' Rectangle.Empty, so IsEmpty is True until a real rectangle is assigned.
    ''' </summary>
    Dim currentRectangle As Rectangle 'current selection rectangle on graph
    Dim idxMinSelTime As Integer 'index of the minimum selected time
    Dim idxMaxSelTime As Integer 'index of the maximum selected time

    ''' <summary>
    ''' These three counters start at 0. A category with no species keeps 0 unless code assigns
    ''' another value, so dividing by one of them needs a zero check first.
    ''' </summary>
    Dim numStrongSpecies As Integer 'number of strong species
    Dim numWeakSpecies As Integer 'number of weak species
    Dim numBadSpecies As Integer 'number of bad species

    ''' <summary>
    ''' Like any Integer field this starts at 0, which is also a valid first index. An unset value
    ''' cannot be told apart from the first point unless code assigns a distinct value first.
    ''' </summary>
    Dim nearestPointIndex As Integer 'index of the nearest point to a given location in screen pixels.
End Class
