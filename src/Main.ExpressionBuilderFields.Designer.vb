Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents gbxFpeakProgress As System.Windows.Forms.GroupBox
    Friend WithEvents btnStopFpeakRuns As System.Windows.Forms.Button
    Friend WithEvents pgbFpeakRun As System.Windows.Forms.ProgressBar
    Friend WithEvents tcFpeakRotation As System.Windows.Forms.TabControl
    Friend WithEvents tpgFpeakModelRuns As System.Windows.Forms.TabPage
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage


    Friend WithEvents tcConstraints As System.Windows.Forms.TabControl
    Friend WithEvents tpgConstrainedRun As System.Windows.Forms.TabPage
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents tpgHelp As System.Windows.Forms.TabPage
    Friend WithEvents tcHelp As System.Windows.Forms.TabControl
    Friend WithEvents tpgUserGuide As System.Windows.Forms.TabPage
    Friend WithEvents tpgReleaseNotes As System.Windows.Forms.TabPage
    Friend WithEvents tpgAcknowledgements As System.Windows.Forms.TabPage
    Friend WithEvents tpgAbout As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer19 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer20 As System.Windows.Forms.SplitContainer
    Friend WithEvents wbUserGuide As System.Windows.Forms.WebBrowser
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents pbxAbout As System.Windows.Forms.PictureBox


    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents lblAboutVer As System.Windows.Forms.Label
    Friend WithEvents txtAboutDesc As System.Windows.Forms.TextBox

    Friend WithEvents gbxConstraints As System.Windows.Forms.GroupBox
    Friend WithEvents gbxExpressionBuilder As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveAllConstraints As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSelectedConstraints As System.Windows.Forms.Button
    Friend WithEvents lstExpFactor As System.Windows.Forms.ListBox
    Friend WithEvents txtExpression As System.Windows.Forms.TextBox


    Friend WithEvents optContributions As System.Windows.Forms.RadioButton
    Friend WithEvents optProfiles As System.Windows.Forms.RadioButton
    Friend WithEvents btnCustomAddExpression As System.Windows.Forms.Button
    Friend WithEvents lblElement As System.Windows.Forms.Label
    Friend WithEvents lstExpElement As System.Windows.Forms.ListBox
    Friend WithEvents lblFactor As System.Windows.Forms.Label

    Friend WithEvents btnShowHide As System.Windows.Forms.Button
    Friend WithEvents gbxExpressions As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveAllExpressions As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSelectedExpressions As System.Windows.Forms.Button
    Friend WithEvents btnPlus As System.Windows.Forms.Button
    Friend WithEvents btnTimes As System.Windows.Forms.Button
    Friend WithEvents btnDivide As System.Windows.Forms.Button
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents tsmiPullToY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEnableConstraint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFactorName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tstxtFactorName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnFactorElement As System.Windows.Forms.Button
    Friend WithEvents dgvExpressions As System.Windows.Forms.DataGridView
    Friend WithEvents btnExpClear As System.Windows.Forms.Button
    Friend WithEvents btnLoadLastConfig As System.Windows.Forms.Button
    Friend WithEvents btnNewConfig As System.Windows.Forms.Button

End Class
