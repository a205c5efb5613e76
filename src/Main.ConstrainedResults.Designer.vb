Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCPieChart.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvCPieChart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCPieChart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn44})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCPieChart.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvCPieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCPieChart.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvCPieChart.Location = New System.Drawing.Point(0, 0)
        Me.dgvCPieChart.MultiSelect = False
        Me.dgvCPieChart.Name = "dgvCPieChart"
        Me.dgvCPieChart.ReadOnly = True
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCPieChart.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvCPieChart.RowHeadersVisible = False
        Me.dgvCPieChart.RowTemplate.Height = 24
        Me.dgvCPieChart.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCPieChart.ShowEditingIcon = False
        Me.dgvCPieChart.Size = New System.Drawing.Size(274, 298)
        Me.dgvCPieChart.StandardTab = True
        Me.dgvCPieChart.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgvCPieChart, "Select species to display in the base pie chart.")
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "Species"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 70
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn27.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.ReadOnly = True
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.HeaderText = "Factor 1"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.ReadOnly = True
        Me.DataGridViewTextBoxColumn29.Visible = False
        Me.DataGridViewTextBoxColumn29.Width = 71
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.HeaderText = "Factor 2"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        Me.DataGridViewTextBoxColumn30.Visible = False
        Me.DataGridViewTextBoxColumn30.Width = 71
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.HeaderText = "Factor 3"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.ReadOnly = True
        Me.DataGridViewTextBoxColumn31.Visible = False
        Me.DataGridViewTextBoxColumn31.Width = 71
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.HeaderText = "Factor 4"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Visible = False
        Me.DataGridViewTextBoxColumn32.Width = 71
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.HeaderText = "Factor 5"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Visible = False
        Me.DataGridViewTextBoxColumn33.Width = 71
        '
        'DataGridViewTextBoxColumn43
        '
        Me.DataGridViewTextBoxColumn43.HeaderText = "Sum All Factors"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.ReadOnly = True
        Me.DataGridViewTextBoxColumn43.Visible = False
        Me.DataGridViewTextBoxColumn43.Width = 105
        '
        'DataGridViewTextBoxColumn44
        '
        Me.DataGridViewTextBoxColumn44.HeaderText = "Avg Amb Conc"
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        Me.DataGridViewTextBoxColumn44.ReadOnly = True
        Me.DataGridViewTextBoxColumn44.Visible = False
        Me.DataGridViewTextBoxColumn44.Width = 103
        '
        'pbxCPieChart
        '
        Me.pbxCPieChart.BackColor = System.Drawing.SystemColors.Window
        Me.pbxCPieChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCPieChart.ContextMenuStrip = Me.cmsGraph
        Me.pbxCPieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCPieChart.Location = New System.Drawing.Point(0, 0)
        Me.pbxCPieChart.Name = "pbxCPieChart"
        Me.pbxCPieChart.Size = New System.Drawing.Size(689, 298)
        Me.pbxCPieChart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxCPieChart.TabIndex = 6
        Me.pbxCPieChart.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxCPieChart, "Right-click for graph menu.")
        '
        'tpgConstrainedDiagnostics
        '
        Me.tpgConstrainedDiagnostics.AccessibleDescription = "Constrained Diagnostics"
        Me.tpgConstrainedDiagnostics.AccessibleName = "Constrained Diagnostics"
        Me.tpgConstrainedDiagnostics.Controls.Add(Me.rtbConstrainedDiag)
        Me.tpgConstrainedDiagnostics.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedDiagnostics.Name = "tpgConstrainedDiagnostics"
        Me.tpgConstrainedDiagnostics.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedDiagnostics.TabIndex = 3
        Me.tpgConstrainedDiagnostics.Text = "Diagnostics"
        Me.tpgConstrainedDiagnostics.ToolTipText = "Constrained Diagnostics"
        Me.tpgConstrainedDiagnostics.UseVisualStyleBackColor = True
        '
        'rtbConstrainedDiag
        '
        Me.rtbConstrainedDiag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtbConstrainedDiag.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbConstrainedDiag.Location = New System.Drawing.Point(0, 0)
        Me.rtbConstrainedDiag.Name = "rtbConstrainedDiag"
        Me.rtbConstrainedDiag.ReadOnly = True
        Me.rtbConstrainedDiag.Size = New System.Drawing.Size(976, 621)
        Me.rtbConstrainedDiag.TabIndex = 1
        Me.rtbConstrainedDiag.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbConstrainedDiag, "Summarizes the constrained model input parameters and output.")
        Me.rtbConstrainedDiag.WordWrap = False
        '
        'tpgConstrainedBootstrapBoxPlots
        '
        Me.tpgConstrainedBootstrapBoxPlots.AccessibleDescription = "Constrained Bootstrap Box Plots"
        Me.tpgConstrainedBootstrapBoxPlots.AccessibleName = "Constrained Bootstrap Box Plots"
        Me.tpgConstrainedBootstrapBoxPlots.Controls.Add(Me.SplitContainer20)
        Me.tpgConstrainedBootstrapBoxPlots.Controls.Add(Me.tspConstrainedBootBoxPlots)
        Me.tpgConstrainedBootstrapBoxPlots.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedBootstrapBoxPlots.Name = "tpgConstrainedBootstrapBoxPlots"
        Me.tpgConstrainedBootstrapBoxPlots.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedBootstrapBoxPlots.TabIndex = 1
        Me.tpgConstrainedBootstrapBoxPlots.Text = "Bootstrap Box Plots"
        Me.tpgConstrainedBootstrapBoxPlots.ToolTipText = "Constrained Bootstrap Box Plots"
        Me.tpgConstrainedBootstrapBoxPlots.UseVisualStyleBackColor = True
        '
        'SplitContainer20
        '
        Me.SplitContainer20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer20.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer20.Name = "SplitContainer20"
        Me.SplitContainer20.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer20.Panel1
        '
        Me.SplitContainer20.Panel1.Controls.Add(Me.pbxConstrainedBootBoxPlot0)
        '
        'SplitContainer20.Panel2
        '
        Me.SplitContainer20.Panel2.Controls.Add(Me.pbxConstrainedBootBoxPlot1)
        Me.SplitContainer20.Size = New System.Drawing.Size(972, 597)
        Me.SplitContainer20.SplitterDistance = 295
        Me.SplitContainer20.TabIndex = 9
        '
        'pbxConstrainedBootBoxPlot0
        '
        Me.pbxConstrainedBootBoxPlot0.AccessibleDescription = "Bootstrap Variability in Percentage of Species Box Plot"
        Me.pbxConstrainedBootBoxPlot0.AccessibleName = "Bootstrap Variability in Percentage of Species Box Plot"
        Me.pbxConstrainedBootBoxPlot0.BackColor = System.Drawing.SystemColors.Window
        Me.pbxConstrainedBootBoxPlot0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxConstrainedBootBoxPlot0.ContextMenuStrip = Me.cmsGraph
        Me.pbxConstrainedBootBoxPlot0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxConstrainedBootBoxPlot0.Location = New System.Drawing.Point(0, 0)
        Me.pbxConstrainedBootBoxPlot0.Name = "pbxConstrainedBootBoxPlot0"
        Me.pbxConstrainedBootBoxPlot0.Size = New System.Drawing.Size(968, 291)
        Me.pbxConstrainedBootBoxPlot0.TabIndex = 3
        Me.pbxConstrainedBootBoxPlot0.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxConstrainedBootBoxPlot0, "Right-click for graph menu.")
        '
        'pbxConstrainedBootBoxPlot1
        '
        Me.pbxConstrainedBootBoxPlot1.AccessibleDescription = "Bootstrap Variability in Concentration of Species Box Plot"
        Me.pbxConstrainedBootBoxPlot1.AccessibleName = "Bootstrap Variability in Concentration of Species Box Plot"
        Me.pbxConstrainedBootBoxPlot1.BackColor = System.Drawing.SystemColors.Window
        Me.pbxConstrainedBootBoxPlot1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxConstrainedBootBoxPlot1.ContextMenuStrip = Me.cmsGraph
        Me.pbxConstrainedBootBoxPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxConstrainedBootBoxPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pbxConstrainedBootBoxPlot1.Name = "pbxConstrainedBootBoxPlot1"
        Me.pbxConstrainedBootBoxPlot1.Size = New System.Drawing.Size(968, 294)
        Me.pbxConstrainedBootBoxPlot1.TabIndex = 8
        Me.pbxConstrainedBootBoxPlot1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxConstrainedBootBoxPlot1, "Right-click for graph menu.")
        '
        'tspConstrainedBootBoxPlots
        '
        Me.tspConstrainedBootBoxPlots.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspConstrainedBootBoxPlots.AutoSize = False
        Me.tspConstrainedBootBoxPlots.Dock = System.Windows.Forms.DockStyle.None
        Me.tspConstrainedBootBoxPlots.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbCBSRuns, Me.tscbCBSFactors})
        Me.tspConstrainedBootBoxPlots.Location = New System.Drawing.Point(0, 603)
        Me.tspConstrainedBootBoxPlots.Name = "tspConstrainedBootBoxPlots"
        Me.tspConstrainedBootBoxPlots.Size = New System.Drawing.Size(978, 21)
        Me.tspConstrainedBootBoxPlots.TabIndex = 0
        Me.tspConstrainedBootBoxPlots.TabStop = True
        Me.tspConstrainedBootBoxPlots.Text = "ToolStrip1"
        '
        'tscbCBSRuns
        '
        Me.tscbCBSRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbCBSRuns.Name = "tscbCBSRuns"
        Me.tscbCBSRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbCBSFactors
        '
        Me.tscbCBSFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbCBSFactors.Name = "tscbCBSFactors"
        Me.tscbCBSFactors.Size = New System.Drawing.Size(300, 21)
        '
        'tpgConstrainedBootstrapSummary
        '
        Me.tpgConstrainedBootstrapSummary.AccessibleDescription = "Constrained Bootstrap Summary"
        Me.tpgConstrainedBootstrapSummary.AccessibleName = "Constrained Bootstrap Summary"
        Me.tpgConstrainedBootstrapSummary.Controls.Add(Me.txtConstrainedBSSummary)
        Me.tpgConstrainedBootstrapSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedBootstrapSummary.Name = "tpgConstrainedBootstrapSummary"
        Me.tpgConstrainedBootstrapSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgConstrainedBootstrapSummary.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedBootstrapSummary.TabIndex = 0
        Me.tpgConstrainedBootstrapSummary.Text = "Bootstrap Summary"
        Me.tpgConstrainedBootstrapSummary.ToolTipText = "Constrained Bootstrap Summary"
        Me.tpgConstrainedBootstrapSummary.UseVisualStyleBackColor = True
        '
        'txtConstrainedBSSummary
        '
        Me.txtConstrainedBSSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtConstrainedBSSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtConstrainedBSSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtConstrainedBSSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstrainedBSSummary.Location = New System.Drawing.Point(0, 0)
        Me.txtConstrainedBSSummary.Multiline = True
        Me.txtConstrainedBSSummary.Name = "txtConstrainedBSSummary"
        Me.txtConstrainedBSSummary.ReadOnly = True
        Me.txtConstrainedBSSummary.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtConstrainedBSSummary.Size = New System.Drawing.Size(978, 628)
        Me.txtConstrainedBSSummary.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtConstrainedBSSummary, "A summary of the constrained model bootstrap runs.")
        Me.txtConstrainedBSSummary.WordWrap = False
        '
        'tpgConstrainedBSDISPBoxPlots
        '
        Me.tpgConstrainedBSDISPBoxPlots.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedBSDISPBoxPlots.Name = "tpgConstrainedBSDISPBoxPlots"
        Me.tpgConstrainedBSDISPBoxPlots.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedBSDISPBoxPlots.TabIndex = 6
        Me.tpgConstrainedBSDISPBoxPlots.Text = "BS-DISP Box Plots"
        Me.tpgConstrainedBSDISPBoxPlots.UseVisualStyleBackColor = True
        '
        'tpgConstrainedBSDISPSummary
        '
        Me.tpgConstrainedBSDISPSummary.Controls.Add(Me.TextBox4)
        Me.tpgConstrainedBSDISPSummary.Controls.Add(Me.txtConstrainedBSDISPSummary)
        Me.tpgConstrainedBSDISPSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedBSDISPSummary.Name = "tpgConstrainedBSDISPSummary"
        Me.tpgConstrainedBSDISPSummary.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedBSDISPSummary.TabIndex = 7
        Me.tpgConstrainedBSDISPSummary.Text = "BS-DISP Summary"
        Me.tpgConstrainedBSDISPSummary.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.TextBox4.AccessibleName = "Bootstrap Results Summary"
        Me.TextBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(3, 111)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(538, 380)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = resources.GetString("TextBox4.Text")
        Me.ToolTip1.SetToolTip(Me.TextBox4, "A summary of the bootstrap runs.")
        '
        'txtConstrainedBSDISPSummary
        '
        Me.txtConstrainedBSDISPSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtConstrainedBSDISPSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtConstrainedBSDISPSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtConstrainedBSDISPSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstrainedBSDISPSummary.Location = New System.Drawing.Point(3, 3)
        Me.txtConstrainedBSDISPSummary.Multiline = True
        Me.txtConstrainedBSDISPSummary.Name = "txtConstrainedBSDISPSummary"
        Me.txtConstrainedBSDISPSummary.ReadOnly = True
        Me.txtConstrainedBSDISPSummary.Size = New System.Drawing.Size(538, 102)
        Me.txtConstrainedBSDISPSummary.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtConstrainedBSDISPSummary, "A summary of the bootstrap runs.")
        Me.txtConstrainedBSDISPSummary.WordWrap = False
        '
        'tpgConstrainedDISPSummary
        '
        Me.tpgConstrainedDISPSummary.Controls.Add(Me.TextBox3)
        Me.tpgConstrainedDISPSummary.Controls.Add(Me.txtConstrainedDISPSummary)
        Me.tpgConstrainedDISPSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedDISPSummary.Name = "tpgConstrainedDISPSummary"
        Me.tpgConstrainedDISPSummary.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedDISPSummary.TabIndex = 8
        Me.tpgConstrainedDISPSummary.Text = "DISP Summary"
        Me.tpgConstrainedDISPSummary.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.TextBox3.AccessibleName = "Bootstrap Results Summary"
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(5, 114)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(538, 277)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.Text = resources.GetString("TextBox3.Text")
        Me.ToolTip1.SetToolTip(Me.TextBox3, "A summary of the bootstrap runs.")
        '
        'txtConstrainedDISPSummary
        '
        Me.txtConstrainedDISPSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtConstrainedDISPSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtConstrainedDISPSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtConstrainedDISPSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstrainedDISPSummary.Location = New System.Drawing.Point(3, 3)
        Me.txtConstrainedDISPSummary.Multiline = True
        Me.txtConstrainedDISPSummary.Name = "txtConstrainedDISPSummary"
        Me.txtConstrainedDISPSummary.ReadOnly = True
        Me.txtConstrainedDISPSummary.Size = New System.Drawing.Size(540, 105)
        Me.txtConstrainedDISPSummary.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtConstrainedDISPSummary, "A summary of the bootstrap runs.")
        Me.txtConstrainedDISPSummary.WordWrap = False
        '
        'tpgConstrainedEESummary
        '
        Me.tpgConstrainedEESummary.Controls.Add(Me.tsCEESummary)
        Me.tpgConstrainedEESummary.Controls.Add(Me.Panel4)
        Me.tpgConstrainedEESummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgConstrainedEESummary.Name = "tpgConstrainedEESummary"
        Me.tpgConstrainedEESummary.Size = New System.Drawing.Size(974, 635)
        Me.tpgConstrainedEESummary.TabIndex = 9
        Me.tpgConstrainedEESummary.Text = "Error Estimation Summary"
        Me.tpgConstrainedEESummary.UseVisualStyleBackColor = True
        '
        'tsCEESummary
        '
        Me.tsCEESummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsCEESummary.AutoSize = False
        Me.tsCEESummary.Dock = System.Windows.Forms.DockStyle.None
        Me.tsCEESummary.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbCEESRuns, Me.tscbCEESFactors, Me.ToolStripLabel2, Me.tttbCIRMax})
        Me.tsCEESummary.Location = New System.Drawing.Point(0, 603)
        Me.tsCEESummary.Name = "tsCEESummary"
        Me.tsCEESummary.Size = New System.Drawing.Size(976, 21)
        Me.tsCEESummary.TabIndex = 13
        Me.tsCEESummary.TabStop = True
        Me.tsCEESummary.Text = "ToolStrip1"
        '
        'tscbCEESRuns
        '
        Me.tscbCEESRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbCEESRuns.Name = "tscbCEESRuns"
        Me.tscbCEESRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbCEESFactors
        '
        Me.tscbCEESFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbCEESFactors.Name = "tscbCEESFactors"
        Me.tscbCEESFactors.Size = New System.Drawing.Size(300, 21)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(184, 18)
        Me.ToolStripLabel2.Text = "    Interval Ratio Y-Axis Maximum:"
        Me.ToolStripLabel2.Visible = False
        '
        'tttbCIRMax
        '
        Me.tttbCIRMax.AutoSize = False
        Me.tttbCIRMax.Name = "tttbCIRMax"
        Me.tttbCIRMax.Size = New System.Drawing.Size(30, 21)
        Me.tttbCIRMax.Text = "3"
        Me.tttbCIRMax.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel4.AutoScroll = True
        Me.Panel4.Controls.Add(Me.SplitContainer27)
        Me.Panel4.Location = New System.Drawing.Point(-3, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(980, 595)
        Me.Panel4.TabIndex = 14
        '
        'SplitContainer27
        '
        Me.SplitContainer27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer27.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer27.Name = "SplitContainer27"
        Me.SplitContainer27.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer27.Panel1
        '
        Me.SplitContainer27.Panel1.Controls.Add(Me.pbxCEESConcentration)
        '
        'SplitContainer27.Panel2
        '
        Me.SplitContainer27.Panel2.Controls.Add(Me.pbxCEESRatio)
        Me.SplitContainer27.Panel2Collapsed = True
        Me.SplitContainer27.Size = New System.Drawing.Size(977, 589)
        Me.SplitContainer27.SplitterDistance = 290
        Me.SplitContainer27.TabIndex = 11
        '
        'pbxCEESConcentration
        '
        Me.pbxCEESConcentration.AccessibleDescription = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxCEESConcentration.AccessibleName = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxCEESConcentration.BackColor = System.Drawing.SystemColors.Window
        Me.pbxCEESConcentration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCEESConcentration.ContextMenuStrip = Me.cmsGraph
        Me.pbxCEESConcentration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCEESConcentration.Location = New System.Drawing.Point(0, 0)
        Me.pbxCEESConcentration.Name = "pbxCEESConcentration"
        Me.pbxCEESConcentration.Size = New System.Drawing.Size(973, 585)
        Me.pbxCEESConcentration.TabIndex = 9
        Me.pbxCEESConcentration.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxCEESConcentration, "Right-click for graph menu.")
        '
        'pbxCEESRatio
        '
        Me.pbxCEESRatio.AccessibleDescription = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxCEESRatio.AccessibleName = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxCEESRatio.BackColor = System.Drawing.SystemColors.Window
        Me.pbxCEESRatio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxCEESRatio.ContextMenuStrip = Me.cmsGraph
        Me.pbxCEESRatio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCEESRatio.Location = New System.Drawing.Point(0, 0)
        Me.pbxCEESRatio.Name = "pbxCEESRatio"
        Me.pbxCEESRatio.Size = New System.Drawing.Size(146, 42)
        Me.pbxCEESRatio.TabIndex = 10
        Me.pbxCEESRatio.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxCEESRatio, "Right-click for graph menu.")
        '
        'tpgHelp
        '
        Me.tpgHelp.AccessibleDescription = "Help"
        Me.tpgHelp.AccessibleName = "Help"
        Me.tpgHelp.Controls.Add(Me.tcHelp)
        Me.tpgHelp.Location = New System.Drawing.Point(4, 25)
        Me.tpgHelp.Name = "tpgHelp"
        Me.tpgHelp.Size = New System.Drawing.Size(996, 699)
        Me.tpgHelp.TabIndex = 18
        Me.tpgHelp.Text = "Help"
        Me.tpgHelp.ToolTipText = "Help"
        Me.tpgHelp.UseVisualStyleBackColor = True
        '
        'tcHelp
        '
        Me.tcHelp.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcHelp.Controls.Add(Me.tpgAbout)
        Me.tcHelp.Controls.Add(Me.tpgUserGuide)
        Me.tcHelp.Controls.Add(Me.tpgReleaseNotes)
        Me.tcHelp.Controls.Add(Me.tpgAcknowledgements)
        Me.tcHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcHelp.Location = New System.Drawing.Point(0, 0)
        Me.tcHelp.Name = "tcHelp"
        Me.tcHelp.SelectedIndex = 0
        Me.tcHelp.Size = New System.Drawing.Size(996, 699)
        Me.tcHelp.TabIndex = 0
        '
        'tpgAbout
        '
        Me.tpgAbout.AccessibleDescription = "About"
        Me.tpgAbout.AccessibleName = "About"
        Me.tpgAbout.BackColor = System.Drawing.SystemColors.Control
        Me.tpgAbout.Controls.Add(Me.Panel2)
        Me.tpgAbout.Location = New System.Drawing.Point(4, 25)
        Me.tpgAbout.Name = "tpgAbout"
        Me.tpgAbout.Size = New System.Drawing.Size(988, 670)
        Me.tpgAbout.TabIndex = 3
        Me.tpgAbout.Text = "About"
        Me.tpgAbout.ToolTipText = "About"
        Me.tpgAbout.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.pbxAbout)
        Me.Panel2.Controls.Add(Me.txtAboutDesc)
        Me.Panel2.Controls.Add(Me.LabelProductName)
        Me.Panel2.Controls.Add(Me.lblAboutVer)
        Me.Panel2.Location = New System.Drawing.Point(23, 23)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(417, 334)
        Me.Panel2.TabIndex = 5
        '
        'pbxAbout
        '
        Me.pbxAbout.Image = CType(resources.GetObject("pbxAbout.Image"), System.Drawing.Image)
        Me.pbxAbout.Location = New System.Drawing.Point(12, 12)
        Me.pbxAbout.Name = "pbxAbout"
        Me.pbxAbout.Size = New System.Drawing.Size(113, 307)
        Me.pbxAbout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxAbout.TabIndex = 1
        Me.pbxAbout.TabStop = False
        '
        'txtAboutDesc
        '
        Me.txtAboutDesc.BackColor = System.Drawing.Color.Black
        Me.txtAboutDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAboutDesc.ForeColor = System.Drawing.Color.White
        Me.txtAboutDesc.Location = New System.Drawing.Point(140, 63)
        Me.txtAboutDesc.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.txtAboutDesc.Multiline = True
        Me.txtAboutDesc.Name = "txtAboutDesc"
        Me.txtAboutDesc.ReadOnly = True
        Me.txtAboutDesc.Size = New System.Drawing.Size(257, 235)
        Me.txtAboutDesc.TabIndex = 4
        Me.txtAboutDesc.TabStop = False
        Me.txtAboutDesc.Text = resources.GetString("txtAboutDesc.Text")
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProductName.ForeColor = System.Drawing.Color.White
        Me.LabelProductName.Location = New System.Drawing.Point(134, 12)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelProductName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(80, 17)
        Me.LabelProductName.TabIndex = 2
        Me.LabelProductName.Text = "IXDEZO PMF"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAboutVer
        '
        Me.lblAboutVer.AutoSize = True
        Me.lblAboutVer.ForeColor = System.Drawing.Color.White
        Me.lblAboutVer.Location = New System.Drawing.Point(137, 38)
        Me.lblAboutVer.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblAboutVer.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblAboutVer.Name = "lblAboutVer"
        Me.lblAboutVer.Size = New System.Drawing.Size(69, 13)
        Me.lblAboutVer.TabIndex = 3
        Me.lblAboutVer.Text = "Version 2.0.0"
        Me.lblAboutVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpgUserGuide
        '
        Me.tpgUserGuide.AccessibleDescription = "User Guide"
        Me.tpgUserGuide.AccessibleName = "User Guide"
        Me.tpgUserGuide.Controls.Add(Me.wbUserGuide)
        Me.tpgUserGuide.Location = New System.Drawing.Point(4, 25)
        Me.tpgUserGuide.Name = "tpgUserGuide"
        Me.tpgUserGuide.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgUserGuide.Size = New System.Drawing.Size(988, 670)
        Me.tpgUserGuide.TabIndex = 0
        Me.tpgUserGuide.Text = "User Guide"
        Me.tpgUserGuide.ToolTipText = "User Guide"
        Me.tpgUserGuide.UseVisualStyleBackColor = True
        '
        'wbUserGuide
        '
        Me.wbUserGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbUserGuide.Location = New System.Drawing.Point(3, 3)
        Me.wbUserGuide.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbUserGuide.Name = "wbUserGuide"
        Me.wbUserGuide.Size = New System.Drawing.Size(982, 664)
        Me.wbUserGuide.TabIndex = 0
        '
        'tpgReleaseNotes
        '
        Me.tpgReleaseNotes.AccessibleDescription = "Release Notes"
        Me.tpgReleaseNotes.AccessibleName = "Release Notes"
        Me.tpgReleaseNotes.Controls.Add(Me.RichTextBox1)
        Me.tpgReleaseNotes.Location = New System.Drawing.Point(4, 25)
        Me.tpgReleaseNotes.Name = "tpgReleaseNotes"
        Me.tpgReleaseNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgReleaseNotes.Size = New System.Drawing.Size(988, 670)
        Me.tpgReleaseNotes.TabIndex = 1
        Me.tpgReleaseNotes.Text = "Release Notes"
        Me.tpgReleaseNotes.ToolTipText = "Release Notes"
        Me.tpgReleaseNotes.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(23, 23)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(614, 168)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = "IXDEZO PMF  " & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Contact:" & Global.Microsoft.VisualBasic.ChrW(9) & "Alex Sample" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "Northfield Analytics Bureau" & _
            Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "Modeling Division " & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "(contact@mail.example)" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tpgAcknowledgements
        '
        Me.tpgAcknowledgements.AccessibleDescription = "Acknowledgements"
        Me.tpgAcknowledgements.AccessibleName = "Acknowledgements"
        Me.tpgAcknowledgements.Controls.Add(Me.RichTextBox2)
        Me.tpgAcknowledgements.Location = New System.Drawing.Point(4, 25)
        Me.tpgAcknowledgements.Name = "tpgAcknowledgements"
        Me.tpgAcknowledgements.Size = New System.Drawing.Size(988, 670)
        Me.tpgAcknowledgements.TabIndex = 2
        Me.tpgAcknowledgements.Text = "Acknowledgements"
        Me.tpgAcknowledgements.ToolTipText = "Acknowledgements"
        Me.tpgAcknowledgements.UseVisualStyleBackColor = True
        '
        'RichTextBox2
        '
        Me.RichTextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(23, 23)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.Size = New System.Drawing.Size(451, 232)
        Me.RichTextBox2.TabIndex = 1
        Me.RichTextBox2.Text = resources.GetString("RichTextBox2.Text")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        '
        'EnableEditingToolStripMenuItem
        '
        Me.EnableEditingToolStripMenuItem.Enabled = False
        Me.EnableEditingToolStripMenuItem.Name = "EnableEditingToolStripMenuItem"
        Me.EnableEditingToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EnableEditingToolStripMenuItem.Text = "Enable Editing"
        '
        'mnuVTS
        '
        Me.mnuVTS.Enabled = False
        Me.mnuVTS.Name = "mnuVTS"
        Me.mnuVTS.Size = New System.Drawing.Size(171, 22)
        Me.mnuVTS.Text = "&Time Series Graph"
        '
        'mnuVSP
        '
        Me.mnuVSP.Enabled = False
        Me.mnuVSP.Name = "mnuVSP"
        Me.mnuVSP.Size = New System.Drawing.Size(171, 22)
        Me.mnuVSP.Text = "&Scatter Plot"
        '
        'mnuVFG
        '
        Me.mnuVFG.Enabled = False
        Me.mnuVFG.Name = "mnuVFG"
        Me.mnuVFG.Size = New System.Drawing.Size(171, 22)
        Me.mnuVFG.Text = "&Fingerprint Graph"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(168, 6)
        '
        'mnuVSL
        '
        Me.mnuVSL.Enabled = False
        Me.mnuVSL.Name = "mnuVSL"
        Me.mnuVSL.Size = New System.Drawing.Size(171, 22)
        Me.mnuVSL.Text = "Species &List"
        '
        'mnuVTB
        '
        Me.mnuVTB.Name = "mnuVTB"
        Me.mnuVTB.Size = New System.Drawing.Size(171, 22)
        Me.mnuVTB.Text = "T&ool Bar"
        '
        'mnuVSB
        '
        Me.mnuVSB.Name = "mnuVSB"
        Me.mnuVSB.Size = New System.Drawing.Size(171, 22)
        Me.mnuVSB.Text = "St&atus Bar"
        '
        'mnuVQC
        '
        Me.mnuVQC.Enabled = False
        Me.mnuVQC.Name = "mnuVQC"
        Me.mnuVQC.Size = New System.Drawing.Size(171, 22)
        Me.mnuVQC.Text = "QC Codes"
        '
        'mnuWRC
        '
        Me.mnuWRC.Enabled = False
        Me.mnuWRC.Name = "mnuWRC"
        Me.mnuWRC.Size = New System.Drawing.Size(206, 22)
        Me.mnuWRC.Text = "&Restore Configuration"
        '
        'mnuWSC
        '
        Me.mnuWSC.Enabled = False
        Me.mnuWSC.Name = "mnuWSC"
        Me.mnuWSC.Size = New System.Drawing.Size(206, 22)
        Me.mnuWSC.Text = "&Save Configuration"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(203, 6)
        '
        'mnuWTH
        '
        Me.mnuWTH.Name = "mnuWTH"
        Me.mnuWTH.Size = New System.Drawing.Size(206, 22)
        Me.mnuWTH.Text = "Tile Windows &Horizontally"
        '
        'mnuWTV
        '
        Me.mnuWTV.Name = "mnuWTV"
        Me.mnuWTV.Size = New System.Drawing.Size(206, 22)
        Me.mnuWTV.Text = "Tile Windows &Vertically"
        '
        'mnuWAI
        '
        Me.mnuWAI.Name = "mnuWAI"
        Me.mnuWAI.Size = New System.Drawing.Size(206, 22)
        Me.mnuWAI.Text = "&Arrange Icons"
        '
        'mnuHAcknowledgments
        '
        Me.mnuHAcknowledgments.Enabled = False
        Me.mnuHAcknowledgments.Name = "mnuHAcknowledgments"
        Me.mnuHAcknowledgments.Size = New System.Drawing.Size(171, 22)
        Me.mnuHAcknowledgments.Text = "Ac&knowledgments"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(168, 6)
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslHelp, Me.tsslWidth, Me.tssl1, Me.tssl2, Me.tssl3, Me.tssl4, Me.tssl5, Me.tssl6})
        Me.ssMain.Location = New System.Drawing.Point(0, 702)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.AutoSize = False
        Me.ssMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ssMain.Size = New System.Drawing.Size(1004, 26)
        Me.ssMain.TabIndex = 0
        Me.ssMain.Text = "StatusStrip1"
        Me.ToolTip1.SetToolTip(Me.ssMain, "Status Bar")
        '
        'tsslHelp
        '
        Me.tsslHelp.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsslHelp.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.tsslHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslHelp.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslHelp.Name = "tsslHelp"
        Me.tsslHelp.Size = New System.Drawing.Size(39, 21)
        Me.tsslHelp.Text = "Help"
        Me.tsslHelp.ToolTipText = "Pop-up help for this tab."
        '
        'tsslWidth
        '
        Me.tsslWidth.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsslWidth.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.tsslWidth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslWidth.Name = "tsslWidth"
        Me.tsslWidth.Size = New System.Drawing.Size(43, 21)
        Me.tsslWidth.Text = "Width"
        Me.tsslWidth.Visible = False
        '
        'tssl1
        '
        Me.tssl1.AccessibleDescription = ""
        Me.tssl1.AccessibleName = ""
        Me.tssl1.AutoToolTip = True
        Me.tssl1.BackColor = System.Drawing.Color.LightSalmon
        Me.tssl1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssl1.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssl1.ForeColor = System.Drawing.Color.Maroon
        Me.tssl1.Name = "tssl1"
        Me.tssl1.Padding = New System.Windows.Forms.Padding(100, 0, 0, 0)
        Me.tssl1.Size = New System.Drawing.Size(158, 21)
        Me.tssl1.Spring = True
        '
        'tssl2
        '
        Me.tssl2.AccessibleDescription = ""
        Me.tssl2.AccessibleName = ""
        Me.tssl2.AutoToolTip = True
        Me.tssl2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tssl2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssl2.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssl2.ForeColor = System.Drawing.Color.Maroon
        Me.tssl2.Name = "tssl2"
        Me.tssl2.Size = New System.Drawing.Size(158, 21)
        Me.tssl2.Spring = True
        '
        'tssl3
        '
        Me.tssl3.AccessibleDescription = ""
        Me.tssl3.AccessibleName = ""
        Me.tssl3.AutoToolTip = True
        Me.tssl3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tssl3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssl3.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssl3.ForeColor = System.Drawing.Color.Maroon
        Me.tssl3.Name = "tssl3"
        Me.tssl3.Size = New System.Drawing.Size(158, 21)
        Me.tssl3.Spring = True
        '
        'tssl4
        '
        Me.tssl4.AccessibleDescription = ""
        Me.tssl4.AccessibleName = ""
        Me.tssl4.AutoToolTip = True
        Me.tssl4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tssl4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssl4.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssl4.ForeColor = System.Drawing.Color.Maroon
        Me.tssl4.Name = "tssl4"
        Me.tssl4.Size = New System.Drawing.Size(158, 21)
        Me.tssl4.Spring = True
        '
        'tssl5
        '
        Me.tssl5.AutoToolTip = True
        Me.tssl5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tssl5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssl5.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssl5.ForeColor = System.Drawing.Color.Maroon
        Me.tssl5.Name = "tssl5"
        Me.tssl5.Size = New System.Drawing.Size(158, 21)
        Me.tssl5.Spring = True
        '
        'tssl6
        '
        Me.tssl6.AutoToolTip = True
        Me.tssl6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tssl6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssl6.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssl6.ForeColor = System.Drawing.Color.Maroon
        Me.tssl6.Name = "tssl6"
        Me.tssl6.Size = New System.Drawing.Size(158, 21)
        Me.tssl6.Spring = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 23)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(24, 13)
        Me.ToolStripLabel3.Text = "Run"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(24, 13)
        Me.ToolStripLabel4.Text = "Run"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select the directory that you want to use for output files"
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'TabPage6
        '
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(974, 589)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(974, 589)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(980, 595)
        Me.TabPage8.TabIndex = 0
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'TabPage9
        '
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(980, 595)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(901, 291)
        Me.TabPage11.TabIndex = 1
        Me.TabPage11.Text = "TabPage11"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(192, 71)
        Me.TabPage12.TabIndex = 1
        Me.TabPage12.Text = "TabPage12"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'mnuFOpen
        '
        Me.mnuFOpen.Image = CType(resources.GetObject("mnuFOpen.Image"), System.Drawing.Image)
        Me.mnuFOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFOpen.Name = "mnuFOpen"
        Me.mnuFOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFOpen.Size = New System.Drawing.Size(151, 22)
        Me.mnuFOpen.Text = "&Open"
        '
        'mnuFSave
        '
        Me.mnuFSave.Enabled = False
        Me.mnuFSave.Image = CType(resources.GetObject("mnuFSave.Image"), System.Drawing.Image)
        Me.mnuFSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFSave.Name = "mnuFSave"
        Me.mnuFSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFSave.Size = New System.Drawing.Size(151, 22)
        Me.mnuFSave.Text = "&Save"
        '
        'mnuFExit
        '
        Me.mnuFExit.Image = CType(resources.GetObject("mnuFExit.Image"), System.Drawing.Image)
        Me.mnuFExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFExit.Name = "mnuFExit"
        Me.mnuFExit.Size = New System.Drawing.Size(151, 22)
        Me.mnuFExit.Text = "E&xit"
        '
        'mnuHUG
        '
        Me.mnuHUG.Image = CType(resources.GetObject("mnuHUG.Image"), System.Drawing.Image)
        Me.mnuHUG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuHUG.Name = "mnuHUG"
        Me.mnuHUG.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHUG.Size = New System.Drawing.Size(171, 22)
        Me.mnuHUG.Text = "User's &Guide"
        '
        'mnuHAbout
        '
        Me.mnuHAbout.Image = CType(resources.GetObject("mnuHAbout.Image"), System.Drawing.Image)
        Me.mnuHAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuHAbout.Name = "mnuHAbout"
        Me.mnuHAbout.Size = New System.Drawing.Size(171, 22)
        Me.mnuHAbout.Text = "&About"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(24, 17)
        Me.ToolStripButton10.Text = "1"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
    End Sub

End Class
