Partial Class Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        '
        'dgvBaseStats
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBaseStats.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBaseStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvBaseStats.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvBaseStats.Location = New System.Drawing.Point(3, 16)
        Me.dgvBaseStats.MultiSelect = False
        Me.dgvBaseStats.Name = "dgvBaseStats"
        Me.dgvBaseStats.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBaseStats.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBaseStats.RowHeadersVisible = False
        Me.dgvBaseStats.RowTemplate.Height = 24
        Me.dgvBaseStats.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBaseStats.ShowEditingIcon = False
        Me.dgvBaseStats.Size = New System.Drawing.Size(356, 573)
        Me.dgvBaseStats.StandardTab = True
        Me.dgvBaseStats.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvBaseStats, "Base run statistics table.")
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn34.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn34.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        Me.DataGridViewTextBoxColumn34.Width = 70
        '
        'Category
        '
        Me.Category.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Category.HeaderText = "Category"
        Me.Category.MinimumWidth = 50
        Me.Category.Name = "Category"
        Me.Category.ReadOnly = True
        Me.Category.Width = 74
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn41.HeaderText = "r²"
        Me.DataGridViewTextBoxColumn41.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.ReadOnly = True
        Me.DataGridViewTextBoxColumn41.Width = 50
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn35.HeaderText = "Intercept"
        Me.DataGridViewTextBoxColumn35.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.ReadOnly = True
        Me.DataGridViewTextBoxColumn35.Width = 74
        '
        'InterceptSE
        '
        Me.InterceptSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.InterceptSE.HeaderText = "Intercept SE"
        Me.InterceptSE.Name = "InterceptSE"
        Me.InterceptSE.ReadOnly = True
        Me.InterceptSE.Width = 91
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn39.HeaderText = "Slope"
        Me.DataGridViewTextBoxColumn39.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.ReadOnly = True
        Me.DataGridViewTextBoxColumn39.Width = 59
        '
        'SlopeSE
        '
        Me.SlopeSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.SlopeSE.HeaderText = "Slope SE"
        Me.SlopeSE.MinimumWidth = 50
        Me.SlopeSE.Name = "SlopeSE"
        Me.SlopeSE.ReadOnly = True
        Me.SlopeSE.Width = 76
        '
        'DataGridViewTextBoxColumn40
        '
        Me.DataGridViewTextBoxColumn40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn40.HeaderText = "SE"
        Me.DataGridViewTextBoxColumn40.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        Me.DataGridViewTextBoxColumn40.ReadOnly = True
        Me.DataGridViewTextBoxColumn40.Width = 50
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn42.HeaderText = "Normal Resid"
        Me.DataGridViewTextBoxColumn42.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.ReadOnly = True
        Me.DataGridViewTextBoxColumn42.Width = 95
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.pbxOPScatterPlot)
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(591, 592)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Observed/Predicted Scatter Plot"
        '
        'pbxOPScatterPlot
        '
        Me.pbxOPScatterPlot.AccessibleDescription = "Opserved/Predicted Scatter Plot"
        Me.pbxOPScatterPlot.AccessibleName = "Opserved/Predicted Scatter Plot"
        Me.pbxOPScatterPlot.BackColor = System.Drawing.SystemColors.Window
        Me.pbxOPScatterPlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxOPScatterPlot.ContextMenuStrip = Me.cmsGraph
        Me.pbxOPScatterPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxOPScatterPlot.Location = New System.Drawing.Point(3, 16)
        Me.pbxOPScatterPlot.Name = "pbxOPScatterPlot"
        Me.pbxOPScatterPlot.Size = New System.Drawing.Size(585, 573)
        Me.pbxOPScatterPlot.TabIndex = 27
        Me.pbxOPScatterPlot.TabStop = False
        '
        'tpgObservedPredictedTS
        '
        Me.tpgObservedPredictedTS.AccessibleDescription = "Observed/Predicted Time Series"
        Me.tpgObservedPredictedTS.AccessibleName = "Observed/Predicted Time Series"
        Me.tpgObservedPredictedTS.Controls.Add(Me.tspOPTimeSeries)
        Me.tpgObservedPredictedTS.Controls.Add(Me.SplitContainer7)
        Me.tpgObservedPredictedTS.Location = New System.Drawing.Point(4, 25)
        Me.tpgObservedPredictedTS.Name = "tpgObservedPredictedTS"
        Me.tpgObservedPredictedTS.Size = New System.Drawing.Size(974, 635)
        Me.tpgObservedPredictedTS.TabIndex = 7
        Me.tpgObservedPredictedTS.Text = "Obs/Pred Time Series"
        Me.tpgObservedPredictedTS.UseVisualStyleBackColor = True
        '
        'tspOPTimeSeries
        '
        Me.tspOPTimeSeries.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspOPTimeSeries.AutoSize = False
        Me.tspOPTimeSeries.Dock = System.Windows.Forms.DockStyle.None
        Me.tspOPTimeSeries.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbOPTimeSeriesRuns})
        Me.tspOPTimeSeries.Location = New System.Drawing.Point(0, 601)
        Me.tspOPTimeSeries.Name = "tspOPTimeSeries"
        Me.tspOPTimeSeries.Size = New System.Drawing.Size(979, 21)
        Me.tspOPTimeSeries.TabIndex = 12
        Me.tspOPTimeSeries.TabStop = True
        Me.tspOPTimeSeries.Text = "ToolStrip3"
        '
        'tscbOPTimeSeriesRuns
        '
        Me.tscbOPTimeSeriesRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbOPTimeSeriesRuns.Name = "tscbOPTimeSeriesRuns"
        Me.tscbOPTimeSeriesRuns.Size = New System.Drawing.Size(121, 21)
        '
        'SplitContainer7
        '
        Me.SplitContainer7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer7.Name = "SplitContainer7"
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.GroupBox9)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.Controls.Add(Me.GroupBox10)
        Me.SplitContainer7.Size = New System.Drawing.Size(971, 601)
        Me.SplitContainer7.SplitterDistance = 187
        Me.SplitContainer7.TabIndex = 11
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.lbSpecies)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(177, 589)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Select Species"
        '
        'lbSpecies
        '
        Me.lbSpecies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSpecies.FormattingEnabled = True
        Me.lbSpecies.Location = New System.Drawing.Point(3, 16)
        Me.lbSpecies.Name = "lbSpecies"
        Me.lbSpecies.Size = New System.Drawing.Size(171, 570)
        Me.lbSpecies.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lbSpecies, "Select species to be displayed in the time series graph.")
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.SplitContainer2)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(770, 589)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Observed/Predicted Time Series"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.pbxOPTimeSeries)
        Me.SplitContainer2.Panel2MinSize = 0
        Me.SplitContainer2.Size = New System.Drawing.Size(764, 570)
        Me.SplitContainer2.SplitterDistance = 562
        Me.SplitContainer2.TabIndex = 1
        '
        'pbxOPTimeSeries
        '
        Me.pbxOPTimeSeries.BackColor = System.Drawing.Color.White
        Me.pbxOPTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxOPTimeSeries.ContextMenuStrip = Me.cmsGraph
        Me.pbxOPTimeSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxOPTimeSeries.Location = New System.Drawing.Point(0, 0)
        Me.pbxOPTimeSeries.Name = "pbxOPTimeSeries"
        Me.pbxOPTimeSeries.Size = New System.Drawing.Size(760, 558)
        Me.pbxOPTimeSeries.TabIndex = 0
        Me.pbxOPTimeSeries.TabStop = False
        '
        'tpgProfilesContributions
        '
        Me.tpgProfilesContributions.AccessibleDescription = "Profiles/Contributions"
        Me.tpgProfilesContributions.AccessibleName = "Profiles/Contributions"
        Me.tpgProfilesContributions.Controls.Add(Me.SplitContainer1)
        Me.tpgProfilesContributions.Controls.Add(Me.tspProfileContrib)
        Me.tpgProfilesContributions.Location = New System.Drawing.Point(4, 25)
        Me.tpgProfilesContributions.Name = "tpgProfilesContributions"
        Me.tpgProfilesContributions.Size = New System.Drawing.Size(974, 635)
        Me.tpgProfilesContributions.TabIndex = 2
        Me.tpgProfilesContributions.Text = "Profiles/Contributions"
        Me.tpgProfilesContributions.ToolTipText = "Profiles/Contributions"
        Me.tpgProfilesContributions.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pbxSpeciesProfile)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pbxFactorContributions)
        Me.SplitContainer1.Size = New System.Drawing.Size(971, 596)
        Me.SplitContainer1.SplitterDistance = 291
        Me.SplitContainer1.TabIndex = 1
        '
        'pbxSpeciesProfile
        '
        Me.pbxSpeciesProfile.AccessibleDescription = "Species Profile Graph"
        Me.pbxSpeciesProfile.AccessibleName = "Species Profile"
        Me.pbxSpeciesProfile.BackColor = System.Drawing.SystemColors.Window
        Me.pbxSpeciesProfile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxSpeciesProfile.ContextMenuStrip = Me.cmsGraph
        Me.pbxSpeciesProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxSpeciesProfile.Location = New System.Drawing.Point(0, 0)
        Me.pbxSpeciesProfile.Name = "pbxSpeciesProfile"
        Me.pbxSpeciesProfile.Size = New System.Drawing.Size(967, 287)
        Me.pbxSpeciesProfile.TabIndex = 4
        Me.pbxSpeciesProfile.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxSpeciesProfile, "Right-click for graph menu.")
        '
        'pbxFactorContributions
        '
        Me.pbxFactorContributions.AccessibleDescription = "Factor Contributions Graph"
        Me.pbxFactorContributions.AccessibleName = "Factor Contributions"
        Me.pbxFactorContributions.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFactorContributions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFactorContributions.ContextMenuStrip = Me.cmsGraph
        Me.pbxFactorContributions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFactorContributions.Location = New System.Drawing.Point(0, 0)
        Me.pbxFactorContributions.Name = "pbxFactorContributions"
        Me.pbxFactorContributions.Size = New System.Drawing.Size(967, 297)
        Me.pbxFactorContributions.TabIndex = 10
        Me.pbxFactorContributions.TabStop = False
        '
        'tspProfileContrib
        '
        Me.tspProfileContrib.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspProfileContrib.AutoSize = False
        Me.tspProfileContrib.Dock = System.Windows.Forms.DockStyle.None
        Me.tspProfileContrib.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMassUnits, Me.tsbBaseQQexp, Me.tscbPCRuns, Me.tscbPCFactors})
        Me.tspProfileContrib.Location = New System.Drawing.Point(0, 598)
        Me.tspProfileContrib.Name = "tspProfileContrib"
        Me.tspProfileContrib.Size = New System.Drawing.Size(971, 21)
        Me.tspProfileContrib.TabIndex = 0
        Me.tspProfileContrib.TabStop = True
        Me.tspProfileContrib.Text = "ToolStrip4"
        '
        'tsbMassUnits
        '
        Me.tsbMassUnits.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tsbMassUnits.CheckOnClick = True
        Me.tsbMassUnits.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbMassUnits.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMassUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.tsbMassUnits.Name = "tsbMassUnits"
        Me.tsbMassUnits.Size = New System.Drawing.Size(117, 18)
        Me.tsbMassUnits.Text = "Concentration Units"
        '
        'tsbBaseQQexp
        '
        Me.tsbBaseQQexp.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tsbBaseQQexp.CheckOnClick = True
        Me.tsbBaseQQexp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbBaseQQexp.Image = CType(resources.GetObject("tsbBaseQQexp.Image"), System.Drawing.Image)
        Me.tsbBaseQQexp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBaseQQexp.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.tsbBaseQQexp.Name = "tsbBaseQQexp"
        Me.tsbBaseQQexp.Size = New System.Drawing.Size(52, 18)
        Me.tsbBaseQQexp.Text = "Q/Qexp"
        '
        'tscbPCRuns
        '
        Me.tscbPCRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbPCRuns.Name = "tscbPCRuns"
        Me.tscbPCRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbPCFactors
        '
        Me.tscbPCFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbPCFactors.Name = "tscbPCFactors"
        Me.tscbPCFactors.Size = New System.Drawing.Size(300, 21)
        '
        'tpgFactorFingerprints
        '
        Me.tpgFactorFingerprints.Controls.Add(Me.pbxFactorFingerprints)
        Me.tpgFactorFingerprints.Controls.Add(Me.tspBFF)
        Me.tpgFactorFingerprints.Location = New System.Drawing.Point(4, 25)
        Me.tpgFactorFingerprints.Name = "tpgFactorFingerprints"
        Me.tpgFactorFingerprints.Size = New System.Drawing.Size(974, 635)
        Me.tpgFactorFingerprints.TabIndex = 9
        Me.tpgFactorFingerprints.Text = "Factor Fingerprints"
        Me.tpgFactorFingerprints.UseVisualStyleBackColor = True
        '
        'pbxFactorFingerprints
        '
        Me.pbxFactorFingerprints.AccessibleDescription = "Factor Fingerprints Graph"
        Me.pbxFactorFingerprints.AccessibleName = "Factor Fingerprints Graph"
        Me.pbxFactorFingerprints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxFactorFingerprints.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFactorFingerprints.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFactorFingerprints.ContextMenuStrip = Me.cmsGraph
        Me.pbxFactorFingerprints.Location = New System.Drawing.Point(3, 3)
        Me.pbxFactorFingerprints.Name = "pbxFactorFingerprints"
        Me.pbxFactorFingerprints.Size = New System.Drawing.Size(966, 618)
        Me.pbxFactorFingerprints.TabIndex = 2
        Me.pbxFactorFingerprints.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFactorFingerprints, "Right-click for graph menu.")
        '
        'tspBFF
        '
        Me.tspBFF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspBFF.AutoSize = False
        Me.tspBFF.Dock = System.Windows.Forms.DockStyle.None
        Me.tspBFF.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbBFFRuns})
        Me.tspBFF.Location = New System.Drawing.Point(0, 601)
        Me.tspBFF.Name = "tspBFF"
        Me.tspBFF.Size = New System.Drawing.Size(972, 21)
        Me.tspBFF.TabIndex = 1
        Me.tspBFF.TabStop = True
        Me.tspBFF.Text = "ToolStrip3"
        Me.tspBFF.Visible = False
        '
        'tscbBFFRuns
        '
        Me.tscbBFFRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBFFRuns.Name = "tscbBFFRuns"
        Me.tscbBFFRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tpgAggregateContributions
        '
        Me.tpgAggregateContributions.AccessibleDescription = "Aggregate Contributions"
        Me.tpgAggregateContributions.AccessibleName = "Aggregate Contributions"
        Me.tpgAggregateContributions.Controls.Add(Me.SplitContainer11)
        Me.tpgAggregateContributions.Controls.Add(Me.tspAggContribs)
        Me.tpgAggregateContributions.Location = New System.Drawing.Point(4, 25)
        Me.tpgAggregateContributions.Name = "tpgAggregateContributions"
        Me.tpgAggregateContributions.Size = New System.Drawing.Size(974, 635)
        Me.tpgAggregateContributions.TabIndex = 3
        Me.tpgAggregateContributions.Text = "Aggregate Contributions"
        Me.tpgAggregateContributions.ToolTipText = "Aggregate Contributions"
        Me.tpgAggregateContributions.UseVisualStyleBackColor = True
        '
        'SplitContainer11
        '
        Me.SplitContainer11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer11.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer11.Name = "SplitContainer11"
        Me.SplitContainer11.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer11.Panel1
        '
        Me.SplitContainer11.Panel1.Controls.Add(Me.pbxBP0)
        '
        'SplitContainer11.Panel2
        '
        Me.SplitContainer11.Panel2.Controls.Add(Me.SplitContainer12)
        Me.SplitContainer11.Size = New System.Drawing.Size(971, 601)
        Me.SplitContainer11.SplitterDistance = 191
        Me.SplitContainer11.TabIndex = 0
        '
        'pbxBP0
        '
        Me.pbxBP0.AccessibleDescription = "Yearly Contributions Graph"
        Me.pbxBP0.AccessibleName = "Yearly Contributions"
        Me.pbxBP0.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBP0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBP0.ContextMenuStrip = Me.cmsGraph
        Me.pbxBP0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBP0.Location = New System.Drawing.Point(0, 0)
        Me.pbxBP0.Name = "pbxBP0"
        Me.pbxBP0.Size = New System.Drawing.Size(967, 187)
        Me.pbxBP0.TabIndex = 10
        Me.pbxBP0.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBP0, "Right-click for graph menu.")
        '
        'SplitContainer12
        '
        Me.SplitContainer12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer12.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer12.Name = "SplitContainer12"
        Me.SplitContainer12.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer12.Panel1
        '
        Me.SplitContainer12.Panel1.Controls.Add(Me.pbxBP1)
        '
        'SplitContainer12.Panel2
        '
        Me.SplitContainer12.Panel2.Controls.Add(Me.pbxBP2)
        Me.SplitContainer12.Size = New System.Drawing.Size(971, 406)
        Me.SplitContainer12.SplitterDistance = 193
        Me.SplitContainer12.TabIndex = 0
        '
        'pbxBP1
        '
        Me.pbxBP1.AccessibleDescription = "Seasonal Contributions Graph"
        Me.pbxBP1.AccessibleName = "Seasonal Contributions"
        Me.pbxBP1.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBP1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBP1.ContextMenuStrip = Me.cmsGraph
        Me.pbxBP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBP1.Location = New System.Drawing.Point(0, 0)
        Me.pbxBP1.Name = "pbxBP1"
        Me.pbxBP1.Size = New System.Drawing.Size(967, 189)
        Me.pbxBP1.TabIndex = 11
        Me.pbxBP1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBP1, "Right-click for graph menu.")
        '
        'pbxBP2
        '
        Me.pbxBP2.AccessibleDescription = "Weekday/Weekend Contributions Graph"
        Me.pbxBP2.AccessibleName = "Weekday/Weekend Contributions"
        Me.pbxBP2.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBP2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBP2.ContextMenuStrip = Me.cmsGraph
        Me.pbxBP2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBP2.Location = New System.Drawing.Point(0, 0)
        Me.pbxBP2.Name = "pbxBP2"
        Me.pbxBP2.Size = New System.Drawing.Size(967, 205)
        Me.pbxBP2.TabIndex = 12
        Me.pbxBP2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBP2, "Right-click for graph menu.")
        '
        'tspAggContribs
        '
        Me.tspAggContribs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspAggContribs.AutoSize = False
        Me.tspAggContribs.Dock = System.Windows.Forms.DockStyle.None
        Me.tspAggContribs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbACRuns, Me.tscbACFactors})
        Me.tspAggContribs.Location = New System.Drawing.Point(0, 601)
        Me.tspAggContribs.Name = "tspAggContribs"
        Me.tspAggContribs.Size = New System.Drawing.Size(972, 21)
        Me.tspAggContribs.TabIndex = 1
        Me.tspAggContribs.TabStop = True
        Me.tspAggContribs.Text = "ToolStrip5"
        '
        'tscbACRuns
        '
        Me.tscbACRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbACRuns.Name = "tscbACRuns"
        Me.tscbACRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbACFactors
        '
        Me.tscbACFactors.Name = "tscbACFactors"
        Me.tscbACFactors.Size = New System.Drawing.Size(300, 21)
        '
        'tpgGSpacePlot
        '
        Me.tpgGSpacePlot.AccessibleDescription = "G-Space Plot"
        Me.tpgGSpacePlot.AccessibleName = "G-Space Plot"
        Me.tpgGSpacePlot.Controls.Add(Me.scBM_BMR_GSP)
        Me.tpgGSpacePlot.Controls.Add(Me.tspGSScatterPlot)
        Me.tpgGSpacePlot.Controls.Add(Me.ToolStrip9)
        Me.tpgGSpacePlot.Location = New System.Drawing.Point(4, 25)
        Me.tpgGSpacePlot.Name = "tpgGSpacePlot"
        Me.tpgGSpacePlot.Size = New System.Drawing.Size(974, 635)
        Me.tpgGSpacePlot.TabIndex = 4
        Me.tpgGSpacePlot.Text = "G-Space Plot"
        Me.tpgGSpacePlot.ToolTipText = "G-Space Plot"
        Me.tpgGSpacePlot.UseVisualStyleBackColor = True
        '
        'scBM_BMR_GSP
        '
        Me.scBM_BMR_GSP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scBM_BMR_GSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scBM_BMR_GSP.Location = New System.Drawing.Point(0, 0)
        Me.scBM_BMR_GSP.Name = "scBM_BMR_GSP"
        '
        'scBM_BMR_GSP.Panel1
        '
        Me.scBM_BMR_GSP.Panel1.Controls.Add(Me.GroupBox11)
        '
        'scBM_BMR_GSP.Panel2
        '
        Me.scBM_BMR_GSP.Panel2.Controls.Add(Me.GroupBox12)
        Me.scBM_BMR_GSP.Size = New System.Drawing.Size(971, 601)
        Me.scBM_BMR_GSP.SplitterDistance = 370
        Me.scBM_BMR_GSP.TabIndex = 41
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.SplitContainer9)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(360, 589)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Select Factors"
        '
        'SplitContainer9
        '
        Me.SplitContainer9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer9.Name = "SplitContainer9"
        Me.SplitContainer9.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.Controls.Add(Me.Label13)
        Me.SplitContainer9.Panel1.Controls.Add(Me.lstGSSPYAxis)
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.Label14)
        Me.SplitContainer9.Panel2.Controls.Add(Me.lstGSSPXAxis)
        Me.SplitContainer9.Size = New System.Drawing.Size(354, 570)
        Me.SplitContainer9.SplitterDistance = 282
        Me.SplitContainer9.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Y Axis"
        '
        'lstGSSPYAxis
        '
        Me.lstGSSPYAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstGSSPYAxis.FormattingEnabled = True
        Me.lstGSSPYAxis.Location = New System.Drawing.Point(3, 19)
        Me.lstGSSPYAxis.Name = "lstGSSPYAxis"
        Me.lstGSSPYAxis.Size = New System.Drawing.Size(344, 251)
        Me.lstGSSPYAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstGSSPYAxis, "Select factor to plot on the Y axis.")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(36, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "X Axis"
        '
        'lstGSSPXAxis
        '
        Me.lstGSSPXAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstGSSPXAxis.FormattingEnabled = True
        Me.lstGSSPXAxis.Location = New System.Drawing.Point(3, 16)
        Me.lstGSSPXAxis.Name = "lstGSSPXAxis"
        Me.lstGSSPXAxis.Size = New System.Drawing.Size(344, 264)
        Me.lstGSSPXAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstGSSPXAxis, "Select factor to plot on the X axis.")
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.pbxGSScatterPlot)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(587, 589)
        Me.GroupBox12.TabIndex = 0
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "G-Space Plot"
        '
        'pbxGSScatterPlot
        '
        Me.pbxGSScatterPlot.AccessibleDescription = "Concentration/Uncertainty Scatter Plot Graph"
        Me.pbxGSScatterPlot.AccessibleName = "Concentration/Uncertainty Scatter Plot"
        Me.pbxGSScatterPlot.BackColor = System.Drawing.Color.White
        Me.pbxGSScatterPlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxGSScatterPlot.ContextMenuStrip = Me.cmsGraph
        Me.pbxGSScatterPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxGSScatterPlot.Location = New System.Drawing.Point(3, 16)
        Me.pbxGSScatterPlot.Name = "pbxGSScatterPlot"
        Me.pbxGSScatterPlot.Size = New System.Drawing.Size(581, 570)
        Me.pbxGSScatterPlot.TabIndex = 26
        Me.pbxGSScatterPlot.TabStop = False
        '
        'tspGSScatterPlot
        '
        Me.tspGSScatterPlot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspGSScatterPlot.AutoSize = False
        Me.tspGSScatterPlot.Dock = System.Windows.Forms.DockStyle.None
        Me.tspGSScatterPlot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbBGSRuns})
        Me.tspGSScatterPlot.Location = New System.Drawing.Point(0, 601)
        Me.tspGSScatterPlot.Name = "tspGSScatterPlot"
        Me.tspGSScatterPlot.Size = New System.Drawing.Size(972, 21)
        Me.tspGSScatterPlot.TabIndex = 0
        Me.tspGSScatterPlot.TabStop = True
        Me.tspGSScatterPlot.Text = "ToolStrip3"
        '
        'tscbBGSRuns
        '
        Me.tscbBGSRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBGSRuns.Name = "tscbBGSRuns"
        Me.tscbBGSRuns.Size = New System.Drawing.Size(121, 21)
        '
        'ToolStrip9
        '
        Me.ToolStrip9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip9.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel19, Me.ToolStripButton85, Me.ToolStripButton86, Me.ToolStripButton87, Me.ToolStripButton88, Me.ToolStripSeparator16, Me.ToolStripLabel20, Me.ToolStripButton89, Me.ToolStripButton90, Me.ToolStripButton91, Me.ToolStripButton92, Me.ToolStripButton93, Me.ToolStripButton94})
        Me.ToolStrip9.Location = New System.Drawing.Point(0, 610)
        Me.ToolStrip9.Name = "ToolStrip9"
        Me.ToolStrip9.Size = New System.Drawing.Size(974, 25)
        Me.ToolStrip9.TabIndex = 39
        Me.ToolStrip9.Text = "ToolStrip9"
        Me.ToolStrip9.Visible = False
        '
        'ToolStripLabel19
        '
        Me.ToolStripLabel19.Name = "ToolStripLabel19"
        Me.ToolStripLabel19.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripLabel19.Text = "Run:"
        '
        'ToolStripButton85
        '
        Me.ToolStripButton85.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton85.Image = CType(resources.GetObject("ToolStripButton85.Image"), System.Drawing.Image)
        Me.ToolStripButton85.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton85.Name = "ToolStripButton85"
        Me.ToolStripButton85.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton85.Text = "1"
        '
        'ToolStripButton86
        '
        Me.ToolStripButton86.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton86.Image = CType(resources.GetObject("ToolStripButton86.Image"), System.Drawing.Image)
        Me.ToolStripButton86.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton86.Name = "ToolStripButton86"
        Me.ToolStripButton86.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton86.Text = "2"
        '
        'ToolStripButton87
        '
        Me.ToolStripButton87.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton87.Image = CType(resources.GetObject("ToolStripButton87.Image"), System.Drawing.Image)
        Me.ToolStripButton87.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton87.Name = "ToolStripButton87"
        Me.ToolStripButton87.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton87.Text = "3"
        '
        'ToolStripButton88
        '
        Me.ToolStripButton88.Checked = True
        Me.ToolStripButton88.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton88.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton88.Image = CType(resources.GetObject("ToolStripButton88.Image"), System.Drawing.Image)
        Me.ToolStripButton88.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton88.Name = "ToolStripButton88"
        Me.ToolStripButton88.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton88.Text = "4"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator16.Visible = False
        '
        'ToolStripLabel20
        '
        Me.ToolStripLabel20.Name = "ToolStripLabel20"
        Me.ToolStripLabel20.Size = New System.Drawing.Size(43, 22)
        Me.ToolStripLabel20.Text = "Factor:"
        Me.ToolStripLabel20.Visible = False
        '
        'ToolStripButton89
        '
        Me.ToolStripButton89.Checked = True
        Me.ToolStripButton89.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton89.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton89.Image = CType(resources.GetObject("ToolStripButton89.Image"), System.Drawing.Image)
        Me.ToolStripButton89.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton89.Name = "ToolStripButton89"
        Me.ToolStripButton89.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton89.Text = "1"
        Me.ToolStripButton89.Visible = False
        '
        'ToolStripButton90
        '
        Me.ToolStripButton90.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton90.Image = CType(resources.GetObject("ToolStripButton90.Image"), System.Drawing.Image)
        Me.ToolStripButton90.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton90.Name = "ToolStripButton90"
        Me.ToolStripButton90.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton90.Text = "2"
        Me.ToolStripButton90.Visible = False
        '
        'ToolStripButton91
        '
        Me.ToolStripButton91.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton91.Image = CType(resources.GetObject("ToolStripButton91.Image"), System.Drawing.Image)
        Me.ToolStripButton91.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton91.Name = "ToolStripButton91"
        Me.ToolStripButton91.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton91.Text = "3"
        Me.ToolStripButton91.Visible = False
        '
        'ToolStripButton92
        '
        Me.ToolStripButton92.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton92.Image = CType(resources.GetObject("ToolStripButton92.Image"), System.Drawing.Image)
        Me.ToolStripButton92.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton92.Name = "ToolStripButton92"
        Me.ToolStripButton92.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton92.Text = "4"
        Me.ToolStripButton92.Visible = False
        '
        'ToolStripButton93
        '
        Me.ToolStripButton93.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton93.Image = CType(resources.GetObject("ToolStripButton93.Image"), System.Drawing.Image)
        Me.ToolStripButton93.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton93.Name = "ToolStripButton93"
        Me.ToolStripButton93.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton93.Text = "5"
        Me.ToolStripButton93.Visible = False
        '
        'ToolStripButton94
        '
        Me.ToolStripButton94.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton94.Image = CType(resources.GetObject("ToolStripButton94.Image"), System.Drawing.Image)
        Me.ToolStripButton94.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton94.Name = "ToolStripButton94"
        Me.ToolStripButton94.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton94.Text = "6"
        Me.ToolStripButton94.Visible = False
        '
        'tpgFactorContributions
        '
        Me.tpgFactorContributions.AccessibleDescription = "Factor Contributions"
        Me.tpgFactorContributions.AccessibleName = "Factor Contributions"
        Me.tpgFactorContributions.Controls.Add(Me.pnlBFTimeSeries)
        Me.tpgFactorContributions.Controls.Add(Me.SplitContainer10)
        Me.tpgFactorContributions.Controls.Add(Me.tspFPieChart)
        Me.tpgFactorContributions.Location = New System.Drawing.Point(4, 25)
        Me.tpgFactorContributions.Name = "tpgFactorContributions"
        Me.tpgFactorContributions.Size = New System.Drawing.Size(974, 635)
        Me.tpgFactorContributions.TabIndex = 6
        Me.tpgFactorContributions.Text = "Factor Contributions"
        Me.tpgFactorContributions.ToolTipText = "Factor Contributions"
        Me.tpgFactorContributions.UseVisualStyleBackColor = True
        '
        'pnlBFTimeSeries
        '
        Me.pnlBFTimeSeries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBFTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBFTimeSeries.Controls.Add(Me.pbxBFTimeSeries)
        Me.pnlBFTimeSeries.Location = New System.Drawing.Point(0, 308)
        Me.pnlBFTimeSeries.Name = "pnlBFTimeSeries"
        Me.pnlBFTimeSeries.Size = New System.Drawing.Size(969, 289)
        Me.pnlBFTimeSeries.TabIndex = 2
        '
        'pbxBFTimeSeries
        '
        Me.pbxBFTimeSeries.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBFTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBFTimeSeries.ContextMenuStrip = Me.cmsGraph
        Me.pbxBFTimeSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBFTimeSeries.Location = New System.Drawing.Point(0, 0)
        Me.pbxBFTimeSeries.Name = "pbxBFTimeSeries"
        Me.pbxBFTimeSeries.Size = New System.Drawing.Size(965, 285)
        Me.pbxBFTimeSeries.TabIndex = 0
        Me.pbxBFTimeSeries.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBFTimeSeries, "Right-click for graph menu.")
        '
        'SplitContainer10
        '
        Me.SplitContainer10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer10.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer10.Name = "SplitContainer10"
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.dgvFPieChart)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.pbxFPieChart)
        Me.SplitContainer10.Size = New System.Drawing.Size(971, 302)
        Me.SplitContainer10.SplitterDistance = 208
        Me.SplitContainer10.TabIndex = 0
        '
        'dgvFPieChart
        '
        Me.dgvFPieChart.AllowUserToAddRows = False
        Me.dgvFPieChart.AllowUserToDeleteRows = False
        Me.dgvFPieChart.AllowUserToResizeRows = False
        Me.dgvFPieChart.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvFPieChart.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvFPieChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFPieChart.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvFPieChart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFPieChart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.AverageAmbientConcentration})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFPieChart.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvFPieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFPieChart.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvFPieChart.Location = New System.Drawing.Point(0, 0)
        Me.dgvFPieChart.MultiSelect = False
        Me.dgvFPieChart.Name = "dgvFPieChart"
        Me.dgvFPieChart.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFPieChart.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvFPieChart.RowHeadersVisible = False
        Me.dgvFPieChart.RowTemplate.Height = 24
        Me.dgvFPieChart.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFPieChart.ShowEditingIcon = False
        Me.dgvFPieChart.Size = New System.Drawing.Size(204, 298)
        Me.dgvFPieChart.StandardTab = True
        Me.dgvFPieChart.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvFPieChart, "Select species to display in the base pie chart.")
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 70
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Factor 1"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 71
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Factor 2"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Visible = False
        Me.DataGridViewTextBoxColumn15.Width = 71
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Factor 3"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Visible = False
        Me.DataGridViewTextBoxColumn16.Width = 71
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Factor 4"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        Me.DataGridViewTextBoxColumn17.Width = 71
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Factor 5"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        Me.DataGridViewTextBoxColumn18.Width = 71
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Sum All Factors"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        Me.DataGridViewTextBoxColumn19.Width = 105
        '
        'AverageAmbientConcentration
        '
        Me.AverageAmbientConcentration.HeaderText = "Avg Amb Conc"
        Me.AverageAmbientConcentration.Name = "AverageAmbientConcentration"
        Me.AverageAmbientConcentration.ReadOnly = True
        Me.AverageAmbientConcentration.Visible = False
        Me.AverageAmbientConcentration.Width = 103
        '
        'pbxFPieChart
        '
        Me.pbxFPieChart.BackColor = System.Drawing.SystemColors.Window
        Me.pbxFPieChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxFPieChart.ContextMenuStrip = Me.cmsGraph
        Me.pbxFPieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxFPieChart.Location = New System.Drawing.Point(0, 0)
        Me.pbxFPieChart.Name = "pbxFPieChart"
        Me.pbxFPieChart.Size = New System.Drawing.Size(755, 298)
        Me.pbxFPieChart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxFPieChart.TabIndex = 6
        Me.pbxFPieChart.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxFPieChart, "Right-click for graph menu.")
        '
        'tspFPieChart
        '
        Me.tspFPieChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspFPieChart.AutoSize = False
        Me.tspFPieChart.Dock = System.Windows.Forms.DockStyle.None
        Me.tspFPieChart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbFPCRuns})
        Me.tspFPieChart.Location = New System.Drawing.Point(0, 601)
        Me.tspFPieChart.Name = "tspFPieChart"
        Me.tspFPieChart.Size = New System.Drawing.Size(972, 21)
        Me.tspFPieChart.TabIndex = 1
        Me.tspFPieChart.TabStop = True
        Me.tspFPieChart.Text = "ToolStrip8"
        '
        'tscbFPCRuns
        '
        Me.tscbFPCRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFPCRuns.Name = "tscbFPCRuns"
        Me.tscbFPCRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tpgDiagnostics
        '
        Me.tpgDiagnostics.AccessibleDescription = "Diagnostics"
        Me.tpgDiagnostics.AccessibleName = "Diagnostics"
        Me.tpgDiagnostics.Controls.Add(Me.SplitContainer3)
        Me.tpgDiagnostics.Location = New System.Drawing.Point(4, 25)
        Me.tpgDiagnostics.Name = "tpgDiagnostics"
    End Sub

End Class
