Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        CType(Me.pbxConstrainedFactorContributions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgConstrainedFactorFingerprints.SuspendLayout()
        CType(Me.pbxConstrainedFactorFingerprints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgConstrainedGSpacePlot.SuspendLayout()
        Me.scRT_C_GSP.Panel1.SuspendLayout()
        Me.scRT_C_GSP.Panel2.SuspendLayout()
        Me.scRT_C_GSP.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.SplitContainer18.Panel1.SuspendLayout()
        Me.SplitContainer18.Panel2.SuspendLayout()
        Me.SplitContainer18.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.pbxConstrainedGSScatterPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgConstrainedFactorContributions.SuspendLayout()
        Me.pnlCFTimeSeries.SuspendLayout()
        CType(Me.pbxCFTimeSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer21.Panel1.SuspendLayout()
        Me.SplitContainer21.Panel2.SuspendLayout()
        Me.SplitContainer21.SuspendLayout()
        CType(Me.dgvCPieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxCPieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgConstrainedDiagnostics.SuspendLayout()
        Me.tpgConstrainedBootstrapBoxPlots.SuspendLayout()
        Me.SplitContainer20.Panel1.SuspendLayout()
        Me.SplitContainer20.Panel2.SuspendLayout()
        Me.SplitContainer20.SuspendLayout()
        CType(Me.pbxConstrainedBootBoxPlot0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxConstrainedBootBoxPlot1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspConstrainedBootBoxPlots.SuspendLayout()
        Me.tpgConstrainedBootstrapSummary.SuspendLayout()
        Me.tpgConstrainedBSDISPSummary.SuspendLayout()
        Me.tpgConstrainedDISPSummary.SuspendLayout()
        Me.tpgConstrainedEESummary.SuspendLayout()
        Me.tsCEESummary.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SplitContainer27.Panel1.SuspendLayout()
        Me.SplitContainer27.Panel2.SuspendLayout()
        Me.SplitContainer27.SuspendLayout()
        CType(Me.pbxCEESConcentration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxCEESRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgHelp.SuspendLayout()
        Me.tcHelp.SuspendLayout()
        Me.tpgAbout.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbxAbout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgUserGuide.SuspendLayout()
        Me.tpgReleaseNotes.SuspendLayout()
        Me.tpgAcknowledgements.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcMain
        '
        Me.tcMain.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcMain.Controls.Add(Me.tpgInputData)
        Me.tcMain.Controls.Add(Me.tpgModelExecution)
        Me.tcMain.Controls.Add(Me.tpgRotationalTools)
        Me.tcMain.Controls.Add(Me.tpgHelp)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(1004, 728)
        Me.tcMain.TabIndex = 0
        '
        'tpgInputData
        '
        Me.tpgInputData.AccessibleDescription = "Input Data Main Tab"
        Me.tpgInputData.AccessibleName = "Input Data"
        Me.tpgInputData.BackColor = System.Drawing.Color.Gainsboro
        Me.tpgInputData.Controls.Add(Me.tcInputData)
        Me.tpgInputData.Location = New System.Drawing.Point(4, 25)
        Me.tpgInputData.Name = "tpgInputData"
        Me.tpgInputData.Size = New System.Drawing.Size(996, 699)
        Me.tpgInputData.TabIndex = 10
        Me.tpgInputData.Text = "Model Data"
        Me.tpgInputData.ToolTipText = "Analyze Input Data Main Tab"
        Me.tpgInputData.UseVisualStyleBackColor = True
        '
        'tcInputData
        '
        Me.tcInputData.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcInputData.Controls.Add(Me.tpgDataFiles)
        Me.tcInputData.Controls.Add(Me.tpgConcentrationUncertainty)
        Me.tcInputData.Controls.Add(Me.tpgConcentrationScatterPlot)
        Me.tcInputData.Controls.Add(Me.tpgConcentrationTimeSeries)
        Me.tcInputData.Controls.Add(Me.tpgDataExceptions)
        Me.tcInputData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcInputData.Location = New System.Drawing.Point(0, 0)
        Me.tcInputData.Name = "tcInputData"
        Me.tcInputData.SelectedIndex = 0
        Me.tcInputData.Size = New System.Drawing.Size(996, 699)
        Me.tcInputData.TabIndex = 0
        '
        'tpgDataFiles
        '
        Me.tpgDataFiles.AccessibleDescription = "Data Files"
        Me.tpgDataFiles.AccessibleName = "Data Files"
        Me.tpgDataFiles.Controls.Add(Me.btnExit)
        Me.tpgDataFiles.Controls.Add(Me.Label12)
        Me.tpgDataFiles.Controls.Add(Me.btnNewConfig)
        Me.tpgDataFiles.Controls.Add(Me.gbxProgramConfig)
        Me.tpgDataFiles.Controls.Add(Me.gbxOutputFiles)
        Me.tpgDataFiles.Controls.Add(Me.gbxInputFiles)
        Me.tpgDataFiles.Location = New System.Drawing.Point(4, 25)
        Me.tpgDataFiles.Name = "tpgDataFiles"
        Me.tpgDataFiles.Size = New System.Drawing.Size(988, 670)
        Me.tpgDataFiles.TabIndex = 4
        Me.tpgDataFiles.Text = "Data Files"
        '
        'btnExit
        '
        Me.btnExit.AccessibleDescription = "Exit Button"
        Me.btnExit.AccessibleName = "Exit"
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.Location = New System.Drawing.Point(888, 617)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(91, 23)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "Exit Program"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnExit, "Close the program session.")
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(247, 617)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(477, 20)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Beta Version for Testing Purposes Only - Not for Public Distribution"
        Me.Label12.Visible = False
        '
        'btnNewConfig
        '
        Me.btnNewConfig.AccessibleDescription = "Save Configuration File Button"
        Me.btnNewConfig.AccessibleName = "Save Configuration File"
        Me.btnNewConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNewConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewConfig.Location = New System.Drawing.Point(13, 618)
        Me.btnNewConfig.Name = "btnNewConfig"
        Me.btnNewConfig.Size = New System.Drawing.Size(62, 21)
        Me.btnNewConfig.TabIndex = 0
        Me.btnNewConfig.Text = "Reset All"
        Me.ToolTip1.SetToolTip(Me.btnNewConfig, "Clear all current data and configuration settings.")
        Me.btnNewConfig.UseVisualStyleBackColor = True
        '
        'gbxProgramConfig
        '
        Me.gbxProgramConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxProgramConfig.Controls.Add(Me.btnEditConfig)
        Me.gbxProgramConfig.Controls.Add(Me.lblDirtyConfig)
        Me.gbxProgramConfig.Controls.Add(Me.btnSaveConfigAs)
        Me.gbxProgramConfig.Controls.Add(Me.btnLoadLastConfig)
        Me.gbxProgramConfig.Controls.Add(Me.btnLoadConfig)
        Me.gbxProgramConfig.Controls.Add(Me.btnBrowseConfig)
        Me.gbxProgramConfig.Controls.Add(Me.txtConfigFile)
        Me.gbxProgramConfig.Controls.Add(Me.btnSaveConfig)
        Me.gbxProgramConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxProgramConfig.Location = New System.Drawing.Point(3, 504)
        Me.gbxProgramConfig.Name = "gbxProgramConfig"
        Me.gbxProgramConfig.Size = New System.Drawing.Size(980, 79)
        Me.gbxProgramConfig.TabIndex = 4
        Me.gbxProgramConfig.TabStop = False
        Me.gbxProgramConfig.Text = "Save File Locations and Settings in a Configuration File or Load a Previous Conf" & _
    "iguration File"
        '
        'btnEditConfig
        '
        Me.btnEditConfig.AccessibleDescription = "Browse for Configuration File Button"
        Me.btnEditConfig.AccessibleName = "Browse for Configuration File"
        Me.btnEditConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditConfig.Location = New System.Drawing.Point(933, 47)
        Me.btnEditConfig.Name = "btnEditConfig"
        Me.btnEditConfig.Size = New System.Drawing.Size(41, 20)
        Me.btnEditConfig.TabIndex = 34
        Me.btnEditConfig.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.btnEditConfig, "Browse to a saved configuration file.")
        Me.btnEditConfig.UseVisualStyleBackColor = True
        '
        'lblDirtyConfig
        '
        Me.lblDirtyConfig.AutoSize = True
        Me.lblDirtyConfig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDirtyConfig.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDirtyConfig.Location = New System.Drawing.Point(372, 51)
        Me.lblDirtyConfig.Name = "lblDirtyConfig"
        Me.lblDirtyConfig.Size = New System.Drawing.Size(199, 15)
        Me.lblDirtyConfig.TabIndex = 33
        Me.lblDirtyConfig.Text = "Configuration may have changed."
        Me.ToolTip1.SetToolTip(Me.lblDirtyConfig, "The current settings do not match this configuration file.")
        Me.lblDirtyConfig.Visible = False
        '
        'btnSaveConfigAs
        '
        Me.btnSaveConfigAs.AccessibleDescription = "Save Configuration File Button"
        Me.btnSaveConfigAs.AccessibleName = "Save Configuration File"
        Me.btnSaveConfigAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveConfigAs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveConfigAs.Location = New System.Drawing.Point(804, 47)
        Me.btnSaveConfigAs.Name = "btnSaveConfigAs"
        Me.btnSaveConfigAs.Size = New System.Drawing.Size(64, 21)
        Me.btnSaveConfigAs.TabIndex = 5
        Me.btnSaveConfigAs.Text = "Save As..."
        Me.ToolTip1.SetToolTip(Me.btnSaveConfigAs, "Save the current settings into a new configuration file.")
        Me.btnSaveConfigAs.UseVisualStyleBackColor = True
        '
        'btnLoadLastConfig
        '
        Me.btnLoadLastConfig.AccessibleDescription = "Save Configuration File Button"
        Me.btnLoadLastConfig.AccessibleName = "Save Configuration File"
        Me.btnLoadLastConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadLastConfig.Location = New System.Drawing.Point(132, 47)
        Me.btnLoadLastConfig.Name = "btnLoadLastConfig"
        Me.btnLoadLastConfig.Size = New System.Drawing.Size(121, 21)
        Me.btnLoadLastConfig.TabIndex = 3
        Me.btnLoadLastConfig.Text = "Load Last Saved"
        Me.ToolTip1.SetToolTip(Me.btnLoadLastConfig, "Load the last saved configuration file into memory.")
        Me.btnLoadLastConfig.UseVisualStyleBackColor = True
        '
        'btnLoadConfig
        '
        Me.btnLoadConfig.AccessibleDescription = "Save Configuration File Button"
        Me.btnLoadConfig.AccessibleName = "Save Configuration File"
        Me.btnLoadConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadConfig.Location = New System.Drawing.Point(932, 20)
        Me.btnLoadConfig.Name = "btnLoadConfig"
        Me.btnLoadConfig.Size = New System.Drawing.Size(42, 21)
        Me.btnLoadConfig.TabIndex = 2
        Me.btnLoadConfig.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.btnLoadConfig, "Load a saved configuration file into memory.")
        Me.btnLoadConfig.UseVisualStyleBackColor = True
        '
        'btnBrowseConfig
        '
        Me.btnBrowseConfig.AccessibleDescription = "Browse for Configuration File Button"
        Me.btnBrowseConfig.AccessibleName = "Browse for Configuration File"
        Me.btnBrowseConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseConfig.Location = New System.Drawing.Point(874, 20)
        Me.btnBrowseConfig.Name = "btnBrowseConfig"
        Me.btnBrowseConfig.Size = New System.Drawing.Size(52, 20)
        Me.btnBrowseConfig.TabIndex = 1
        Me.btnBrowseConfig.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.btnBrowseConfig, "Browse to a saved configuration file.")
        Me.btnBrowseConfig.UseVisualStyleBackColor = True
        '
        'txtConfigFile
        '
        Me.txtConfigFile.AccessibleDescription = "Configuration File Textbox"
        Me.txtConfigFile.AccessibleName = "Configuration File"
        Me.txtConfigFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConfigFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfigFile.Location = New System.Drawing.Point(134, 21)
        Me.txtConfigFile.Name = "txtConfigFile"
        Me.txtConfigFile.Size = New System.Drawing.Size(736, 20)
        Me.txtConfigFile.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtConfigFile, "Enter the path and filename of a saved configuration file.")
        '
        'btnSaveConfig
        '
        Me.btnSaveConfig.AccessibleDescription = "Save Configuration File Button"
        Me.btnSaveConfig.AccessibleName = "Save Configuration File"
        Me.btnSaveConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveConfig.Location = New System.Drawing.Point(756, 47)
        Me.btnSaveConfig.Name = "btnSaveConfig"
        Me.btnSaveConfig.Size = New System.Drawing.Size(43, 21)
        Me.btnSaveConfig.TabIndex = 4
        Me.btnSaveConfig.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.btnSaveConfig, "Save the current settings into this configuration file.")
        Me.btnSaveConfig.UseVisualStyleBackColor = True
        '
        'gbxOutputFiles
        '
        Me.gbxOutputFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxOutputFiles.Controls.Add(Me.chkOverwriteWarning)
        Me.gbxOutputFiles.Controls.Add(Me.optExcelXLSX)
        Me.gbxOutputFiles.Controls.Add(Me.Label18)
        Me.gbxOutputFiles.Controls.Add(Me.txtOutputFileQualifier)
        Me.gbxOutputFiles.Controls.Add(Me.chkOutputLowestQ)
        Me.gbxOutputFiles.Controls.Add(Me.Label5)
        Me.gbxOutputFiles.Controls.Add(Me.optExcelWorkbook)
        Me.gbxOutputFiles.Controls.Add(Me.optCommaDelimited)
        Me.gbxOutputFiles.Controls.Add(Me.optTabDelimited)
        Me.gbxOutputFiles.Controls.Add(Me.Label3)
        Me.gbxOutputFiles.Controls.Add(Me.btnBrowseOutput)
        Me.gbxOutputFiles.Controls.Add(Me.Label4)
        Me.gbxOutputFiles.Controls.Add(Me.txtOutputFolder)
        Me.gbxOutputFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxOutputFiles.Location = New System.Drawing.Point(4, 338)
        Me.gbxOutputFiles.Name = "gbxOutputFiles"
        Me.gbxOutputFiles.Size = New System.Drawing.Size(980, 142)
        Me.gbxOutputFiles.TabIndex = 3
        Me.gbxOutputFiles.TabStop = False
        Me.gbxOutputFiles.Text = "Output Files"
        '
        'chkOverwriteWarning
        '
        Me.chkOverwriteWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOverwriteWarning.AutoSize = True
        Me.chkOverwriteWarning.Checked = True
        Me.chkOverwriteWarning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOverwriteWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOverwriteWarning.Location = New System.Drawing.Point(292, 105)
        Me.chkOverwriteWarning.Name = "chkOverwriteWarning"
        Me.chkOverwriteWarning.Size = New System.Drawing.Size(151, 17)
        Me.chkOverwriteWarning.TabIndex = 20
        Me.chkOverwriteWarning.Text = "Display Overwrite Warning"
        Me.chkOverwriteWarning.UseVisualStyleBackColor = True
        '
        'optExcelXLSX
        '
        Me.optExcelXLSX.AutoSize = True
        Me.optExcelXLSX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExcelXLSX.Location = New System.Drawing.Point(617, 73)
        Me.optExcelXLSX.Name = "optExcelXLSX"
        Me.optExcelXLSX.Size = New System.Drawing.Size(167, 17)
        Me.optExcelXLSX.TabIndex = 19
        Me.optExcelXLSX.Text = "Excel 07-10 Workbook (*.xlsx)"
        Me.ToolTip1.SetToolTip(Me.optExcelXLSX, "Save output as Excel spreadsheets.")
        Me.optExcelXLSX.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(631, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Output File Prefix:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOutputFileQualifier
        '
        Me.txtOutputFileQualifier.AccessibleDescription = "Output File Qualifier"
        Me.txtOutputFileQualifier.AccessibleName = "Output File Qualifier"
        Me.txtOutputFileQualifier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputFileQualifier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputFileQualifier.Location = New System.Drawing.Point(727, 45)
        Me.txtOutputFileQualifier.Name = "txtOutputFileQualifier"
        Me.txtOutputFileQualifier.Size = New System.Drawing.Size(143, 20)
        Me.txtOutputFileQualifier.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.txtOutputFileQualifier, "The prefix that will be used as the first part of any output file.")
        '
        'chkOutputLowestQ
        '
        Me.chkOutputLowestQ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOutputLowestQ.AutoSize = True
        Me.chkOutputLowestQ.Checked = True
        Me.chkOutputLowestQ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutputLowestQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOutputLowestQ.Location = New System.Drawing.Point(134, 105)
        Me.chkOutputLowestQ.Name = "chkOutputLowestQ"
        Me.chkOutputLowestQ.Size = New System.Drawing.Size(150, 17)
        Me.chkOutputLowestQ.TabIndex = 5
        Me.chkOutputLowestQ.Text = "Output Only Selected Run"
        Me.chkOutputLowestQ.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.Location = New System.Drawing.Point(139, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(268, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Specify a destination folder for all model run output files."
        '
        'optExcelWorkbook
        '
        Me.optExcelWorkbook.AutoSize = True
        Me.optExcelWorkbook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExcelWorkbook.Location = New System.Drawing.Point(449, 73)
        Me.optExcelWorkbook.Name = "optExcelWorkbook"
        Me.optExcelWorkbook.Size = New System.Drawing.Size(162, 17)
        Me.optExcelWorkbook.TabIndex = 4
        Me.optExcelWorkbook.Text = "Excel 97-03 Workbook (*.xls)"
        Me.ToolTip1.SetToolTip(Me.optExcelWorkbook, "Save output as Excel spreadsheets.")
        Me.optExcelWorkbook.UseVisualStyleBackColor = True
        '
        'optCommaDelimited
        '
        Me.optCommaDelimited.AutoSize = True
        Me.optCommaDelimited.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCommaDelimited.Location = New System.Drawing.Point(280, 73)
        Me.optCommaDelimited.Name = "optCommaDelimited"
        Me.optCommaDelimited.Size = New System.Drawing.Size(163, 17)
        Me.optCommaDelimited.TabIndex = 3
        Me.optCommaDelimited.Text = "Comma-Delimited Text (*.csv)"
        Me.ToolTip1.SetToolTip(Me.optCommaDelimited, "Save output as comma-separated value files.")
        Me.optCommaDelimited.UseVisualStyleBackColor = True
        '
        'optTabDelimited
        '
        Me.optTabDelimited.AutoSize = True
        Me.optTabDelimited.Checked = True
        Me.optTabDelimited.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTabDelimited.Location = New System.Drawing.Point(133, 73)
        Me.optTabDelimited.Name = "optTabDelimited"
        Me.optTabDelimited.Size = New System.Drawing.Size(141, 17)
        Me.optTabDelimited.TabIndex = 2
        Me.optTabDelimited.TabStop = True
        Me.optTabDelimited.Text = "Tab-Delimited Text (*.txt)"
        Me.ToolTip1.SetToolTip(Me.optTabDelimited, "Save output as tab-delimited text files.")
        Me.optTabDelimited.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(39, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Output File Type:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseOutput
        '
        Me.btnBrowseOutput.AccessibleDescription = "Browse for Output Folder Button"
        Me.btnBrowseOutput.AccessibleName = "Browse for Output Folder"
        Me.btnBrowseOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseOutput.Location = New System.Drawing.Point(874, 19)
        Me.btnBrowseOutput.Name = "btnBrowseOutput"
        Me.btnBrowseOutput.Size = New System.Drawing.Size(52, 20)
        Me.btnBrowseOutput.TabIndex = 1
        Me.btnBrowseOutput.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.btnBrowseOutput, "Browse to the output folder.")
        Me.btnBrowseOutput.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(54, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Output Folder:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.AccessibleDescription = "Output Folder Textbox"
        Me.txtOutputFolder.AccessibleName = "Output Folder"
        Me.txtOutputFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputFolder.Location = New System.Drawing.Point(134, 19)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.Size = New System.Drawing.Size(736, 20)
        Me.txtOutputFolder.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtOutputFolder, "Enter the path to the output folder.")
        '
        'gbxInputFiles
        '
        Me.gbxInputFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxInputFiles.Controls.Add(Me.SiteListOverlay)
        Me.gbxInputFiles.Controls.Add(Me.Label54)
        Me.gbxInputFiles.Controls.Add(Me.showVerticalLines)
        Me.gbxInputFiles.Controls.Add(Me.SiteListAll)
        Me.gbxInputFiles.Controls.Add(Me.SelectedSiteListBox)
        Me.gbxInputFiles.Controls.Add(Me.Label53)
        Me.gbxInputFiles.Controls.Add(Me.SiteComboBox)
        Me.gbxInputFiles.Controls.Add(Me.Label47)
        Me.gbxInputFiles.Controls.Add(Me.DateTimeComboBox)
        Me.gbxInputFiles.Controls.Add(Me.Label39)
        Me.gbxInputFiles.Controls.Add(Me.Label2)
        Me.gbxInputFiles.Controls.Add(Me.btnApplyMV)
        Me.gbxInputFiles.Controls.Add(Me.Label36)
        Me.gbxInputFiles.Controls.Add(Me.cmbDateFormat)
        Me.gbxInputFiles.Controls.Add(Me.lblUncWorksheetName)
        Me.gbxInputFiles.Controls.Add(Me.lblConcWorksheetName)
        Me.gbxInputFiles.Controls.Add(Me.btnLoadUnc)
        Me.gbxInputFiles.Controls.Add(Me.btnLoadConc)
        Me.gbxInputFiles.Controls.Add(Me.Panel1)
        Me.gbxInputFiles.Controls.Add(Me.optEndTime)
        Me.gbxInputFiles.Controls.Add(Me.optBeginTime)
        Me.gbxInputFiles.Controls.Add(Me.lblDateTimeConvention)
        Me.gbxInputFiles.Controls.Add(Me.Label9)
        Me.gbxInputFiles.Controls.Add(Me.Label8)
        Me.gbxInputFiles.Controls.Add(Me.Label6)
        Me.gbxInputFiles.Controls.Add(Me.txtMissingValue)
        Me.gbxInputFiles.Controls.Add(Me.Label7)
        Me.gbxInputFiles.Controls.Add(Me.btnBrowseConc)
        Me.gbxInputFiles.Controls.Add(Me.btnBrowseUnc)
        Me.gbxInputFiles.Controls.Add(Me.lblUnc)
        Me.gbxInputFiles.Controls.Add(Me.txtUncData)
        Me.gbxInputFiles.Controls.Add(Me.Label1)
        Me.gbxInputFiles.Controls.Add(Me.txtConcData)
        Me.gbxInputFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxInputFiles.Location = New System.Drawing.Point(3, 3)
        Me.gbxInputFiles.Name = "gbxInputFiles"
        Me.gbxInputFiles.Size = New System.Drawing.Size(980, 329)
        Me.gbxInputFiles.TabIndex = 2
        Me.gbxInputFiles.TabStop = False
        Me.gbxInputFiles.Text = "Input Files"
        '
        'SiteListOverlay
        '
        Me.SiteListOverlay.Enabled = False
        Me.SiteListOverlay.FormattingEnabled = True
        Me.SiteListOverlay.Location = New System.Drawing.Point(641, 229)
        Me.SiteListOverlay.Name = "SiteListOverlay"
        Me.SiteListOverlay.Size = New System.Drawing.Size(165, 69)
        Me.SiteListOverlay.TabIndex = 33
        Me.SiteListOverlay.Visible = False
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(806, 263)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(110, 22)
        Me.Label54.TabIndex = 32
        Me.Label54.Text = "Display Site ID Lines"
        '
        'showVerticalLines
        '
        Me.showVerticalLines.Enabled = False
        Me.showVerticalLines.Location = New System.Drawing.Point(922, 263)
        Me.showVerticalLines.Name = "showVerticalLines"
        Me.showVerticalLines.Size = New System.Drawing.Size(15, 14)
        Me.showVerticalLines.TabIndex = 31
        Me.showVerticalLines.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.showVerticalLines.UseVisualStyleBackColor = True
        '
        'SiteListAll
        '
        Me.SiteListAll.AutoSize = True
        Me.SiteListAll.Enabled = False
        Me.SiteListAll.Location = New System.Drawing.Point(618, 262)
        Me.SiteListAll.Name = "SiteListAll"
        Me.SiteListAll.Size = New System.Drawing.Size(15, 14)
        Me.SiteListAll.TabIndex = 30
        Me.SiteListAll.UseVisualStyleBackColor = True
        '
        'SelectedSiteListBox
        '
        Me.SelectedSiteListBox.CheckOnClick = True
        Me.SelectedSiteListBox.Enabled = False
        Me.SelectedSiteListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.SelectedSiteListBox.FormattingEnabled = True
        Me.SelectedSiteListBox.Location = New System.Drawing.Point(641, 229)
        Me.SelectedSiteListBox.Name = "SelectedSiteListBox"
        Me.SelectedSiteListBox.Size = New System.Drawing.Size(165, 64)
        Me.SelectedSiteListBox.TabIndex = 29
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label53.Location = New System.Drawing.Point(515, 263)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(98, 13)
        Me.Label53.TabIndex = 28
        Me.Label53.Text = "Unselect/Select All"
        '
        'SiteComboBox
        '
        Me.SiteComboBox.Enabled = False
        Me.SiteComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.SiteComboBox.FormattingEnabled = True
        Me.SiteComboBox.Location = New System.Drawing.Point(372, 259)
        Me.SiteComboBox.Name = "SiteComboBox"
        Me.SiteComboBox.Size = New System.Drawing.Size(121, 21)
        Me.SiteComboBox.TabIndex = 27
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label47.Location = New System.Drawing.Point(284, 262)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(82, 13)
        Me.Label47.TabIndex = 26
        Me.Label47.Text = "ID/Site Column:"
        '
        'DateTimeComboBox
        '
        Me.DateTimeComboBox.Enabled = False
        Me.DateTimeComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.DateTimeComboBox.FormattingEnabled = True
        Me.DateTimeComboBox.Location = New System.Drawing.Point(132, 259)
        Me.DateTimeComboBox.Name = "DateTimeComboBox"
        Me.DateTimeComboBox.Size = New System.Drawing.Size(121, 21)
        Me.DateTimeComboBox.TabIndex = 25
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label39.Location = New System.Drawing.Point(15, 262)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(99, 13)
        Me.Label39.TabIndex = 24
        Me.Label39.Text = "Date/Time Column:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(9, 252)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 23
        '
        'btnApplyMV
        '
        Me.btnApplyMV.AccessibleDescription = "Browse for Uncertainty File Button"
        Me.btnApplyMV.AccessibleName = "Browse for Uncertainty File"
        Me.btnApplyMV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyMV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyMV.Location = New System.Drawing.Point(686, 299)
        Me.btnApplyMV.Name = "btnApplyMV"
        Me.btnApplyMV.Size = New System.Drawing.Size(156, 21)
        Me.btnApplyMV.TabIndex = 2
        Me.btnApplyMV.Text = "Apply Missing Value Changes"
        Me.btnApplyMV.UseVisualStyleBackColor = True
        Me.btnApplyMV.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(674, 51)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(68, 13)
        Me.Label36.TabIndex = 22
        Me.Label36.Text = "Date Format:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDateFormat
        '
        Me.cmbDateFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDateFormat.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbDateFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDateFormat.FormattingEnabled = True
        Me.cmbDateFormat.Items.AddRange(New Object() {"Automatic", "M/d/yy", "M/d/yyyy", "d/M/yy", "d/M/yyyy", "M-d-yy", "M-d-yyyy", "d-M-yy", "d-M-yyyy", "M/d/yy H:m", "M/d/yyyy H:m", "d/M/yy H:m", "d/M/yyyy H:m", "M-d-yy H:m", "M-d-yyyy H:m", "d-M-yy H:m", "d-M-yyyy H:m"})
        Me.cmbDateFormat.Location = New System.Drawing.Point(748, 48)
        Me.cmbDateFormat.Name = "cmbDateFormat"
        Me.cmbDateFormat.Size = New System.Drawing.Size(121, 21)
        Me.cmbDateFormat.TabIndex = 21
        '
        'lblUncWorksheetName
        '
        Me.lblUncWorksheetName.AutoSize = True
        Me.lblUncWorksheetName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUncWorksheetName.Location = New System.Drawing.Point(546, 198)
        Me.lblUncWorksheetName.Name = "lblUncWorksheetName"
        Me.lblUncWorksheetName.Size = New System.Drawing.Size(122, 13)
        Me.lblUncWorksheetName.TabIndex = 20
        Me.lblUncWorksheetName.Text = "Uncertainty Worksheet: "
        Me.lblUncWorksheetName.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblUncWorksheetName.Visible = False
        '
        'lblConcWorksheetName
        '
        Me.lblConcWorksheetName.AutoSize = True
        Me.lblConcWorksheetName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConcWorksheetName.Location = New System.Drawing.Point(546, 104)
        Me.lblConcWorksheetName.Name = "lblConcWorksheetName"
        Me.lblConcWorksheetName.Size = New System.Drawing.Size(134, 13)
        Me.lblConcWorksheetName.TabIndex = 19
        Me.lblConcWorksheetName.Text = "Concentration Worksheet: "
        Me.lblConcWorksheetName.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblConcWorksheetName.Visible = False
        '
        'btnLoadUnc
        '
        Me.btnLoadUnc.AccessibleDescription = "Save Configuration File Button"
        Me.btnLoadUnc.AccessibleName = "Save Configuration File"
        Me.btnLoadUnc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadUnc.Enabled = False
        Me.btnLoadUnc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadUnc.Location = New System.Drawing.Point(932, 174)
        Me.btnLoadUnc.Name = "btnLoadUnc"
        Me.btnLoadUnc.Size = New System.Drawing.Size(42, 21)
        Me.btnLoadUnc.TabIndex = 7
        Me.btnLoadUnc.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.btnLoadUnc, "Load the uncertainty data file into memory.")
        Me.btnLoadUnc.UseVisualStyleBackColor = True
        '
        'btnLoadConc
        '
        Me.btnLoadConc.AccessibleDescription = "Save Configuration File Button"
        Me.btnLoadConc.AccessibleName = "Save Configuration File"
        Me.btnLoadConc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadConc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadConc.Location = New System.Drawing.Point(932, 80)
        Me.btnLoadConc.Name = "btnLoadConc"
        Me.btnLoadConc.Size = New System.Drawing.Size(42, 21)
        Me.btnLoadConc.TabIndex = 4
        Me.btnLoadConc.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.btnLoadConc, "Load the concentration data file into memory.")
        Me.btnLoadConc.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optExcludeMVSamples)
        Me.Panel1.Controls.Add(Me.optReplaceMVPoints)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(236, 292)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(444, 37)
        Me.Panel1.TabIndex = 18
        '
        'optExcludeMVSamples
        '
        Me.optExcludeMVSamples.AutoSize = True
        Me.optExcludeMVSamples.Checked = True
        Me.optExcludeMVSamples.Enabled = False
        Me.optExcludeMVSamples.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExcludeMVSamples.Location = New System.Drawing.Point(16, 9)
        Me.optExcludeMVSamples.Name = "optExcludeMVSamples"
        Me.optExcludeMVSamples.Size = New System.Drawing.Size(131, 17)
        Me.optExcludeMVSamples.TabIndex = 0
        Me.optExcludeMVSamples.TabStop = True
        Me.optExcludeMVSamples.Text = "Exclude Entire Sample"
        Me.ToolTip1.SetToolTip(Me.optExcludeMVSamples, "Remove entire sample if any species has a missing value.")
        Me.optExcludeMVSamples.UseVisualStyleBackColor = True
        '
        'optReplaceMVPoints
        '
        Me.optReplaceMVPoints.AutoSize = True
        Me.optReplaceMVPoints.Enabled = False
        Me.optReplaceMVPoints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optReplaceMVPoints.Location = New System.Drawing.Point(186, 9)
        Me.optReplaceMVPoints.Name = "optReplaceMVPoints"
        Me.optReplaceMVPoints.Size = New System.Drawing.Size(239, 17)
        Me.optReplaceMVPoints.TabIndex = 1
        Me.optReplaceMVPoints.Text = "Replace Missing Values with Species Median"
        Me.ToolTip1.SetToolTip(Me.optReplaceMVPoints, "Replace the species concentration with the median concentration of that species an" & _
        "d the uncertainty with four times the median concentration.")
        Me.optReplaceMVPoints.UseVisualStyleBackColor = True
        '
        'optEndTime
        '
        Me.optEndTime.AutoSize = True
        Me.optEndTime.Enabled = False
        Me.optEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEndTime.Location = New System.Drawing.Point(846, 49)
        Me.optEndTime.Name = "optEndTime"
        Me.optEndTime.Size = New System.Drawing.Size(70, 17)
        Me.optEndTime.TabIndex = 1
        Me.optEndTime.Text = "End-Time"
        Me.ToolTip1.SetToolTip(Me.optEndTime, "Times represent the end of the data collection period.")
        Me.optEndTime.UseVisualStyleBackColor = True
        Me.optEndTime.Visible = False
        '
        'optBeginTime
        '
        Me.optBeginTime.AutoSize = True
        Me.optBeginTime.Checked = True
        Me.optBeginTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBeginTime.Location = New System.Drawing.Point(762, 49)
        Me.optBeginTime.Name = "optBeginTime"
        Me.optBeginTime.Size = New System.Drawing.Size(78, 17)
        Me.optBeginTime.TabIndex = 0
        Me.optBeginTime.TabStop = True
        Me.optBeginTime.Text = "Begin-Time"
        Me.ToolTip1.SetToolTip(Me.optBeginTime, "Times represent the start of the data collection period.")
        Me.optBeginTime.UseVisualStyleBackColor = True
        Me.optBeginTime.Visible = False
        '
        'lblDateTimeConvention
        '
        Me.lblDateTimeConvention.AutoSize = True
        Me.lblDateTimeConvention.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTimeConvention.Location = New System.Drawing.Point(638, 51)
        Me.lblDateTimeConvention.Name = "lblDateTimeConvention"
        Me.lblDateTimeConvention.Size = New System.Drawing.Size(118, 13)
        Me.lblDateTimeConvention.TabIndex = 15
        Me.lblDateTimeConvention.Text = "Date/Time Convention:"
        Me.lblDateTimeConvention.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDateTimeConvention.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(140, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(304, 44)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Concentration data table with parameter names in the first row.  Optionally, the s" & _
    "econd row may contain units and the first column may contain date/time."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(18, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(489, 28)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 303)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Missing Value Indicator:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMissingValue
        '
        Me.txtMissingValue.AccessibleDescription = "Missing Value Textbox"
        Me.txtMissingValue.AccessibleName = "Missing Value Indicator"
        Me.txtMissingValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMissingValue.Location = New System.Drawing.Point(135, 300)
        Me.txtMissingValue.Name = "txtMissingValue"
        Me.txtMissingValue.Size = New System.Drawing.Size(53, 20)
        Me.txtMissingValue.TabIndex = 8
        Me.txtMissingValue.Text = "-999"
        Me.ToolTip1.SetToolTip(Me.txtMissingValue, "Enter a numeric value which represents missing values.")
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.Location = New System.Drawing.Point(139, 198)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(359, 31)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Observation-based or equation-based uncertainty values for each sample.  Must matc" & _
    "h concentration data format."
        '
        'btnBrowseConc
        '
        Me.btnBrowseConc.AccessibleDescription = "Browse for Concentration File Button"
        Me.btnBrowseConc.AccessibleName = "Browse for Concentration File"
        Me.btnBrowseConc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseConc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseConc.Location = New System.Drawing.Point(876, 80)
        Me.btnBrowseConc.Name = "btnBrowseConc"
        Me.btnBrowseConc.Size = New System.Drawing.Size(52, 20)
        Me.btnBrowseConc.TabIndex = 3
        Me.btnBrowseConc.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.btnBrowseConc, "Browse to the concentration data file.")
        Me.btnBrowseConc.UseVisualStyleBackColor = True
        '
        'btnBrowseUnc
        '
        Me.btnBrowseUnc.AccessibleDescription = "Browse for Uncertainty File Button"
        Me.btnBrowseUnc.AccessibleName = "Browse for Uncertainty File"
        Me.btnBrowseUnc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseUnc.Enabled = False
        Me.btnBrowseUnc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseUnc.Location = New System.Drawing.Point(876, 174)
        Me.btnBrowseUnc.Name = "btnBrowseUnc"
        Me.btnBrowseUnc.Size = New System.Drawing.Size(52, 20)
        Me.btnBrowseUnc.TabIndex = 6
        Me.btnBrowseUnc.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.btnBrowseUnc, "Browse to the uncertainty data file.")
        Me.btnBrowseUnc.UseVisualStyleBackColor = True
        '
        'lblUnc
        '
        Me.lblUnc.AutoSize = True
        Me.lblUnc.Enabled = False
        Me.lblUnc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnc.Location = New System.Drawing.Point(19, 178)
        Me.lblUnc.Name = "lblUnc"
        Me.lblUnc.Size = New System.Drawing.Size(109, 13)
        Me.lblUnc.TabIndex = 4
        Me.lblUnc.Text = "Uncertainty Data File:"
        Me.lblUnc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtUncData
        '
        Me.txtUncData.AccessibleDescription = "Uncertainty Data File Textbox"
        Me.txtUncData.AccessibleName = "Uncertainty Data File"
        Me.txtUncData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUncData.Enabled = False
        Me.txtUncData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUncData.Location = New System.Drawing.Point(134, 175)
        Me.txtUncData.Name = "txtUncData"
        Me.txtUncData.Size = New System.Drawing.Size(736, 20)
        Me.txtUncData.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtUncData, "Enter the path and filename of the uncertainty data file.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 84)
    End Sub

End Class
