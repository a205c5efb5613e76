Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        '
        'tpgDiagnostics
        '
        Me.tpgDiagnostics.Size = New System.Drawing.Size(974, 635)
        Me.tpgDiagnostics.TabIndex = 8
        Me.tpgDiagnostics.Text = "Diagnostics"
        Me.tpgDiagnostics.ToolTipText = "Diagnostics"
        Me.tpgDiagnostics.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.rtbBaseDiag)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.rtbBaseRunStats)
        Me.SplitContainer3.Size = New System.Drawing.Size(968, 618)
        Me.SplitContainer3.SplitterDistance = 308
        Me.SplitContainer3.TabIndex = 1
        '
        'rtbBaseDiag
        '
        Me.rtbBaseDiag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbBaseDiag.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBaseDiag.Location = New System.Drawing.Point(0, 0)
        Me.rtbBaseDiag.Name = "rtbBaseDiag"
        Me.rtbBaseDiag.ReadOnly = True
        Me.rtbBaseDiag.Size = New System.Drawing.Size(968, 308)
        Me.rtbBaseDiag.TabIndex = 0
        Me.rtbBaseDiag.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbBaseDiag, "A record of the user inputs and model diagnostic information.")
        Me.rtbBaseDiag.WordWrap = False
        '
        'rtbBaseRunStats
        '
        Me.rtbBaseRunStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbBaseRunStats.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBaseRunStats.Location = New System.Drawing.Point(0, 0)
        Me.rtbBaseRunStats.Name = "rtbBaseRunStats"
        Me.rtbBaseRunStats.ReadOnly = True
        Me.rtbBaseRunStats.Size = New System.Drawing.Size(968, 306)
        Me.rtbBaseRunStats.TabIndex = 1
        Me.rtbBaseRunStats.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbBaseRunStats, "A record of the user inputs and model diagnostic information.")
        Me.rtbBaseRunStats.WordWrap = False
        '
        'tpgBaseModelBootstrapResults
        '
        Me.tpgBaseModelBootstrapResults.AccessibleDescription = "Base Model Bootstrap Results"
        Me.tpgBaseModelBootstrapResults.AccessibleName = "Base Model Bootstrap Results"
        Me.tpgBaseModelBootstrapResults.Controls.Add(Me.tcBootstrapResults)
        Me.tpgBaseModelBootstrapResults.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseModelBootstrapResults.Name = "tpgBaseModelBootstrapResults"
        Me.tpgBaseModelBootstrapResults.Size = New System.Drawing.Size(988, 670)
        Me.tpgBaseModelBootstrapResults.TabIndex = 2
        Me.tpgBaseModelBootstrapResults.Text = "Base Model Bootstrap Results"
        Me.tpgBaseModelBootstrapResults.UseVisualStyleBackColor = True
        '
        'tcBootstrapResults
        '
        Me.tcBootstrapResults.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcBootstrapResults.Controls.Add(Me.tpgBaseBootstrapBoxPlots)
        Me.tcBootstrapResults.Controls.Add(Me.tpgBaseBootstrapSummary)
        Me.tcBootstrapResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcBootstrapResults.Location = New System.Drawing.Point(0, 0)
        Me.tcBootstrapResults.Name = "tcBootstrapResults"
        Me.tcBootstrapResults.SelectedIndex = 0
        Me.tcBootstrapResults.Size = New System.Drawing.Size(988, 670)
        Me.tcBootstrapResults.TabIndex = 0
        '
        'tpgBaseBootstrapBoxPlots
        '
        Me.tpgBaseBootstrapBoxPlots.AccessibleDescription = "Box Plots"
        Me.tpgBaseBootstrapBoxPlots.AccessibleName = "Box Plots"
        Me.tpgBaseBootstrapBoxPlots.Controls.Add(Me.SplitContainer19)
        Me.tpgBaseBootstrapBoxPlots.Controls.Add(Me.tspBootBoxPlots)
        Me.tpgBaseBootstrapBoxPlots.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseBootstrapBoxPlots.Name = "tpgBaseBootstrapBoxPlots"
        Me.tpgBaseBootstrapBoxPlots.Size = New System.Drawing.Size(980, 641)
        Me.tpgBaseBootstrapBoxPlots.TabIndex = 1
        Me.tpgBaseBootstrapBoxPlots.Text = "Bootstrap Box Plots"
        Me.tpgBaseBootstrapBoxPlots.ToolTipText = "Box Plots"
        Me.tpgBaseBootstrapBoxPlots.UseVisualStyleBackColor = True
        '
        'SplitContainer19
        '
        Me.SplitContainer19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer19.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer19.Name = "SplitContainer19"
        Me.SplitContainer19.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer19.Panel1
        '
        Me.SplitContainer19.Panel1.Controls.Add(Me.pbxBootBoxPlot0)
        '
        'SplitContainer19.Panel2
        '
        Me.SplitContainer19.Panel2.Controls.Add(Me.pbxBootBoxPlot1)
        Me.SplitContainer19.Size = New System.Drawing.Size(976, 601)
        Me.SplitContainer19.SplitterDistance = 297
        Me.SplitContainer19.TabIndex = 9
        '
        'pbxBootBoxPlot0
        '
        Me.pbxBootBoxPlot0.AccessibleDescription = "Bootstrap Variability in Percentage of Species Box Plot"
        Me.pbxBootBoxPlot0.AccessibleName = "Bootstrap Variability in Percentage of Species Box Plot"
        Me.pbxBootBoxPlot0.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBootBoxPlot0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBootBoxPlot0.ContextMenuStrip = Me.cmsGraph
        Me.pbxBootBoxPlot0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBootBoxPlot0.Location = New System.Drawing.Point(0, 0)
        Me.pbxBootBoxPlot0.Name = "pbxBootBoxPlot0"
        Me.pbxBootBoxPlot0.Size = New System.Drawing.Size(972, 293)
        Me.pbxBootBoxPlot0.TabIndex = 3
        Me.pbxBootBoxPlot0.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBootBoxPlot0, "Right-click for graph menu.")
        '
        'pbxBootBoxPlot1
        '
        Me.pbxBootBoxPlot1.AccessibleDescription = "Bootstrap Variability in Concentration of Species Box Plot"
        Me.pbxBootBoxPlot1.AccessibleName = "Bootstrap Variability in Concentration of Species Box Plot"
        Me.pbxBootBoxPlot1.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBootBoxPlot1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBootBoxPlot1.ContextMenuStrip = Me.cmsGraph
        Me.pbxBootBoxPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBootBoxPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pbxBootBoxPlot1.Name = "pbxBootBoxPlot1"
        Me.pbxBootBoxPlot1.Size = New System.Drawing.Size(972, 296)
        Me.pbxBootBoxPlot1.TabIndex = 8
        Me.pbxBootBoxPlot1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBootBoxPlot1, "Right-click for graph menu.")
        '
        'tspBootBoxPlots
        '
        Me.tspBootBoxPlots.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspBootBoxPlots.AutoSize = False
        Me.tspBootBoxPlots.Dock = System.Windows.Forms.DockStyle.None
        Me.tspBootBoxPlots.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbBBSRuns, Me.tscbBBSFactors})
        Me.tspBootBoxPlots.Location = New System.Drawing.Point(0, 605)
        Me.tspBootBoxPlots.Name = "tspBootBoxPlots"
        Me.tspBootBoxPlots.Size = New System.Drawing.Size(976, 21)
        Me.tspBootBoxPlots.TabIndex = 0
        Me.tspBootBoxPlots.TabStop = True
        Me.tspBootBoxPlots.Text = "ToolStrip1"
        '
        'tscbBBSRuns
        '
        Me.tscbBBSRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBBSRuns.Name = "tscbBBSRuns"
        Me.tscbBBSRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbBBSFactors
        '
        Me.tscbBBSFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBBSFactors.Name = "tscbBBSFactors"
        Me.tscbBBSFactors.Size = New System.Drawing.Size(300, 21)
        '
        'tpgBaseBootstrapSummary
        '
        Me.tpgBaseBootstrapSummary.AccessibleDescription = "Summary"
        Me.tpgBaseBootstrapSummary.AccessibleName = "Summary"
        Me.tpgBaseBootstrapSummary.Controls.Add(Me.txtBSSummary)
        Me.tpgBaseBootstrapSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseBootstrapSummary.Name = "tpgBaseBootstrapSummary"
        Me.tpgBaseBootstrapSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgBaseBootstrapSummary.Size = New System.Drawing.Size(980, 641)
        Me.tpgBaseBootstrapSummary.TabIndex = 0
        Me.tpgBaseBootstrapSummary.Text = "Bootstrap Summary"
        Me.tpgBaseBootstrapSummary.ToolTipText = "Summary"
        Me.tpgBaseBootstrapSummary.UseVisualStyleBackColor = True
        '
        'txtBSSummary
        '
        Me.txtBSSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtBSSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtBSSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBSSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBSSummary.Location = New System.Drawing.Point(0, 0)
        Me.txtBSSummary.Multiline = True
        Me.txtBSSummary.Name = "txtBSSummary"
        Me.txtBSSummary.ReadOnly = True
        Me.txtBSSummary.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBSSummary.Size = New System.Drawing.Size(981, 626)
        Me.txtBSSummary.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtBSSummary, "A summary of the bootstrap runs.")
        Me.txtBSSummary.WordWrap = False
        '
        'tpgBaseModelBSDISPResults
        '
        Me.tpgBaseModelBSDISPResults.Controls.Add(Me.TabControl1)
        Me.tpgBaseModelBSDISPResults.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseModelBSDISPResults.Name = "tpgBaseModelBSDISPResults"
        Me.tpgBaseModelBSDISPResults.Size = New System.Drawing.Size(988, 670)
        Me.tpgBaseModelBSDISPResults.TabIndex = 3
        Me.tpgBaseModelBSDISPResults.Text = "Base Model BS-DISP Results"
        Me.tpgBaseModelBSDISPResults.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.tpgBaseBSDISPBoxPlots)
        Me.TabControl1.Controls.Add(Me.tpgBaseBSDISPSummary)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(988, 670)
        Me.TabControl1.TabIndex = 1
        '
        'tpgBaseBSDISPBoxPlots
        '
        Me.tpgBaseBSDISPBoxPlots.AccessibleDescription = "Box Plots"
        Me.tpgBaseBSDISPBoxPlots.AccessibleName = "Box Plots"
        Me.tpgBaseBSDISPBoxPlots.Controls.Add(Me.SplitContainer24)
        Me.tpgBaseBSDISPBoxPlots.Controls.Add(Me.tspBaseBSDISPBoxPlots)
        Me.tpgBaseBSDISPBoxPlots.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseBSDISPBoxPlots.Name = "tpgBaseBSDISPBoxPlots"
        Me.tpgBaseBSDISPBoxPlots.Size = New System.Drawing.Size(980, 641)
        Me.tpgBaseBSDISPBoxPlots.TabIndex = 1
        Me.tpgBaseBSDISPBoxPlots.Text = "BS-DISP Box Plots"
        Me.tpgBaseBSDISPBoxPlots.ToolTipText = "Box Plots"
        Me.tpgBaseBSDISPBoxPlots.UseVisualStyleBackColor = True
        '
        'SplitContainer24
        '
        Me.SplitContainer24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer24.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer24.Name = "SplitContainer24"
        Me.SplitContainer24.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer24.Panel1
        '
        Me.SplitContainer24.Panel1.Controls.Add(Me.pbxBaseBSDISPBoxPlot0)
        '
        'SplitContainer24.Panel2
        '
        Me.SplitContainer24.Panel2.Controls.Add(Me.pbxBaseBSDISPBoxPlot1)
        Me.SplitContainer24.Size = New System.Drawing.Size(976, 601)
        Me.SplitContainer24.SplitterDistance = 297
        Me.SplitContainer24.TabIndex = 9
        '
        'pbxBaseBSDISPBoxPlot0
        '
        Me.pbxBaseBSDISPBoxPlot0.AccessibleDescription = "Base BS-DISP Variability in Percentage of Species Box Plot"
        Me.pbxBaseBSDISPBoxPlot0.AccessibleName = "Base BS-DISP Variability in Percentage of Species Box Plot"
        Me.pbxBaseBSDISPBoxPlot0.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBaseBSDISPBoxPlot0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBaseBSDISPBoxPlot0.ContextMenuStrip = Me.cmsGraph
        Me.pbxBaseBSDISPBoxPlot0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBaseBSDISPBoxPlot0.Location = New System.Drawing.Point(0, 0)
        Me.pbxBaseBSDISPBoxPlot0.Name = "pbxBaseBSDISPBoxPlot0"
        Me.pbxBaseBSDISPBoxPlot0.Size = New System.Drawing.Size(972, 293)
        Me.pbxBaseBSDISPBoxPlot0.TabIndex = 3
        Me.pbxBaseBSDISPBoxPlot0.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBaseBSDISPBoxPlot0, "Right-click for graph menu.")
        '
        'pbxBaseBSDISPBoxPlot1
        '
        Me.pbxBaseBSDISPBoxPlot1.AccessibleDescription = "Base BS-DISP Variability in Concentration of Species Box Plot"
        Me.pbxBaseBSDISPBoxPlot1.AccessibleName = "Base BS-DISP Variability in Concentration of Species Box Plot"
        Me.pbxBaseBSDISPBoxPlot1.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBaseBSDISPBoxPlot1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBaseBSDISPBoxPlot1.ContextMenuStrip = Me.cmsGraph
        Me.pbxBaseBSDISPBoxPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBaseBSDISPBoxPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pbxBaseBSDISPBoxPlot1.Name = "pbxBaseBSDISPBoxPlot1"
        Me.pbxBaseBSDISPBoxPlot1.Size = New System.Drawing.Size(972, 296)
        Me.pbxBaseBSDISPBoxPlot1.TabIndex = 8
        Me.pbxBaseBSDISPBoxPlot1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBaseBSDISPBoxPlot1, "Right-click for graph menu.")
        '
        'tspBaseBSDISPBoxPlots
        '
        Me.tspBaseBSDISPBoxPlots.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspBaseBSDISPBoxPlots.AutoSize = False
        Me.tspBaseBSDISPBoxPlots.Dock = System.Windows.Forms.DockStyle.None
        Me.tspBaseBSDISPBoxPlots.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbBaseBSDISPRuns, Me.tscbBaseBSDISPFactors})
        Me.tspBaseBSDISPBoxPlots.Location = New System.Drawing.Point(0, 605)
        Me.tspBaseBSDISPBoxPlots.Name = "tspBaseBSDISPBoxPlots"
        Me.tspBaseBSDISPBoxPlots.Size = New System.Drawing.Size(976, 21)
        Me.tspBaseBSDISPBoxPlots.TabIndex = 0
        Me.tspBaseBSDISPBoxPlots.TabStop = True
        Me.tspBaseBSDISPBoxPlots.Text = "ToolStrip1"
        '
        'tscbBaseBSDISPRuns
        '
        Me.tscbBaseBSDISPRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBaseBSDISPRuns.Name = "tscbBaseBSDISPRuns"
        Me.tscbBaseBSDISPRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbBaseBSDISPFactors
        '
        Me.tscbBaseBSDISPFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBaseBSDISPFactors.Name = "tscbBaseBSDISPFactors"
        Me.tscbBaseBSDISPFactors.Size = New System.Drawing.Size(300, 21)
        '
        'tpgBaseBSDISPSummary
        '
        Me.tpgBaseBSDISPSummary.AccessibleDescription = "Summary"
        Me.tpgBaseBSDISPSummary.AccessibleName = "Summary"
        Me.tpgBaseBSDISPSummary.Controls.Add(Me.TextBox1)
        Me.tpgBaseBSDISPSummary.Controls.Add(Me.txtBaseBSDISPSummary)
        Me.tpgBaseBSDISPSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseBSDISPSummary.Name = "tpgBaseBSDISPSummary"
        Me.tpgBaseBSDISPSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgBaseBSDISPSummary.Size = New System.Drawing.Size(980, 641)
        Me.tpgBaseBSDISPSummary.TabIndex = 0
        Me.tpgBaseBSDISPSummary.Text = "BS-DISP Summary"
        Me.tpgBaseBSDISPSummary.ToolTipText = "Summary"
        Me.tpgBaseBSDISPSummary.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.TextBox1.AccessibleName = "Bootstrap Results Summary"
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(6, 114)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(538, 365)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        Me.ToolTip1.SetToolTip(Me.TextBox1, "A summary of the bootstrap runs.")
        '
        'txtBaseBSDISPSummary
        '
        Me.txtBaseBSDISPSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtBaseBSDISPSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtBaseBSDISPSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBaseBSDISPSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBaseBSDISPSummary.Location = New System.Drawing.Point(6, 6)
        Me.txtBaseBSDISPSummary.Multiline = True
        Me.txtBaseBSDISPSummary.Name = "txtBaseBSDISPSummary"
        Me.txtBaseBSDISPSummary.ReadOnly = True
        Me.txtBaseBSDISPSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBaseBSDISPSummary.Size = New System.Drawing.Size(538, 102)
        Me.txtBaseBSDISPSummary.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtBaseBSDISPSummary, "A summary of the bootstrap runs.")
        Me.txtBaseBSDISPSummary.WordWrap = False
        '
        'tpgBaseModelDISPResults
        '
        Me.tpgBaseModelDISPResults.Controls.Add(Me.TabControl2)
        Me.tpgBaseModelDISPResults.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseModelDISPResults.Name = "tpgBaseModelDISPResults"
        Me.tpgBaseModelDISPResults.Size = New System.Drawing.Size(988, 670)
        Me.tpgBaseModelDISPResults.TabIndex = 5
        Me.tpgBaseModelDISPResults.Text = "Base Model DISP Results"
        Me.tpgBaseModelDISPResults.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl2.Controls.Add(Me.tpgBaseDISPBoxPlots)
        Me.TabControl2.Controls.Add(Me.tpgBaseDISPSummary)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(988, 670)
        Me.TabControl2.TabIndex = 2
        '
        'tpgBaseDISPBoxPlots
        '
        Me.tpgBaseDISPBoxPlots.AccessibleDescription = "Box Plots"
        Me.tpgBaseDISPBoxPlots.AccessibleName = "Box Plots"
        Me.tpgBaseDISPBoxPlots.Controls.Add(Me.SplitContainer25)
        Me.tpgBaseDISPBoxPlots.Controls.Add(Me.tspBaseDISPBoxPlots)
        Me.tpgBaseDISPBoxPlots.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseDISPBoxPlots.Name = "tpgBaseDISPBoxPlots"
        Me.tpgBaseDISPBoxPlots.Size = New System.Drawing.Size(980, 641)
        Me.tpgBaseDISPBoxPlots.TabIndex = 1
        Me.tpgBaseDISPBoxPlots.Text = "DISP Box Plots"
        Me.tpgBaseDISPBoxPlots.ToolTipText = "Box Plots"
        Me.tpgBaseDISPBoxPlots.UseVisualStyleBackColor = True
        '
        'SplitContainer25
        '
        Me.SplitContainer25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer25.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer25.Name = "SplitContainer25"
        Me.SplitContainer25.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer25.Panel1
        '
        Me.SplitContainer25.Panel1.Controls.Add(Me.pbxBaseDISPBoxPlot0)
        '
        'SplitContainer25.Panel2
        '
        Me.SplitContainer25.Panel2.Controls.Add(Me.pbxBaseDISPBoxPlot1)
        Me.SplitContainer25.Size = New System.Drawing.Size(976, 601)
        Me.SplitContainer25.SplitterDistance = 297
        Me.SplitContainer25.TabIndex = 9
        '
        'pbxBaseDISPBoxPlot0
        '
        Me.pbxBaseDISPBoxPlot0.AccessibleDescription = "Base DISP Variability in Percentage of Species Box Plot"
        Me.pbxBaseDISPBoxPlot0.AccessibleName = "Base DISP Variability in Percentage of Species Box Plot"
        Me.pbxBaseDISPBoxPlot0.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBaseDISPBoxPlot0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBaseDISPBoxPlot0.ContextMenuStrip = Me.cmsGraph
        Me.pbxBaseDISPBoxPlot0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBaseDISPBoxPlot0.Location = New System.Drawing.Point(0, 0)
        Me.pbxBaseDISPBoxPlot0.Name = "pbxBaseDISPBoxPlot0"
        Me.pbxBaseDISPBoxPlot0.Size = New System.Drawing.Size(972, 293)
        Me.pbxBaseDISPBoxPlot0.TabIndex = 3
        Me.pbxBaseDISPBoxPlot0.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBaseDISPBoxPlot0, "Right-click for graph menu.")
        '
        'pbxBaseDISPBoxPlot1
        '
        Me.pbxBaseDISPBoxPlot1.AccessibleDescription = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxBaseDISPBoxPlot1.AccessibleName = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxBaseDISPBoxPlot1.BackColor = System.Drawing.SystemColors.Window
        Me.pbxBaseDISPBoxPlot1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxBaseDISPBoxPlot1.ContextMenuStrip = Me.cmsGraph
        Me.pbxBaseDISPBoxPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxBaseDISPBoxPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pbxBaseDISPBoxPlot1.Name = "pbxBaseDISPBoxPlot1"
        Me.pbxBaseDISPBoxPlot1.Size = New System.Drawing.Size(972, 296)
        Me.pbxBaseDISPBoxPlot1.TabIndex = 8
        Me.pbxBaseDISPBoxPlot1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBaseDISPBoxPlot1, "Right-click for graph menu.")
        '
        'tspBaseDISPBoxPlots
        '
        Me.tspBaseDISPBoxPlots.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tspBaseDISPBoxPlots.AutoSize = False
        Me.tspBaseDISPBoxPlots.Dock = System.Windows.Forms.DockStyle.None
        Me.tspBaseDISPBoxPlots.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbBaseDISPRuns, Me.tscbBaseDISPFactors})
        Me.tspBaseDISPBoxPlots.Location = New System.Drawing.Point(0, 605)
        Me.tspBaseDISPBoxPlots.Name = "tspBaseDISPBoxPlots"
        Me.tspBaseDISPBoxPlots.Size = New System.Drawing.Size(976, 21)
        Me.tspBaseDISPBoxPlots.TabIndex = 0
        Me.tspBaseDISPBoxPlots.TabStop = True
        Me.tspBaseDISPBoxPlots.Text = "ToolStrip1"
        '
        'tscbBaseDISPRuns
        '
        Me.tscbBaseDISPRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBaseDISPRuns.Name = "tscbBaseDISPRuns"
        Me.tscbBaseDISPRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbBaseDISPFactors
        '
        Me.tscbBaseDISPFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbBaseDISPFactors.Name = "tscbBaseDISPFactors"
        Me.tscbBaseDISPFactors.Size = New System.Drawing.Size(300, 21)
        '
        'tpgBaseDISPSummary
        '
        Me.tpgBaseDISPSummary.AccessibleDescription = "Summary"
        Me.tpgBaseDISPSummary.AccessibleName = "Summary"
        Me.tpgBaseDISPSummary.Controls.Add(Me.TextBox2)
        Me.tpgBaseDISPSummary.Controls.Add(Me.txtBaseDISPSummary)
        Me.tpgBaseDISPSummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseDISPSummary.Name = "tpgBaseDISPSummary"
        Me.tpgBaseDISPSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgBaseDISPSummary.Size = New System.Drawing.Size(980, 641)
        Me.tpgBaseDISPSummary.TabIndex = 0
        Me.tpgBaseDISPSummary.Text = "DISP Summary"
        Me.tpgBaseDISPSummary.ToolTipText = "Summary"
        Me.tpgBaseDISPSummary.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.TextBox2.AccessibleName = "Bootstrap Results Summary"
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(6, 114)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(538, 331)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        Me.ToolTip1.SetToolTip(Me.TextBox2, "A summary of the bootstrap runs.")
        '
        'txtBaseDISPSummary
        '
        Me.txtBaseDISPSummary.AccessibleDescription = "Bootstrap Results Summary Text Display"
        Me.txtBaseDISPSummary.AccessibleName = "Bootstrap Results Summary"
        Me.txtBaseDISPSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBaseDISPSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBaseDISPSummary.Location = New System.Drawing.Point(6, 6)
        Me.txtBaseDISPSummary.Multiline = True
        Me.txtBaseDISPSummary.Name = "txtBaseDISPSummary"
        Me.txtBaseDISPSummary.ReadOnly = True
        Me.txtBaseDISPSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBaseDISPSummary.Size = New System.Drawing.Size(538, 102)
        Me.txtBaseDISPSummary.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtBaseDISPSummary, "A summary of the bootstrap runs.")
        Me.txtBaseDISPSummary.WordWrap = False
        '
        'tpgBaseEESummary
        '
        Me.tpgBaseEESummary.AutoScroll = True
        Me.tpgBaseEESummary.Controls.Add(Me.tsEESummary)
        Me.tpgBaseEESummary.Controls.Add(Me.Panel3)
        Me.tpgBaseEESummary.Location = New System.Drawing.Point(4, 25)
        Me.tpgBaseEESummary.Name = "tpgBaseEESummary"
        Me.tpgBaseEESummary.Size = New System.Drawing.Size(988, 670)
        Me.tpgBaseEESummary.TabIndex = 6
        Me.tpgBaseEESummary.Text = "Error Estimation Summary"
        Me.tpgBaseEESummary.UseVisualStyleBackColor = True
        '
        'tsEESummary
        '
        Me.tsEESummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsEESummary.AutoSize = False
        Me.tsEESummary.Dock = System.Windows.Forms.DockStyle.None
        Me.tsEESummary.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbEESRuns, Me.tscbEESFactors, Me.ToolStripLabel1, Me.tttbIRMax})
        Me.tsEESummary.Location = New System.Drawing.Point(4, 631)
        Me.tsEESummary.Name = "tsEESummary"
        Me.tsEESummary.Size = New System.Drawing.Size(983, 21)
        Me.tsEESummary.TabIndex = 12
        Me.tsEESummary.TabStop = True
        Me.tsEESummary.Text = "ToolStrip1"
        '
        'tscbEESRuns
        '
        Me.tscbEESRuns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbEESRuns.Name = "tscbEESRuns"
        Me.tscbEESRuns.Size = New System.Drawing.Size(121, 21)
        '
        'tscbEESFactors
        '
        Me.tscbEESFactors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbEESFactors.Name = "tscbEESFactors"
        Me.tscbEESFactors.Size = New System.Drawing.Size(300, 21)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(184, 18)
        Me.ToolStripLabel1.Text = "    Interval Ratio Y-Axis Maximum:"
        Me.ToolStripLabel1.Visible = False
        '
        'tttbIRMax
        '
        Me.tttbIRMax.AutoSize = False
        Me.tttbIRMax.Name = "tttbIRMax"
        Me.tttbIRMax.Size = New System.Drawing.Size(30, 21)
        Me.tttbIRMax.Text = "3"
        Me.tttbIRMax.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.SplitContainer26)
        Me.Panel3.Location = New System.Drawing.Point(4, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(980, 625)
        Me.Panel3.TabIndex = 11
        '
        'SplitContainer26
        '
        Me.SplitContainer26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer26.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer26.Name = "SplitContainer26"
        Me.SplitContainer26.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer26.Panel1
        '
        Me.SplitContainer26.Panel1.Controls.Add(Me.pbxEESConcentration)
        '
        'SplitContainer26.Panel2
        '
        Me.SplitContainer26.Panel2.Controls.Add(Me.pbxEESRatio)
        Me.SplitContainer26.Panel2Collapsed = True
        Me.SplitContainer26.Size = New System.Drawing.Size(977, 619)
        Me.SplitContainer26.SplitterDistance = 304
        Me.SplitContainer26.TabIndex = 11
        '
        'pbxEESConcentration
        '
        Me.pbxEESConcentration.AccessibleDescription = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxEESConcentration.AccessibleName = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxEESConcentration.BackColor = System.Drawing.SystemColors.Window
        Me.pbxEESConcentration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxEESConcentration.ContextMenuStrip = Me.cmsGraph
        Me.pbxEESConcentration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxEESConcentration.Location = New System.Drawing.Point(0, 0)
        Me.pbxEESConcentration.Name = "pbxEESConcentration"
        Me.pbxEESConcentration.Size = New System.Drawing.Size(973, 615)
        Me.pbxEESConcentration.TabIndex = 9
        Me.pbxEESConcentration.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxEESConcentration, "Right-click for graph menu.")
        '
        'pbxEESRatio
        '
        Me.pbxEESRatio.AccessibleDescription = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxEESRatio.AccessibleName = "Base DISP Variability in Concentration of Species Box Plot"
        Me.pbxEESRatio.BackColor = System.Drawing.SystemColors.Window
        Me.pbxEESRatio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxEESRatio.ContextMenuStrip = Me.cmsGraph
        Me.pbxEESRatio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxEESRatio.Location = New System.Drawing.Point(0, 0)
        Me.pbxEESRatio.Name = "pbxEESRatio"
        Me.pbxEESRatio.Size = New System.Drawing.Size(146, 42)
        Me.pbxEESRatio.TabIndex = 10
        Me.pbxEESRatio.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxEESRatio, "Right-click for graph menu.")
        '
        'tpgRotationalTools
        '
        Me.tpgRotationalTools.AccessibleDescription = "Rotational Tools"
        Me.tpgRotationalTools.AccessibleName = "Rotational Tools"
        Me.tpgRotationalTools.Controls.Add(Me.tcRotationalTools)
        Me.tpgRotationalTools.Location = New System.Drawing.Point(4, 25)
        Me.tpgRotationalTools.Name = "tpgRotationalTools"
        Me.tpgRotationalTools.Size = New System.Drawing.Size(996, 699)
        Me.tpgRotationalTools.TabIndex = 17
        Me.tpgRotationalTools.Text = "Rotational Tools"
        Me.tpgRotationalTools.ToolTipText = "Rotational Tools"
        Me.tpgRotationalTools.UseVisualStyleBackColor = True
        '
        'tcRotationalTools
        '
        Me.tcRotationalTools.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcRotationalTools.Controls.Add(Me.tpgFpeakRotation)
        Me.tcRotationalTools.Controls.Add(Me.tpgGControls)
        Me.tcRotationalTools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcRotationalTools.Location = New System.Drawing.Point(0, 0)
        Me.tcRotationalTools.Name = "tcRotationalTools"
        Me.tcRotationalTools.SelectedIndex = 0
        Me.tcRotationalTools.Size = New System.Drawing.Size(996, 699)
        Me.tcRotationalTools.TabIndex = 56
        '
        'tpgFpeakRotation
        '
        Me.tpgFpeakRotation.AccessibleDescription = "Fpeak Rotation & Notes"
        Me.tpgFpeakRotation.AccessibleName = "Fpeak Rotation & Notes"
        Me.tpgFpeakRotation.Controls.Add(Me.tcFpeakRotation)
        Me.tpgFpeakRotation.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakRotation.Name = "tpgFpeakRotation"
        Me.tpgFpeakRotation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgFpeakRotation.Size = New System.Drawing.Size(988, 670)
        Me.tpgFpeakRotation.TabIndex = 0
        Me.tpgFpeakRotation.Text = "Fpeak Rotation & Notes"
        Me.tpgFpeakRotation.UseVisualStyleBackColor = True
        '
        'tcFpeakRotation
        '
        Me.tcFpeakRotation.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakModelRuns)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakProfilesContribs)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakFactorFingerprints)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakFactorContributions)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakDiag)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakBootstrapBoxPlots)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakBootstrapSummary)
        Me.tcFpeakRotation.Controls.Add(Me.tpgFpeakGSpace)
        Me.tcFpeakRotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcFpeakRotation.Location = New System.Drawing.Point(3, 3)
        Me.tcFpeakRotation.Name = "tcFpeakRotation"
        Me.tcFpeakRotation.SelectedIndex = 0
        Me.tcFpeakRotation.Size = New System.Drawing.Size(982, 664)
        Me.tcFpeakRotation.TabIndex = 57
        '
        'tpgFpeakModelRuns
        '
        Me.tpgFpeakModelRuns.AccessibleDescription = "Fpeak Model Runs"
        Me.tpgFpeakModelRuns.AccessibleName = "Fpeak Model Runs"
        Me.tpgFpeakModelRuns.Controls.Add(Me.gbxFpeakBootstrapping)
        Me.tpgFpeakModelRuns.Controls.Add(Me.GroupBox20)
        Me.tpgFpeakModelRuns.Controls.Add(Me.gbxFpeakRuns)
        Me.tpgFpeakModelRuns.Controls.Add(Me.gbxFpeakProgress)
        Me.tpgFpeakModelRuns.Controls.Add(Me.gbxFpeakRunSummary)
        Me.tpgFpeakModelRuns.Location = New System.Drawing.Point(4, 25)
        Me.tpgFpeakModelRuns.Name = "tpgFpeakModelRuns"
        Me.tpgFpeakModelRuns.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgFpeakModelRuns.Size = New System.Drawing.Size(974, 635)
        Me.tpgFpeakModelRuns.TabIndex = 0
        Me.tpgFpeakModelRuns.Text = "Model Runs"
        Me.tpgFpeakModelRuns.UseVisualStyleBackColor = True
        '
        'gbxFpeakBootstrapping
        '
        Me.gbxFpeakBootstrapping.Controls.Add(Me.btnFpeakSuggestBS)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.btnStartFpeakBootRuns)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.Label43)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.txtFpeakBootBlockSize)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.Label44)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.Label45)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.txtNumFpeakBootRuns)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.txtFpeakBootRandomSeed)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.Label46)
        Me.gbxFpeakBootstrapping.Controls.Add(Me.txtFpeakMinCorr)
        Me.gbxFpeakBootstrapping.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxFpeakBootstrapping.Location = New System.Drawing.Point(6, 143)
        Me.gbxFpeakBootstrapping.Name = "gbxFpeakBootstrapping"
        Me.gbxFpeakBootstrapping.Size = New System.Drawing.Size(439, 102)
        Me.gbxFpeakBootstrapping.TabIndex = 1
        Me.gbxFpeakBootstrapping.TabStop = False
        Me.gbxFpeakBootstrapping.Text = "Fpeak Model Bootstrap Method"
        '
        'btnFpeakSuggestBS
        '
        Me.btnFpeakSuggestBS.AccessibleDescription = "Start Boot Runs"
        Me.btnFpeakSuggestBS.AccessibleName = "Start Boot Runs"
        Me.btnFpeakSuggestBS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFpeakSuggestBS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFpeakSuggestBS.Location = New System.Drawing.Point(371, 48)
        Me.btnFpeakSuggestBS.Name = "btnFpeakSuggestBS"
        Me.btnFpeakSuggestBS.Size = New System.Drawing.Size(59, 21)
        Me.btnFpeakSuggestBS.TabIndex = 8
        Me.btnFpeakSuggestBS.Text = "Suggest"
        Me.ToolTip1.SetToolTip(Me.btnFpeakSuggestBS, "Calculate block length using Politis and White's algorithm.")
        Me.btnFpeakSuggestBS.UseVisualStyleBackColor = True
        '
        'btnStartFpeakBootRuns
        '
        Me.btnStartFpeakBootRuns.AccessibleDescription = "Start Constrained Boot Runs"
        Me.btnStartFpeakBootRuns.AccessibleName = "Start Constrained Boot Runs"
        Me.btnStartFpeakBootRuns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStartFpeakBootRuns.Enabled = False
        Me.btnStartFpeakBootRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartFpeakBootRuns.Image = CType(resources.GetObject("btnStartFpeakBootRuns.Image"), System.Drawing.Image)
        Me.btnStartFpeakBootRuns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStartFpeakBootRuns.Location = New System.Drawing.Point(371, 76)
        Me.btnStartFpeakBootRuns.Name = "btnStartFpeakBootRuns"
        Me.btnStartFpeakBootRuns.Size = New System.Drawing.Size(59, 20)
        Me.btnStartFpeakBootRuns.TabIndex = 9
        Me.btnStartFpeakBootRuns.Text = "Run"
        Me.btnStartFpeakBootRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStartFpeakBootRuns, "Initiate the bootstrap runs.")
        Me.btnStartFpeakBootRuns.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(280, 52)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(60, 13)
        Me.Label43.TabIndex = 6
        Me.Label43.Text = "Block Size:"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFpeakBootBlockSize
        '
        Me.txtFpeakBootBlockSize.AccessibleDescription = "Bootstrap Block Size"
        Me.txtFpeakBootBlockSize.AccessibleName = "Bootstrap Block Size"
        Me.txtFpeakBootBlockSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFpeakBootBlockSize.Location = New System.Drawing.Point(346, 49)
        Me.txtFpeakBootBlockSize.Name = "txtFpeakBootBlockSize"
        Me.txtFpeakBootBlockSize.Size = New System.Drawing.Size(19, 20)
        Me.txtFpeakBootBlockSize.TabIndex = 7
        Me.txtFpeakBootBlockSize.Text = "3"
        Me.ToolTip1.SetToolTip(Me.txtFpeakBootBlockSize, "The number of samples that will be selected in each step of resampling.")
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(330, 25)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(35, 13)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "Seed:"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label44.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(41, 24)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(112, 13)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Number of Bootstraps:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumFpeakBootRuns
        '
        Me.txtNumFpeakBootRuns.AccessibleDescription = "Number of Bootstrap Runs"
        Me.txtNumFpeakBootRuns.AccessibleName = "Number of Bootstrap Runs"
        Me.txtNumFpeakBootRuns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumFpeakBootRuns.Location = New System.Drawing.Point(160, 22)
        Me.txtNumFpeakBootRuns.Name = "txtNumFpeakBootRuns"
        Me.txtNumFpeakBootRuns.Size = New System.Drawing.Size(37, 20)
        Me.txtNumFpeakBootRuns.TabIndex = 1
        Me.txtNumFpeakBootRuns.Text = "20"
        Me.ToolTip1.SetToolTip(Me.txtNumFpeakBootRuns, "The number of bootstrap runs to be performed.")
        '
        'txtFpeakBootRandomSeed
        '
        Me.txtFpeakBootRandomSeed.AccessibleDescription = "Bootstrap Random Seed"
        Me.txtFpeakBootRandomSeed.AccessibleName = "Bootstrap Random Seed"
        Me.txtFpeakBootRandomSeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFpeakBootRandomSeed.Location = New System.Drawing.Point(371, 22)
        Me.txtFpeakBootRandomSeed.Name = "txtFpeakBootRandomSeed"
        Me.txtFpeakBootRandomSeed.Size = New System.Drawing.Size(59, 20)
        Me.txtFpeakBootRandomSeed.TabIndex = 5
        Me.txtFpeakBootRandomSeed.Text = "Random"
        Me.ToolTip1.SetToolTip(Me.txtFpeakBootRandomSeed, "The number used in a pseudo-random number generator to determine the starting poin" & _
                "t for each iteration performed by ME-2.")
        Me.txtFpeakBootRandomSeed.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(9, 52)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(145, 13)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "Minimum Correlation R-Value:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFpeakMinCorr
        '
        Me.txtFpeakMinCorr.AccessibleDescription = "Min. Correlation R-Value"
        Me.txtFpeakMinCorr.AccessibleName = "Min. Correlation R-Value"
        Me.txtFpeakMinCorr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFpeakMinCorr.Location = New System.Drawing.Point(160, 49)
        Me.txtFpeakMinCorr.Name = "txtFpeakMinCorr"
        Me.txtFpeakMinCorr.Size = New System.Drawing.Size(37, 20)
        Me.txtFpeakMinCorr.TabIndex = 3
        Me.txtFpeakMinCorr.Text = "0.6"
        Me.ToolTip1.SetToolTip(Me.txtFpeakMinCorr, "The minimum Pearson correlation coefficient that will be used in the assignment o" & _
                "f a bootstrap run factor to a base run factor.")
        '
        'GroupBox20
        '
        Me.GroupBox20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox20.Controls.Add(Me.btnSaveNotes)
        Me.GroupBox20.Controls.Add(Me.txtNotes)
        Me.GroupBox20.Location = New System.Drawing.Point(3, 251)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(972, 368)
        Me.GroupBox20.TabIndex = 4
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Rotational Tools Notes"
        '
        'btnSaveNotes
        '
        Me.btnSaveNotes.AccessibleDescription = "Save Configuration File Button"
        Me.btnSaveNotes.AccessibleName = "Save Configuration File"
        Me.btnSaveNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveNotes.Location = New System.Drawing.Point(886, 341)
        Me.btnSaveNotes.Name = "btnSaveNotes"
        Me.btnSaveNotes.Size = New System.Drawing.Size(79, 21)
        Me.btnSaveNotes.TabIndex = 1
        Me.btnSaveNotes.Text = "Save Notes"
        Me.ToolTip1.SetToolTip(Me.btnSaveNotes, "Save the current settings into this configuration file.")
        Me.btnSaveNotes.UseVisualStyleBackColor = True
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(3, 16)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(965, 319)
        Me.txtNotes.TabIndex = 0
        '
        'gbxFpeakRuns
        '
        Me.gbxFpeakRuns.Controls.Add(Me.Label52)
        Me.gbxFpeakRuns.Controls.Add(Me.chkFpeak2)
        Me.gbxFpeakRuns.Controls.Add(Me.txtFpeak2)
        Me.gbxFpeakRuns.Controls.Add(Me.chkFpeak3)
        Me.gbxFpeakRuns.Controls.Add(Me.txtFpeak3)
        Me.gbxFpeakRuns.Controls.Add(Me.chkFpeak4)
        Me.gbxFpeakRuns.Controls.Add(Me.txtFpeak4)
        Me.gbxFpeakRuns.Controls.Add(Me.chkFpeak5)
        Me.gbxFpeakRuns.Controls.Add(Me.txtFpeak5)
        Me.gbxFpeakRuns.Controls.Add(Me.chkFpeak1)
        Me.gbxFpeakRuns.Controls.Add(Me.txtFpeak1)
        Me.gbxFpeakRuns.Controls.Add(Me.Label51)
        Me.gbxFpeakRuns.Controls.Add(Me.txtSelectedFpeakBaseRun)
        Me.gbxFpeakRuns.Controls.Add(Me.btnStartFpeakRuns)
        Me.gbxFpeakRuns.Enabled = False
        Me.gbxFpeakRuns.Location = New System.Drawing.Point(6, 6)
        Me.gbxFpeakRuns.Name = "gbxFpeakRuns"
        Me.gbxFpeakRuns.Size = New System.Drawing.Size(439, 131)
        Me.gbxFpeakRuns.TabIndex = 0
        Me.gbxFpeakRuns.TabStop = False
        Me.gbxFpeakRuns.Text = "Fpeak Model Runs"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(15, 63)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(113, 13)
        Me.Label52.TabIndex = 2
        Me.Label52.Text = "Selected Fpeak Runs:"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkFpeak2
        '
        Me.chkFpeak2.AccessibleDescription = "Strength of Fpeak 2"
        Me.chkFpeak2.AccessibleName = "Strength of Fpeak 2"
        Me.chkFpeak2.AutoSize = True
        Me.chkFpeak2.Location = New System.Drawing.Point(195, 63)
        Me.chkFpeak2.Name = "chkFpeak2"
        Me.chkFpeak2.Size = New System.Drawing.Size(15, 14)
        Me.chkFpeak2.TabIndex = 5
        '
    End Sub

End Class
