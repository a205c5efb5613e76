Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        'txtFpeak2
        '
        Me.txtFpeak2.AccessibleDescription = "Strength of Fpeak 2"
        Me.txtFpeak2.AccessibleName = "Strength of Fpeak 2"
        Me.txtFpeak2.Location = New System.Drawing.Point(211, 60)
        Me.txtFpeak2.Name = "txtFpeak2"
        Me.txtFpeak2.Size = New System.Drawing.Size(40, 20)
        Me.txtFpeak2.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtFpeak2, "Strength of the second Fpeak run.")
        '
        'chkFpeak3
        '
        Me.chkFpeak3.AccessibleDescription = "Strength of Fpeak 3"
        Me.chkFpeak3.AccessibleName = "Strength of Fpeak 3"
        Me.chkFpeak3.AutoSize = True
        Me.chkFpeak3.Location = New System.Drawing.Point(256, 63)
        Me.chkFpeak3.Name = "chkFpeak3"
        Me.chkFpeak3.Size = New System.Drawing.Size(15, 14)
        Me.chkFpeak3.TabIndex = 7
        '
        'txtFpeak3
        '
        Me.txtFpeak3.AccessibleDescription = "Strength of Fpeak 3"
        Me.txtFpeak3.AccessibleName = "Strength of Fpeak 3"
        Me.txtFpeak3.Location = New System.Drawing.Point(272, 60)
        Me.txtFpeak3.Name = "txtFpeak3"
        Me.txtFpeak3.Size = New System.Drawing.Size(40, 20)
        Me.txtFpeak3.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtFpeak3, "Strength of the third Fpeak run.")
        '
        'chkFpeak4
        '
        Me.chkFpeak4.AccessibleDescription = "Strength of Fpeak 4"
        Me.chkFpeak4.AccessibleName = "Strength of Fpeak 4"
        Me.chkFpeak4.AutoSize = True
        Me.chkFpeak4.Location = New System.Drawing.Point(317, 63)
        Me.chkFpeak4.Name = "chkFpeak4"
        Me.chkFpeak4.Size = New System.Drawing.Size(15, 14)
        Me.chkFpeak4.TabIndex = 9
        '
        'txtFpeak4
        '
        Me.txtFpeak4.AccessibleDescription = "Strength of Fpeak 4"
        Me.txtFpeak4.AccessibleName = "Strength of Fpeak 4"
        Me.txtFpeak4.Location = New System.Drawing.Point(333, 60)
        Me.txtFpeak4.Name = "txtFpeak4"
        Me.txtFpeak4.Size = New System.Drawing.Size(40, 20)
        Me.txtFpeak4.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtFpeak4, "Strength of the fourth Fpeak run.")
        '
        'chkFpeak5
        '
        Me.chkFpeak5.AccessibleDescription = "Strength of Fpeak 5"
        Me.chkFpeak5.AccessibleName = "Strength of Fpeak 5"
        Me.chkFpeak5.AutoSize = True
        Me.chkFpeak5.Location = New System.Drawing.Point(378, 63)
        Me.chkFpeak5.Name = "chkFpeak5"
        Me.chkFpeak5.Size = New System.Drawing.Size(15, 14)
        Me.chkFpeak5.TabIndex = 11
        '
        'txtFpeak5
        '
        Me.txtFpeak5.AccessibleDescription = "Strength of Fpeak 5"
        Me.txtFpeak5.AccessibleName = "Strength of Fpeak 5"
        Me.txtFpeak5.Location = New System.Drawing.Point(394, 60)
        Me.txtFpeak5.Name = "txtFpeak5"
        Me.txtFpeak5.Size = New System.Drawing.Size(40, 20)
        Me.txtFpeak5.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtFpeak5, "Strength of the fifth Fpeak run.")
        '
        'chkFpeak1
        '
        Me.chkFpeak1.AccessibleDescription = "Strength of Fpeak 1"
        Me.chkFpeak1.AccessibleName = "Strength of Fpeak 1"
        Me.chkFpeak1.AutoSize = True
        Me.chkFpeak1.Location = New System.Drawing.Point(134, 63)
        Me.chkFpeak1.Name = "chkFpeak1"
        Me.chkFpeak1.Size = New System.Drawing.Size(15, 14)
        Me.chkFpeak1.TabIndex = 3
        '
        'txtFpeak1
        '
        Me.txtFpeak1.AccessibleDescription = "Strength of Fpeak 1"
        Me.txtFpeak1.AccessibleName = "Strength of Fpeak 1"
        Me.txtFpeak1.Location = New System.Drawing.Point(150, 60)
        Me.txtFpeak1.Name = "txtFpeak1"
        Me.txtFpeak1.Size = New System.Drawing.Size(40, 20)
        Me.txtFpeak1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtFpeak1, "Strength of the first Fpeak run.")
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(26, 28)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(102, 13)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "Selected Base Run:"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSelectedFpeakBaseRun
        '
        Me.txtSelectedFpeakBaseRun.AccessibleDescription = "Selected Fpeak Base Run"
        Me.txtSelectedFpeakBaseRun.AccessibleName = "Selected Fpeak Base Run"
        Me.txtSelectedFpeakBaseRun.Location = New System.Drawing.Point(134, 25)
        Me.txtSelectedFpeakBaseRun.Name = "txtSelectedFpeakBaseRun"
        Me.txtSelectedFpeakBaseRun.Size = New System.Drawing.Size(40, 20)
        Me.txtSelectedFpeakBaseRun.TabIndex = 1
        Me.txtSelectedFpeakBaseRun.Text = "1"
        Me.ToolTip1.SetToolTip(Me.txtSelectedFpeakBaseRun, "The base run to be rotated by the Fpeak runs.")
        '
        'btnStartFpeakRuns
        '
        Me.btnStartFpeakRuns.AccessibleDescription = "Start Fpeak Runs"
        Me.btnStartFpeakRuns.AccessibleName = "Start Fpeak Runs"
        Me.btnStartFpeakRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStartFpeakRuns.Image = CType(resources.GetObject("btnStartFpeakRuns.Image"), System.Drawing.Image)
        Me.btnStartFpeakRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartFpeakRuns.Location = New System.Drawing.Point(371, 100)
        Me.btnStartFpeakRuns.Name = "btnStartFpeakRuns"
        Me.btnStartFpeakRuns.Size = New System.Drawing.Size(59, 20)
        Me.btnStartFpeakRuns.TabIndex = 13
        Me.btnStartFpeakRuns.Text = "Run"
        Me.btnStartFpeakRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartFpeakRuns, "Initiate the Fpeak runs.")
        Me.btnStartFpeakRuns.UseVisualStyleBackColor = True
        '
        'gbxFpeakProgress
        '
        Me.gbxFpeakProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxFpeakProgress.Controls.Add(Me.btnStopFpeakRuns)
        Me.gbxFpeakProgress.Controls.Add(Me.pgbFpeakRun)
        Me.gbxFpeakProgress.Enabled = False
        Me.gbxFpeakProgress.Location = New System.Drawing.Point(451, 191)
        Me.gbxFpeakProgress.Name = "gbxFpeakProgress"
        Me.gbxFpeakProgress.Size = New System.Drawing.Size(520, 54)
        Me.gbxFpeakProgress.TabIndex = 3
        Me.gbxFpeakProgress.TabStop = False
        Me.gbxFpeakProgress.Text = "Run Progress"
        '
        'btnStopFpeakRuns
        '
        Me.btnStopFpeakRuns.AccessibleDescription = "Stop Runs"
        Me.btnStopFpeakRuns.AccessibleName = "Stop Runs"
        Me.btnStopFpeakRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStopFpeakRuns.Image = CType(resources.GetObject("btnStopFpeakRuns.Image"), System.Drawing.Image)
        Me.btnStopFpeakRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopFpeakRuns.Location = New System.Drawing.Point(460, 19)
        Me.btnStopFpeakRuns.Name = "btnStopFpeakRuns"
        Me.btnStopFpeakRuns.Size = New System.Drawing.Size(55, 24)
        Me.btnStopFpeakRuns.TabIndex = 1
        Me.btnStopFpeakRuns.Text = "Stop"
        Me.btnStopFpeakRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStopFpeakRuns, "Attempt to stop current runs.")
        Me.btnStopFpeakRuns.UseVisualStyleBackColor = True
        '
        'pgbFpeakRun
        '
        Me.pgbFpeakRun.AccessibleDescription = "Run Progress Bar"
        Me.pgbFpeakRun.AccessibleName = "Run Progress Bar"
        Me.pgbFpeakRun.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgbFpeakRun.Location = New System.Drawing.Point(12, 22)
        Me.pgbFpeakRun.Name = "pgbFpeakRun"
        Me.pgbFpeakRun.Size = New System.Drawing.Size(442, 19)
        Me.pgbFpeakRun.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.pgbFpeakRun, "Approximate progress of current runs.")
        '
        'gbxFpeakRunSummary
        '
        Me.gbxFpeakRunSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxFpeakRunSummary.Controls.Add(Me.dgvFpeakRuns)
        Me.gbxFpeakRunSummary.Location = New System.Drawing.Point(451, 6)
        Me.gbxFpeakRunSummary.Name = "gbxFpeakRunSummary"
        Me.gbxFpeakRunSummary.Size = New System.Drawing.Size(520, 185)
        Me.gbxFpeakRunSummary.TabIndex = 2
        Me.gbxFpeakRunSummary.TabStop = False
        Me.gbxFpeakRunSummary.Text = "Fpeak Model Run Summary"
        '
        'dgvFpeakRuns
        '
        Me.dgvFpeakRuns.AccessibleDescription = "Fpeak Run Summary DataGridView"
        Me.dgvFpeakRuns.AccessibleName = "Fpeak Run Summary"
        Me.dgvFpeakRuns.AllowUserToAddRows = False
        Me.dgvFpeakRuns.AllowUserToDeleteRows = False
        Me.dgvFpeakRuns.AllowUserToResizeRows = False
        Me.dgvFpeakRuns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFpeakRuns.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvFpeakRuns.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvFpeakRuns.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFpeakRuns.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFpeakRuns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFpeakRuns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn8, Me.Strength, Me.dQRobust, Me.DataGridViewTextBoxColumn20, Me.percentdQrobust, Me.Aux, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFpeakRuns.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvFpeakRuns.Location = New System.Drawing.Point(6, 19)
        Me.dgvFpeakRuns.MultiSelect = False
        Me.dgvFpeakRuns.Name = "dgvFpeakRuns"
        Me.dgvFpeakRuns.ReadOnly = True
        Me.dgvFpeakRuns.RowHeadersVisible = False
        Me.dgvFpeakRuns.RowTemplate.Height = 18
        Me.dgvFpeakRuns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvFpeakRuns.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFpeakRuns.ShowEditingIcon = False
        Me.dgvFpeakRuns.Size = New System.Drawing.Size(508, 160)
        Me.dgvFpeakRuns.StandardTab = True
        Me.dgvFpeakRuns.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvFpeakRuns, "Summary of the Fpeak runs.  Click to select the Fpeak run to display.")
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn8.HeaderText = "Run"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.ToolTipText = "Run Number"
        '
        'Strength
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Strength.DefaultCellStyle = DataGridViewCellStyle4
        Me.Strength.HeaderText = "Fpeak Strength"
        Me.Strength.Name = "Strength"
        Me.Strength.ReadOnly = True
        Me.Strength.ToolTipText = "Strength of Fpeak"
        '
        'dQRobust
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.dQRobust.DefaultCellStyle = DataGridViewCellStyle5
        Me.dQRobust.HeaderText = "dQ (Robust)"
        Me.dQRobust.Name = "dQRobust"
        Me.dQRobust.ReadOnly = True
        Me.dQRobust.ToolTipText = "dQ (Robust)"
        '
        'DataGridViewTextBoxColumn20
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn20.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn20.HeaderText = "Q (Robust)"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.ToolTipText = "Q (Robust)"
        '
        'percentdQrobust
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.percentdQrobust.DefaultCellStyle = DataGridViewCellStyle7
        Me.percentdQrobust.HeaderText = "% dQ (Robust)"
        Me.percentdQrobust.Name = "percentdQrobust"
        Me.percentdQrobust.ReadOnly = True
        Me.percentdQrobust.ToolTipText = "% dQ (Robust)"
        '
        'Aux
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Aux.DefaultCellStyle = DataGridViewCellStyle8
        Me.Aux.HeaderText = "Q (Aux)"
        Me.Aux.Name = "Aux"
        Me.Aux.ReadOnly = True
        Me.Aux.ToolTipText = "Q (Aux)"
        '
        'DataGridViewTextBoxColumn21
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn21.HeaderText = "Q (True)"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.ToolTipText = "Q (True)"
        '
        'DataGridViewTextBoxColumn22
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn22.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn22.HeaderText = "Converged"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.ToolTipText = "Converged"
        '
        'tpgFpeakProfilesContribs
        '
        Me.tpgFpeakProfilesContribs.AccessibleDescription = "Fpeak Profiles/Contributions"
        Me.tpgFpeakProfilesContribs.AccessibleName = "Fpeak Profiles/Contributions"
        Me.tpgFpeakProfilesContribs.Controls.Add(Me.tspFpeakProfileContrib)
        Me.tpgFpeakProfilesContribs.Controls.Add(Me.SplitContainer13)
        Me.tpgFpeakProfilesContribs.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakProfilesContribs.Name = "tpgFpeakProfilesContribs"
        Me.tpgFpeakProfilesContribs.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakProfilesContribs.TabIndex = 1
        Me.tpgFpeakProfilesContribs.Text = "Profiles/Contributions"
        Me.tpgFpeakProfilesContribs.ToolTipText = "Fpeak Profiles/Contributions"
        Me.tpgFpeakProfilesContribs.UseVisualStyleBackColor = True
        '
        'tspFpeakProfileContrib
        '
        Me.tspFpeakProfileContrib.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspFpeakProfileContrib.AutoSize = False
        Me.tspFpeakProfileContrib.Dock = System.Windows.Forms.DockStyle.None
        Me.tspFpeakProfileContrib.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFpeakMassUnits, Me.tscbFP, Me.tscbFPFactors})
        Me.tspFpeakProfileContrib.Location = New System.Drawing.Point(0, 603)
        Me.tspFpeakProfileContrib.Name = "tspFpeakProfileContrib"
        Me.tspFpeakProfileContrib.Size = New System.Drawing.Size(978, 21)
        Me.tspFpeakProfileContrib.TabIndex = 0
        Me.tspFpeakProfileContrib.TabStop = True
        Me.tspFpeakProfileContrib.Text = "ToolStrip4"
        '
        'tsbFpeakMassUnits
        '
        Me.tsbFpeakMassUnits.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tsbFpeakMassUnits.CheckOnClick = True
        Me.tsbFpeakMassUnits.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbFpeakMassUnits.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFpeakMassUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.tsbFpeakMassUnits.Name = "tsbFpeakMassUnits"
        Me.tsbFpeakMassUnits.Size = New System.Drawing.Size(117, 18)
        Me.tsbFpeakMassUnits.Text = "Concentration Units"
        '
        'tscbFP
        '
        Me.tscbFP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFP.Name = "tscbFP"
        Me.tscbFP.Size = New System.Drawing.Size(121, 21)
        '
        'tscbFPFactors
        '
        Me.tscbFPFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFPFactors.Name = "tscbFPFactors"
        Me.tscbFPFactors.Size = New System.Drawing.Size(300, 21)
        '
        'SplitContainer13
        '
        Me.SplitContainer13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer13.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer13.Name = "SplitContainer13"
        Me.SplitContainer13.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer13.Panel1
        '
        Me.SplitContainer13.Panel1.Controls.Add(Me.pbxFpeakSpeciesProfile)
        '
        'SplitContainer13.Panel2
        '
        Me.SplitContainer13.Panel2.Controls.Add(Me.pbxFpeakFactorContributions)
        Me.SplitContainer13.Size = New System.Drawing.Size(975, 600)
        Me.SplitContainer13.SplitterDistance = 294
        Me.SplitContainer13.TabIndex = 1
        '
        'pbxFpeakSpeciesProfile
        '
        Me.pbxFpeakSpeciesProfile.AccessibleDescription = "Species Profile Graph"
        Me.pbxFpeakSpeciesProfile.AccessibleName = "Species Profile"
        Me.pbxFpeakSpeciesProfile.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpeakSpeciesProfile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpeakSpeciesProfile.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpeakSpeciesProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFpeakSpeciesProfile.Location = New System.Drawing.Point(0, 0)
        Me.pbxFpeakSpeciesProfile.Name = "pbxFpeakSpeciesProfile"
        Me.pbxFpeakSpeciesProfile.Size = New System.Drawing.Size(971, 290)
        Me.pbxFpeakSpeciesProfile.TabIndex = 4
        Me.pbxFpeakSpeciesProfile.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFpeakSpeciesProfile, "Right-click for graph menu.")
        '
        'pbxFpeakFactorContributions
        '
        Me.pbxFpeakFactorContributions.AccessibleDescription = "Factor Contributions Graph"
        Me.pbxFpeakFactorContributions.AccessibleName = "Factor Contributions"
        Me.pbxFpeakFactorContributions.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpeakFactorContributions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpeakFactorContributions.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpeakFactorContributions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFpeakFactorContributions.Location = New System.Drawing.Point(0, 0)
        Me.pbxFpeakFactorContributions.Name = "pbxFpeakFactorContributions"
        Me.pbxFpeakFactorContributions.Size = New System.Drawing.Size(971, 298)
        Me.pbxFpeakFactorContributions.TabIndex = 10
        Me.pbxFpeakFactorContributions.TabStop = False
        '
        'tpgFpeakFactorFingerprints
        '
        Me.tpgFpeakFactorFingerprints.AccessibleDescription = "Fpeak Factor Fingerprints"
        Me.tpgFpeakFactorFingerprints.AccessibleName = "Fpeak Factor Fingerprints"
        Me.tpgFpeakFactorFingerprints.Controls.Add(Me.pbxFpeakFactorFingerprints)
        Me.tpgFpeakFactorFingerprints.Controls.Add(Me.tspFFF)
        Me.tpgFpeakFactorFingerprints.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakFactorFingerprints.Name = "tpgFpeakFactorFingerprints"
        Me.tpgFpeakFactorFingerprints.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakFactorFingerprints.TabIndex = 2
        Me.tpgFpeakFactorFingerprints.Text = "Factor Fingerprints"
        Me.tpgFpeakFactorFingerprints.ToolTipText = "Fpeak Factor Fingerprints"
        Me.tpgFpeakFactorFingerprints.UseVisualStyleBackColor = True
        '
        'tspFFF
        '
        Me.tspFFF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspFFF.AutoSize = False
        Me.tspFFF.Dock = System.Windows.Forms.DockStyle.None
        Me.tspFFF.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbFFFRuns})
        Me.tspFFF.Location = New System.Drawing.Point(0, 603)
        Me.tspFFF.Name = "tspFFF"
        Me.tspFFF.Size = New System.Drawing.Size(978, 21)
        Me.tspFFF.TabIndex = 1
        Me.tspFFF.TabStop = True
        Me.tspFFF.Text = "ToolStrip3"
        '
        'tscbFFFRuns
        '
        Me.tscbFFFRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFFFRuns.Name = "tscbFFFRuns"
        Me.tscbFFFRuns.Size = New System.Drawing.Size(121, 21)
        '
        'pbxFpeakFactorFingerprints
        '
        Me.pbxFpeakFactorFingerprints.AccessibleDescription = "Factor Fingerprints Graph"
        Me.pbxFpeakFactorFingerprints.AccessibleName = "Factor Fingerprints Graph"
        Me.pbxFpeakFactorFingerprints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxFpeakFactorFingerprints.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpeakFactorFingerprints.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpeakFactorFingerprints.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpeakFactorFingerprints.Location = New System.Drawing.Point(3, 3)
        Me.pbxFpeakFactorFingerprints.Name = "pbxFpeakFactorFingerprints"
        Me.pbxFpeakFactorFingerprints.Size = New System.Drawing.Size(968, 597)
        Me.pbxFpeakFactorFingerprints.TabIndex = 2
        Me.pbxFpeakFactorFingerprints.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFpeakFactorFingerprints, "Right-click for graph menu.")
        '
        'tpgFpeakFactorContributions
        '
        Me.tpgFpeakFactorContributions.AccessibleDescription = "Fpeak Factor Contributions"
        Me.tpgFpeakFactorContributions.AccessibleName = "Fpeak Factor Contributions"
        Me.tpgFpeakFactorContributions.Controls.Add(Me.pnlFpFTimeSeries)
        Me.tpgFpeakFactorContributions.Controls.Add(Me.SplitContainer23)
        Me.tpgFpeakFactorContributions.Controls.Add(Me.tspFPPieChart)
        Me.tpgFpeakFactorContributions.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakFactorContributions.Name = "tpgFpeakFactorContributions"
        Me.tpgFpeakFactorContributions.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakFactorContributions.TabIndex = 3
        Me.tpgFpeakFactorContributions.Text = "Factor Contributions"
        Me.tpgFpeakFactorContributions.ToolTipText = "Fpeak Factor Contributions"
        Me.tpgFpeakFactorContributions.UseVisualStyleBackColor = True
        '
        'pnlFpFTimeSeries
        '
        Me.pnlFpFTimeSeries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFpFTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFpFTimeSeries.Controls.Add(Me.pbxFpFTimeSeries)
        Me.pnlFpFTimeSeries.Location = New System.Drawing.Point(0, 308)
        Me.pnlFpFTimeSeries.Name = "pnlFpFTimeSeries"
        Me.pnlFpFTimeSeries.Size = New System.Drawing.Size(969, 289)
        Me.pnlFpFTimeSeries.TabIndex = 2
        '
        'pbxFpFTimeSeries
        '
        Me.pbxFpFTimeSeries.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpFTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpFTimeSeries.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpFTimeSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFpFTimeSeries.Location = New System.Drawing.Point(0, 0)
        Me.pbxFpFTimeSeries.Name = "pbxFpFTimeSeries"
        Me.pbxFpFTimeSeries.Size = New System.Drawing.Size(965, 285)
        Me.pbxFpFTimeSeries.TabIndex = 0
        Me.pbxFpFTimeSeries.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFpFTimeSeries, "Right-click for graph menu.")
        '
        'SplitContainer23
        '
        Me.SplitContainer23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer23.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer23.Name = "SplitContainer23"
        '
        'SplitContainer23.Panel1
        '
        Me.SplitContainer23.Panel1.Controls.Add(Me.dgvFpPieChart)
        '
        'SplitContainer23.Panel2
        '
        Me.SplitContainer23.Panel2.Controls.Add(Me.pbxFpPieChart)
        Me.SplitContainer23.Size = New System.Drawing.Size(971, 302)
        Me.SplitContainer23.SplitterDistance = 208
        Me.SplitContainer23.TabIndex = 0
        '
        'dgvFpPieChart
        '
        Me.dgvFpPieChart.AllowUserToAddRows = False
        Me.dgvFpPieChart.AllowUserToDeleteRows = False
        Me.dgvFpPieChart.AllowUserToResizeRows = False
        Me.dgvFpPieChart.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvFpPieChart.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvFpPieChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFpPieChart.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvFpPieChart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFpPieChart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn46, Me.DataGridViewTextBoxColumn47, Me.DataGridViewTextBoxColumn48, Me.DataGridViewTextBoxColumn49, Me.DataGridViewTextBoxColumn50, Me.DataGridViewTextBoxColumn51, Me.DataGridViewTextBoxColumn52, Me.DataGridViewTextBoxColumn53})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFpPieChart.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvFpPieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFpPieChart.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvFpPieChart.Location = New System.Drawing.Point(0, 0)
        Me.dgvFpPieChart.MultiSelect = False
        Me.dgvFpPieChart.Name = "dgvFpPieChart"
        Me.dgvFpPieChart.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFpPieChart.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvFpPieChart.RowHeadersVisible = False
        Me.dgvFpPieChart.RowTemplate.Height = 24
        Me.dgvFpPieChart.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFpPieChart.ShowEditingIcon = False
        Me.dgvFpPieChart.Size = New System.Drawing.Size(204, 298)
        Me.dgvFpPieChart.StandardTab = True
        Me.dgvFpPieChart.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvFpPieChart, "Select species to display in the Fpeak pie chart.")
        '
        'DataGridViewTextBoxColumn45
        '
        Me.DataGridViewTextBoxColumn45.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        Me.DataGridViewTextBoxColumn45.ReadOnly = True
        Me.DataGridViewTextBoxColumn45.Width = 70
        '
        'DataGridViewTextBoxColumn46
        '
        Me.DataGridViewTextBoxColumn46.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn46.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn46.Name = "DataGridViewTextBoxColumn46"
        Me.DataGridViewTextBoxColumn46.ReadOnly = True
        '
        'DataGridViewTextBoxColumn47
        '
        Me.DataGridViewTextBoxColumn47.HeaderText = "Factor 1"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.ReadOnly = True
        Me.DataGridViewTextBoxColumn47.Visible = False
        Me.DataGridViewTextBoxColumn47.Width = 71
        '
        'DataGridViewTextBoxColumn48
        '
        Me.DataGridViewTextBoxColumn48.HeaderText = "Factor 2"
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        Me.DataGridViewTextBoxColumn48.ReadOnly = True
        Me.DataGridViewTextBoxColumn48.Visible = False
        Me.DataGridViewTextBoxColumn48.Width = 71
        '
        'DataGridViewTextBoxColumn49
        '
        Me.DataGridViewTextBoxColumn49.HeaderText = "Factor 3"
        Me.DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        Me.DataGridViewTextBoxColumn49.ReadOnly = True
        Me.DataGridViewTextBoxColumn49.Visible = False
        Me.DataGridViewTextBoxColumn49.Width = 71
        '
        'DataGridViewTextBoxColumn50
        '
        Me.DataGridViewTextBoxColumn50.HeaderText = "Factor 4"
        Me.DataGridViewTextBoxColumn50.Name = "DataGridViewTextBoxColumn50"
        Me.DataGridViewTextBoxColumn50.ReadOnly = True
        Me.DataGridViewTextBoxColumn50.Visible = False
        Me.DataGridViewTextBoxColumn50.Width = 71
        '
        'DataGridViewTextBoxColumn51
        '
        Me.DataGridViewTextBoxColumn51.HeaderText = "Factor 5"
        Me.DataGridViewTextBoxColumn51.Name = "DataGridViewTextBoxColumn51"
        Me.DataGridViewTextBoxColumn51.ReadOnly = True
        Me.DataGridViewTextBoxColumn51.Visible = False
        Me.DataGridViewTextBoxColumn51.Width = 71
        '
        'DataGridViewTextBoxColumn52
        '
        Me.DataGridViewTextBoxColumn52.HeaderText = "Sum All Factors"
        Me.DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        Me.DataGridViewTextBoxColumn52.ReadOnly = True
        Me.DataGridViewTextBoxColumn52.Visible = False
        Me.DataGridViewTextBoxColumn52.Width = 105
        '
        'DataGridViewTextBoxColumn53
        '
        Me.DataGridViewTextBoxColumn53.HeaderText = "Avg Amb Conc"
        Me.DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        Me.DataGridViewTextBoxColumn53.ReadOnly = True
        Me.DataGridViewTextBoxColumn53.Visible = False
        Me.DataGridViewTextBoxColumn53.Width = 103
        '
        'pbxFpPieChart
        '
        Me.pbxFpPieChart.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpPieChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpPieChart.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpPieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFpPieChart.Location = New System.Drawing.Point(0, 0)
        Me.pbxFpPieChart.Name = "pbxFpPieChart"
        Me.pbxFpPieChart.Size = New System.Drawing.Size(755, 298)
        Me.pbxFpPieChart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxFpPieChart.TabIndex = 6
        Me.pbxFpPieChart.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFpPieChart, "Right-click for graph menu.")
        '
        'tspFPPieChart
        '
        Me.tspFPPieChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspFPPieChart.AutoSize = False
        Me.tspFPPieChart.Dock = System.Windows.Forms.DockStyle.None
        Me.tspFPPieChart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbFpPCRuns})
        Me.tspFPPieChart.Location = New System.Drawing.Point(0, 601)
        Me.tspFPPieChart.Name = "tspFPPieChart"
        Me.tspFPPieChart.Size = New System.Drawing.Size(972, 21)
        Me.tspFPPieChart.TabIndex = 1
        Me.tspFPPieChart.TabStop = True
        Me.tspFPPieChart.Text = "ToolStrip8"
        '
        'tscbFpPCRuns
        '
        Me.tscbFpPCRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFpPCRuns.Name = "tscbFpPCRuns"
        Me.tscbFpPCRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tpgFpeakDiag
        '
        Me.tpgFpeakDiag.AccessibleDescription = "Fpeak Diagnostics"
        Me.tpgFpeakDiag.AccessibleName = "Fpeak Diagnostics"
        Me.tpgFpeakDiag.Controls.Add(Me.rtbFpeakDiag)
        Me.tpgFpeakDiag.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakDiag.Name = "tpgFpeakDiag"
        Me.tpgFpeakDiag.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakDiag.TabIndex = 4
        Me.tpgFpeakDiag.Text = "Diagnostics"
        Me.tpgFpeakDiag.ToolTipText = "Fpeak Diagnostics"
        Me.tpgFpeakDiag.UseVisualStyleBackColor = True
        '
        'rtbFpeakDiag
        '
        Me.rtbFpeakDiag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbFpeakDiag.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbFpeakDiag.Location = New System.Drawing.Point(0, 0)
        Me.rtbFpeakDiag.Name = "rtbFpeakDiag"
        Me.rtbFpeakDiag.ReadOnly = True
        Me.rtbFpeakDiag.Size = New System.Drawing.Size(976, 621)
        Me.rtbFpeakDiag.TabIndex = 1
        Me.rtbFpeakDiag.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbFpeakDiag, "Summarizes the Fpeak model input parameters and output.")
        Me.rtbFpeakDiag.WordWrap = False
        '
        'tpgFpeakBootstrapBoxPlots
        '
        Me.tpgFpeakBootstrapBoxPlots.AccessibleDescription = "Fpeak Bootstrap Box Plots"
        Me.tpgFpeakBootstrapBoxPlots.AccessibleName = "Fpeak Bootstrap Box Plots"
        Me.tpgFpeakBootstrapBoxPlots.Controls.Add(Me.tspFpeakBootBoxPlots)
        Me.tpgFpeakBootstrapBoxPlots.Controls.Add(Me.SplitContainer22)
        Me.tpgFpeakBootstrapBoxPlots.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakBootstrapBoxPlots.Name = "tpgFpeakBootstrapBoxPlots"
        Me.tpgFpeakBootstrapBoxPlots.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakBootstrapBoxPlots.TabIndex = 5
        Me.tpgFpeakBootstrapBoxPlots.Text = "Bootstrap Box Plots"
        Me.tpgFpeakBootstrapBoxPlots.ToolTipText = "Fpeak Bootstrap Box Plots"
        Me.tpgFpeakBootstrapBoxPlots.UseVisualStyleBackColor = True
        '
        'tspFpeakBootBoxPlots
        '
        Me.tspFpeakBootBoxPlots.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspFpeakBootBoxPlots.AutoSize = False
        Me.tspFpeakBootBoxPlots.Dock = System.Windows.Forms.DockStyle.None
        Me.tspFpeakBootBoxPlots.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbFBSRuns, Me.tscbFBSFactors})
        Me.tspFpeakBootBoxPlots.Location = New System.Drawing.Point(0, 603)
        Me.tspFpeakBootBoxPlots.Name = "tspFpeakBootBoxPlots"
        Me.tspFpeakBootBoxPlots.Size = New System.Drawing.Size(978, 21)
        Me.tspFpeakBootBoxPlots.TabIndex = 0
        Me.tspFpeakBootBoxPlots.TabStop = True
        Me.tspFpeakBootBoxPlots.Text = "ToolStrip1"
        '
        'tscbFBSRuns
        '
        Me.tscbFBSRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFBSRuns.Name = "tscbFBSRuns"
        Me.tscbFBSRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbFBSFactors
        '
        Me.tscbFBSFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFBSFactors.Name = "tscbFBSFactors"
        Me.tscbFBSFactors.Size = New System.Drawing.Size(300, 21)
        '
        'SplitContainer22
        '
        Me.SplitContainer22.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer22.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer22.Name = "SplitContainer22"
        Me.SplitContainer22.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer22.Panel1
        '
        Me.SplitContainer22.Panel1.Controls.Add(Me.pbxFpeakBootBoxPlot0)
        '
        'SplitContainer22.Panel2
        '
        Me.SplitContainer22.Panel2.Controls.Add(Me.pbxFpeakBootBoxPlot1)
        Me.SplitContainer22.Size = New System.Drawing.Size(972, 597)
        Me.SplitContainer22.SplitterDistance = 295
        Me.SplitContainer22.TabIndex = 9
        '
        'pbxFpeakBootBoxPlot0
        '
        Me.pbxFpeakBootBoxPlot0.AccessibleDescription = "Bootstrap Variability in Percentage of Species Box Plot"
        Me.pbxFpeakBootBoxPlot0.AccessibleName = "Bootstrap Variability in Percentage of Species Box Plot"
        Me.pbxFpeakBootBoxPlot0.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpeakBootBoxPlot0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpeakBootBoxPlot0.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpeakBootBoxPlot0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFpeakBootBoxPlot0.Location = New System.Drawing.Point(0, 0)
        Me.pbxFpeakBootBoxPlot0.Name = "pbxFpeakBootBoxPlot0"
        Me.pbxFpeakBootBoxPlot0.Size = New System.Drawing.Size(968, 291)
        Me.pbxFpeakBootBoxPlot0.TabIndex = 3
        Me.pbxFpeakBootBoxPlot0.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFpeakBootBoxPlot0, "Right-click for graph menu.")
        '
        'pbxFpeakBootBoxPlot1
        '
        Me.pbxFpeakBootBoxPlot1.AccessibleDescription = "Bootstrap Variability in Concentration of Species Box Plot"
        Me.pbxFpeakBootBoxPlot1.AccessibleName = "Bootstrap Variability in Concentration of Species Box Plot"
        Me.pbxFpeakBootBoxPlot1.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFpeakBootBoxPlot1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpeakBootBoxPlot1.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpeakBootBoxPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFpeakBootBoxPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pbxFpeakBootBoxPlot1.Name = "pbxFpeakBootBoxPlot1"
        Me.pbxFpeakBootBoxPlot1.Size = New System.Drawing.Size(968, 294)
        Me.pbxFpeakBootBoxPlot1.TabIndex = 8
        Me.pbxFpeakBootBoxPlot1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFpeakBootBoxPlot1, "Right-click for graph menu.")
        '
        'tpgFpeakBootstrapSummary
        '
        Me.tpgFpeakBootstrapSummary.AccessibleDescription = "Fpeak Bootstrap Summary"
        Me.tpgFpeakBootstrapSummary.AccessibleName = "Fpeak Bootstrap Summary"
        Me.tpgFpeakBootstrapSummary.Controls.Add(Me.txtFpeakBSSummary)
        Me.tpgFpeakBootstrapSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakBootstrapSummary.Name = "tpgFpeakBootstrapSummary"
        Me.tpgFpeakBootstrapSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgFpeakBootstrapSummary.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakBootstrapSummary.TabIndex = 6
        Me.tpgFpeakBootstrapSummary.Text = "Bootstrap Summary"
        Me.tpgFpeakBootstrapSummary.ToolTipText = "Fpeak Bootstrap Summary"
        Me.tpgFpeakBootstrapSummary.UseVisualStyleBackColor = True
        '
        'txtFpeakBSSummary
        '
        Me.txtFpeakBSSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtFpeakBSSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtFpeakBSSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFpeakBSSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFpeakBSSummary.Location = New System.Drawing.Point(0, 0)
        Me.txtFpeakBSSummary.Multiline = True
        Me.txtFpeakBSSummary.Name = "txtFpeakBSSummary"
        Me.txtFpeakBSSummary.ReadOnly = True
        Me.txtFpeakBSSummary.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtFpeakBSSummary.Size = New System.Drawing.Size(978, 628)
        Me.txtFpeakBSSummary.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtFpeakBSSummary, "A summary of the Fpeak model bootstrap runs.")
        Me.txtFpeakBSSummary.WordWrap = False
        '
        'tpgFpeakGSpace
        '
        Me.tpgFpeakGSpace.AccessibleDescription = "Fpeak G-Space Plot"
        Me.tpgFpeakGSpace.AccessibleName = "Fpeak G-Space Plot"
        Me.tpgFpeakGSpace.Controls.Add(Me.scRT_FRN_GSP)
        Me.tpgFpeakGSpace.Controls.Add(Me.tspFpeakGSScatterPlot)
        Me.tpgFpeakGSpace.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakGSpace.Name = "tpgFpeakGSpace"
        Me.tpgFpeakGSpace.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakGSpace.TabIndex = 7
        Me.tpgFpeakGSpace.Text = "G-Space Plot"
        Me.tpgFpeakGSpace.ToolTipText = "Fpeak G-Space Plot"
        Me.tpgFpeakGSpace.UseVisualStyleBackColor = True
        '
        'tspFpeakGSScatterPlot
        '
        Me.tspFpeakGSScatterPlot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspFpeakGSScatterPlot.AutoSize = False
        Me.tspFpeakGSScatterPlot.Dock = System.Windows.Forms.DockStyle.None
        Me.tspFpeakGSScatterPlot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BaseRun, Me.Delta, Me.tscbFPGS})
        Me.tspFpeakGSScatterPlot.Location = New System.Drawing.Point(0, 604)
        Me.tspFpeakGSScatterPlot.Name = "tspFpeakGSScatterPlot"
        Me.tspFpeakGSScatterPlot.Size = New System.Drawing.Size(978, 21)
        Me.tspFpeakGSScatterPlot.TabIndex = 0
        Me.tspFpeakGSScatterPlot.TabStop = True
        Me.tspFpeakGSScatterPlot.Text = "ToolStrip1"
        '
        'BaseRun
        '
        Me.BaseRun.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.BaseRun.CheckOnClick = True
        Me.BaseRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BaseRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BaseRun.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.BaseRun.Name = "BaseRun"
        Me.BaseRun.Size = New System.Drawing.Size(67, 18)
        Me.BaseRun.Text = "Show Base"
        Me.BaseRun.ToolTipText = "Show the points of the base run."
        '
        'Delta
        '
        Me.Delta.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.Delta.CheckOnClick = True
        Me.Delta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Delta.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Delta.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.Delta.Name = "Delta"
        Me.Delta.Size = New System.Drawing.Size(70, 18)
        Me.Delta.Text = "Show Delta"
        Me.Delta.ToolTipText = "Show lines from each base run point to its Fpeak run point."
        '
        'tscbFPGS
        '
        Me.tscbFPGS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFPGS.Name = "tscbFPGS"
        Me.tscbFPGS.Size = New System.Drawing.Size(121, 21)
        '
        'scRT_FRN_GSP
        '
        Me.scRT_FRN_GSP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scRT_FRN_GSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scRT_FRN_GSP.Location = New System.Drawing.Point(0, 0)
        Me.scRT_FRN_GSP.Name = "scRT_FRN_GSP"
        '
        'scRT_FRN_GSP.Panel1
        '
        Me.scRT_FRN_GSP.Panel1.Controls.Add(Me.GroupBox15)
        '
        'scRT_FRN_GSP.Panel2
        '
        Me.scRT_FRN_GSP.Panel2.Controls.Add(Me.GroupBox16)
        Me.scRT_FRN_GSP.Size = New System.Drawing.Size(975, 607)
        Me.scRT_FRN_GSP.SplitterDistance = 370
        Me.scRT_FRN_GSP.TabIndex = 42
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.SplitContainer15)
        Me.GroupBox15.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(360, 595)
        Me.GroupBox15.TabIndex = 0
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Select Factors"
        '
        'SplitContainer15
        '
        Me.SplitContainer15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer15.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer15.Name = "SplitContainer15"
        Me.SplitContainer15.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer15.Panel1
        '
        Me.SplitContainer15.Panel1.Controls.Add(Me.Label15)
        Me.SplitContainer15.Panel1.Controls.Add(Me.lstFpGSSPYAxis)
        '
        'SplitContainer15.Panel2
        '
        Me.SplitContainer15.Panel2.Controls.Add(Me.Label16)
        Me.SplitContainer15.Panel2.Controls.Add(Me.lstFpGSSPXAxis)
        Me.SplitContainer15.Size = New System.Drawing.Size(354, 576)
        Me.SplitContainer15.SplitterDistance = 286
        Me.SplitContainer15.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Y Axis"
        '
        'lstFpGSSPYAxis
        '
        Me.lstFpGSSPYAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFpGSSPYAxis.FormattingEnabled = True
        Me.lstFpGSSPYAxis.Location = New System.Drawing.Point(3, 19)
        Me.lstFpGSSPYAxis.Name = "lstFpGSSPYAxis"
        Me.lstFpGSSPYAxis.Size = New System.Drawing.Size(344, 264)
        Me.lstFpGSSPYAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstFpGSSPYAxis, "Select factor to plot on the Y axis.")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 13)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "X Axis"
        '
        'lstFpGSSPXAxis
        '
        Me.lstFpGSSPXAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFpGSSPXAxis.FormattingEnabled = True
        Me.lstFpGSSPXAxis.Location = New System.Drawing.Point(3, 16)
        Me.lstFpGSSPXAxis.Name = "lstFpGSSPXAxis"
        Me.lstFpGSSPXAxis.Size = New System.Drawing.Size(344, 264)
        Me.lstFpGSSPXAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstFpGSSPXAxis, "Select factor to plot on the X axis.")
        '
        'GroupBox16
        '
        Me.GroupBox16.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox16.Controls.Add(Me.pbxFpeakGSScatterPlot)
        Me.GroupBox16.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(593, 595)
        Me.GroupBox16.TabIndex = 0
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "G-Space Plot"
        '
        'pbxFpeakGSScatterPlot
        '
        Me.pbxFpeakGSScatterPlot.AccessibleDescription = "Fpeak G-Space Scatter Plot Graph"
        Me.pbxFpeakGSScatterPlot.AccessibleName = "Fpeak G-Space Scatter Plot"
        Me.pbxFpeakGSScatterPlot.BackColor = System.Drawing.Color.White
        Me.pbxFpeakGSScatterPlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFpeakGSScatterPlot.ContextMenuStrip = Me.cmsGraph
        Me.pbxFpeakGSScatterPlot.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

End Class
