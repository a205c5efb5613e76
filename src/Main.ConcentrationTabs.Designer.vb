Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Concentration Data File:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtConcData
        '
        Me.txtConcData.AccessibleDescription = "Concentration Data File Textbox"
        Me.txtConcData.AccessibleName = "Concentration Data File"
        Me.txtConcData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConcData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConcData.Location = New System.Drawing.Point(134, 81)
        Me.txtConcData.Name = "txtConcData"
        Me.txtConcData.Size = New System.Drawing.Size(736, 20)
        Me.txtConcData.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtConcData, "Enter the path and filename of the concentration data file.")
        '
        'tpgConcentrationUncertainty
        '
        Me.tpgConcentrationUncertainty.AccessibleDescription = "Concentration/Uncertainty"
        Me.tpgConcentrationUncertainty.AccessibleName = "Concentration/Uncertainty"
        Me.tpgConcentrationUncertainty.Controls.Add(Me.Label55)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.btnUnsort)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.btnTotalVar)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.scMD_CU)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.Label28)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.txtEMU)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.btnBad)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.btnWeak)
        Me.tpgConcentrationUncertainty.Controls.Add(Me.btnStrong)
        Me.tpgConcentrationUncertainty.Location = New System.Drawing.Point(4, 25)
        Me.tpgConcentrationUncertainty.Name = "tpgConcentrationUncertainty"
        Me.tpgConcentrationUncertainty.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgConcentrationUncertainty.Size = New System.Drawing.Size(988, 670)
        Me.tpgConcentrationUncertainty.TabIndex = 1
        Me.tpgConcentrationUncertainty.Text = "Concentration/Uncertainty"
        Me.tpgConcentrationUncertainty.ToolTipText = "Concentration/Uncertainty"
        Me.tpgConcentrationUncertainty.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(72, 624)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(152, 15)
        Me.Label55.TabIndex = 36
        Me.Label55.Text = "Species Category Settings:"
        '
        'btnUnsort
        '
        Me.btnUnsort.AccessibleDescription = "Total Button"
        Me.btnUnsort.AccessibleName = "Total"
        Me.btnUnsort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUnsort.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnUnsort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnsort.Location = New System.Drawing.Point(8, 620)
        Me.btnUnsort.Name = "btnUnsort"
        Me.btnUnsort.Size = New System.Drawing.Size(58, 25)
        Me.btnUnsort.TabIndex = 35
        Me.btnUnsort.Text = "&Unsort"
        Me.ToolTip1.SetToolTip(Me.btnUnsort, "Specify the selected species as the ""Total Variable.""")
        Me.btnUnsort.UseVisualStyleBackColor = False
        '
        'btnTotalVar
        '
        Me.btnTotalVar.AccessibleDescription = "Total Button"
        Me.btnTotalVar.AccessibleName = "Total"
        Me.btnTotalVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTotalVar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnTotalVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTotalVar.Location = New System.Drawing.Point(410, 621)
        Me.btnTotalVar.Name = "btnTotalVar"
        Me.btnTotalVar.Size = New System.Drawing.Size(215, 25)
        Me.btnTotalVar.TabIndex = 3
        Me.btnTotalVar.Text = "&Total Variable (Defaults to Weak)"
        Me.ToolTip1.SetToolTip(Me.btnTotalVar, "Specify the selected species as the ""Total Variable.""")
        Me.btnTotalVar.UseVisualStyleBackColor = False
        '
        'scMD_CU
        '
        Me.scMD_CU.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scMD_CU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scMD_CU.Location = New System.Drawing.Point(0, 0)
        Me.scMD_CU.Name = "scMD_CU"
        '
        'scMD_CU.Panel1
        '
        Me.scMD_CU.Panel1.Controls.Add(Me.GroupBox1)
        '
        'scMD_CU.Panel2
        '
        Me.scMD_CU.Panel2.Controls.Add(Me.GroupBox2)
        Me.scMD_CU.Size = New System.Drawing.Size(988, 615)
        Me.scMD_CU.SplitterDistance = 366
        Me.scMD_CU.TabIndex = 34
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.dgvInputData)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(355, 605)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Input Data Statistics"
        '
        'dgvInputData
        '
        Me.dgvInputData.AccessibleDescription = "Input Data Statistics DataGridView"
        Me.dgvInputData.AccessibleName = "Input Data Statistics"
        Me.dgvInputData.AllowUserToAddRows = False
        Me.dgvInputData.AllowUserToDeleteRows = False
        Me.dgvInputData.AllowUserToResizeColumns = False
        Me.dgvInputData.AllowUserToResizeRows = False
        Me.dgvInputData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.dgvInputData.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvInputData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInputData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInputData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInputData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.dgvcCat, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.dgvcPctModSamples, Me.dgvcPctRawSamples})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInputData.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvInputData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInputData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvInputData.Location = New System.Drawing.Point(3, 16)
        Me.dgvInputData.MultiSelect = False
        Me.dgvInputData.Name = "dgvInputData"
        Me.dgvInputData.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInputData.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvInputData.RowHeadersVisible = False
        Me.dgvInputData.RowTemplate.Height = 24
        Me.dgvInputData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInputData.ShowEditingIcon = False
        Me.dgvInputData.Size = New System.Drawing.Size(349, 586)
        Me.dgvInputData.StandardTab = True
        Me.dgvInputData.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvInputData, "Select species to graph.")
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn7.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 70
        '
        'dgvcCat
        '
        Me.dgvcCat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcCat.HeaderText = "Cat"
        Me.dgvcCat.Name = "dgvcCat"
        Me.dgvcCat.ReadOnly = True
        Me.dgvcCat.Width = 48
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn14.HeaderText = "S/N"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Width = 52
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = "Min"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 49
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn10.HeaderText = "25th"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 53
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "50th"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 53
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn12.HeaderText = "75th"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 53
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn13.HeaderText = "Max"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 52
        '
        'dgvcPctModSamples
        '
        Me.dgvcPctModSamples.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcPctModSamples.HeaderText = "% Modeled Samples"
        Me.dgvcPctModSamples.Name = "dgvcPctModSamples"
        Me.dgvcPctModSamples.ReadOnly = True
        Me.dgvcPctModSamples.Width = 116
        '
        'dgvcPctRawSamples
        '
        Me.dgvcPctRawSamples.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcPctRawSamples.HeaderText = "% Raw Samples"
        Me.dgvcPctRawSamples.Name = "dgvcPctRawSamples"
        Me.dgvcPctRawSamples.ReadOnly = True
        Me.dgvcPctRawSamples.Width = 99
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.pbxCUScatterPlot)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(609, 603)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Concentration/Uncertainty Scatter Plot"
        '
        'pbxCUScatterPlot
        '
        Me.pbxCUScatterPlot.AccessibleDescription = "Concentration/Uncertainty Scatter Plot Graph"
        Me.pbxCUScatterPlot.AccessibleName = "Concentration/Uncertainty Scatter Plot"
        Me.pbxCUScatterPlot.BackColor = System.Drawing.Color.White
        Me.pbxCUScatterPlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCUScatterPlot.ContextMenuStrip = Me.cmsGraph
        Me.pbxCUScatterPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCUScatterPlot.Location = New System.Drawing.Point(3, 16)
        Me.pbxCUScatterPlot.Name = "pbxCUScatterPlot"
        Me.pbxCUScatterPlot.Size = New System.Drawing.Size(603, 584)
        Me.pbxCUScatterPlot.TabIndex = 25
        Me.pbxCUScatterPlot.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxCUScatterPlot, "Right-click for graph menu.")
        '
        'cmsGraph
        '
        Me.cmsGraph.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsGraph.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAddToNotes, Me.tssAddToNotes, Me.tsmiEnableConstraint, Me.tsmiPullToX, Me.tsmiPullToY, Me.tsmiFactorName, Me.tss6, Me.FloatingWindowToolStripMenuItem, Me.CopyToClipboardToolStripMenuItem, Me.ToolStripSeparator7, Me.SaveAsGIFToolStripMenuItem, Me.SaveAsBMPToolStripMenuItem, Me.SaveAsPNGToolStripMenuItem, Me.SaveAsTIFFToolStripMenuItem, Me.GraphEachFactor, Me.GraphEachSpecies, Me.ToolStripSeparator9, Me.PrintToolStripMenuItem, Me.ToolStripSeparator11, Me.StackedGraphsToolStripMenuItem})
        Me.cmsGraph.Name = "ctxGraph"
        Me.cmsGraph.ShowCheckMargin = True
        Me.cmsGraph.ShowImageMargin = False
        Me.cmsGraph.Size = New System.Drawing.Size(187, 364)
        '
        'tsmiAddToNotes
        '
        Me.tsmiAddToNotes.Name = "tsmiAddToNotes"
        Me.tsmiAddToNotes.Size = New System.Drawing.Size(186, 22)
        Me.tsmiAddToNotes.Text = "Add to Notes"
        '
        'tssAddToNotes
        '
        Me.tssAddToNotes.Name = "tssAddToNotes"
        Me.tssAddToNotes.Size = New System.Drawing.Size(183, 6)
        '
        'tsmiEnableConstraint
        '
        Me.tsmiEnableConstraint.Name = "tsmiEnableConstraint"
        Me.tsmiEnableConstraint.Size = New System.Drawing.Size(186, 22)
        Me.tsmiEnableConstraint.Text = "Toggle Constraints"
        Me.tsmiEnableConstraint.Visible = False
        '
        'tsmiPullToX
        '
        Me.tsmiPullToX.Name = "tsmiPullToX"
        Me.tsmiPullToX.Size = New System.Drawing.Size(186, 22)
        Me.tsmiPullToX.Text = "Pull to X-Axis"
        Me.tsmiPullToX.Visible = False
        '
        'tsmiPullToY
        '
        Me.tsmiPullToY.Name = "tsmiPullToY"
        Me.tsmiPullToY.Size = New System.Drawing.Size(186, 22)
        Me.tsmiPullToY.Text = "Pull to Y-Axis"
        Me.tsmiPullToY.Visible = False
        '
        'tsmiFactorName
        '
        Me.tsmiFactorName.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstxtFactorName, Me.ToolStripMenuItem1})
        Me.tsmiFactorName.Name = "tsmiFactorName"
        Me.tsmiFactorName.Size = New System.Drawing.Size(186, 22)
        Me.tsmiFactorName.Text = "Factor Name"
        Me.tsmiFactorName.Visible = False
        '
        'tstxtFactorName
        '
        Me.tstxtFactorName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstxtFactorName.Name = "tstxtFactorName"
        Me.tstxtFactorName.Size = New System.Drawing.Size(100, 25)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem1.Text = "Apply Factor Name"
        '
        'tss6
        '
        Me.tss6.Name = "tss6"
        Me.tss6.Size = New System.Drawing.Size(183, 6)
        Me.tss6.Visible = False
        '
        'FloatingWindowToolStripMenuItem
        '
        Me.FloatingWindowToolStripMenuItem.Name = "FloatingWindowToolStripMenuItem"
        Me.FloatingWindowToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.FloatingWindowToolStripMenuItem.Text = "Floating Window"
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to Clipboard"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(183, 6)
        '
        'SaveAsGIFToolStripMenuItem
        '
        Me.SaveAsGIFToolStripMenuItem.Name = "SaveAsGIFToolStripMenuItem"
        Me.SaveAsGIFToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsGIFToolStripMenuItem.Text = "Save as GIF"
        '
        'SaveAsBMPToolStripMenuItem
        '
        Me.SaveAsBMPToolStripMenuItem.Name = "SaveAsBMPToolStripMenuItem"
        Me.SaveAsBMPToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsBMPToolStripMenuItem.Text = "Save as BMP"
        '
        'SaveAsPNGToolStripMenuItem
        '
        Me.SaveAsPNGToolStripMenuItem.Name = "SaveAsPNGToolStripMenuItem"
        Me.SaveAsPNGToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsPNGToolStripMenuItem.Text = "Save as PNG"
        '
        'SaveAsTIFFToolStripMenuItem
        '
        Me.SaveAsTIFFToolStripMenuItem.Name = "SaveAsTIFFToolStripMenuItem"
        Me.SaveAsTIFFToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsTIFFToolStripMenuItem.Text = "Save as TIFF"
        '
        'GraphEachFactor
        '
        Me.GraphEachFactor.CheckOnClick = True
        Me.GraphEachFactor.Name = "GraphEachFactor"
        Me.GraphEachFactor.Size = New System.Drawing.Size(186, 22)
        Me.GraphEachFactor.Text = "Save All Factors"
        '
        'GraphEachSpecies
        '
        Me.GraphEachSpecies.CheckOnClick = True
        Me.GraphEachSpecies.Name = "GraphEachSpecies"
        Me.GraphEachSpecies.Size = New System.Drawing.Size(186, 22)
        Me.GraphEachSpecies.Text = "Save All Species"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(183, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(183, 6)
        '
        'StackedGraphsToolStripMenuItem
        '
        Me.StackedGraphsToolStripMenuItem.Name = "StackedGraphsToolStripMenuItem"
        Me.StackedGraphsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.StackedGraphsToolStripMenuItem.Text = "Stacked Graphs"
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(741, 624)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(231, 15)
        Me.Label28.TabIndex = 29
        Me.Label28.Text = "%  Extra Modeling Uncertainty (0 - 100%)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEMU
        '
        Me.txtEMU.AccessibleDescription = "Extra Modeling Uncertainty (0 - 25%) Textbox"
        Me.txtEMU.AccessibleName = "Extra Modeling Uncertainty (0 - 25%)"
        Me.txtEMU.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMU.Location = New System.Drawing.Point(710, 623)
        Me.txtEMU.Name = "txtEMU"
        Me.txtEMU.Size = New System.Drawing.Size(25, 20)
        Me.txtEMU.TabIndex = 0
        Me.txtEMU.Text = "0"
        Me.txtEMU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtEMU, "Add extra uncertainty which encompasses various errors not considered measuremen" & _
        "t or lab errors.")
        '
        'btnBad
        '
        Me.btnBad.AccessibleDescription = "Bad Button"
        Me.btnBad.AccessibleName = "Bad"
        Me.btnBad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBad.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBad.Location = New System.Drawing.Point(352, 621)
        Me.btnBad.Name = "btnBad"
        Me.btnBad.Size = New System.Drawing.Size(52, 25)
        Me.btnBad.TabIndex = 2
        Me.btnBad.Text = "&Bad"
        Me.ToolTip1.SetToolTip(Me.btnBad, "Categorize the selected species as ""Bad.""")
        Me.btnBad.UseVisualStyleBackColor = False
        '
        'btnWeak
        '
        Me.btnWeak.AccessibleDescription = "Weak Button"
        Me.btnWeak.AccessibleName = "Weak"
        Me.btnWeak.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWeak.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnWeak.Location = New System.Drawing.Point(292, 620)
        Me.btnWeak.Name = "btnWeak"
        Me.btnWeak.Size = New System.Drawing.Size(54, 25)
        Me.btnWeak.TabIndex = 1
        Me.btnWeak.Text = "&Weak"
        Me.ToolTip1.SetToolTip(Me.btnWeak, "Categorize the selected species as ""Weak.""")
        Me.btnWeak.UseVisualStyleBackColor = False
        '
        'btnStrong
        '
        Me.btnStrong.AccessibleDescription = "Strong Button"
        Me.btnStrong.AccessibleName = "Strong"
        Me.btnStrong.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStrong.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnStrong.Location = New System.Drawing.Point(230, 620)
        Me.btnStrong.Name = "btnStrong"
        Me.btnStrong.Size = New System.Drawing.Size(56, 25)
        Me.btnStrong.TabIndex = 0
        Me.btnStrong.Text = "&Strong"
        Me.ToolTip1.SetToolTip(Me.btnStrong, "Categorize the selected species as ""Strong.""")
        Me.btnStrong.UseVisualStyleBackColor = False
        '
        'tpgConcentrationScatterPlot
        '
        Me.tpgConcentrationScatterPlot.AccessibleDescription = "Concentration Scatter Plot"
        Me.tpgConcentrationScatterPlot.AccessibleName = "Concentration Scatter Plot"
        Me.tpgConcentrationScatterPlot.Controls.Add(Me.scMD_CSP)
        Me.tpgConcentrationScatterPlot.Location = New System.Drawing.Point(4, 25)
        Me.tpgConcentrationScatterPlot.Name = "tpgConcentrationScatterPlot"
        Me.tpgConcentrationScatterPlot.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgConcentrationScatterPlot.Size = New System.Drawing.Size(988, 670)
        Me.tpgConcentrationScatterPlot.TabIndex = 0
        Me.tpgConcentrationScatterPlot.Text = "Concentration Scatter Plot"
        Me.tpgConcentrationScatterPlot.ToolTipText = "Concentration Scatter Plot"
        Me.tpgConcentrationScatterPlot.UseVisualStyleBackColor = True
        '
        'scMD_CSP
        '
        Me.scMD_CSP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scMD_CSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scMD_CSP.Location = New System.Drawing.Point(3, 3)
        Me.scMD_CSP.Name = "scMD_CSP"
        '
        'scMD_CSP.Panel1
        '
        Me.scMD_CSP.Panel1.Controls.Add(Me.GroupBox5)
        '
        'scMD_CSP.Panel2
        '
        Me.scMD_CSP.Panel2.Controls.Add(Me.GroupBox6)
        Me.scMD_CSP.Size = New System.Drawing.Size(982, 649)
        Me.scMD_CSP.SplitterDistance = 333
        Me.scMD_CSP.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.SplitContainer5)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(329, 645)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Select Species"
        '
        'SplitContainer5
        '
        Me.SplitContainer5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer5.Panel1.Controls.Add(Me.lstCSPYAxis)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.Label11)
        Me.SplitContainer5.Panel2.Controls.Add(Me.lstCSPXAxis)
        Me.SplitContainer5.Size = New System.Drawing.Size(323, 626)
        Me.SplitContainer5.SplitterDistance = 309
        Me.SplitContainer5.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Y Axis"
        '
        'lstCSPYAxis
        '
        Me.lstCSPYAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCSPYAxis.FormattingEnabled = True
        Me.lstCSPYAxis.Location = New System.Drawing.Point(3, 19)
        Me.lstCSPYAxis.Name = "lstCSPYAxis"
        Me.lstCSPYAxis.Size = New System.Drawing.Size(314, 277)
        Me.lstCSPYAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstCSPYAxis, "Select species to plot on the Y axis.")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "X Axis"
        '
        'lstCSPXAxis
        '
        Me.lstCSPXAxis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCSPXAxis.FormattingEnabled = True
        Me.lstCSPXAxis.Location = New System.Drawing.Point(3, 16)
        Me.lstCSPXAxis.Name = "lstCSPXAxis"
        Me.lstCSPXAxis.Size = New System.Drawing.Size(314, 290)
        Me.lstCSPXAxis.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstCSPXAxis, "Select species to plot on the X axis.")
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.pbxCScatterPlot)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(635, 640)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Species Concentration"
        '
        'pbxCScatterPlot
        '
        Me.pbxCScatterPlot.AccessibleDescription = "Concentration/Uncertainty Scatter Plot Graph"
        Me.pbxCScatterPlot.AccessibleName = "Concentration/Uncertainty Scatter Plot"
        Me.pbxCScatterPlot.BackColor = System.Drawing.Color.White
        Me.pbxCScatterPlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCScatterPlot.ContextMenuStrip = Me.cmsGraph
        Me.pbxCScatterPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCScatterPlot.Location = New System.Drawing.Point(3, 16)
        Me.pbxCScatterPlot.Name = "pbxCScatterPlot"
        Me.pbxCScatterPlot.Size = New System.Drawing.Size(629, 621)
        Me.pbxCScatterPlot.TabIndex = 26
        Me.pbxCScatterPlot.TabStop = False
        '
        'tpgConcentrationTimeSeries
        '
        Me.tpgConcentrationTimeSeries.AccessibleDescription = "Concentration Time Series"
        Me.tpgConcentrationTimeSeries.AccessibleName = "Concentration Time Series"
        Me.tpgConcentrationTimeSeries.Controls.Add(Me.SplitContainer6)
        Me.tpgConcentrationTimeSeries.Location = New System.Drawing.Point(4, 25)
        Me.tpgConcentrationTimeSeries.Name = "tpgConcentrationTimeSeries"
        Me.tpgConcentrationTimeSeries.Size = New System.Drawing.Size(988, 670)
        Me.tpgConcentrationTimeSeries.TabIndex = 2
        Me.tpgConcentrationTimeSeries.Text = "Concentration Time Series"
        Me.tpgConcentrationTimeSeries.UseVisualStyleBackColor = True
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer6.Location = New System.Drawing.Point(-1, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.btnClearSelections)
        Me.SplitContainer6.Panel1.Controls.Add(Me.GroupBox8)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.GroupBox7)
        Me.SplitContainer6.Size = New System.Drawing.Size(990, 653)
        Me.SplitContainer6.SplitterDistance = 190
        Me.SplitContainer6.TabIndex = 0
        '
        'btnClearSelections
        '
        Me.btnClearSelections.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSelections.Location = New System.Drawing.Point(9, 621)
        Me.btnClearSelections.Name = "btnClearSelections"
        Me.btnClearSelections.Size = New System.Drawing.Size(168, 20)
        Me.btnClearSelections.TabIndex = 1
        Me.btnClearSelections.Text = "Clear Selections"
        Me.ToolTip1.SetToolTip(Me.btnClearSelections, "Clear all species selections.")
        Me.btnClearSelections.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.clbSpecies)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(180, 605)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Select Species"
        '
        'clbSpecies
        '
        Me.clbSpecies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbSpecies.CheckOnClick = True
        Me.clbSpecies.FormattingEnabled = True
        Me.clbSpecies.Location = New System.Drawing.Point(6, 19)
        Me.clbSpecies.Name = "clbSpecies"
        Me.clbSpecies.Size = New System.Drawing.Size(168, 574)
        Me.clbSpecies.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.clbSpecies, "Select up to 10 species to plot on the time series graph.")
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.scMD_CTS2)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(787, 643)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Species Concentration"
        '
        'scMD_CTS2
        '
        Me.scMD_CTS2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scMD_CTS2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMD_CTS2.Location = New System.Drawing.Point(3, 16)
        Me.scMD_CTS2.Name = "scMD_CTS2"
        Me.scMD_CTS2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scMD_CTS2.Panel1
        '
        Me.scMD_CTS2.Panel1.Controls.Add(Me.pbxCTimeSeries)
        '
        'scMD_CTS2.Panel2
        '
        Me.scMD_CTS2.Panel2.Controls.Add(Me.chkLogScale)
        Me.scMD_CTS2.Panel2.Controls.Add(Me.btnRemoveSamples)
        Me.scMD_CTS2.Panel2.Controls.Add(Me.btnRight)
        Me.scMD_CTS2.Panel2.Controls.Add(Me.btnIncludeSamples)
        Me.scMD_CTS2.Panel2.Controls.Add(Me.btnLeft)
        Me.scMD_CTS2.Size = New System.Drawing.Size(781, 624)
        Me.scMD_CTS2.SplitterDistance = 591
        Me.scMD_CTS2.TabIndex = 28
        '
        'pbxCTimeSeries
        '
        Me.pbxCTimeSeries.AccessibleDescription = "Concentration/Uncertainty Scatter Plot Graph"
        Me.pbxCTimeSeries.AccessibleName = "Concentration/Uncertainty Scatter Plot"
        Me.pbxCTimeSeries.BackColor = System.Drawing.Color.White
        Me.pbxCTimeSeries.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCTimeSeries.ContextMenuStrip = Me.cmsGraph
        Me.pbxCTimeSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCTimeSeries.Location = New System.Drawing.Point(0, 0)
        Me.pbxCTimeSeries.Name = "pbxCTimeSeries"
        Me.pbxCTimeSeries.Size = New System.Drawing.Size(777, 587)
        Me.pbxCTimeSeries.TabIndex = 26
        Me.pbxCTimeSeries.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxCTimeSeries, "Right-click for graph menu.")
        '
        'chkLogScale
        '
        Me.chkLogScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLogScale.AutoSize = True
        Me.chkLogScale.Location = New System.Drawing.Point(3, 6)
        Me.chkLogScale.Name = "chkLogScale"
        Me.chkLogScale.Size = New System.Drawing.Size(74, 17)
        Me.chkLogScale.TabIndex = 27
        Me.chkLogScale.Text = "Log Scale"
        Me.chkLogScale.UseVisualStyleBackColor = True
        '
        'btnRemoveSamples
        '
        Me.btnRemoveSamples.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveSamples.Enabled = False
        Me.btnRemoveSamples.Location = New System.Drawing.Point(561, 2)
        Me.btnRemoveSamples.Name = "btnRemoveSamples"
        Me.btnRemoveSamples.Size = New System.Drawing.Size(104, 22)
        Me.btnRemoveSamples.TabIndex = 2
        Me.btnRemoveSamples.Text = "&Exclude Samples"
        Me.ToolTip1.SetToolTip(Me.btnRemoveSamples, "Remove selected samples from analysis.")
        Me.btnRemoveSamples.UseVisualStyleBackColor = True
        '
        'btnRight
        '
        Me.btnRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRight.FlatAppearance.BorderSize = 0
        Me.btnRight.Image = CType(resources.GetObject("btnRight.Image"), System.Drawing.Image)
        Me.btnRight.Location = New System.Drawing.Point(312, 2)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(48, 23)
        Me.btnRight.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnRight, "Scroll to the right (right arrow on keyboard).")
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'btnIncludeSamples
        '
        Me.btnIncludeSamples.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIncludeSamples.Enabled = False
        Me.btnIncludeSamples.Location = New System.Drawing.Point(670, 2)
        Me.btnIncludeSamples.Name = "btnIncludeSamples"
        Me.btnIncludeSamples.Size = New System.Drawing.Size(104, 22)
        Me.btnIncludeSamples.TabIndex = 3
        Me.btnIncludeSamples.Text = "&Restore Samples"
        Me.ToolTip1.SetToolTip(Me.btnIncludeSamples, "Include selected samples in analysis.")
        Me.btnIncludeSamples.UseVisualStyleBackColor = True
        '
        'btnLeft
        '
        Me.btnLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLeft.FlatAppearance.BorderSize = 0
        Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
        Me.btnLeft.Location = New System.Drawing.Point(258, 2)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(48, 23)
        Me.btnLeft.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnLeft, "Scroll to the left (left arrow on keyboard).")
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'tpgDataExceptions
        '
        Me.tpgDataExceptions.Controls.Add(Me.txtDataExceptions)
        Me.tpgDataExceptions.Location = New System.Drawing.Point(4, 25)
        Me.tpgDataExceptions.Name = "tpgDataExceptions"
        Me.tpgDataExceptions.Size = New System.Drawing.Size(988, 670)
        Me.tpgDataExceptions.TabIndex = 3
        Me.tpgDataExceptions.Text = "Data Exceptions"
        Me.tpgDataExceptions.UseVisualStyleBackColor = True
        '
        'txtDataExceptions
        '
        Me.txtDataExceptions.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtDataExceptions.AccessibleName = "Bootstrap Results Summary"
        Me.txtDataExceptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataExceptions.ContextMenuStrip = Me.cmsText
        Me.txtDataExceptions.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataExceptions.Location = New System.Drawing.Point(0, 0)
        Me.txtDataExceptions.Multiline = True
        Me.txtDataExceptions.Name = "txtDataExceptions"
        Me.txtDataExceptions.ReadOnly = True
        Me.txtDataExceptions.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDataExceptions.Size = New System.Drawing.Size(989, 653)
        Me.txtDataExceptions.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtDataExceptions, "Summary of changes made to the input data.")
        Me.txtDataExceptions.WordWrap = False
        '
        'cmsText
        '
        Me.cmsText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToAFileToolStripMenuItem})
        Me.cmsText.Name = "cmsText"
        Me.cmsText.Size = New System.Drawing.Size(143, 26)
        '
        'SaveToAFileToolStripMenuItem
        '
        Me.SaveToAFileToolStripMenuItem.Name = "SaveToAFileToolStripMenuItem"
        Me.SaveToAFileToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.SaveToAFileToolStripMenuItem.Text = "Save to a File"
        '
        'tpgModelExecution
        '
        Me.tpgModelExecution.AccessibleDescription = "Base Model"
        Me.tpgModelExecution.AccessibleName = "Base Model"
        Me.tpgModelExecution.Controls.Add(Me.tcModelExecution)
        Me.tpgModelExecution.Location = New System.Drawing.Point(4, 25)
        Me.tpgModelExecution.Name = "tpgModelExecution"
        Me.tpgModelExecution.Size = New System.Drawing.Size(996, 699)
        Me.tpgModelExecution.TabIndex = 13
        Me.tpgModelExecution.Text = "Base Model"
        Me.tpgModelExecution.ToolTipText = "Model Execution"
        Me.tpgModelExecution.UseVisualStyleBackColor = True
        '
        'tcModelExecution
        '
        Me.tcModelExecution.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcModelExecution.Controls.Add(Me.tpgBaseModelRuns)
        Me.tcModelExecution.Controls.Add(Me.tpgBaseModelResults)
        Me.tcModelExecution.Controls.Add(Me.tpgBaseModelBootstrapResults)
        Me.tcModelExecution.Controls.Add(Me.tpgBaseModelBSDISPResults)
        Me.tcModelExecution.Controls.Add(Me.tpgBaseModelDISPResults)
        Me.tcModelExecution.Controls.Add(Me.tpgBaseEESummary)
        Me.tcModelExecution.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcModelExecution.Location = New System.Drawing.Point(0, 0)
        Me.tcModelExecution.Name = "tcModelExecution"
        Me.tcModelExecution.SelectedIndex = 0
        Me.tcModelExecution.Size = New System.Drawing.Size(996, 699)
        Me.tcModelExecution.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.tcModelExecution, "A record of the user inputs and model diagnostic information.")
        '
        'tpgBaseModelRuns
        '
        Me.tpgBaseModelRuns.AccessibleDescription = "Base Model Runs"
        Me.tpgBaseModelRuns.AccessibleName = "Base Model Runs"
        Me.tpgBaseModelRuns.Controls.Add(Me.GroupBox17)
        Me.tpgBaseModelRuns.Controls.Add(Me.gbxFactorNames)
        Me.tpgBaseModelRuns.Controls.Add(Me.gbxBaseRuns)
        Me.tpgBaseModelRuns.Controls.Add(Me.gbxBaseRunSummary)
        Me.tpgBaseModelRuns.Controls.Add(Me.chkAdvancedModeling)
        Me.tpgBaseModelRuns.Controls.Add(Me.gbxBaseRunProgress)
        Me.tpgBaseModelRuns.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseModelRuns.Name = "tpgBaseModelRuns"
        Me.tpgBaseModelRuns.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgBaseModelRuns.Size = New System.Drawing.Size(988, 670)
        Me.tpgBaseModelRuns.TabIndex = 0
        Me.tpgBaseModelRuns.Text = "Base Model Runs"
        Me.tpgBaseModelRuns.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox17.Controls.Add(Me.gbxBaseDISP)
        Me.GroupBox17.Controls.Add(Me.gbxBootRuns)
        Me.GroupBox17.Controls.Add(Me.gbxDISPRuns)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 86)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(354, 378)
        Me.GroupBox17.TabIndex = 47
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Error Estimation"
        '
        'gbxBaseDISP
        '
        Me.gbxBaseDISP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxBaseDISP.Controls.Add(Me.dgvBaseBSDISP)
        Me.gbxBaseDISP.Controls.Add(Me.btnStartBaseBSDISPRuns)
        Me.gbxBaseDISP.Enabled = False
        Me.gbxBaseDISP.Location = New System.Drawing.Point(6, 199)
        Me.gbxBaseDISP.Name = "gbxBaseDISP"
        Me.gbxBaseDISP.Size = New System.Drawing.Size(341, 173)
        Me.gbxBaseDISP.TabIndex = 2
        Me.gbxBaseDISP.TabStop = False
        Me.gbxBaseDISP.Text = "Base Model BS-DISP Method"
        '
        'dgvBaseBSDISP
        '
        Me.dgvBaseBSDISP.AccessibleDescription = "Input Data Statistics DataGridView"
        Me.dgvBaseBSDISP.AccessibleName = "Input Data Statistics"
        Me.dgvBaseBSDISP.AllowUserToAddRows = False
        Me.dgvBaseBSDISP.AllowUserToDeleteRows = False
        Me.dgvBaseBSDISP.AllowUserToResizeColumns = False
        Me.dgvBaseBSDISP.AllowUserToResizeRows = False
        Me.dgvBaseBSDISP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvBaseBSDISP.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.dgvBaseBSDISP.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvBaseBSDISP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBaseBSDISP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvBaseBSDISP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBaseBSDISP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvcDISP, Me.DataGridViewTextBoxColumn54, Me.dgvcCat2, Me.DataGridViewTextBoxColumn56})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBaseBSDISP.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvBaseBSDISP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvBaseBSDISP.Location = New System.Drawing.Point(6, 19)
        Me.dgvBaseBSDISP.MultiSelect = False
        Me.dgvBaseBSDISP.Name = "dgvBaseBSDISP"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBaseBSDISP.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvBaseBSDISP.RowHeadersVisible = False
        Me.dgvBaseBSDISP.RowTemplate.Height = 24
        Me.dgvBaseBSDISP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvBaseBSDISP.ShowEditingIcon = False
        Me.dgvBaseBSDISP.Size = New System.Drawing.Size(329, 121)
        Me.dgvBaseBSDISP.StandardTab = True
        Me.dgvBaseBSDISP.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.dgvBaseBSDISP, "Select species to graph.")
        '
        'dgvcDISP
        '
        Me.dgvcDISP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcDISP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.dgvcDISP.HeaderText = "Displacement"
        Me.dgvcDISP.Name = "dgvcDISP"
        Me.dgvcDISP.Width = 77
        '
        'DataGridViewTextBoxColumn54
        '
        Me.DataGridViewTextBoxColumn54.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn54.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        Me.DataGridViewTextBoxColumn54.ReadOnly = True
        Me.DataGridViewTextBoxColumn54.Width = 70
        '
        'dgvcCat2
        '
        Me.dgvcCat2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvcCat2.HeaderText = "Cat"
        Me.dgvcCat2.Name = "dgvcCat2"
        Me.dgvcCat2.ReadOnly = True
        Me.dgvcCat2.Width = 48
        '
        'DataGridViewTextBoxColumn56
        '
        Me.DataGridViewTextBoxColumn56.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn56.HeaderText = "S/N"
        Me.DataGridViewTextBoxColumn56.Name = "DataGridViewTextBoxColumn56"
        Me.DataGridViewTextBoxColumn56.ReadOnly = True
        Me.DataGridViewTextBoxColumn56.Width = 52
        '
        'btnStartBaseBSDISPRuns
        '
        Me.btnStartBaseBSDISPRuns.AccessibleDescription = "Start Boot Runs"
    End Sub

End Class
