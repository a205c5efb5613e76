' Restores the main form from the `cfg` settings collection and keeps `cfg` in step with later
' edits. `LoadConfig` decides whether to read a configuration file, then `RestoreFromCfg` copies
' each stored value into its control and writes defaults into both the form and `cfg` for missing
' keys. Concentration data is opened before uncertainty data because `OpenConFile` clears
' `haveUncData`. The shared `loaded` flag gates the TextChanged handlers: the restore clears it
' around assignments whose handlers would reset results or rewrite entries, and otherwise each
' handler replaces its `cfg` entry and sets `dirtyCfgData`.
Imports System.IO
Imports System.Drawing.Text
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Math

Imports DORRINIX.Module1
Imports DORRINIX.PMF

Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads and applies a configuration; if `loaded` is set and the file named in `txtConfigFile`
    ''' is missing, nothing is restored and only `CheckStatus` runs.
    ''' </summary>
    Public Sub LoadConfig(e As EventArgs)

        ' The site list is emptied on every call, even when no configuration ends up being
        ' restored.
        SelectedSiteListBox.Items.Clear()
        ' data (import concentration and uncertainty files)

        If (File.Exists(txtConfigFile.Text) Or Not loaded) Then

            ' After startup the path typed in `txtConfigFile` is read; before that, the path
            ' already stored under "configFile" is used instead.
            If loaded Then
                ReadConfig(txtConfigFile.Text)
            Else
                If File.Exists(cfg("configFile").Value) Then
                    ' A stored path equal to DORRINIX.cfg in the application's startup folder is
                    ' not passed to `ReadConfig` here, so `RestoreFromCfg` works from whatever
                    ' `cfg` already holds.
                    If cfg("configFile").Value <> Application.StartupPath & "\DORRINIX.cfg" Then ReadConfig(cfg("configFile").Value)
                Else
                    ' Leaves without restoring, so the form keeps its current values and the user
                    ' can correct the path.
                    MsgBox("User-specified configuration file not found")
                    txtConfigFile.Focus()
                    Exit Sub
                End If
            End If
            ' Runs even when `ReadConfig` was skipped, so the form always reflects the current
            ' contents of `cfg`.
            RestoreFromCfg(e)
            ' Whatever the restore wrote back into `cfg` as defaults is not treated as an unsaved
            ' user change.
            dirtyCfgData = False
        End If


        CheckStatus()

    End Sub

    ''' <summary>
    ''' Copies `cfg` into the controls, opens the data files it names, and fills missing keys with
    ''' defaults. Any of the early exits leaves the later settings untouched and `loadingFromConfig`
    ''' cleared.
    ''' </summary>
    Sub RestoreFromCfg(e As EventArgs)
        ' data (import concentration and uncertainty files)
        inputDataAnalyzed = True
        ' `DoEvents` lets pending window messages such as repaints run before the file reading
        ' starts.
        Me.BringToFront()
        Application.DoEvents()

        ' Result flags are cleared first, so an early exit below never leaves results from an
        ' earlier configuration marked as available.
        haveConData = False
        haveUncData = False
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False

        dgvBaseRuns.Rows.Clear()

        ' An empty `cfg` resets the form to blank inputs with a missing value of -999 and samples
        ' with missing values excluded.
        If cfg.Count = 0 Then
            txtConcData.Text = ""
            txtUncData.Text = ""
            txtOutputFolder.Text = ""
            txtOutputFileQualifier.Text = ""
            txtConfigFile.Text = ""
            dirtyCfgData = False
            txtMissingValue.Text = "-999"
            optExcludeMVSamples.Checked = True
            dgvExpressions.Rows.Clear()
            dgvBaseBSDISP.Rows.Clear()
            dgvConstrainedBSDISP.Rows.Clear()
            constraints.Clear()
            dtFactorNames.Clear()
            lblUncWorksheetName.Text = ""
            lblUncWorksheetName.Visible = False
            lblConcWorksheetName.Text = ""
            lblConcWorksheetName.Visible = False
        Else
            ' Stays set until every exit path below clears it; `OpenConFile` checks it to avoid
            ' wiping the settings that are about to be restored.
            loadingFromConfig = True

            ' Without a stored date format, "Automatic" is shown.
            If Not IsNothing(cfg("dateFormat")) Then
                cmbDateFormat.Text = cfg("dateFormat").Value.ToString
            Else
                cmbDateFormat.Text = "Automatic"
            End If
            ' A stored configuration path is kept only if that file exists; otherwise the path in
            ' the text box is stored so a later save has one.
            If Not IsNothing(cfg("configFile")) Then
                If File.Exists(cfg("configFile").Value) Then
                    txtConfigFile.Text = cfg("configFile").Value
                Else
                    cfg.Remove("configFile")
                    cfg.Add("configFile", txtConfigFile.Text)
                End If
            Else
                ' if the cfg file path is missing, add it for the save
                cfg.Remove("configFile")
                cfg.Add("configFile", txtConfigFile.Text)
            End If

            ' A missing output folder or uncertainty path becomes an empty box. A missing
            ' concentration path leaves the box unchanged, and the check below then tests that
            ' text.
            If Not IsNothing(cfg("outFolder")) Then
                txtOutputFolder.Text = cfg("outFolder").Value
            Else
                txtOutputFolder.Text = ""
            End If
            If Not IsNothing(cfg("uncFile")) Then
                txtUncData.Text = cfg("uncFile").Value
            Else
                txtUncData.Text = ""
            End If
            If Not IsNothing(cfg("concFile")) Then
                txtConcData.Text = cfg("concFile").Value
            End If

            ' Without a concentration path the restore stops; the prompt appears only once the
            ' form is `loaded`, so nothing is shown during startup.
            If txtConcData.Text.Trim.Length = 0 Then
                If loaded Then
                    MsgBox("Please specify a concentration file.")
                End If
                loadingFromConfig = False
                Exit Sub
            End If

            ' Keeps only the file name after the last backslash; "C:\data\con.csv" gives
            ' "con.csv". A path with no backslash gives LastIndexOf -1, so the whole string is
            ' kept.
            lastConcFile = txtConcData.Text.Substring(txtConcData.Text.LastIndexOf("\") + 1)

            If File.Exists(txtConcData.Text) Then
                OpenConFile()
            Else
                Dim msg As String

                ' The output folder is blanked before the user is asked to browse for the missing
                ' file.
                txtOutputFolder.Text = ""

                msg = "Cannot find concentration file:" & vbCrLf & vbCrLf & txtConcData.Text

                MsgBox(msg)

                ' The browse handler may change `txtConcData`, so existence is tested again; if
                ' the user still supplies no existing file, the restore stops.
                btnBrowseConc_Click(Me, e)
                If File.Exists(txtConcData.Text) Then
                    OpenConFile()
                Else
                    ' non-file exists, no data folder
                    loadingFromConfig = False
                    Exit Sub
                End If
            End If


            Dim selTotal As Object = Nothing
            If Not IsNothing(cfg("totalVar")) Then selTotal = cfg("totalVar").Value
            Dim checkValue As Object = "test"
            ' A total variable is kept only when `LookupSpeciesName` finds it (any result but -1);
            ' a missing or unknown name is stored as an empty string.
            If Not IsNothing(cfg("totalVar")) AndAlso LookupSpeciesName(cfg("totalVar").Value) <> -1 Then
            Else
                cfg.Remove("totalVar")
                cfg.Add("totalVar", "")
            End If

            ' Samples are restored only when the stored "samples" string has exactly one character
            ' per entry in `allTimes`.
            If Not IsNothing(cfg("samples")) AndAlso Not IsNothing(allTimes) AndAlso cfg("samples").Value.ToString().Length = allTimes.Length Then
                GetSamples()
            End If


            ' Saved species categories are reapplied position by position, and only when their
            ' count matches the species just read.
            If Not IsNothing(savedCategories) AndAlso savedCategories.Length = species.Length Then
                For i = 0 To species.Length - 1
                    species(i).category = savedCategories(i)
                Next
            End If

            If Not IsNothing(cfg("uncFile")) Then txtUncData.Text = cfg("uncFile").Value

            ' Unlike the concentration check, this prompt is shown even before the form is
            ' `loaded`.
            If txtUncData.Text.Trim.Length = 0 Then
                MsgBox("Please specify an uncertainty file.")
                loadingFromConfig = False
                Exit Sub
            End If
            lastUncFile = txtUncData.Text.Substring(txtUncData.Text.LastIndexOf("\") + 1)

            If File.Exists(txtUncData.Text) Then
                OpenUncFile()
            Else
                MsgBox("Cannot find uncertainty file:" & vbCrLf & vbCrLf & txtUncData.Text)
                btnBrowseUnc_Click(Me, e)
                If File.Exists(txtUncData.Text) Then
                    OpenUncFile()
                Else
                    ' non-file exists, no data folder
                    loadingFromConfig = False
                    Exit Sub
                End If
            End If


            ' With `loaded` cleared, setting the option buttons does not trigger handlers that are
            ' gated on `loaded`. A missing key defaults to excluding samples and is written back
            ' to `cfg`.
            loaded = False
            If Not IsNothing(cfg("excludeMVSamples")) Then
                optExcludeMVSamples.Checked = CBool(cfg("excludeMVSamples").Value)
                optReplaceMVPoints.Checked = Not CBool(cfg("excludeMVSamples").Value)
                excludeMVSamples = CBool(cfg("excludeMVSamples").Value)
            Else
                optExcludeMVSamples.Checked = True
                excludeMVSamples = True
                cfg.Remove("excludeMVSamples")
                cfg.Add("excludeMVSamples", excludeMVSamples)
            End If
            loaded = True

            If Not IsNothing(cfg("missingValue")) Then
                txtMissingValue.Text = cfg("missingValue").Value.ToString
            Else
                txtMissingValue.Text = "-999"
            End If


            If Not IsNothing(cfg("outFileQual")) Then
                txtOutputFileQualifier.Text = cfg("outFileQual").Value
            End If

            ' `loaded` is cleared so the run-count, seed and factor-count handlers do not reset
            ' results, rebuild factor names or rewrite the seed entries while stored values are
            ' copied in. Blank seed text still passes the seed handler's guard.
            loaded = False
            txtNumBaseRuns.Text = cfg("numBaseRuns").Value
            ' A stored seed of -5 checks `chkRandomStart`, shows 5, and stores the boot seed as 5.
            ' A non-numeric seed unchecks nothing, blanks the box and stores the boot seed as
            ' "Random".
            If IsNumeric(cfg("baseRandomSeed").Value) Then
                ' if it is a negative number, assigned to random then make sure to set it to a positive number when running IXDEZO PMF
                chkRandomStart.Checked = Val(cfg("baseRandomSeed").Value) < 0
                txtSeedNumber.Text = Abs(Val(cfg("baseRandomSeed").Value))
                Dim S As Integer
                S = Abs(Val(cfg("baseRandomSeed").Value))
                If IsNothing(cfg("bootRandomSeed")) Then
                    cfg.Add("bootRandomSeed", S)
                Else
                    cfg("bootRandomSeed").Value = S
                End If
            Else
                chkRandomStart.Checked = True
                txtSeedNumber.Text = ""
                cfg("bootRandomSeed").Value = "Random"
            End If
            ' The seed box and its label are usable only when random start is off.
            txtSeedNumber.Enabled = Not chkRandomStart.Checked
            lblSeedNumber.Enabled = Not chkRandomStart.Checked
            txtNumBaseFactors.Text = cfg("numBaseFactors").Value

            loaded = True
            txtNumBootRuns.Text = cfg("numBootRuns").Value
            ' The boot seed box shows the value settled above: the positive seed or "Random".
            txtBootRandomSeed.Text = cfg("bootRandomSeed").Value
            txtMinCorr.Text = cfg("minCorr").Value
            txtBootBlockSize.Text = cfg("bootBlockSize").Value
            txtEMU.Text = cfg("EMU").Value
            txtEMU.Enabled = True
            txtEMU.BringToFront()

            ' Sets the begin/end time option from the stored flag; without the key, begin time is
            ' chosen and stored.
            If Not IsNothing(cfg("beginTime")) Then
                beginTime = CBool(cfg("beginTime").Value)
                optBeginTime.Checked = beginTime
                optEndTime.Checked = Not beginTime
            Else
                beginTime = True
                optBeginTime.Checked = beginTime
                cfg.Remove("beginTime")
                cfg.Add("beginTime", beginTime)
            End If


            ' The "chkFpeak1" key alone decides whether all five check boxes and five strengths
            ' are read. Without it, only the strengths get the defaults 0.5, -0.5, 1.0, -1.0 and
            ' 1.5, and no entries are added to `cfg`.
            If Not IsNothing(cfg("chkFpeak1")) Then
                chkFpeak1.Checked = CBool(cfg("chkFpeak1").Value)
                chkFpeak2.Checked = CBool(cfg("chkFpeak2").Value)
                chkFpeak3.Checked = CBool(cfg("chkFpeak3").Value)
                chkFpeak4.Checked = CBool(cfg("chkFpeak4").Value)
                chkFpeak5.Checked = CBool(cfg("chkFpeak5").Value)
                txtFpeak1.Text = cfg("txtFpeak1").Value
                txtFpeak2.Text = cfg("txtFpeak2").Value
                txtFpeak3.Text = cfg("txtFpeak3").Value
                txtFpeak4.Text = cfg("txtFpeak4").Value
                txtFpeak5.Text = cfg("txtFpeak5").Value
            Else
                txtFpeak1.Text = "0.5"
                txtFpeak2.Text = "-0.5"
                txtFpeak3.Text = "1.0"
                txtFpeak4.Text = "-1.0"
                txtFpeak5.Text = "1.5"
            End If

            If Not IsNothing(cfg("outputFileType")) Then
                ' The stored value is cast to `FileType` and selects the matching option button; a
                ' value matching none of the four cases leaves every option button unchanged.
                outputFileType = CType(cfg("outputFileType").Value, FileType)
                Select Case outputFileType
                    Case FileType.TXT
                        optTabDelimited.Checked = True
                    Case FileType.CSV
                        optCommaDelimited.Checked = True
                    Case FileType.XLS
                        optExcelWorkbook.Checked = True
                    Case FileType.XLSX
                        optExcelXLSX.Checked = True
                End Select
            Else
                outputFileType = FileType.TXT
                optTabDelimited.Checked = True
                cfg.Remove("outputFileType")
                ' The default is stored as the integer form of `FileType.TXT`, the same form the
                ' cast above reads back.
                cfg.Add("outputFileType", CInt(outputFileType))
            End If

            If Not IsNothing(cfg("txtSelectedConstrainedBaseRun")) Then
                txtSelectedConstrainedBaseRun.Text = cfg("txtSelectedConstrainedBaseRun").Value
            Else
                ' Without a stored selection, base run "1" is used and saved.
                txtSelectedConstrainedBaseRun.Text = "1"
                cfg.Remove("txtSelectedConstrainedBaseRun")
                cfg.Add("txtSelectedConstrainedBaseRun", txtSelectedConstrainedBaseRun.Text)
            End If

#Region "Constrained PMF controls"
            loaded = True

            If Not IsNothing(cfg("txtNumConstrainedBootRuns")) Then
                txtNumConstrainedBootRuns.Text = cfg("txtNumConstrainedBootRuns").Value
            Else
                txtNumConstrainedBootRuns.Text = "20"
                cfg.Remove("txtNumConstrainedBootRuns")
                cfg.Add("txtNumConstrainedBootRuns", txtNumConstrainedBootRuns.Text)
            End If
            ' Constrained and Fpeak bootstrap seeds are never read from `cfg`; each restore resets
            ' them to "Random".
            txtConstrainedBootRandomSeed.Text = "Random"
            If Not IsNothing(cfg("txtConstrainedMinCorr")) Then
                txtConstrainedMinCorr.Text = cfg("txtConstrainedMinCorr").Value
            Else
                txtConstrainedMinCorr.Text = "0.6"
                cfg.Remove("txtConstrainedMinCorr")
                cfg.Add("txtConstrainedMinCorr", txtConstrainedMinCorr.Text)
            End If
            If Not IsNothing(cfg("txtConstrainedBootBlockSize")) Then
                txtConstrainedBootBlockSize.Text = cfg("txtConstrainedBootBlockSize").Value
            Else
                ' A missing constrained block size copies the base bootstrap block size; the Fpeak
                ' block size below does the same.
                txtConstrainedBootBlockSize.Text = txtBootBlockSize.Text
                cfg.Remove("txtConstrainedBootBlockSize")
                cfg.Add("txtConstrainedBootBlockSize", txtConstrainedBootBlockSize.Text)
            End If
#End Region

#Region "PMF_Fpeak"
            If Not IsNothing(cfg("txtNumFpeakBootRuns")) Then
                txtNumFpeakBootRuns.Text = cfg("txtNumFpeakBootRuns").Value
            Else
                txtNumFpeakBootRuns.Text = "20"
                cfg.Remove("txtNumFpeakBootRuns")
                cfg.Add("txtNumFpeakBootRuns", txtNumFpeakBootRuns.Text)
            End If
            txtFpeakBootRandomSeed.Text = "Random"
            If Not IsNothing(cfg("txtFpeakMinCorr")) Then
                txtFpeakMinCorr.Text = cfg("txtFpeakMinCorr").Value
            Else
                txtFpeakMinCorr.Text = "0.6"
                cfg.Remove("txtFpeakMinCorr")
                cfg.Add("txtFpeakMinCorr", txtFpeakMinCorr.Text)
            End If
            If Not IsNothing(cfg("txtFpeakBootBlockSize")) Then
                txtFpeakBootBlockSize.Text = cfg("txtFpeakBootBlockSize").Value
            Else
                txtFpeakBootBlockSize.Text = txtBootBlockSize.Text
                cfg.Remove("txtFpeakBootBlockSize")
                cfg.Add("txtFpeakBootBlockSize", txtFpeakBootBlockSize.Text)
            End If
#End Region

            ' Both check boxes default to checked when their keys are missing, and that default is
            ' stored.
            If Not IsNothing(cfg("chkOutputLowestQ")) Then
                chkOutputLowestQ.Checked = CBool(cfg("chkOutputLowestQ").Value)
            Else
                chkOutputLowestQ.Checked = True
                cfg.Remove("chkOutputLowestQ")
                cfg.Add("chkOutputLowestQ", chkOutputLowestQ.Checked)
            End If

            If Not IsNothing(cfg("chkOverwriteWarning")) Then
                chkOverwriteWarning.Checked = CBool(cfg("chkOverwriteWarning").Value)
            Else
                chkOverwriteWarning.Checked = True
                cfg.Remove("chkOverwriteWarning")
                cfg.Add("chkOverwriteWarning", chkOverwriteWarning.Checked)
            End If


            ' Expressions and constraints are loaded only after both data files have been opened.
            GetExpressions()
            GetConstraints()

            ' Missing-value handling is applied only when both concentration and uncertainty data
            ' were read.
            If haveConData And haveUncData Then
                ApplyMissingValues()
            End If

            UpdateFactorNamesGrid()
            ' Row headers are numbered from one, so the first factor-name row reads "Run 1".
            For i As Integer = 1 To dgvFactorNames.Rows.Count
                dgvFactorNames.Rows(i - 1).HeaderCell.Value = "Run " & i.ToString
            Next i

            ' File names are derived again because the browse dialogs above may have replaced
            ' either path.
            lastConcFile = txtConcData.Text.Substring(txtConcData.Text.LastIndexOf("\") + 1)
            lastUncFile = txtUncData.Text.Substring(txtUncData.Text.LastIndexOf("\") + 1)
            loadingFromConfig = False

            dirtyCfgData = False
        End If


    End Sub

    ''' <summary>
    ''' Like the other setting handlers below, this one ignores changes made while `loaded` is
    ''' clear. It removes the key before adding it, so the entry ends up holding the new text, and
    ''' marks the configuration as unsaved.
    ''' </summary>
    Private Sub txtOutputFolder_TextChanged(sender As Object, e As EventArgs) Handles txtOutputFolder.TextChanged
        If Not loaded Then Return

        cfg.Remove("outFolder")
        cfg.Add("outFolder", txtOutputFolder.Text)
        dirtyCfgData = True

    End Sub

    Private Sub txtOutputFileQualifier_TextChanged(sender As Object, e As EventArgs) Handles txtOutputFileQualifier.TextChanged
        If Not loaded Then Return

        cfg.Remove("outFileQual")
        cfg.Add("outFileQual", txtOutputFileQualifier.Text)
        dirtyCfgData = True

    End Sub

    ''' <summary>
    ''' Every result flag is cleared before `CheckStatus`, so the status shown reflects that no
    ''' results exist for the new run count.
    ''' </summary>
    Private Sub txtNumBaseRuns_TextChanged(sender As Object, e As EventArgs) Handles txtNumBaseRuns.TextChanged
        If Not loaded Then Return

        ' reset outputs when configuration changes
        haveBaseResults = False
        haveBootResults = False
        haveBaseBSDISPResults = False
        haveBaseDISPResults = False
        haveFpeakResults = False
        haveFpeakBootResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveConstrainedBSDISPResults = False

        CheckStatus()

        ' if the number of base runs changes then the number of factor names changes
        cfg.Remove("numBaseRuns")
        cfg.Add("numBaseRuns", txtNumBaseRuns.Text)

        ' Factor names are stored per run, so the name table is rebuilt and the grid refreshed
        ' after the new count is stored.
        RebuildFactorNames()
        UpdateFactorNamesGrid()

        dirtyCfgData = True

    End Sub

    ''' <summary>
    ''' Returns early only when not `loaded` and the text is non-empty. Blank text is processed even
    ''' during a restore and stores a seed of 0 (or -0) for both base and boot runs.
    ''' </summary>
    Private Sub txtSeedNumber_TextChanged(sender As Object, e As EventArgs) Handles txtSeedNumber.TextChanged
        If Not loaded AndAlso txtSeedNumber.Text <> "" Then Return

        ' Values above 1000 are replaced with 1000, which raises this handler again with the
        ' capped text.
        If CInt(Val(txtSeedNumber.Text)) > 1000 Then
            txtSeedNumber.Text = 1000
            MessageBox.Show("Seed Number must be less than 1000.", "PMFx", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' `CInt` rounds the `Val` result, so "7.6" becomes "8". That change raises the handler
            ' again, and on that pass "8" is stored.
            If CInt(Val(txtSeedNumber.Text)) <> 0 Then
                txtSeedNumber.Text = CInt(Val(txtSeedNumber.Text))
            Else
                txtSeedNumber.Text = ""
            End If

            cfg.Remove("baseRandomSeed")
            cfg.Remove("bootRandomSeed")

            ' With random start checked, both seeds are stored negated; the restore reads a
            ' negative seed back as a checked `chkRandomStart`.
            If chkRandomStart.Checked Then
                cfg.Add("baseRandomSeed", -CInt(Val(txtSeedNumber.Text)))
                cfg.Add("bootRandomSeed", -CInt(Val(txtSeedNumber.Text)))
            Else
                cfg.Add("baseRandomSeed", CInt(Val(txtSeedNumber.Text)))
                cfg.Add("bootRandomSeed", CInt(Val(txtSeedNumber.Text)))
            End If

            ' The sign has already been stored by this point, so unchecking random start here does
            ' not change the stored values.
            If txtSeedNumber.Enabled Then chkRandomStart.Checked = False

            dirtyCfgData = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the base-run handler, and also refreshes factor colours because the factor count
    ''' determines how many are needed.
    ''' </summary>
    Private Sub txtNumBaseFactors_TextChanged(sender As Object, e As EventArgs) Handles txtNumBaseFactors.TextChanged
        If Not loaded Then Return

        ' reset outputs when configuration changes
        haveBaseResults = False
        haveBootResults = False
        haveBaseBSDISPResults = False
        haveBaseDISPResults = False
        haveFpeakResults = False
        haveFpeakBootResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveConstrainedBSDISPResults = False

        CheckStatus()

        ' if the number of base factors changes then the number of factor names changes
        cfg.Remove("numBaseFactors")
        cfg.Add("numBaseFactors", txtNumBaseFactors.Text)

        RebuildFactorNames()
        UpdateFactorNamesGrid()
        GetFactorColors()
        dirtyCfgData = True

    End Sub

    Private Sub txtNumBootRuns_TextChanged(sender As Object, e As EventArgs) Handles txtNumBootRuns.TextChanged
        If Not loaded Then Return

        cfg.Remove("numBootRuns")
        cfg.Add("numBootRuns", txtNumBootRuns.Text)
        dirtyCfgData = True

    End Sub

    Private Sub txtMinCorr_TextChanged(sender As Object, e As EventArgs) Handles txtMinCorr.TextChanged
        If Not loaded Then Return

        cfg.Remove("minCorr")
        cfg.Add("minCorr", txtMinCorr.Text)
        dirtyCfgData = True

    End Sub

    ''' <summary>
    ''' The new block size is copied into the constrained and Fpeak block-size boxes, which keeps
    ''' all three equal.
    ''' </summary>
    Private Sub txtBootBlockSize_TextChanged(sender As Object, e As EventArgs) Handles txtBootBlockSize.TextChanged
        If Not loaded Then Return

        cfg.Remove("bootBlockSize")
        cfg.Add("bootBlockSize", txtBootBlockSize.Text)

        txtConstrainedBootBlockSize.Text = txtBootBlockSize.Text
        txtFpeakBootBlockSize.Text = txtBootBlockSize.Text

    End Sub

    Private Sub btnBrowseConfig_Click(sender As Object, e As EventArgs) Handles btnBrowseConfig.Click
        ' Without a backslash in the current path, the dialog starts in the IXDEZO PMF Data folder
        ' under My Documents. Otherwise it starts in the path's folder: InStrRev gives 5 for
        ' "C:\a\b.cfg", so the folder is "C:\a\".
        If Not txtConfigFile.Text.Contains("\") Then
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\IXDEZO PMF\Data"
        Else
            OpenFileDialog1.InitialDirectory = txtConfigFile.Text.Substring(0, InStrRev(txtConfigFile.Text, "\"))
        End If

        OpenFileDialog1.Title = "Select or Create a Configuration File"
        OpenFileDialog1.FileName = vbNullString
        ' The file need not exist, so a new name can be typed to create a configuration; filter
        ' index 2 selects the cfg filter.
        OpenFileDialog1.CheckFileExists = False
        OpenFileDialog1.Filter = "all files (*.*)|*.*|cfg files (*.cfg)|*.cfg"
        OpenFileDialog1.FilterIndex = 2

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The save prompt appears only when there are unsaved changes and concentration data
            ' is loaded.
            If dirtyCfgData = True And haveConData Then
                Dim result As DialogResult
                result = MessageBox.Show("Current configuration has been changed." & "  Would you like to save it first?",
                                         "Save Configation?",
                                         MessageBoxButtons.YesNoCancel)
                Select Case result
                    Case Windows.Forms.DialogResult.Yes
                        btnSaveConfig_Click(Me, e)
                    ' Choosing No continues to the new configuration without saving, so the
                    ' current edits are not written.
                    Case Windows.Forms.DialogResult.No
                        ' do not abandon changes
                    Case Windows.Forms.DialogResult.Cancel
                        ' return to form

                        Exit Sub

                End Select
            End If

            txtConfigFile.Text = OpenFileDialog1.FileName
            ' Loading starts as soon as a path is chosen, whether or not the file exists yet.
            btnLoadConfig_Click(Me, e)
        Else
            ' Closing the dialog without choosing a file only sets `neverMind`.
            neverMind = True
        End If


    End Sub

    ''' <summary>
    ''' Reads the concentration data and resets everything that depends on it. The existence check
    ''' uses the text box path, but the data is read from the path stored under "concFile".
    ''' </summary>
    Sub OpenConFile()
        If Not File.Exists(txtConcData.Text) Then Exit Sub

        Dim CsvFileName As String

        If IsNothing(cfg("concFile")) Then
            Exit Sub
        End If

        CsvFileName = cfg("concFile").Value.ToLower

        ' The lowercased stored path routes ".xls" and ".xlsx" files to the Excel reader; every
        ' other extension goes through the dropdown setup and the text reader.
        If CsvFileName.EndsWith("xls") Or CsvFileName.EndsWith("xlsx") Then
            ReadConExcel(cfg("concFile").Value, True)
            PopulateSampleID()
        Else

            PopulateDropDowns(cfg("concFile").Value)
            ReadConText(cfg("concFile").Value, True)
            PopulateSampleID()
            lblConcWorksheetName.Visible = False
        End If

        ' After a read, the selected time range covers every entry in `allTimes`.
        idxMinSelTime = 0
        idxMaxSelTime = allTimes.Length - 1

        ' When the user opens a new concentration file directly rather than through a restore, the
        ' uncertainty file, output settings, configuration path and grids are cleared. `neverMind`
        ' stays set while this happens.
        If Not loadingFromConfig Then
            neverMind = True
            txtUncData.Text = ""
            lblUncWorksheetName.Visible = False
            txtOutputFolder.Text = ""
            txtOutputFileQualifier.Text = ""
            txtConfigFile.Text = ""
            dirtyCfgData = False
            txtMissingValue.Text = "-999"
            optExcludeMVSamples.Checked = True
            dgvExpressions.Rows.Clear()
            dgvBaseBSDISP.Rows.Clear()
            dgvConstrainedBSDISP.Rows.Clear()
            constraints.Clear()
            dtFactorNames.Clear()
            neverMind = False
        End If

        ' Uncertainty data and all results are marked absent after every read. This is why
        ' `RestoreFromCfg` must open the uncertainty file after this call.
        haveUncData = False
        haveBaseResults = False
        haveBootResults = False
        haveBaseBSDISPResults = False
        haveBaseDISPResults = False
        haveFpeakResults = False
        haveFpeakBootResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveConstrainedBSDISPResults = False
        ' With neither dates nor IDs, the site list is shown but disabled. With dates but no IDs,
        ' the overlay replaces the list. With IDs, the list, "all" control and vertical lines are
        ' enabled, and the lines are switched on.
        If Not haveDates And Not haveIDs Then
            SelectedSiteListBox.Visible = True
            SiteListOverlay.Visible = False
            SelectedSiteListBox.Enabled = False
            SiteListAll.Enabled = False
            showVerticalLines.Checked = False
            showVerticalLines.Enabled = False
        ElseIf Not haveIDs Then
            SelectedSiteListBox.Enabled = False
            SiteListAll.Enabled = False
            showVerticalLines.Checked = False
            showVerticalLines.Enabled = False
            SelectedSiteListBox.Visible = False
            SiteListOverlay.Visible = True
        Else
            SelectedSiteListBox.Visible = True
            SiteListOverlay.Visible = False
            SelectedSiteListBox.Enabled = True
            SiteListAll.Enabled = True
            showVerticalLines.Checked = True
            showVerticalLines.Enabled = True
            showVerticalLines.Checked = True
        End If

        ' The concentration data counts as unchanged once it has been read, and `CheckStatus` then
        ' refreshes the form's state.
        conDataDirty = False
        CheckStatus()

    End Sub


End Class
