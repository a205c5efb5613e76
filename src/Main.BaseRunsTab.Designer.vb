Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnStartBaseBSDISPRuns.AccessibleName = "Start Boot Runs"
        Me.btnStartBaseBSDISPRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartBaseBSDISPRuns.Image = CType(resources.GetObject("btnStartBaseBSDISPRuns.Image"), System.Drawing.Image)
        Me.btnStartBaseBSDISPRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartBaseBSDISPRuns.Location = New System.Drawing.Point(280, 147)
        Me.btnStartBaseBSDISPRuns.Name = "btnStartBaseBSDISPRuns"
        Me.btnStartBaseBSDISPRuns.Size = New System.Drawing.Size(55, 20)
        Me.btnStartBaseBSDISPRuns.TabIndex = 7
        Me.btnStartBaseBSDISPRuns.Text = "Run"
        Me.btnStartBaseBSDISPRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartBaseBSDISPRuns, "Initiate the bootstrap runs.")
        Me.btnStartBaseBSDISPRuns.UseVisualStyleBackColor = True
        '
        'gbxBootRuns
        '
        Me.gbxBootRuns.Controls.Add(Me.btnSuggestBS)
        Me.gbxBootRuns.Controls.Add(Me.Label50)
        Me.gbxBootRuns.Controls.Add(Me.txtSelectedBootstrapBaseRun)
        Me.gbxBootRuns.Controls.Add(Me.btnStartBootRuns)
        Me.gbxBootRuns.Controls.Add(Me.Label23)
        Me.gbxBootRuns.Controls.Add(Me.txtBootBlockSize)
        Me.gbxBootRuns.Controls.Add(Me.Label37)
        Me.gbxBootRuns.Controls.Add(Me.txtBootRandomSeed)
        Me.gbxBootRuns.Controls.Add(Me.Label38)
        Me.gbxBootRuns.Controls.Add(Me.txtNumBootRuns)
        Me.gbxBootRuns.Controls.Add(Me.Label40)
        Me.gbxBootRuns.Controls.Add(Me.txtMinCorr)
        Me.gbxBootRuns.Enabled = False
        Me.gbxBootRuns.Location = New System.Drawing.Point(7, 69)
        Me.gbxBootRuns.Name = "gbxBootRuns"
        Me.gbxBootRuns.Size = New System.Drawing.Size(341, 124)
        Me.gbxBootRuns.TabIndex = 0
        Me.gbxBootRuns.TabStop = False
        Me.gbxBootRuns.Text = "Base Model Bootstrap Method"
        '
        'btnSuggestBS
        '
        Me.btnSuggestBS.AccessibleDescription = "Start Boot Runs"
        Me.btnSuggestBS.AccessibleName = "Start Boot Runs"
        Me.btnSuggestBS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSuggestBS.Location = New System.Drawing.Point(196, 44)
        Me.btnSuggestBS.Name = "btnSuggestBS"
        Me.btnSuggestBS.Size = New System.Drawing.Size(54, 21)
        Me.btnSuggestBS.TabIndex = 3
        Me.btnSuggestBS.Text = "Suggest"
        Me.ToolTip1.SetToolTip(Me.btnSuggestBS, "Calculate block length using Politis and White's algorithm.")
        Me.btnSuggestBS.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(27, 22)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(102, 13)
        Me.Label50.TabIndex = 17
        Me.Label50.Text = "Selected Base Run:"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSelectedBootstrapBaseRun
        '
        Me.txtSelectedBootstrapBaseRun.AccessibleDescription = "Selected Base Run"
        Me.txtSelectedBootstrapBaseRun.AccessibleName = "Selected Base Run"
        Me.txtSelectedBootstrapBaseRun.Location = New System.Drawing.Point(135, 19)
        Me.txtSelectedBootstrapBaseRun.Name = "txtSelectedBootstrapBaseRun"
        Me.txtSelectedBootstrapBaseRun.Size = New System.Drawing.Size(55, 20)
        Me.txtSelectedBootstrapBaseRun.TabIndex = 0
        Me.txtSelectedBootstrapBaseRun.Text = "1"
        Me.ToolTip1.SetToolTip(Me.txtSelectedBootstrapBaseRun, "The base run to be used to map each bootstrap run.")
        '
        'btnStartBootRuns
        '
        Me.btnStartBootRuns.AccessibleDescription = "Start Boot Runs"
        Me.btnStartBootRuns.AccessibleName = "Start Boot Runs"
        Me.btnStartBootRuns.Image = CType(resources.GetObject("btnStartBootRuns.Image"), System.Drawing.Image)
        Me.btnStartBootRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartBootRuns.Location = New System.Drawing.Point(280, 97)
        Me.btnStartBootRuns.Name = "btnStartBootRuns"
        Me.btnStartBootRuns.Size = New System.Drawing.Size(55, 20)
        Me.btnStartBootRuns.TabIndex = 6
        Me.btnStartBootRuns.Text = "Run"
        Me.btnStartBootRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartBootRuns, "Initiate the bootstrap runs.")
        Me.btnStartBootRuns.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(69, 48)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 13)
        Me.Label23.TabIndex = 14
        Me.Label23.Text = "Block Size:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBootBlockSize
        '
        Me.txtBootBlockSize.AccessibleDescription = "Bootstrap Block Size"
        Me.txtBootBlockSize.AccessibleName = "Bootstrap Block Size"
        Me.txtBootBlockSize.Location = New System.Drawing.Point(135, 45)
        Me.txtBootBlockSize.Name = "txtBootBlockSize"
        Me.txtBootBlockSize.Size = New System.Drawing.Size(55, 20)
        Me.txtBootBlockSize.TabIndex = 2
        Me.txtBootBlockSize.Text = "3"
        Me.ToolTip1.SetToolTip(Me.txtBootBlockSize, "The number of samples that will be selected in each step of resampling.")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(239, 22)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 13)
        Me.Label37.TabIndex = 12
        Me.Label37.Text = "Seed:"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label37.Visible = False
        '
        'txtBootRandomSeed
        '
        Me.txtBootRandomSeed.AccessibleDescription = "Bootstrap Random Seed"
        Me.txtBootRandomSeed.AccessibleName = "Bootstrap Random Seed"
        Me.txtBootRandomSeed.Location = New System.Drawing.Point(280, 19)
        Me.txtBootRandomSeed.Name = "txtBootRandomSeed"
        Me.txtBootRandomSeed.Size = New System.Drawing.Size(55, 20)
        Me.txtBootRandomSeed.TabIndex = 1
        Me.txtBootRandomSeed.Text = "Random"
        Me.ToolTip1.SetToolTip(Me.txtBootRandomSeed, "The number used in a pseudo-random number generator to determine the starting poin" & _
                "t for each iteration performed by ME-2.")
        Me.txtBootRandomSeed.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(16, 73)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 13)
        Me.Label38.TabIndex = 10
        Me.Label38.Text = "Number of Bootstraps:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumBootRuns
        '
        Me.txtNumBootRuns.AccessibleDescription = "Number of Bootstrap Runs"
        Me.txtNumBootRuns.AccessibleName = "Number of Bootstrap Runs"
        Me.txtNumBootRuns.Location = New System.Drawing.Point(135, 71)
        Me.txtNumBootRuns.Name = "txtNumBootRuns"
        Me.txtNumBootRuns.Size = New System.Drawing.Size(55, 20)
        Me.txtNumBootRuns.TabIndex = 4
        Me.txtNumBootRuns.Text = "20"
        Me.ToolTip1.SetToolTip(Me.txtNumBootRuns, "The number of bootstrap runs to be performed.")
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(4, 99)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(124, 13)
        Me.Label40.TabIndex = 8
        Me.Label40.Text = "Min. Correlation R-Value:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMinCorr
        '
        Me.txtMinCorr.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtMinCorr.AccessibleName = "Min. Correlation R-Value"
        Me.txtMinCorr.Location = New System.Drawing.Point(135, 97)
        Me.txtMinCorr.Name = "txtMinCorr"
        Me.txtMinCorr.Size = New System.Drawing.Size(55, 20)
        Me.txtMinCorr.TabIndex = 5
        Me.txtMinCorr.Text = "0.6"
        Me.ToolTip1.SetToolTip(Me.txtMinCorr, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'gbxDISPRuns
        '
        Me.gbxDISPRuns.Controls.Add(Me.btnStartDISPRuns)
        Me.gbxDISPRuns.Controls.Add(Me.Label33)
        Me.gbxDISPRuns.Controls.Add(Me.txtSelectedDISPBaseRun)
        Me.gbxDISPRuns.Enabled = False
        Me.gbxDISPRuns.Location = New System.Drawing.Point(7, 19)
        Me.gbxDISPRuns.Name = "gbxDISPRuns"
        Me.gbxDISPRuns.Size = New System.Drawing.Size(341, 45)
        Me.gbxDISPRuns.TabIndex = 1
        Me.gbxDISPRuns.TabStop = False
        Me.gbxDISPRuns.Text = "Base Model Displacement Method"
        '
        'btnStartDISPRuns
        '
        Me.btnStartDISPRuns.AccessibleDescription = "Start DISP Runs"
        Me.btnStartDISPRuns.AccessibleName = "Start DISP Runs"
        Me.btnStartDISPRuns.Image = CType(resources.GetObject("btnStartDISPRuns.Image"), System.Drawing.Image)
        Me.btnStartDISPRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartDISPRuns.Location = New System.Drawing.Point(280, 19)
        Me.btnStartDISPRuns.Name = "btnStartDISPRuns"
        Me.btnStartDISPRuns.Size = New System.Drawing.Size(55, 20)
        Me.btnStartDISPRuns.TabIndex = 2
        Me.btnStartDISPRuns.Text = "Run"
        Me.btnStartDISPRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartDISPRuns, "Initiate the DISP runs.")
        Me.btnStartDISPRuns.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(26, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(102, 13)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Selected Base Run:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSelectedDISPBaseRun
        '
        Me.txtSelectedDISPBaseRun.AccessibleDescription = "Selected Base Run"
        Me.txtSelectedDISPBaseRun.AccessibleName = "Selected Base Run"
        Me.txtSelectedDISPBaseRun.BackColor = System.Drawing.SystemColors.Control
        Me.txtSelectedDISPBaseRun.Location = New System.Drawing.Point(134, 19)
        Me.txtSelectedDISPBaseRun.Name = "txtSelectedDISPBaseRun"
        Me.txtSelectedDISPBaseRun.ReadOnly = True
        Me.txtSelectedDISPBaseRun.Size = New System.Drawing.Size(54, 20)
        Me.txtSelectedDISPBaseRun.TabIndex = 1
        Me.txtSelectedDISPBaseRun.Text = "1"
        Me.ToolTip1.SetToolTip(Me.txtSelectedDISPBaseRun, "The base run to be used for DISP runs.")
        '
        'gbxFactorNames
        '
        Me.gbxFactorNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxFactorNames.Controls.Add(Me.btnRebuildFactorNames)
        Me.gbxFactorNames.Controls.Add(Me.btnUpdateDiagFiles)
        Me.gbxFactorNames.Controls.Add(Me.btnApplyToAllRuns)
        Me.gbxFactorNames.Controls.Add(Me.dgvFactorNames)
        Me.gbxFactorNames.Location = New System.Drawing.Point(6, 471)
        Me.gbxFactorNames.Name = "gbxFactorNames"
        Me.gbxFactorNames.Size = New System.Drawing.Size(976, 133)
        Me.gbxFactorNames.TabIndex = 45
        Me.gbxFactorNames.TabStop = False
        Me.gbxFactorNames.Text = "Factor Names"
        '
        'btnRebuildFactorNames
        '
        Me.btnRebuildFactorNames.Location = New System.Drawing.Point(233, 106)
        Me.btnRebuildFactorNames.Name = "btnRebuildFactorNames"
        Me.btnRebuildFactorNames.Size = New System.Drawing.Size(105, 21)
        Me.btnRebuildFactorNames.TabIndex = 3
        Me.btnRebuildFactorNames.Text = "Reset to Defaults"
        Me.btnRebuildFactorNames.UseVisualStyleBackColor = True
        '
        'btnUpdateDiagFiles
        '
        Me.btnUpdateDiagFiles.Location = New System.Drawing.Point(114, 106)
        Me.btnUpdateDiagFiles.Name = "btnUpdateDiagFiles"
        Me.btnUpdateDiagFiles.Size = New System.Drawing.Size(113, 21)
        Me.btnUpdateDiagFiles.TabIndex = 2
        Me.btnUpdateDiagFiles.Text = "Update Output Files"
        Me.btnUpdateDiagFiles.UseVisualStyleBackColor = True
        '
        'btnApplyToAllRuns
        '
        Me.btnApplyToAllRuns.Location = New System.Drawing.Point(3, 106)
        Me.btnApplyToAllRuns.Name = "btnApplyToAllRuns"
        Me.btnApplyToAllRuns.Size = New System.Drawing.Size(105, 21)
        Me.btnApplyToAllRuns.TabIndex = 1
        Me.btnApplyToAllRuns.Text = "Apply to All Runs"
        Me.btnApplyToAllRuns.UseVisualStyleBackColor = True
        '
        'dgvFactorNames
        '
        Me.dgvFactorNames.AllowUserToAddRows = False
        Me.dgvFactorNames.AllowUserToDeleteRows = False
        Me.dgvFactorNames.AllowUserToResizeRows = False
        Me.dgvFactorNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFactorNames.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvFactorNames.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFactorNames.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvFactorNames.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFactorNames.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvFactorNames.Location = New System.Drawing.Point(3, 16)
        Me.dgvFactorNames.MultiSelect = False
        Me.dgvFactorNames.Name = "dgvFactorNames"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFactorNames.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvFactorNames.RowHeadersWidth = 100
        Me.dgvFactorNames.RowTemplate.Height = 24
        Me.dgvFactorNames.ShowCellToolTips = False
        Me.dgvFactorNames.ShowEditingIcon = False
        Me.dgvFactorNames.Size = New System.Drawing.Size(967, 84)
        Me.dgvFactorNames.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvFactorNames, "Factor names may be edited and saved with a configuration.")
        '
        'gbxBaseRuns
        '
        Me.gbxBaseRuns.Controls.Add(Me.chkRandomStart)
        Me.gbxBaseRuns.Controls.Add(Me.lblSeedNumber)
        Me.gbxBaseRuns.Controls.Add(Me.txtSeedNumber)
        Me.gbxBaseRuns.Controls.Add(Me.Label48)
        Me.gbxBaseRuns.Controls.Add(Me.txtNumBaseRuns)
        Me.gbxBaseRuns.Controls.Add(Me.btnStartBaseRuns)
        Me.gbxBaseRuns.Controls.Add(Me.Label49)
        Me.gbxBaseRuns.Controls.Add(Me.txtNumBaseFactors)
        Me.gbxBaseRuns.Location = New System.Drawing.Point(6, 6)
        Me.gbxBaseRuns.Name = "gbxBaseRuns"
        Me.gbxBaseRuns.Size = New System.Drawing.Size(354, 74)
        Me.gbxBaseRuns.TabIndex = 0
        Me.gbxBaseRuns.TabStop = False
        Me.gbxBaseRuns.Text = "Base Model Runs"
        '
        'chkRandomStart
        '
        Me.chkRandomStart.AutoSize = True
        Me.chkRandomStart.Checked = True
        Me.chkRandomStart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRandomStart.Location = New System.Drawing.Point(35, 51)
        Me.chkRandomStart.Name = "chkRandomStart"
        Me.chkRandomStart.Size = New System.Drawing.Size(91, 17)
        Me.chkRandomStart.TabIndex = 13
        Me.chkRandomStart.Text = "Random Start"
        Me.chkRandomStart.UseVisualStyleBackColor = True
        '
        'lblSeedNumber
        '
        Me.lblSeedNumber.AutoSize = True
        Me.lblSeedNumber.Location = New System.Drawing.Point(132, 52)
        Me.lblSeedNumber.Name = "lblSeedNumber"
        Me.lblSeedNumber.Size = New System.Drawing.Size(75, 13)
        Me.lblSeedNumber.TabIndex = 12
        Me.lblSeedNumber.Text = "Seed Number:"
        Me.lblSeedNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSeedNumber
        '
        Me.txtSeedNumber.AccessibleDescription = "Base Random Seed"
        Me.txtSeedNumber.AccessibleName = "Base Random Seed"
        Me.txtSeedNumber.Location = New System.Drawing.Point(213, 49)
        Me.txtSeedNumber.Name = "txtSeedNumber"
        Me.txtSeedNumber.Size = New System.Drawing.Size(55, 20)
        Me.txtSeedNumber.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtSeedNumber, "Used to generate the starting point for each iteration by ME-2.")
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(21, 25)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(87, 13)
        Me.Label48.TabIndex = 10
        Me.Label48.Text = "Number of Runs:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumBaseRuns
        '
        Me.txtNumBaseRuns.AccessibleDescription = "Number of Base Runs"
        Me.txtNumBaseRuns.AccessibleName = "Number of Base Runs"
        Me.txtNumBaseRuns.Location = New System.Drawing.Point(114, 22)
        Me.txtNumBaseRuns.Name = "txtNumBaseRuns"
        Me.txtNumBaseRuns.Size = New System.Drawing.Size(55, 20)
        Me.txtNumBaseRuns.TabIndex = 0
        Me.txtNumBaseRuns.Text = "20"
        Me.ToolTip1.SetToolTip(Me.txtNumBaseRuns, "The number of base runs to be performed (an integer between 1 and 999).")
        '
        'btnStartBaseRuns
        '
        Me.btnStartBaseRuns.AccessibleDescription = "Start Base Runs"
        Me.btnStartBaseRuns.AccessibleName = "Start Base Runs"
        Me.btnStartBaseRuns.Image = CType(resources.GetObject("btnStartBaseRuns.Image"), System.Drawing.Image)
        Me.btnStartBaseRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartBaseRuns.Location = New System.Drawing.Point(293, 48)
        Me.btnStartBaseRuns.Name = "btnStartBaseRuns"
        Me.btnStartBaseRuns.Size = New System.Drawing.Size(55, 20)
        Me.btnStartBaseRuns.TabIndex = 4
        Me.btnStartBaseRuns.Text = "Run"
        Me.btnStartBaseRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartBaseRuns, "Initiate the base runs.")
        Me.btnStartBaseRuns.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(189, 25)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(97, 13)
        Me.Label49.TabIndex = 8
        Me.Label49.Text = "Number of Factors:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumBaseFactors
        '
        Me.txtNumBaseFactors.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtNumBaseFactors.AccessibleName = "Min. Correlation R-Value"
        Me.txtNumBaseFactors.Location = New System.Drawing.Point(292, 22)
        Me.txtNumBaseFactors.Name = "txtNumBaseFactors"
        Me.txtNumBaseFactors.Size = New System.Drawing.Size(55, 20)
        Me.txtNumBaseFactors.TabIndex = 2
        Me.txtNumBaseFactors.Text = "6"
        Me.ToolTip1.SetToolTip(Me.txtNumBaseFactors, "The number of factors the model should fit (an integer between 1 and 999).")
        '
        'gbxBaseRunSummary
        '
        Me.gbxBaseRunSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxBaseRunSummary.Controls.Add(Me.dgvBaseRuns)
        Me.gbxBaseRunSummary.Location = New System.Drawing.Point(366, 6)
        Me.gbxBaseRunSummary.Name = "gbxBaseRunSummary"
        Me.gbxBaseRunSummary.Size = New System.Drawing.Size(616, 459)
        Me.gbxBaseRunSummary.TabIndex = 42
        Me.gbxBaseRunSummary.TabStop = False
        Me.gbxBaseRunSummary.Text = "Base Model Run Summary"
        '
        'dgvBaseRuns
        '
        Me.dgvBaseRuns.AccessibleDescription = "Base Run Summary DataGridView"
        Me.dgvBaseRuns.AccessibleName = "Base Run Summary"
        Me.dgvBaseRuns.AllowUserToAddRows = False
        Me.dgvBaseRuns.AllowUserToDeleteRows = False
        Me.dgvBaseRuns.AllowUserToResizeRows = False
        Me.dgvBaseRuns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBaseRuns.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvBaseRuns.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvBaseRuns.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBaseRuns.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvBaseRuns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBaseRuns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.QTrue, Me.DataGridViewTextBoxColumn3})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBaseRuns.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvBaseRuns.Location = New System.Drawing.Point(6, 19)
        Me.dgvBaseRuns.MultiSelect = False
        Me.dgvBaseRuns.Name = "dgvBaseRuns"
        Me.dgvBaseRuns.ReadOnly = True
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBaseRuns.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvBaseRuns.RowHeadersVisible = False
        Me.dgvBaseRuns.RowTemplate.Height = 18
        Me.dgvBaseRuns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvBaseRuns.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBaseRuns.ShowEditingIcon = False
        Me.dgvBaseRuns.Size = New System.Drawing.Size(604, 433)
        Me.dgvBaseRuns.StandardTab = True
        Me.dgvBaseRuns.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvBaseRuns, "Summary of all base runs.  Click to select base run for bootstrapping.")
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn1.HeaderText = "Run Number"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.ToolTipText = "Run Number"
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn2.HeaderText = "Q (Robust)"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.ToolTipText = "Q (Robust)"
        '
        'QTrue
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.QTrue.DefaultCellStyle = DataGridViewCellStyle18
        Me.QTrue.HeaderText = "Q (True)"
        Me.QTrue.Name = "QTrue"
        Me.QTrue.ReadOnly = True
        Me.QTrue.ToolTipText = "Q (True)"
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn3.HeaderText = "Converged"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.ToolTipText = "Converged"
        '
        'chkAdvancedModeling
        '
        Me.chkAdvancedModeling.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAdvancedModeling.AutoSize = True
        Me.chkAdvancedModeling.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkAdvancedModeling.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAdvancedModeling.Location = New System.Drawing.Point(6, 630)
        Me.chkAdvancedModeling.Name = "chkAdvancedModeling"
        Me.chkAdvancedModeling.Size = New System.Drawing.Size(112, 23)
        Me.chkAdvancedModeling.TabIndex = 1
        Me.chkAdvancedModeling.Text = "Advanced Modeling"
        Me.chkAdvancedModeling.UseVisualStyleBackColor = True
        Me.chkAdvancedModeling.Visible = False
        '
        'gbxBaseRunProgress
        '
        Me.gbxBaseRunProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxBaseRunProgress.Controls.Add(Me.btnStopRuns)
        Me.gbxBaseRunProgress.Controls.Add(Me.pgbRuns)
        Me.gbxBaseRunProgress.Enabled = False
        Me.gbxBaseRunProgress.Location = New System.Drawing.Point(366, 610)
        Me.gbxBaseRunProgress.Name = "gbxBaseRunProgress"
        Me.gbxBaseRunProgress.Size = New System.Drawing.Size(619, 43)
        Me.gbxBaseRunProgress.TabIndex = 41
        Me.gbxBaseRunProgress.TabStop = False
        Me.gbxBaseRunProgress.Text = "Run Progress"
        '
        'btnStopRuns
        '
        Me.btnStopRuns.AccessibleDescription = "Stop Runs"
        Me.btnStopRuns.AccessibleName = "Stop Runs"
        Me.btnStopRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStopRuns.Image = CType(resources.GetObject("btnStopRuns.Image"), System.Drawing.Image)
        Me.btnStopRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopRuns.Location = New System.Drawing.Point(559, 13)
        Me.btnStopRuns.Name = "btnStopRuns"
        Me.btnStopRuns.Size = New System.Drawing.Size(55, 24)
        Me.btnStopRuns.TabIndex = 1
        Me.btnStopRuns.Text = "Stop"
        Me.btnStopRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStopRuns, "Attempt to stop current runs.")
        Me.btnStopRuns.UseVisualStyleBackColor = True
        '
        'pgbRuns
        '
        Me.pgbRuns.AccessibleDescription = "Run Progress Bar"
        Me.pgbRuns.AccessibleName = "Run Progress Bar"
        Me.pgbRuns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgbRuns.Location = New System.Drawing.Point(6, 17)
        Me.pgbRuns.Name = "pgbRuns"
        Me.pgbRuns.Size = New System.Drawing.Size(546, 19)
        Me.pgbRuns.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.pgbRuns, "Approximate progress of current runs.")
        '
        'tpgBaseModelResults
        '
        Me.tpgBaseModelResults.AccessibleDescription = "Base Model Results"
        Me.tpgBaseModelResults.AccessibleName = "Base Model Results"
        Me.tpgBaseModelResults.Controls.Add(Me.tcBaseModelResults)
        Me.tpgBaseModelResults.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseModelResults.Name = "tpgBaseModelResults"
        Me.tpgBaseModelResults.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgBaseModelResults.Size = New System.Drawing.Size(988, 670)
        Me.tpgBaseModelResults.TabIndex = 1
        Me.tpgBaseModelResults.Text = "Base Model Results"
        Me.tpgBaseModelResults.UseVisualStyleBackColor = True
        '
        'tcBaseModelResults
        '
        Me.tcBaseModelResults.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcBaseModelResults.Controls.Add(Me.tpgResidualAnalysis)
        Me.tcBaseModelResults.Controls.Add(Me.tpgObservedPredictedSP)
        Me.tcBaseModelResults.Controls.Add(Me.tpgObservedPredictedTS)
        Me.tcBaseModelResults.Controls.Add(Me.tpgProfilesContributions)
        Me.tcBaseModelResults.Controls.Add(Me.tpgFactorFingerprints)
        Me.tcBaseModelResults.Controls.Add(Me.tpgAggregateContributions)
        Me.tcBaseModelResults.Controls.Add(Me.tpgGSpacePlot)
        Me.tcBaseModelResults.Controls.Add(Me.tpgFactorContributions)
        Me.tcBaseModelResults.Controls.Add(Me.tpgDiagnostics)
        Me.tcBaseModelResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcBaseModelResults.Location = New System.Drawing.Point(3, 3)
        Me.tcBaseModelResults.Name = "tcBaseModelResults"
        Me.tcBaseModelResults.SelectedIndex = 0
        Me.tcBaseModelResults.Size = New System.Drawing.Size(982, 664)
        Me.tcBaseModelResults.TabIndex = 0
        '
        'tpgResidualAnalysis
        '
        Me.tpgResidualAnalysis.AccessibleDescription = "Residual Analysis"
        Me.tpgResidualAnalysis.AccessibleName = "Residual Analysis"
        Me.tpgResidualAnalysis.Controls.Add(Me.btnPenttiPlot)
        Me.tpgResidualAnalysis.Controls.Add(Me.chkAutoscaleHistogram)
        Me.tpgResidualAnalysis.Controls.Add(Me.lstSpecies)
        Me.tpgResidualAnalysis.Controls.Add(Me.pbxHistogram)
        Me.tpgResidualAnalysis.Controls.Add(Me.txtASRGT)
        Me.tpgResidualAnalysis.Controls.Add(Me.Label42)
        Me.tpgResidualAnalysis.Controls.Add(Me.optSpeciesByDates)
        Me.tpgResidualAnalysis.Controls.Add(Me.optDatesBySpecies)
        Me.tpgResidualAnalysis.Controls.Add(Me.dgvResiduals)
        Me.tpgResidualAnalysis.Controls.Add(Me.tspResidAnal)
        Me.tpgResidualAnalysis.Location = New System.Drawing.Point(4, 25)
        Me.tpgResidualAnalysis.Name = "tpgResidualAnalysis"
        Me.tpgResidualAnalysis.Size = New System.Drawing.Size(974, 635)
        Me.tpgResidualAnalysis.TabIndex = 0
        Me.tpgResidualAnalysis.Text = "Residual Analysis"
        Me.tpgResidualAnalysis.ToolTipText = "Residual Analysis"
        Me.tpgResidualAnalysis.UseVisualStyleBackColor = True
        '
        'btnPenttiPlot
        '
        Me.btnPenttiPlot.AccessibleDescription = "Difference of the Scaled Residuals Plot"
        Me.btnPenttiPlot.AccessibleName = "DSR Plot"
        Me.btnPenttiPlot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPenttiPlot.Location = New System.Drawing.Point(504, 4)
        Me.btnPenttiPlot.Name = "btnPenttiPlot"
        Me.btnPenttiPlot.Size = New System.Drawing.Size(189, 19)
        Me.btnPenttiPlot.TabIndex = 35
        Me.btnPenttiPlot.Text = "Difference of Scaled Residuals Plot"
        Me.ToolTip1.SetToolTip(Me.btnPenttiPlot, "Display the Difference of the Scaled Residuals plot.")
        Me.btnPenttiPlot.UseVisualStyleBackColor = True
        Me.btnPenttiPlot.Visible = False
        '
        'chkAutoscaleHistogram
        '
        Me.chkAutoscaleHistogram.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoscaleHistogram.AutoSize = True
        Me.chkAutoscaleHistogram.Location = New System.Drawing.Point(201, 6)
        Me.chkAutoscaleHistogram.Name = "chkAutoscaleHistogram"
        Me.chkAutoscaleHistogram.Size = New System.Drawing.Size(123, 17)
        Me.chkAutoscaleHistogram.TabIndex = 1
        Me.chkAutoscaleHistogram.Text = "Autoscale Histogram"
        Me.ToolTip1.SetToolTip(Me.chkAutoscaleHistogram, "Check to adjust the Y axis maximum value for each species.")
        Me.chkAutoscaleHistogram.UseVisualStyleBackColor = True
        '
        'lstSpecies
        '
        Me.lstSpecies.AccessibleDescription = "Residuals Species List"
        Me.lstSpecies.AccessibleName = "Residuals Species List"
        Me.lstSpecies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSpecies.FormattingEnabled = True
        Me.lstSpecies.Location = New System.Drawing.Point(6, 12)
        Me.lstSpecies.Name = "lstSpecies"
        Me.lstSpecies.Size = New System.Drawing.Size(176, 589)
        Me.lstSpecies.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstSpecies, "Select species to be displayed in the histogram.")
        '
        'pbxHistogram
        '
        Me.pbxHistogram.AccessibleDescription = "Scaled Residuals Histogram"
        Me.pbxHistogram.AccessibleName = "Scaled Residuals Histogram"
        Me.pbxHistogram.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxHistogram.BackColor = System.Drawing.SystemColors.Window
        Me.pbxHistogram.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxHistogram.ContextMenuStrip = Me.cmsGraph
        Me.pbxHistogram.Location = New System.Drawing.Point(188, 29)
        Me.pbxHistogram.Name = "pbxHistogram"
        Me.pbxHistogram.Size = New System.Drawing.Size(506, 570)
        Me.pbxHistogram.TabIndex = 34
        Me.pbxHistogram.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxHistogram, "Right-click for graph menu.")
        '
        'txtASRGT
        '
        Me.txtASRGT.AccessibleDescription = "Absolute Scaled Residual Greater Than TextBox"
        Me.txtASRGT.AccessibleName = "Absolute Scaled Residual Greater Than"
        Me.txtASRGT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtASRGT.Location = New System.Drawing.Point(916, 27)
        Me.txtASRGT.Name = "txtASRGT"
        Me.txtASRGT.Size = New System.Drawing.Size(42, 20)
        Me.txtASRGT.TabIndex = 4
        Me.txtASRGT.Text = "3.0"
        Me.ToolTip1.SetToolTip(Me.txtASRGT, "Only display samples with scaled residuals greater than this value.")
        '
        'Label42
        '
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(714, 30)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(197, 13)
        Me.Label42.TabIndex = 31
        Me.Label42.Text = "Absolute Scaled Residual Greater Than:"
        '
        'optSpeciesByDates
        '
        Me.optSpeciesByDates.AccessibleDescription = "Species by Dates OptionButton"
        Me.optSpeciesByDates.AccessibleName = "Species by Dates"
        Me.optSpeciesByDates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optSpeciesByDates.AutoSize = True
        Me.optSpeciesByDates.Location = New System.Drawing.Point(830, 5)
        Me.optSpeciesByDates.Name = "optSpeciesByDates"
        Me.optSpeciesByDates.Size = New System.Drawing.Size(108, 17)
        Me.optSpeciesByDates.TabIndex = 3
        Me.optSpeciesByDates.Text = "Species by Dates"
        Me.ToolTip1.SetToolTip(Me.optSpeciesByDates, "Sort by date, then by species.")
        Me.optSpeciesByDates.UseVisualStyleBackColor = True
        '
        'optDatesBySpecies
        '
        Me.optDatesBySpecies.AccessibleDescription = "Dates by Species OptionButton"
        Me.optDatesBySpecies.AccessibleName = "Dates by Species"
        Me.optDatesBySpecies.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optDatesBySpecies.AutoSize = True
        Me.optDatesBySpecies.Checked = True
        Me.optDatesBySpecies.Location = New System.Drawing.Point(716, 5)
        Me.optDatesBySpecies.Name = "optDatesBySpecies"
        Me.optDatesBySpecies.Size = New System.Drawing.Size(108, 17)
        Me.optDatesBySpecies.TabIndex = 2
        Me.optDatesBySpecies.TabStop = True
        Me.optDatesBySpecies.Text = "Dates by Species"
        Me.ToolTip1.SetToolTip(Me.optDatesBySpecies, "Sort by species, then by date.")
        Me.optDatesBySpecies.UseVisualStyleBackColor = True
        '
        'dgvResiduals
        '
        Me.dgvResiduals.AccessibleDescription = "Scaled Residuals DataGridView"
        Me.dgvResiduals.AccessibleName = "Scaled Residuals"
        Me.dgvResiduals.AllowUserToAddRows = False
        Me.dgvResiduals.AllowUserToDeleteRows = False
        Me.dgvResiduals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvResiduals.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvResiduals.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvResiduals.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResiduals.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvResiduals.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResiduals.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn36, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38})
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResiduals.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgvResiduals.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvResiduals.Location = New System.Drawing.Point(700, 53)
        Me.dgvResiduals.MultiSelect = False
        Me.dgvResiduals.Name = "dgvResiduals"
        Me.dgvResiduals.ReadOnly = True
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResiduals.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvResiduals.RowHeadersVisible = False
        Me.dgvResiduals.RowTemplate.Height = 24
        Me.dgvResiduals.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResiduals.ShowEditingIcon = False
        Me.dgvResiduals.Size = New System.Drawing.Size(277, 546)
        Me.dgvResiduals.StandardTab = True
        Me.dgvResiduals.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.dgvResiduals, "Table of Scaled Residuals.")
        '
        'DataGridViewTextBoxColumn36
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn36.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn36.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        Me.DataGridViewTextBoxColumn36.Width = 70
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.HeaderText = "Date/Time"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        Me.DataGridViewTextBoxColumn37.Width = 83
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.HeaderText = "Residuals"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.ReadOnly = True
        Me.DataGridViewTextBoxColumn38.Width = 78
        '
        'tspResidAnal
        '
        Me.tspResidAnal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspResidAnal.AutoSize = False
        Me.tspResidAnal.Dock = System.Windows.Forms.DockStyle.None
        Me.tspResidAnal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbResidualAnalysisRuns})
        Me.tspResidAnal.Location = New System.Drawing.Point(0, 603)
        Me.tspResidAnal.Name = "tspResidAnal"
        Me.tspResidAnal.Size = New System.Drawing.Size(982, 21)
        Me.tspResidAnal.TabIndex = 7
        Me.tspResidAnal.TabStop = True
        Me.tspResidAnal.Text = "ToolStrip3"
        '
        'tscbResidualAnalysisRuns
        '
        Me.tscbResidualAnalysisRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbResidualAnalysisRuns.Name = "tscbResidualAnalysisRuns"
        Me.tscbResidualAnalysisRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tpgObservedPredictedSP
        '
        Me.tpgObservedPredictedSP.AccessibleDescription = "Observed/Predicted Scatter Plot"
        Me.tpgObservedPredictedSP.AccessibleName = "Observed/Predicted Scatter Plot"
        Me.tpgObservedPredictedSP.Controls.Add(Me.tspOPScatterPlot)
        Me.tpgObservedPredictedSP.Controls.Add(Me.scBM_BMR_OPSP)
        Me.tpgObservedPredictedSP.Location = New System.Drawing.Point(4, 25)
        Me.tpgObservedPredictedSP.Name = "tpgObservedPredictedSP"
        Me.tpgObservedPredictedSP.Size = New System.Drawing.Size(974, 635)
        Me.tpgObservedPredictedSP.TabIndex = 5
        Me.tpgObservedPredictedSP.Text = "Obs/Pred Scatter Plot"
        Me.tpgObservedPredictedSP.ToolTipText = "Observed/Predicted Scatter Plot"
        Me.tpgObservedPredictedSP.UseVisualStyleBackColor = True
        '
        'tspOPScatterPlot
        '
        Me.tspOPScatterPlot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspOPScatterPlot.AutoSize = False
        Me.tspOPScatterPlot.Dock = System.Windows.Forms.DockStyle.None
        Me.tspOPScatterPlot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbOPScatterPlotRuns})
        Me.tspOPScatterPlot.Location = New System.Drawing.Point(0, 601)
        Me.tspOPScatterPlot.Name = "tspOPScatterPlot"
        Me.tspOPScatterPlot.Size = New System.Drawing.Size(972, 21)
        Me.tspOPScatterPlot.TabIndex = 0
        Me.tspOPScatterPlot.TabStop = True
        Me.tspOPScatterPlot.Text = "ToolStrip6"
        '
        'tscbOPScatterPlotRuns
        '
        Me.tscbOPScatterPlotRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbOPScatterPlotRuns.Name = "tscbOPScatterPlotRuns"
        Me.tscbOPScatterPlotRuns.Size = New System.Drawing.Size(121, 21)
        '
        'scBM_BMR_OPSP
        '
        Me.scBM_BMR_OPSP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scBM_BMR_OPSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scBM_BMR_OPSP.Location = New System.Drawing.Point(0, 0)
        Me.scBM_BMR_OPSP.Name = "scBM_BMR_OPSP"
        '
        'scBM_BMR_OPSP.Panel1
        '
        Me.scBM_BMR_OPSP.Panel1.Controls.Add(Me.GroupBox3)
        '
        'scBM_BMR_OPSP.Panel2
        '
        Me.scBM_BMR_OPSP.Panel2.Controls.Add(Me.GroupBox4)
        Me.scBM_BMR_OPSP.Size = New System.Drawing.Size(971, 601)
        Me.scBM_BMR_OPSP.SplitterDistance = 370
        Me.scBM_BMR_OPSP.TabIndex = 28
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.dgvBaseStats)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 592)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Base Run Statistics"
        '
        'dgvBaseStats
        '
        Me.dgvBaseStats.AccessibleDescription = "Base Run Statistics DataGridView"
        Me.dgvBaseStats.AccessibleName = "Base Run Statistics"
        Me.dgvBaseStats.AllowUserToAddRows = False
        Me.dgvBaseStats.AllowUserToDeleteRows = False
        Me.dgvBaseStats.AllowUserToResizeColumns = False
        Me.dgvBaseStats.AllowUserToResizeRows = False
        Me.dgvBaseStats.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvBaseStats.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvBaseStats.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBaseStats.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvBaseStats.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBaseStats.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn34, Me.Category, Me.DataGridViewTextBoxColumn41, Me.DataGridViewTextBoxColumn35, Me.InterceptSE, Me.DataGridViewTextBoxColumn39, Me.SlopeSE, Me.DataGridViewTextBoxColumn40, Me.DataGridViewTextBoxColumn42})
    End Sub

End Class
