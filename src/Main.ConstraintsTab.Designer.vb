Partial Class Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim dgvcsExpressions As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dgvcsBSDISPSpecies As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        '
        'pbxFpeakGSScatterPlot
        '
        Me.pbxFpeakGSScatterPlot.Location = New System.Drawing.Point(3, 16)
        Me.pbxFpeakGSScatterPlot.Name = "pbxFpeakGSScatterPlot"
        Me.pbxFpeakGSScatterPlot.Size = New System.Drawing.Size(585, 573)
        Me.pbxFpeakGSScatterPlot.TabIndex = 26
        Me.pbxFpeakGSScatterPlot.TabStop = False
        '
        'tpgGControls
        '
        Me.tpgGControls.AccessibleDescription = "Constrained"
        Me.tpgGControls.AccessibleName = "Constrained"
        Me.tpgGControls.Controls.Add(Me.tcConstraints)
        Me.tpgGControls.Location = New System.Drawing.Point(4, 25)
        Me.tpgGControls.Name = "tpgGControls"
        Me.tpgGControls.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgGControls.Size = New System.Drawing.Size(988, 670)
        Me.tpgGControls.TabIndex = 1
        Me.tpgGControls.Text = "Constraints"
        Me.tpgGControls.UseVisualStyleBackColor = True
        '
        'tcConstraints
        '
        Me.tcConstraints.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedRun)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedProfilesContributions)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedFactorFingerprints)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedGSpacePlot)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedFactorContributions)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedDiagnostics)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedBootstrapBoxPlots)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedBootstrapSummary)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedBSDISPBoxPlots)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedBSDISPSummary)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedDISPSummary)
        Me.tcConstraints.Controls.Add(Me.tpgConstrainedEESummary)
        Me.tcConstraints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcConstraints.Location = New System.Drawing.Point(3, 3)
        Me.tcConstraints.Name = "tcConstraints"
        Me.tcConstraints.SelectedIndex = 0
        Me.tcConstraints.Size = New System.Drawing.Size(982, 664)
        Me.tcConstraints.TabIndex = 56
        '
        'tpgConstrainedRun
        '
        Me.tpgConstrainedRun.AccessibleDescription = "Constrained Run"
        Me.tpgConstrainedRun.AccessibleName = "ConstrainedRun"
        Me.tpgConstrainedRun.Controls.Add(Me.GroupBox19)
        Me.tpgConstrainedRun.Controls.Add(Me.gbxExpressions)
        Me.tpgConstrainedRun.Controls.Add(Me.gbxConstraints)
        Me.tpgConstrainedRun.Controls.Add(Me.gbxConstrainedRun)
        Me.tpgConstrainedRun.Controls.Add(Me.gbxAdvRunProgress)
        Me.tpgConstrainedRun.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedRun.Name = "tpgConstrainedRun"
        Me.tpgConstrainedRun.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgConstrainedRun.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedRun.TabIndex = 0
        Me.tpgConstrainedRun.Text = "Model Runs"
        Me.tpgConstrainedRun.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox19.Controls.Add(Me.gbxConstrainedDISP)
        Me.GroupBox19.Controls.Add(Me.gbxConstrainedBootstrapping)
        Me.GroupBox19.Controls.Add(Me.gbxConstraintDISPRuns)
        Me.GroupBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox19.Location = New System.Drawing.Point(455, 229)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(520, 332)
        Me.GroupBox19.TabIndex = 3
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Error Estimation"
        '
        'gbxConstrainedDISP
        '
        Me.gbxConstrainedDISP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxConstrainedDISP.Controls.Add(Me.dgvConstrainedBSDISP)
        Me.gbxConstrainedDISP.Controls.Add(Me.btnStartConstrainedBSDISPRuns)
        Me.gbxConstrainedDISP.Enabled = False
        Me.gbxConstrainedDISP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxConstrainedDISP.Location = New System.Drawing.Point(6, 153)
        Me.gbxConstrainedDISP.Name = "gbxConstrainedDISP"
        Me.gbxConstrainedDISP.Size = New System.Drawing.Size(508, 173)
        Me.gbxConstrainedDISP.TabIndex = 3
        Me.gbxConstrainedDISP.TabStop = False
        Me.gbxConstrainedDISP.Text = "Constrained Model BS-DISP Method"
        '
        'dgvConstrainedBSDISP
        '
        Me.dgvConstrainedBSDISP.AccessibleDescription = "Input Data Statistics DataGridView"
        Me.dgvConstrainedBSDISP.AccessibleName = "Input Data Statistics"
        Me.dgvConstrainedBSDISP.AllowUserToAddRows = False
        Me.dgvConstrainedBSDISP.AllowUserToDeleteRows = False
        Me.dgvConstrainedBSDISP.AllowUserToResizeColumns = False
        Me.dgvConstrainedBSDISP.AllowUserToResizeRows = False
        Me.dgvConstrainedBSDISP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvConstrainedBSDISP.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.dgvConstrainedBSDISP.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvConstrainedBSDISP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        dgvcsExpressions.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        dgvcsExpressions.BackColor = System.Drawing.SystemColors.Control
        dgvcsExpressions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dgvcsExpressions.ForeColor = System.Drawing.SystemColors.WindowText
        dgvcsExpressions.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dgvcsExpressions.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dgvcsExpressions.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvConstrainedBSDISP.ColumnHeadersDefaultCellStyle = dgvcsExpressions
        Me.dgvConstrainedBSDISP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConstrainedBSDISP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvcDISP3, Me.DataGridViewTextBoxColumn55, Me.dgvcCat3, Me.DataGridViewTextBoxColumn58})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConstrainedBSDISP.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvConstrainedBSDISP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvConstrainedBSDISP.Location = New System.Drawing.Point(6, 19)
        Me.dgvConstrainedBSDISP.MultiSelect = False
        Me.dgvConstrainedBSDISP.Name = "dgvConstrainedBSDISP"
        Me.dgvConstrainedBSDISP.RowHeadersVisible = False
        Me.dgvConstrainedBSDISP.RowTemplate.Height = 24
        Me.dgvConstrainedBSDISP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvConstrainedBSDISP.ShowEditingIcon = False
        Me.dgvConstrainedBSDISP.Size = New System.Drawing.Size(496, 123)
        Me.dgvConstrainedBSDISP.StandardTab = True
        Me.dgvConstrainedBSDISP.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.dgvConstrainedBSDISP, "Select species to graph.")
        '
        'dgvcDISP3
        '
        Me.dgvcDISP3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcDISP3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.dgvcDISP3.HeaderText = "Displacement"
        Me.dgvcDISP3.Name = "dgvcDISP3"
        Me.dgvcDISP3.Width = 77
        '
        'DataGridViewTextBoxColumn55
        '
        Me.DataGridViewTextBoxColumn55.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn55.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn55.Name = "DataGridViewTextBoxColumn55"
        Me.DataGridViewTextBoxColumn55.ReadOnly = True
        Me.DataGridViewTextBoxColumn55.Width = 70
        '
        'dgvcCat3
        '
        Me.dgvcCat3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcCat3.HeaderText = "Cat"
        Me.dgvcCat3.Name = "dgvcCat3"
        Me.dgvcCat3.ReadOnly = True
        Me.dgvcCat3.Width = 48
        '
        'DataGridViewTextBoxColumn58
        '
        Me.DataGridViewTextBoxColumn58.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn58.HeaderText = "S/N"
        Me.DataGridViewTextBoxColumn58.Name = "DataGridViewTextBoxColumn58"
        Me.DataGridViewTextBoxColumn58.ReadOnly = True
        Me.DataGridViewTextBoxColumn58.Width = 52
        '
        'btnStartConstrainedBSDISPRuns
        '
        Me.btnStartConstrainedBSDISPRuns.AccessibleDescription = "Start Boot Runs"
        Me.btnStartConstrainedBSDISPRuns.AccessibleName = "Start Boot Runs"
        Me.btnStartConstrainedBSDISPRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartConstrainedBSDISPRuns.Image = CType(resources.GetObject("btnStartConstrainedBSDISPRuns.Image"), System.Drawing.Image)
        Me.btnStartConstrainedBSDISPRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartConstrainedBSDISPRuns.Location = New System.Drawing.Point(6, 147)
        Me.btnStartConstrainedBSDISPRuns.Name = "btnStartConstrainedBSDISPRuns"
        Me.btnStartConstrainedBSDISPRuns.Size = New System.Drawing.Size(55, 20)
        Me.btnStartConstrainedBSDISPRuns.TabIndex = 7
        Me.btnStartConstrainedBSDISPRuns.Text = "Run"
        Me.btnStartConstrainedBSDISPRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartConstrainedBSDISPRuns, "Initiate the bootstrap runs.")
        Me.btnStartConstrainedBSDISPRuns.UseVisualStyleBackColor = True
        '
        'gbxConstrainedBootstrapping
        '
        Me.gbxConstrainedBootstrapping.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.btnConstrainedSuggestBS)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.btnStartConstrainedBootRuns)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.Label21)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.txtConstrainedBootBlockSize)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.Label22)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.Label24)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.txtNumConstrainedBootRuns)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.txtConstrainedBootRandomSeed)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.Label25)
        Me.gbxConstrainedBootstrapping.Controls.Add(Me.txtConstrainedMinCorr)
        Me.gbxConstrainedBootstrapping.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxConstrainedBootstrapping.Location = New System.Drawing.Point(6, 74)
        Me.gbxConstrainedBootstrapping.Name = "gbxConstrainedBootstrapping"
        Me.gbxConstrainedBootstrapping.Size = New System.Drawing.Size(508, 76)
        Me.gbxConstrainedBootstrapping.TabIndex = 0
        Me.gbxConstrainedBootstrapping.TabStop = False
        Me.gbxConstrainedBootstrapping.Text = "Constrained Model Bootstrap Method"
        '
        'btnConstrainedSuggestBS
        '
        Me.btnConstrainedSuggestBS.AccessibleDescription = "Start Boot Runs"
        Me.btnConstrainedSuggestBS.AccessibleName = "Start Boot Runs"
        Me.btnConstrainedSuggestBS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConstrainedSuggestBS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConstrainedSuggestBS.Location = New System.Drawing.Point(334, 48)
        Me.btnConstrainedSuggestBS.Name = "btnConstrainedSuggestBS"
        Me.btnConstrainedSuggestBS.Size = New System.Drawing.Size(54, 21)
        Me.btnConstrainedSuggestBS.TabIndex = 8
        Me.btnConstrainedSuggestBS.Text = "Suggest"
        Me.ToolTip1.SetToolTip(Me.btnConstrainedSuggestBS, "Calculate block length using Politis and White's algorithm.")
        Me.btnConstrainedSuggestBS.UseVisualStyleBackColor = True
        '
        'btnStartConstrainedBootRuns
        '
        Me.btnStartConstrainedBootRuns.AccessibleDescription = "Start Constrained Boot Runs"
        Me.btnStartConstrainedBootRuns.AccessibleName = "Start Constrained Boot Runs"
        Me.btnStartConstrainedBootRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartConstrainedBootRuns.Enabled = False
        Me.btnStartConstrainedBootRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartConstrainedBootRuns.Image = CType(resources.GetObject("btnStartConstrainedBootRuns.Image"), System.Drawing.Image)
        Me.btnStartConstrainedBootRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartConstrainedBootRuns.Location = New System.Drawing.Point(6, 45)
        Me.btnStartConstrainedBootRuns.Name = "btnStartConstrainedBootRuns"
        Me.btnStartConstrainedBootRuns.Size = New System.Drawing.Size(55, 24)
        Me.btnStartConstrainedBootRuns.TabIndex = 9
        Me.btnStartConstrainedBootRuns.Text = "Run"
        Me.btnStartConstrainedBootRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartConstrainedBootRuns, "Initiate the bootstrap runs.")
        Me.btnStartConstrainedBootRuns.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(243, 52)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 13)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Block Size:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtConstrainedBootBlockSize
        '
        Me.txtConstrainedBootBlockSize.AccessibleDescription = "Bootstrap Block Size"
        Me.txtConstrainedBootBlockSize.AccessibleName = "Bootstrap Block Size"
        Me.txtConstrainedBootBlockSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstrainedBootBlockSize.Location = New System.Drawing.Point(309, 49)
        Me.txtConstrainedBootBlockSize.Name = "txtConstrainedBootBlockSize"
        Me.txtConstrainedBootBlockSize.Size = New System.Drawing.Size(19, 20)
        Me.txtConstrainedBootBlockSize.TabIndex = 7
        Me.txtConstrainedBootBlockSize.Text = "3"
        Me.ToolTip1.SetToolTip(Me.txtConstrainedBootBlockSize, "The number of samples that will be selected in each step of resampling.")
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(394, 51)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Seed:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label22.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(41, 24)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Number of Bootstraps:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumConstrainedBootRuns
        '
        Me.txtNumConstrainedBootRuns.AccessibleDescription = "Number of Bootstrap Runs"
        Me.txtNumConstrainedBootRuns.AccessibleName = "Number of Bootstrap Runs"
        Me.txtNumConstrainedBootRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumConstrainedBootRuns.Location = New System.Drawing.Point(160, 22)
        Me.txtNumConstrainedBootRuns.Name = "txtNumConstrainedBootRuns"
        Me.txtNumConstrainedBootRuns.Size = New System.Drawing.Size(37, 20)
        Me.txtNumConstrainedBootRuns.TabIndex = 1
        Me.txtNumConstrainedBootRuns.Text = "20"
        Me.ToolTip1.SetToolTip(Me.txtNumConstrainedBootRuns, "The number of bootstrap runs to be performed.")
        '
        'txtConstrainedBootRandomSeed
        '
        Me.txtConstrainedBootRandomSeed.AccessibleDescription = "Bootstrap Random Seed"
        Me.txtConstrainedBootRandomSeed.AccessibleName = "Bootstrap Random Seed"
        Me.txtConstrainedBootRandomSeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstrainedBootRandomSeed.Location = New System.Drawing.Point(435, 49)
        Me.txtConstrainedBootRandomSeed.Name = "txtConstrainedBootRandomSeed"
        Me.txtConstrainedBootRandomSeed.Size = New System.Drawing.Size(54, 20)
        Me.txtConstrainedBootRandomSeed.TabIndex = 3
        Me.txtConstrainedBootRandomSeed.Text = "Random"
        Me.ToolTip1.SetToolTip(Me.txtConstrainedBootRandomSeed, "The number used in a pseudo-random number generator to determine the starting poi" & _
                "nt for each iteration performed by ME-2.")
        Me.txtConstrainedBootRandomSeed.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(243, 25)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(145, 13)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Minimum Correlation R-Value:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtConstrainedMinCorr
        '
        Me.txtConstrainedMinCorr.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtConstrainedMinCorr.AccessibleName = "Min. Correlation R-Value"
        Me.txtConstrainedMinCorr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstrainedMinCorr.Location = New System.Drawing.Point(392, 22)
        Me.txtConstrainedMinCorr.Name = "txtConstrainedMinCorr"
        Me.txtConstrainedMinCorr.Size = New System.Drawing.Size(37, 20)
        Me.txtConstrainedMinCorr.TabIndex = 5
        Me.txtConstrainedMinCorr.Text = "0.6"
        Me.ToolTip1.SetToolTip(Me.txtConstrainedMinCorr, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'gbxConstraintDISPRuns
        '
        Me.gbxConstraintDISPRuns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxConstraintDISPRuns.Controls.Add(Me.btnStartConstrainedDISPRuns)
        Me.gbxConstraintDISPRuns.Controls.Add(Me.Label34)
        Me.gbxConstraintDISPRuns.Controls.Add(Me.txtSelectedConstrainedDISPBaseRun)
        Me.gbxConstraintDISPRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxConstraintDISPRuns.Location = New System.Drawing.Point(6, 21)
        Me.gbxConstraintDISPRuns.Name = "gbxConstraintDISPRuns"
        Me.gbxConstraintDISPRuns.Size = New System.Drawing.Size(508, 47)
        Me.gbxConstraintDISPRuns.TabIndex = 1
        Me.gbxConstraintDISPRuns.TabStop = False
        Me.gbxConstraintDISPRuns.Text = "Constrained Model Displacement Method"
        '
        'btnStartConstrainedDISPRuns
        '
        Me.btnStartConstrainedDISPRuns.AccessibleDescription = "Start Constrained DISP Runs"
        Me.btnStartConstrainedDISPRuns.AccessibleName = "Start Constrained DISP Runs"
        Me.btnStartConstrainedDISPRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartConstrainedDISPRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartConstrainedDISPRuns.Image = CType(resources.GetObject("btnStartConstrainedDISPRuns.Image"), System.Drawing.Image)
        Me.btnStartConstrainedDISPRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartConstrainedDISPRuns.Location = New System.Drawing.Point(6, 20)
        Me.btnStartConstrainedDISPRuns.Name = "btnStartConstrainedDISPRuns"
        Me.btnStartConstrainedDISPRuns.Size = New System.Drawing.Size(55, 20)
        Me.btnStartConstrainedDISPRuns.TabIndex = 2
        Me.btnStartConstrainedDISPRuns.Text = "Run"
        Me.btnStartConstrainedDISPRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartConstrainedDISPRuns, "Initiate the Constrained DISP runs.")
        Me.btnStartConstrainedDISPRuns.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(87, 23)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(102, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Selected Base Run:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSelectedConstrainedDISPBaseRun
        '
        Me.txtSelectedConstrainedDISPBaseRun.AccessibleDescription = "Selected Base Run"
        Me.txtSelectedConstrainedDISPBaseRun.AccessibleName = "Selected Base Run"
        Me.txtSelectedConstrainedDISPBaseRun.BackColor = System.Drawing.SystemColors.Control
        Me.txtSelectedConstrainedDISPBaseRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedConstrainedDISPBaseRun.Location = New System.Drawing.Point(195, 20)
        Me.txtSelectedConstrainedDISPBaseRun.Name = "txtSelectedConstrainedDISPBaseRun"
        Me.txtSelectedConstrainedDISPBaseRun.ReadOnly = True
        Me.txtSelectedConstrainedDISPBaseRun.Size = New System.Drawing.Size(37, 20)
        Me.txtSelectedConstrainedDISPBaseRun.TabIndex = 1
        Me.txtSelectedConstrainedDISPBaseRun.Text = "1"
        Me.ToolTip1.SetToolTip(Me.txtSelectedConstrainedDISPBaseRun, "The base run to be used for Constrained DISP runs.")
        '
        'gbxExpressions
        '
        Me.gbxExpressions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxExpressions.Controls.Add(Me.dgvExpressions)
        Me.gbxExpressions.Controls.Add(Me.gbxExpressionBuilder)
        Me.gbxExpressions.Controls.Add(Me.btnRemoveAllExpressions)
        Me.gbxExpressions.Controls.Add(Me.btnRemoveSelectedExpressions)
        Me.gbxExpressions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxExpressions.Location = New System.Drawing.Point(6, 6)
        Me.gbxExpressions.MinimumSize = New System.Drawing.Size(443, 423)
        Me.gbxExpressions.Name = "gbxExpressions"
        Me.gbxExpressions.Size = New System.Drawing.Size(443, 423)
        Me.gbxExpressions.TabIndex = 0
        Me.gbxExpressions.TabStop = False
        Me.gbxExpressions.Text = "Expressions"
        '
        'dgvExpressions
        '
        Me.dgvExpressions.AccessibleDescription = "Base Run Summary DataGridView"
        Me.dgvExpressions.AccessibleName = "Base Run Summary"
        Me.dgvExpressions.AllowUserToAddRows = False
        Me.dgvExpressions.AllowUserToDeleteRows = False
        Me.dgvExpressions.AllowUserToResizeColumns = False
        Me.dgvExpressions.AllowUserToResizeRows = False
        Me.dgvExpressions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvExpressions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvExpressions.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvExpressions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvExpressions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvExpressions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExpressions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvcExpression, Me.dgvcdQ, Me.dgvcContribution, Me.dgvcExpressionIndices, Me.dgvcPercentdQ})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvExpressions.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvExpressions.Location = New System.Drawing.Point(6, 323)
        Me.dgvExpressions.MinimumSize = New System.Drawing.Size(431, 0)
        Me.dgvExpressions.Name = "dgvExpressions"
        Me.dgvExpressions.RowHeadersVisible = False
        Me.dgvExpressions.RowHeadersWidth = 20
        Me.dgvExpressions.RowTemplate.Height = 18
        Me.dgvExpressions.Size = New System.Drawing.Size(431, 67)
        Me.dgvExpressions.StandardTab = True
        Me.dgvExpressions.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dgvExpressions, "Table of Expressions.")
        '
        'dgvcExpression
        '
        Me.dgvcExpression.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcExpression.DataPropertyName = "Expression"
        dgvcsBSDISPSpecies.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dgvcsBSDISPSpecies.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvcExpression.DefaultCellStyle = dgvcsBSDISPSpecies
        Me.dgvcExpression.HeaderText = "Expression"
        Me.dgvcExpression.MinimumWidth = 100
        Me.dgvcExpression.Name = "dgvcExpression"
        Me.dgvcExpression.ReadOnly = True
        Me.dgvcExpression.ToolTipText = "Expression"
        '
        'dgvcdQ
        '
        Me.dgvcdQ.HeaderText = "dQ"
        Me.dgvcdQ.Name = "dgvcdQ"
        Me.dgvcdQ.ToolTipText = "dQ"
        Me.dgvcdQ.Width = 48
        '
        'dgvcContribution
        '
        Me.dgvcContribution.HeaderText = "Contribution"
        Me.dgvcContribution.Name = "dgvcContribution"
        Me.dgvcContribution.ReadOnly = True
        Me.dgvcContribution.Visible = False
        '
        'dgvcExpressionIndices
        '
        Me.dgvcExpressionIndices.HeaderText = "Expression Indices"
        Me.dgvcExpressionIndices.Name = "dgvcExpressionIndices"
        Me.dgvcExpressionIndices.Visible = False
        Me.dgvcExpressionIndices.Width = 138
        '
        'dgvcPercentdQ
        '
        Me.dgvcPercentdQ.HeaderText = "% dQ"
        Me.dgvcPercentdQ.Name = "dgvcPercentdQ"
        Me.dgvcPercentdQ.ToolTipText = "% dQ"
        Me.dgvcPercentdQ.Width = 61
        '
        'gbxExpressionBuilder
        '
        Me.gbxExpressionBuilder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxExpressionBuilder.Controls.Add(Me.gbxCustom)
        Me.gbxExpressionBuilder.Controls.Add(Me.gbxRatio)
        Me.gbxExpressionBuilder.Controls.Add(Me.gbxMassBalance)
        Me.gbxExpressionBuilder.Controls.Add(Me.optCustom)
        Me.gbxExpressionBuilder.Controls.Add(Me.optRatio)
        Me.gbxExpressionBuilder.Controls.Add(Me.optMassBalance)
        Me.gbxExpressionBuilder.Controls.Add(Me.btnShowHide)
        Me.gbxExpressionBuilder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxExpressionBuilder.Location = New System.Drawing.Point(6, 19)
        Me.gbxExpressionBuilder.MaximumSize = New System.Drawing.Size(430, 298)
        Me.gbxExpressionBuilder.Name = "gbxExpressionBuilder"
        Me.gbxExpressionBuilder.Size = New System.Drawing.Size(430, 298)
        Me.gbxExpressionBuilder.TabIndex = 0
        Me.gbxExpressionBuilder.TabStop = False
        Me.gbxExpressionBuilder.Text = "Expression Builder"
        '
        'gbxCustom
        '
        Me.gbxCustom.Controls.Add(Me.btnExpClear)
        Me.gbxCustom.Controls.Add(Me.optProfiles)
        Me.gbxCustom.Controls.Add(Me.btnFactorElement)
        Me.gbxCustom.Controls.Add(Me.optContributions)
        Me.gbxCustom.Controls.Add(Me.Button1)
        Me.gbxCustom.Controls.Add(Me.txtExpression)
        Me.gbxCustom.Controls.Add(Me.btnTimes)
        Me.gbxCustom.Controls.Add(Me.lstExpFactor)
        Me.gbxCustom.Controls.Add(Me.btnDivide)
        Me.gbxCustom.Controls.Add(Me.lblFactor)
        Me.gbxCustom.Controls.Add(Me.btnMinus)
        Me.gbxCustom.Controls.Add(Me.lstExpElement)
        Me.gbxCustom.Controls.Add(Me.btnPlus)
        Me.gbxCustom.Controls.Add(Me.lblElement)
        Me.gbxCustom.Controls.Add(Me.btnCustomAddExpression)
        Me.gbxCustom.Location = New System.Drawing.Point(6, 44)
        Me.gbxCustom.Name = "gbxCustom"
        Me.gbxCustom.Size = New System.Drawing.Size(418, 248)
        Me.gbxCustom.TabIndex = 4
        Me.gbxCustom.TabStop = False
        Me.gbxCustom.Text = "Custom"
        Me.gbxCustom.Visible = False
        '
        'btnExpClear
        '
        Me.btnExpClear.AccessibleDescription = "Start Boot Runs"
        Me.btnExpClear.AccessibleName = "Start Boot Runs"
        Me.btnExpClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpClear.Location = New System.Drawing.Point(6, 221)
        Me.btnExpClear.Name = "btnExpClear"
        Me.btnExpClear.Size = New System.Drawing.Size(50, 21)
        Me.btnExpClear.TabIndex = 12
        Me.btnExpClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnExpClear, "Clear current expression.")
        Me.btnExpClear.UseVisualStyleBackColor = True
        '
        'optProfiles
        '
        Me.optProfiles.AutoSize = True
        Me.optProfiles.Checked = True
        Me.optProfiles.Location = New System.Drawing.Point(113, 19)
        Me.optProfiles.Name = "optProfiles"
        Me.optProfiles.Size = New System.Drawing.Size(59, 17)
        Me.optProfiles.TabIndex = 0
        Me.optProfiles.TabStop = True
        Me.optProfiles.Text = "Profiles"
        Me.ToolTip1.SetToolTip(Me.optProfiles, "Set element based on profiles.")
        Me.optProfiles.UseVisualStyleBackColor = True
        '
        'btnFactorElement
        '
        Me.btnFactorElement.AccessibleDescription = "Start Boot Runs"
        Me.btnFactorElement.AccessibleName = "Start Boot Runs"
        Me.btnFactorElement.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFactorElement.Location = New System.Drawing.Point(6, 139)
        Me.btnFactorElement.Name = "btnFactorElement"
        Me.btnFactorElement.Size = New System.Drawing.Size(110, 21)
        Me.btnFactorElement.TabIndex = 5
        Me.btnFactorElement.Text = "Add Factor/Element"
        Me.btnFactorElement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnFactorElement, "Enter selected factor/element to current expression.")
        Me.btnFactorElement.UseVisualStyleBackColor = True
        '
        'optContributions
        '
        Me.optContributions.AutoSize = True
        Me.optContributions.Location = New System.Drawing.Point(238, 18)
        Me.optContributions.Name = "optContributions"
        Me.optContributions.Size = New System.Drawing.Size(86, 17)
        Me.optContributions.TabIndex = 1
        Me.optContributions.Text = "Contributions"
        Me.ToolTip1.SetToolTip(Me.optContributions, "Set element based on contributions.")
        Me.optContributions.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = "Start Boot Runs"
        Me.Button1.AccessibleName = "Start Boot Runs"
        Me.Button1.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(391, 139)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 21)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "="
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button1, "Enter equal sign.")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtExpression
        '
        Me.txtExpression.Location = New System.Drawing.Point(6, 166)
        Me.txtExpression.Multiline = True
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.Size = New System.Drawing.Size(406, 49)
        Me.txtExpression.TabIndex = 11
        '
        'btnTimes
        '
        Me.btnTimes.AccessibleDescription = "Start Boot Runs"
        Me.btnTimes.AccessibleName = "Start Boot Runs"
        Me.btnTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTimes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTimes.Location = New System.Drawing.Point(364, 139)
        Me.btnTimes.Name = "btnTimes"
        Me.btnTimes.Size = New System.Drawing.Size(21, 21)
        Me.btnTimes.TabIndex = 9
        Me.btnTimes.Text = "x"
        Me.ToolTip1.SetToolTip(Me.btnTimes, "Enter multiplication symbol.")
        Me.btnTimes.UseVisualStyleBackColor = True
        '
        'lstExpFactor
        '
        Me.lstExpFactor.FormattingEnabled = True
        Me.lstExpFactor.Location = New System.Drawing.Point(55, 46)
        Me.lstExpFactor.Name = "lstExpFactor"
        Me.lstExpFactor.Size = New System.Drawing.Size(135, 69)
        Me.lstExpFactor.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lstExpFactor, "Select one factor.")
        '
        'btnDivide
        '
        Me.btnDivide.AccessibleDescription = "Start Boot Runs"
        Me.btnDivide.AccessibleName = "Start Boot Runs"
        Me.btnDivide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDivide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDivide.Location = New System.Drawing.Point(337, 139)
        Me.btnDivide.Name = "btnDivide"
        Me.btnDivide.Size = New System.Drawing.Size(21, 21)
        Me.btnDivide.TabIndex = 8
        Me.btnDivide.Text = "/"
        Me.ToolTip1.SetToolTip(Me.btnDivide, "Enter division symbol.")
        Me.btnDivide.UseVisualStyleBackColor = True
        '
        'lblFactor
        '
        Me.lblFactor.AutoSize = True
        Me.lblFactor.Location = New System.Drawing.Point(9, 46)
        Me.lblFactor.Name = "lblFactor"
        Me.lblFactor.Size = New System.Drawing.Size(40, 13)
        Me.lblFactor.TabIndex = 2
        Me.lblFactor.Text = "Factor:"
        Me.lblFactor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnMinus
        '
        Me.btnMinus.AccessibleDescription = "Start Boot Runs"
        Me.btnMinus.AccessibleName = "Start Boot Runs"
        Me.btnMinus.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMinus.Location = New System.Drawing.Point(310, 139)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(21, 21)
        Me.btnMinus.TabIndex = 7
        Me.btnMinus.Text = "-"
        Me.btnMinus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnMinus, "Enter minus sign.")
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'lstExpElement
        '
        Me.lstExpElement.FormattingEnabled = True
        Me.lstExpElement.Location = New System.Drawing.Point(262, 46)
        Me.lstExpElement.Name = "lstExpElement"
        Me.lstExpElement.Size = New System.Drawing.Size(150, 69)
        Me.lstExpElement.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lstExpElement, "Select one element.")
        '
        'btnPlus
        '
        Me.btnPlus.AccessibleDescription = "Start Boot Runs"
        Me.btnPlus.AccessibleName = "Start Boot Runs"
        Me.btnPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlus.Location = New System.Drawing.Point(283, 139)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(21, 21)
        Me.btnPlus.TabIndex = 6
        Me.btnPlus.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnPlus, "Enter plus sign.")
        Me.btnPlus.UseVisualStyleBackColor = True
        '
        'lblElement
        '
        Me.lblElement.AutoSize = True
        Me.lblElement.Location = New System.Drawing.Point(208, 46)
        Me.lblElement.Name = "lblElement"
        Me.lblElement.Size = New System.Drawing.Size(48, 13)
        Me.lblElement.TabIndex = 22
        Me.lblElement.Text = "Element:"
        Me.lblElement.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCustomAddExpression
        '
        Me.btnCustomAddExpression.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustomAddExpression.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCustomAddExpression.Location = New System.Drawing.Point(292, 221)
        Me.btnCustomAddExpression.Name = "btnCustomAddExpression"
        Me.btnCustomAddExpression.Size = New System.Drawing.Size(120, 21)
        Me.btnCustomAddExpression.TabIndex = 13
        Me.btnCustomAddExpression.Text = "Add to Expressions"
        Me.ToolTip1.SetToolTip(Me.btnCustomAddExpression, "Add current expression to table of expressions.")
        Me.btnCustomAddExpression.UseVisualStyleBackColor = True
        '
        'gbxRatio
        '
        Me.gbxRatio.Controls.Add(Me.txtRatioValue)
        Me.gbxRatio.Controls.Add(Me.Label30)
        Me.gbxRatio.Controls.Add(Me.lstRatioSpecies2)
        Me.gbxRatio.Controls.Add(Me.Label29)
        Me.gbxRatio.Controls.Add(Me.lstRatioFactor)
        Me.gbxRatio.Controls.Add(Me.Label17)
        Me.gbxRatio.Controls.Add(Me.lstRatioSpecies1)
        Me.gbxRatio.Controls.Add(Me.Label27)
        Me.gbxRatio.Controls.Add(Me.btnRatioAddExpression)
        Me.gbxRatio.Location = New System.Drawing.Point(6, 44)
        Me.gbxRatio.Name = "gbxRatio"
        Me.gbxRatio.Size = New System.Drawing.Size(418, 248)
        Me.gbxRatio.TabIndex = 119
        Me.gbxRatio.TabStop = False
        Me.gbxRatio.Text = "Ratio"
        Me.gbxRatio.Visible = False
        '
        'txtRatioValue
        '
        Me.txtRatioValue.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtRatioValue.AccessibleName = "Min. Correlation R-Value"
        Me.txtRatioValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRatioValue.Location = New System.Drawing.Point(204, 222)
        Me.txtRatioValue.Name = "txtRatioValue"
        Me.txtRatioValue.Size = New System.Drawing.Size(70, 20)
        Me.txtRatioValue.TabIndex = 4
        Me.txtRatioValue.Text = "0"
        Me.ToolTip1.SetToolTip(Me.txtRatioValue, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(161, 225)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Value:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstRatioSpecies2
        '
        Me.lstRatioSpecies2.FormattingEnabled = True
        Me.lstRatioSpecies2.Location = New System.Drawing.Point(280, 36)
        Me.lstRatioSpecies2.Name = "lstRatioSpecies2"
        Me.lstRatioSpecies2.Size = New System.Drawing.Size(132, 147)
        Me.lstRatioSpecies2.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.lstRatioSpecies2, "Select one element.")
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(277, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(115, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Species (denominator):"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstRatioFactor
        '
        Me.lstRatioFactor.FormattingEnabled = True
        Me.lstRatioFactor.Location = New System.Drawing.Point(6, 36)
        Me.lstRatioFactor.Name = "lstRatioFactor"
        Me.lstRatioFactor.Size = New System.Drawing.Size(130, 147)
        Me.lstRatioFactor.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.lstRatioFactor, "Select one factor.")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Factor:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstRatioSpecies1
        '
        Me.lstRatioSpecies1.FormattingEnabled = True
        Me.lstRatioSpecies1.Location = New System.Drawing.Point(142, 36)
        Me.lstRatioSpecies1.Name = "lstRatioSpecies1"
        Me.lstRatioSpecies1.Size = New System.Drawing.Size(132, 147)
        Me.lstRatioSpecies1.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.lstRatioSpecies1, "Select one element.")
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(139, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(104, 13)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "Species (numerator):"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnRatioAddExpression
        '
        Me.btnRatioAddExpression.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRatioAddExpression.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRatioAddExpression.Location = New System.Drawing.Point(292, 221)
        Me.btnRatioAddExpression.Name = "btnRatioAddExpression"
        Me.btnRatioAddExpression.Size = New System.Drawing.Size(120, 21)
        Me.btnRatioAddExpression.TabIndex = 5
        Me.btnRatioAddExpression.Text = "Add to Expressions"
        Me.ToolTip1.SetToolTip(Me.btnRatioAddExpression, "Add current expression to table of expressions.")
        Me.btnRatioAddExpression.UseVisualStyleBackColor = True
        '
        'gbxMassBalance
        '
        Me.gbxMassBalance.Controls.Add(Me.btnClearRight)
        Me.gbxMassBalance.Controls.Add(Me.btnClearLeft)
        Me.gbxMassBalance.Controls.Add(Me.btnMBAddRight)
        Me.gbxMassBalance.Controls.Add(Me.btnMBAddLeft)
        Me.gbxMassBalance.Controls.Add(Me.Label32)
        Me.gbxMassBalance.Controls.Add(Me.txtMBRight)
        Me.gbxMassBalance.Controls.Add(Me.txtMBLeft)
        Me.gbxMassBalance.Controls.Add(Me.txtMBCoef)
        Me.gbxMassBalance.Controls.Add(Me.Label31)
        Me.gbxMassBalance.Controls.Add(Me.lstMBFactor)
        Me.gbxMassBalance.Controls.Add(Me.Label35)
        Me.gbxMassBalance.Controls.Add(Me.lstMBSpecies)
        Me.gbxMassBalance.Controls.Add(Me.Label41)
        Me.gbxMassBalance.Controls.Add(Me.btnMBAddExpression)
        Me.gbxMassBalance.Location = New System.Drawing.Point(6, 44)
        Me.gbxMassBalance.Name = "gbxMassBalance"
        Me.gbxMassBalance.Size = New System.Drawing.Size(418, 248)
        Me.gbxMassBalance.TabIndex = 120
        Me.gbxMassBalance.TabStop = False
        Me.gbxMassBalance.Text = "Mass Balance"
        Me.gbxMassBalance.Visible = False
        '
        'btnClearRight
        '
        Me.btnClearRight.AccessibleDescription = "Start Boot Runs"
        Me.btnClearRight.AccessibleName = "Start Boot Runs"
        Me.btnClearRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearRight.Location = New System.Drawing.Point(369, 46)
        Me.btnClearRight.Name = "btnClearRight"
        Me.btnClearRight.Size = New System.Drawing.Size(43, 20)
        Me.btnClearRight.TabIndex = 1
        Me.btnClearRight.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnClearRight, "Show/Hide the Expression Builder controls.")
        Me.btnClearRight.UseVisualStyleBackColor = True
        '
        'btnClearLeft
        '
        Me.btnClearLeft.AccessibleDescription = "Start Boot Runs"
        Me.btnClearLeft.AccessibleName = "Start Boot Runs"
        Me.btnClearLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearLeft.Location = New System.Drawing.Point(6, 46)
        Me.btnClearLeft.Name = "btnClearLeft"
        Me.btnClearLeft.Size = New System.Drawing.Size(43, 20)
        Me.btnClearLeft.TabIndex = 121
        Me.btnClearLeft.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnClearLeft, "Show/Hide the Expression Builder controls.")
        Me.btnClearLeft.UseVisualStyleBackColor = True
        '
        'btnMBAddRight
        '
        Me.btnMBAddRight.Image = CType(resources.GetObject("btnMBAddRight.Image"), System.Drawing.Image)
        Me.btnMBAddRight.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMBAddRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnMBAddRight.Location = New System.Drawing.Point(212, 46)
        Me.btnMBAddRight.Name = "btnMBAddRight"
        Me.btnMBAddRight.Size = New System.Drawing.Size(112, 21)
        Me.btnMBAddRight.TabIndex = 124
        Me.btnMBAddRight.Text = "Add to Right Side"
        Me.btnMBAddRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnMBAddRight, "Add current expression to table of expressions.")
        Me.btnMBAddRight.UseVisualStyleBackColor = True
        '
        'btnMBAddLeft
        '
        Me.btnMBAddLeft.Image = CType(resources.GetObject("btnMBAddLeft.Image"), System.Drawing.Image)
        Me.btnMBAddLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMBAddLeft.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnMBAddLeft.Location = New System.Drawing.Point(97, 46)
        Me.btnMBAddLeft.Name = "btnMBAddLeft"
        Me.btnMBAddLeft.Size = New System.Drawing.Size(109, 21)
        Me.btnMBAddLeft.TabIndex = 0
        Me.btnMBAddLeft.Text = "     Add to Left Side"
        Me.btnMBAddLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnMBAddLeft, "Add current expression to table of expressions.")
        Me.btnMBAddLeft.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
    End Sub

End Class
