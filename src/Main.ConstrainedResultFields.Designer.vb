Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkFpeak3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFpeak3 As System.Windows.Forms.TextBox
    Friend WithEvents chkFpeak4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFpeak4 As System.Windows.Forms.TextBox
    Friend WithEvents chkFpeak5 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFpeak5 As System.Windows.Forms.TextBox
    Friend WithEvents chkFpeak1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFpeak1 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtSelectedFpeakBaseRun As System.Windows.Forms.TextBox
    Friend WithEvents btnStartFpeakRuns As System.Windows.Forms.Button
    Friend WithEvents gbxAdvRunProgress As System.Windows.Forms.GroupBox
    Friend WithEvents btnStopConstrainedRuns As System.Windows.Forms.Button
    Friend WithEvents pgbConstrainedRun As System.Windows.Forms.ProgressBar
    Friend WithEvents chkAdvancedModeling As System.Windows.Forms.CheckBox
    Friend WithEvents tpgConstrainedProfilesContributions As System.Windows.Forms.TabPage
    Friend WithEvents tspConstrainedProfileContrib As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbConstrainedMassUnits As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer16 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxConstrainedSpeciesProfile As System.Windows.Forms.PictureBox
    Friend WithEvents pbxConstrainedFactorContributions As System.Windows.Forms.PictureBox
    Friend WithEvents tpgConstrainedGSpacePlot As System.Windows.Forms.TabPage
    Friend WithEvents scRT_C_GSP As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer18 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lstConstrainedGSSPYAxis As System.Windows.Forms.ListBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lstConstrainedGSSPXAxis As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents pbxConstrainedGSScatterPlot As System.Windows.Forms.PictureBox
    Friend WithEvents tspConstrainedGSScatterPlot As System.Windows.Forms.ToolStrip
    Friend WithEvents tpgConstrainedDiagnostics As System.Windows.Forms.TabPage
    Friend WithEvents rtbConstrainedDiag As System.Windows.Forms.RichTextBox
    Friend WithEvents tpgConstrainedBootstrapBoxPlots As System.Windows.Forms.TabPage
    Friend WithEvents pbxConstrainedBootBoxPlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents tspConstrainedBootBoxPlots As System.Windows.Forms.ToolStrip
    Friend WithEvents pbxConstrainedBootBoxPlot0 As System.Windows.Forms.PictureBox
    Friend WithEvents tpgConstrainedBootstrapSummary As System.Windows.Forms.TabPage
    Friend WithEvents txtConstrainedBSSummary As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
