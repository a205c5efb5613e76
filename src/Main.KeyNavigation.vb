' Handles the main form's keyboard navigation, shutdown, input-file selection and
' configuration-file fields. Arrow keys either click the time-series step buttons or slide the
' selected sample one place in the selSample flags, redraw the matching contributions graph and
' write that sample's values into the status labels tssl1 to tssl6. The browse, KeyUp and
' TextChanged handlers share the cfg entries, the dirty flags and the have... flags: the text is
' set first, its TextChanged handler records the path and clears state, and only then is the file
' opened and CheckStatus run. Closing and Exit both save notes, offer to save a changed
' configuration, ask a running job to stop and then end the process.
Option Strict Off
Option Explicit On
Imports System.Windows
Imports System.Threading

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On the three profile/contribution sub-tabs the redraw and status update run for every key
    ''' pressed there, not only the arrows.
    ''' </summary>
    Private Sub Main_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Index of the newly selected sample; -1 means no move happened, so the status labels are
        ' left as they were.
        Dim x As Integer = -1

        ' currentSubTab holds the tab page name, so these string comparisons choose the branch.
        If currentSubTab = "tpgConcentrationTimeSeries" Then
            Select Case e.KeyCode
                Case Keys.Left
                    ' PerformClick sends the arrow to the same code the on-screen step buttons
                    ' run, and Handled stops the key from also reaching the focused control.
                    btnLeft.PerformClick()
                    e.Handled = True
                Case Keys.Right
                    btnRight.PerformClick()
                    e.Handled = True
            End Select

        ElseIf currentSubTab = "tpgProfilesContributions" Then
            Select Case e.KeyCode
                Case Keys.Left
                    ' Left moves every selection flag one place lower. Example with [F,T,F,F]: j=0
                    ' copies T to index 0 and sets x=0, j=1 and j=2 copy F, and the last flag is
                    ' cleared, giving [T,F,F,F]. When sample 0 is already selected nothing moves
                    ' and x stays -1.
                    If Not selSample(0) Then
                        ' selSample is walked with currentGraphData.Length as its length, so both
                        ' must cover the same samples. When more than one flag is set, x ends at
                        ' the highest selected index.
                        For j = 0 To currentGraphData.Length - 2
                            selSample(j) = selSample(j + 1)
                            If selSample(j) Then x = j
                        Next
                        selSample(currentGraphData.Length - 1) = False
                    End If
                    e.Handled = True
                Case Keys.Right
                    ' Right is the mirror case. The loop runs from the top down so each flag is
                    ' copied before it is overwritten, and x ends at the lowest selected index.
                    ' Nothing moves when the last sample is already selected.
                    If Not selSample(currentGraphData.Length - 1) Then
                        For j = currentGraphData.Length - 1 To 1 Step -1
                            selSample(j) = selSample(j - 1)
                            If selSample(j) Then x = j
                        Next
                        selSample(0) = False
                    End If
                    e.Handled = True
            End Select
            ' The graph is redrawn with the shifted flags before the labels are filled, and
            ' currentRun is 1-based.
            UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)
            If x >= 0 Then
                ' With both IDs and dates, the ID and the time get labels of their own, so the
                ' values start at tssl3. Otherwise a single label shows either the ID or the date,
                ' and the values start at tssl2.
                If (haveIDs And haveDates) Then
                    tssl1.ForeColor = Color.Black
                    tssl1.Text = "Sample ID:  " + sampleID(x)
                    tssl1.Visible = True
                    tssl2.ForeColor = Color.Black
                    ' dateFormat and timeFormat are joined with a space into one pattern for the
                    ' VB Format call.
                    tssl2.Text = "Sample Time:  " + Format(currentGraphData(x).sampleDT, dateFormat & " " & timeFormat)
                    tssl2.Visible = True
                    ' A total variable is in use only when cfg("totalVar") is non-empty. Loading a
                    ' different concentration file resets it to "".
                    If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                        tssl3.ForeColor = Color.Black
                        ' {0,8:F5} gives five decimals right-aligned in eight characters. For
                        ' example, 3.14159265 becomes " 3.14159".
                        tssl3.Text = "Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                        tssl3.Visible = True
                        tssl4.ForeColor = Color.Black
                        tssl4.Text = "Total Variable = " + cfg("totalVar").Value
                        tssl4.Visible = True
                        tssl5.ForeColor = Color.Black
                        ' speciesFactors is indexed by the species row returned from
                        ' LookupModSpeciesName and by a 0-based factor column. For example,
                        ' currentFactor = 3 reads column 2 of run base(currentRun - 1).
                        tssl5.Text = "Species Factor = " & base(currentRun - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1)
                        tssl5.Visible = True
                        tssl6.Visible = False
                    ElseIf useMassUnits Then
                        tssl3.ForeColor = Color.Black
                        tssl3.Text = "Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                        tssl3.Visible = True
                    Else
                        tssl3.ForeColor = Color.Black
                        tssl3.Text = "Contribution = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                        tssl3.Visible = True
                        tssl4.Visible = False
                        tssl5.Visible = False
                        tssl6.Visible = False
                    End If
                Else
                    ' When dates exist without IDs, the date and time stand in for the sample
                    ' name. In every other case the graph point's own sampleID is shown.
                    If haveIDs Or Not haveDates Then
                        tssl1.ForeColor = Color.Black
                        tssl1.Text = "Sample ID:  " + currentGraphData(x).sampleID
                        tssl1.Visible = True
                    Else
                        tssl1.ForeColor = Color.Black
                        tssl1.Text = Format(currentGraphData(x).dateTime, dateFormat & " " & timeFormat)
                        tssl1.Visible = True
                    End If
                    If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                        tssl2.ForeColor = Color.Black
                        tssl2.Text = "Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                        tssl2.Visible = True
                        tssl3.ForeColor = Color.Black
                        tssl3.Text = "Total Variable = " + cfg("totalVar").Value
                        tssl3.Visible = True
                        tssl4.ForeColor = Color.Black
                        tssl4.Text = "Species Factor = " & base(currentRun - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1)
                        tssl4.Visible = True
                        tssl5.Visible = False
                        tssl6.Visible = False
                    ElseIf useMassUnits Then
                        tssl2.ForeColor = Color.Black
                        tssl2.Text = "Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                        tssl2.Visible = True
                    Else
                        tssl2.ForeColor = Color.Black
                        tssl2.Text = "Contribution = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                        tssl2.Visible = True
                        tssl3.Visible = False
                        tssl4.Visible = False
                        tssl5.Visible = False
                        tssl6.Visible = False
                    End If
                End If
            End If
        ElseIf currentSubTab = "tpgFpeakProfilesContribs" Then
            Select Case e.KeyCode
                Case Keys.Left
                    If Not selSample(0) Then
                        For j = 0 To currentGraphData.Length - 2
                            selSample(j) = selSample(j + 1)
                            If selSample(j) Then x = j
                        Next
                        selSample(currentGraphData.Length - 1) = False
                    End If
                    e.Handled = True
                Case Keys.Right
                    If Not selSample(currentGraphData.Length - 1) Then
                        For j = currentGraphData.Length - 1 To 1 Step -1
                            selSample(j) = selSample(j - 1)
                            If selSample(j) Then x = j
                        Next
                        selSample(0) = False
                    End If
                    e.Handled = True
            End Select
            ' The Fpeak graph is keyed by the 1-based currentFpeak. On this tab each point's
            ' xValue holds the base result and yValue the Fpeak result, which is why two values
            ' are shown below.
            UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)
            If x >= 0 Then
                tssl1.ForeColor = Color.Black
                If haveIDs Or Not haveDates Then
                    ' Unlike the base-run tab, the ID here comes from the sampleID array, not from
                    ' the graph point.
                    tssl1.Text = "Sample ID:  " + sampleID(x)
                Else
                    tssl1.Text = Format(currentGraphData(x).dateTime, dateFormat & " " & timeFormat)
                End If
                tssl1.Visible = True
                If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Total Variable = " + cfg("totalVar").Value
                    tssl3.Visible = True
                    tssl4.ForeColor = Color.Black
                    ' Species factors are taken from the Fpeak run fpeak(currentFpeak - 1), not
                    ' from a base run.
                    tssl4.Text = "Species Factor = " & fpeak(currentFpeak - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1)
                    tssl4.Visible = True
                    tssl5.Visible = False
                    tssl6.Visible = False
                ElseIf useMassUnits Then
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Base Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Fpeak Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).yValue)
                    tssl3.Visible = True
                    tssl4.Visible = False
                    tssl5.Visible = False
                    tssl6.Visible = False
                Else
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Base Contribution = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Fpeak Contribution = " + String.Format("{0,8:F5}", currentGraphData(x).yValue)
                    tssl3.Visible = True
                    tssl4.Visible = False
                    tssl5.Visible = False
                    tssl6.Visible = False
                End If
            End If
        ElseIf currentSubTab = "tpgConstrainedProfilesContributions" Then
            Select Case e.KeyCode
                Case Keys.Left
                    If Not selSample(0) Then
                        For j = 0 To currentGraphData.Length - 2
                            selSample(j) = selSample(j + 1)
                            If selSample(j) Then x = j
                        Next
                        selSample(currentGraphData.Length - 1) = False
                    End If
                    e.Handled = True
                Case Keys.Right
                    If Not selSample(currentGraphData.Length - 1) Then
                        For j = currentGraphData.Length - 1 To 1 Step -1
                            selSample(j) = selSample(j - 1)
                            If selSample(j) Then x = j
                        Next
                        selSample(0) = False
                    End If
                    e.Handled = True
            End Select
            ' The constrained graph is drawn against the base run held in constrainedBaseRun, and
            ' the species factor below is read from that same base run.
            UpdateConstrainedFactorContributionsGraph(constrainedBaseRun, currentFactor, False, Nothing)
            If x >= 0 Then
                tssl1.ForeColor = Color.Black
                If haveIDs Or Not haveDates Then
                    tssl1.Text = "Sample ID:  " + sampleID(x)
                Else
                    tssl1.Text = Format(currentGraphData(x).dateTime, dateFormat & " " & timeFormat)
                End If
                tssl1.Visible = True
                If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Total Variable = " + cfg("totalVar").Value
                    tssl3.Visible = True
                    tssl4.ForeColor = Color.Black
                    tssl4.Text = "Species Factor = " & base(constrainedBaseRun - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1)
                    tssl4.Visible = True
                    tssl5.Visible = False
                    tssl6.Visible = False
                ElseIf useMassUnits Then
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Base Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    ' On this tab yValue holds the constrained result that is paired with the base
                    ' xValue.
                    tssl3.Text = "Constrained Concentration = " + String.Format("{0,8:F5}", currentGraphData(x).yValue)
                    tssl3.Visible = True
                    tssl4.Visible = False
                    tssl5.Visible = False
                    tssl6.Visible = False
                Else
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Base Contribution = " + String.Format("{0,8:F5}", currentGraphData(x).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Constrained Contribution = " + String.Format("{0,8:F5}", currentGraphData(x).yValue)
                    tssl3.Visible = True
                    tssl4.Visible = False
                    tssl5.Visible = False
                    tssl6.Visible = False
                End If
            End If
        End If

        ' Shift only sets the shiftKeyPressed flag. This check runs after the sub-tab branches, so
        ' it applies on every tab.
        If e.KeyCode = Keys.ShiftKey Then
            shiftKeyPressed = True
        End If

    End Sub

    ''' <summary>
    ''' Waits in a loop while Application.DoEvents keeps the UI responsive, so events can run before
    ''' this returns.
    ''' </summary>
    Sub Pause(ByVal seconds As Single)
        Dim stoptime As Double
        Dim starttime As Double

        ' DateAndTime.Timer counts seconds since midnight and wraps to zero.
        starttime = DateAndTime.Timer
        ' A wait that would cross midnight returns at once, because after the wrap the timer would
        ' never reach stoptime. For example, seconds = 5 at timer 86398 exceeds 86395, so no pause
        ' happens.
        If starttime > 86400 - seconds Then Exit Sub
        stoptime = starttime + seconds
        Do While DateAndTime.Timer < stoptime
            Application.DoEvents()
        Loop
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Notes are saved on every close, before the configuration prompt, so they are kept even
        ' if the close is cancelled.
        btnSaveNotes_Click(Me, e)

        If dirtyCfgData Then
            ' Yes saves through the same handler as the Save button, No falls through to shutdown,
            ' and Cancel keeps the form open.
            Dim Ans As System.Windows.Forms.DialogResult = MessageBox.Show("Current configuration has been changed.  Would you like to save it first?", "Save Configation?", MessageBoxButtons.YesNoCancel)
            Select Case Ans
                Case System.Windows.Forms.DialogResult.Yes
                    btnSaveConfig_Click(Me, e)
                Case System.Windows.Forms.DialogResult.No

                Case System.Windows.Forms.DialogResult.Cancel
                    ' Setting e.Cancel is what stops the form from closing. Exit Sub alone would
                    ' only skip the rest of this handler.
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        If runInProgress Then
            ' A running job is asked to stop through stopButtonPressed, and messages are pumped so
            ' it can react. The wait ends when runInProgress clears or after two seconds, and the
            ' process then ends either way.
            Dim endTime As DateTime = Now.AddSeconds(2)
            stopButtonPressed = True
            While runInProgress
                Application.DoEvents()
                If Now >= endTime Then Exit While
            End While
        End If

        End

    End Sub

    ''' <summary>
    ''' Runs the same shutdown steps as FormClosing. Here Cancel simply returns, because no close is
    ''' pending.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        btnSaveNotes_Click(Me, e)

        If dirtyCfgData Then
            Dim Ans As System.Windows.Forms.DialogResult = MessageBox.Show("Current configuration has been changed.  Would you like to save it first?", "Save Configation?", MessageBoxButtons.YesNoCancel)
            Select Case Ans
                Case System.Windows.Forms.DialogResult.Yes
                    btnSaveConfig_Click(Me, e)
                Case System.Windows.Forms.DialogResult.No

                Case System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        If runInProgress Then
            Dim endTime As DateTime = Now.AddSeconds(2)
            stopButtonPressed = True
            While runInProgress
                Application.DoEvents()
                If Now >= endTime Then Exit While
            End While
        End If

        End

    End Sub

    Private Sub btnBrowseConc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseConc.Click
        ' Clearing txtUncData fires its TextChanged handler, which blanks cfg("uncFile"), so the
        ' uncertainty file must be chosen again after a new concentration file.
        ResetDropDowns()
        txtUncData.Text = ""
        ' A bare config name with no folder starts the dialog in the application's Data folder
        ' under Documents. Otherwise the dialog starts in the config file's folder.
        If Not txtConfigFile.Text.Contains("\") Then
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Data"
        Else
            ' InStrRev gives the 1-based position of the last backslash, so the Substring keeps
            ' that backslash. For example, C:\a\b.cfg gives position 5 and C:\a\.
            OpenFileDialog1.InitialDirectory = txtConfigFile.Text.Substring(0, InStrRev(txtConfigFile.Text, "\"))
        End If
        OpenFileDialog1.FileName = Nothing
        OpenFileDialog1.Title = "Select Concentration Data File"
        OpenFileDialog1.Filter = "all files (*.*)|*.*|xls files (*.xls)|*.xls|csv files (*.csv)|*.csv|txt files (*.txt)|*.txt|dat files (*.dat)|*.dat"
        ' currentFilterIndex remembers the last filter used, so both browse dialogs reopen with
        ' the same file type.
        OpenFileDialog1.FilterIndex = currentFilterIndex
        OpenFileDialog1.CheckFileExists = True
        Dim Ans As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog()
        If Ans = DialogResult.OK Then
            inputDataAnalyzed = False
            currentFilterIndex = OpenFileDialog1.FilterIndex
            ' Setting the text runs txtConcData_TextChanged first, which updates cfg("concFile")
            ' and clears haveConData, before OpenConFile loads the file below.
            txtConcData.Text = OpenFileDialog1.FileName
            If IO.File.Exists(txtConcData.Text) Then
                ' Only the file name after the last backslash is compared with lastConcFile. A
                ' different name drops the total variable, expressions, BS-DISP rows, constraints
                ' and factor names, since they refer to the old data's species.
                If lastConcFile <> txtConcData.Text.Substring(txtConcData.Text.LastIndexOf("\") + 1) Then
                    cfg.Remove("totalVar")
                    cfg.Add("totalVar", "")
                    dgvExpressions.Rows.Clear()
                    dgvBaseBSDISP.Rows.Clear()
                    dgvConstrainedBSDISP.Rows.Clear()
                    constraints.Clear()
                    dtFactorNames.Clear()
                End If
                ' Removing before adding keeps one entry per key. The worksheet name is reset for
                ' any file, including a reload of the same one.
                cfg.Remove("concSheet")
                cfg.Add("concSheet", "")
                lblConcWorksheetName.Visible = False
                cfg.Remove("EMU")
                ' EMU is reset to 0 on each new data file, and the text box is refreshed from cfg
                ' so the two match.
                cfg.Add("EMU", 0)
                txtEMU.Text = cfg("EMU").Value

                OpenConFile()
            End If
            CheckStatus()
        End If
    End Sub

    Private Sub btnBrowseUnc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseUnc.Click
        If Not txtConfigFile.Text.Contains("\") Then
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Data"
        Else
            OpenFileDialog1.InitialDirectory = txtConfigFile.Text.Substring(0, InStrRev(txtConfigFile.Text, "\"))
        End If
        OpenFileDialog1.Title = "Select Uncertainty Data File"
        OpenFileDialog1.FileName = Nothing
        OpenFileDialog1.Filter = "all files (*.*)|*.*|xls files (*.xls)|*.xls|csv files (*.csv)|*.csv|txt files (*.txt)|*.txt|dat files (*.dat)|*.dat"
        OpenFileDialog1.FilterIndex = currentFilterIndex
        OpenFileDialog1.CheckFileExists = True
        Dim Ans As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog()
        If Ans = DialogResult.OK Then
            inputDataAnalyzed = False
            currentFilterIndex = OpenFileDialog1.FilterIndex
            ' Setting the text runs txtUncData_TextChanged unless neverMind is set. Unlike the
            ' concentration path, the derived grids and constraints are kept here.
            txtUncData.Text = OpenFileDialog1.FileName
            cfg.Remove("uncSheet")
            cfg.Add("uncSheet", "")
            lblUncWorksheetName.Visible = False
            cfg.Remove("EMU")
            cfg.Add("EMU", 0)
            txtEMU.Text = cfg("EMU").Value

            OpenUncFile()

            CheckStatus()
        End If

    End Sub

    Private Sub btnBrowseOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseOutput.Click
        ' An output name without a backslash is taken to be relative to the Output folder under
        ' Documents. For example, run1 becomes that folder plus \run1, and the text box is
        ' rewritten to that full path before the dialog opens.
        If txtOutputFolder.Text.Length <> 0 Then
            If Not txtOutputFolder.Text.Contains("\") Then
                txtOutputFolder.Text = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Output\" & txtOutputFolder.Text.Trim
            End If
            FolderBrowserDialog1.SelectedPath = txtOutputFolder.Text
        Else
            FolderBrowserDialog1.SelectedPath = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Output"
        End If
        Dim Ans As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()
        If Ans = DialogResult.OK Then
            ' The text box changes only when the dialog is confirmed.
            txtOutputFolder.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    Private Sub txtConcData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConcData.KeyUp
        ' Runs on every key released in the box, not only on Enter.
        ResetDropDowns()
        If e.KeyCode.Equals(Keys.Enter) Then
            If IO.File.Exists(txtConcData.Text) Then
                ' The same file-change reset as the Browse button, but the worksheet name in
                ' cfg("concSheet") is left as it was.
                If lastConcFile <> txtConcData.Text.Substring(txtConcData.Text.LastIndexOf("\") + 1) Then
                    cfg.Remove("totalVar")
                    cfg.Add("totalVar", "")
                    dgvExpressions.Rows.Clear()
                    dgvBaseBSDISP.Rows.Clear()
                    dgvConstrainedBSDISP.Rows.Clear()
                    constraints.Clear()
                    dtFactorNames.Clear()
                End If
                cfg.Remove("EMU")
                cfg.Add("EMU", 0)
                txtEMU.Text = cfg("EMU").Value

                OpenConFile()
            End If
        End If
    End Sub

    Private Sub txtUncData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUncData.KeyUp
        ' On Enter the derived grids, constraints and factor names are cleared whether or not the
        ' typed file exists.
        If e.KeyCode.Equals(Keys.Enter) Then
            If IO.File.Exists(txtUncData.Text) Then
                OpenUncFile()
            End If
            dgvExpressions.Rows.Clear()
            dgvBaseBSDISP.Rows.Clear()
            dgvConstrainedBSDISP.Rows.Clear()
            constraints.Clear()
            dtFactorNames.Clear()
        End If
    End Sub

    Private Sub txtConcData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConcData.TextChanged

        ResetDropDowns()
        ' cfg("concFile") holds the path only while it names an existing file, and "" otherwise.
        If IO.File.Exists(txtConcData.Text) Then
            cfg.Remove("concFile")
            cfg.Add("concFile", txtConcData.Text)
        Else
            haveConData = False
            cfg.Remove("concFile")
            cfg.Add("concFile", "")
        End If

        ' Before the form has finished loading, only cfg is kept in step and the dirty flags are
        ' left alone.
        If Not loaded Then Exit Sub

        conDataDirty = True
        dirtyCfgData = True
        ' Any edit invalidates the loaded data and all base and bootstrap results. A file is
        ' loaded only by the Browse or Enter paths, after the text has been set.
        haveConData = False
        haveBaseResults = False
        haveBootResults = False

        CheckStatus()

    End Sub

    Private Sub txtUncData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUncData.TextChanged

        ' neverMind suppresses this whole handler, including the cfg update.
        If neverMind Then Exit Sub

        If IO.File.Exists(txtUncData.Text) Then
            cfg.Remove("uncFile")
            cfg.Add("uncFile", txtUncData.Text)
        Else
            haveUncData = False
            cfg.Remove("uncFile")
            cfg.Add("uncFile", "")
        End If

        If Not loaded Then Exit Sub

        ' Only the uncertainty flags are cleared here. Base and bootstrap results are kept, unlike
        ' in the concentration handler.
        uncDataDirty = True
        dirtyCfgData = True
        haveUncData = False

        CheckStatus()

    End Sub

    Private Sub btnSaveConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveConfig.Click

        ' The extension is added first, so both the dialog and cfg see the .cfg name.
        If Not txtConfigFile.Text.EndsWith(".cfg") Then txtConfigFile.Text += ".cfg"

        ' A name with no folder is confirmed through a save dialog that starts in the Data folder.
        ' Cancelling it returns without saving and leaves dirtyCfgData set.
        If Not txtConfigFile.Text.Contains("\") Then
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Data"
            SaveFileDialog1.Title = "Save Configuration File"
            SaveFileDialog1.FileName = txtConfigFile.Text
            SaveFileDialog1.CheckFileExists = False
            SaveFileDialog1.Filter = "all files (*.*)|*.*|cfg files (*.cfg)|*.cfg"
            SaveFileDialog1.FilterIndex = 2
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtConfigFile.Text = SaveFileDialog1.FileName
            Else
                Exit Sub
            End If
        End If

        ' The path is stored in cfg before SaveConfig, so the saved file records its own location.
        cfg.Remove("configFile")
        cfg.Add("configFile", txtConfigFile.Text)
        SaveConfig(txtConfigFile.Text)
        dirtyCfgData = False

        ' A copy also goes to the startup folder as DORRINIX.cfg. It is skipped when the chosen
        ' path contains that name anywhere.
        If Not cfg("configFile").Value.Contains("DORRINIX.cfg") Then SaveConfig(Application.StartupPath & "\DORRINIX.cfg")

    End Sub

    Private Sub txtConfigFile_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConfigFile.KeyUp

        If e.KeyCode.Equals(Keys.Enter) Then
            If IO.File.Exists(txtConfigFile.Text) Then
                ' The key event arguments are passed through to LoadConfig.
                LoadConfig(e)
            End If
        End If

    End Sub

    Private Sub txtConfigFile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfigFile.TextChanged

        ' Skipped while neverMind is set or before loading has finished.
        If neverMind OrElse Not loaded Then Exit Sub

        ' A path that does not exist leaves the previous cfg("configFile") unchanged, but
        ' CheckStatus still runs.
        If IO.File.Exists(txtConfigFile.Text) Then
            cfg.Remove("configFile")
            cfg.Add("configFile", txtConfigFile.Text)
        End If

        CheckStatus()

    End Sub

End Class
