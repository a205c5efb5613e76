Option Strict On
Option Explicit On
Imports System.IO
Imports System.Drawing
Imports System.Math
Imports System.ComponentModel
Imports System.Windows.Forms
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Buttons and Commands"

    Private Sub btnStartBootRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartBootRuns.Click
        runType = rnType.Boot
        If Not ValidateBootRunInput() Then Exit Sub
        If OverwriteCheckFail() Then Exit Sub

        SaveBootRunInput()
        If haveConData And haveUncData Then ApplyMissingValues()
        gbxBootRuns.Enabled = False ' disable the input and choice area for the bootstrap runs

        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        Dim j As Integer = 0
        currentFactor = 1 ' to avoid divide by zero error in UpdateEESConcentrationGraph after bootstrap runs of constrained model, currentFactor value is set to 0 (no factor selected)
        ' clear any results remaining from earlier runs
        haveBootResults = False
        haveBaseBSDISPResults = False ' leave results of unconstrained base run until first bs disp run finishes, since it will overwrite its save of those results
        bs = Nothing
        bsDisp = Nothing

        j = CInt(cfg("numBootRuns").Value)
        ' boot gets one slot per requested run. j is also the divisor for the progress value.
        ReDim boot(j - 1)


        ' The counts, data and parameter files must all be written before the model starts,
        ' because it reads them from the startup folder.
        WriteBSCounts3(CInt(cfg("bootBlockSize").Value), CInt(cfg("numBootRuns").Value), cfg("bootRandomSeed").Value)

        ' While runInProgress is set, dgvBaseRuns_RowEnter ignores row changes, so the current run
        ' cannot switch during the run.
        runInProgress = True
        CheckStatus()
        WritePmfData()
        WriteIniParam()

        ' The model writes its progress to this file in the startup folder.
        Dim statusFileName As String = Application.StartupPath & "\pmfstatus.txt"
        ' reinitialize the run status file
        If System.IO.File.Exists(statusFileName) Then
            Try
                System.IO.File.Delete(statusFileName)
            Catch
            End Try ' fails sometimes when Antivirus and/or system caching active
        End If

        If System.IO.File.Exists(Application.StartupPath & "\moreparams.txt") Then System.IO.File.Delete(Application.StartupPath & "\moreparams.txt")

        btnStopRuns.Enabled = True ' can't stop bclr or except these two buttons
        btnStopRuns.Focus()
        pgbRuns.Value = 5

        RunModel(j, pgbRuns)
        ' A run that fails CheckRunStatus is handled the same way as a user stop. The flag is
        ' reset so the next run is not killed at once.
        If stopButtonPressed = True OrElse CheckRunStatus() = False Then
            Me.Cursor = Windows.Forms.Cursors.Default
            stopButtonPressed = False
            haveBootResults = False
            haveBaseBSDISPResults = False ' leave results of unconstrained base run until first bs disp run finishes, since it will overwrite its save of those results
            MsgBox("Bootstrap runs terminated before completion.")
            ' The jump skips reading results but still reaches the cleanup that closes the process
            ' and re-enables the controls.
            GoTo EndRunQuitProcessing
        End If


        ' this resetting of currentrun to the selected base run after bootstrap runs was needed, since several bs runs include the base data series, which
        ' otherwise becomes the current run after bootstrap runs in the sense that it's the most recent results in the Profile dir. In turn, when last saved tab
        ' is selected on completion of bs runs and tab form loads, they pick up results of such a base run, not the selected base run.
        ' This fix solves that, not necessarily ideal, but better than before!
        '

        currentRun = selectedBootBaseRun
        UpdateCurrentRun()

        pgbRuns.Value = 90
        System.Windows.Forms.Application.DoEvents()

        ' writes next series of output files, with boot PMF profiles for each base run, a difference from N+1 series in single replicate runs
        CheckForOutputFolder()
        ReadPMFBootData()
        pgbRuns.Value = 93
        System.Windows.Forms.Application.DoEvents()

        ' reads boot residuals based on each base run because each base run corresponds to the associated reg file output, unlike the single replicate runs
        ReadPMFBootResiduals()

        ReadPMFReportTxt()
        haveBootResults = True
        ' have to pair base, boot, final and bootdisp factors since order of finish varies from run to run and even among series within a run
        PairBaseBootFactors()
        CalcDDP()
        pgbRuns.Value = 95
        System.Windows.Forms.Application.DoEvents()
        CalcBSStats()
        UpdateBootBoxPlotTab()
        UpdateErrorEstimationSummaryTab()

        If currentFactor > 0 Then

            UpdateEESConcentrationGraph(currentFactor, False)
        End If
        ' When the box does not hold a number, -9999 is passed as the maximum.
        Dim selectedIRMax As Single = CType(IIf((IsNumeric(tttbIRMax.Text)), Val(tttbIRMax.Text), -9999), Single)

        If (haveBootResults = True OrElse haveBaseBSDISPResults = True) OrElse haveBaseDISPResults Then

            If currentFactor > 0 Then

                UpdateEESIntervalRatioGraph(currentFactor, False, , selectedIRMax)
            End If
        End If


        If (outputFileType = FileType.XLS Or outputFileType = FileType.XLSX) Then
            WriteBootXls()
            WriteDiagXls()
        Else
            WriteProfileBootTxt()
        End If
        pgbRuns.Value = 97
        System.Windows.Forms.Application.DoEvents()

        WriteDiagTxt()
        rtbBaseDiag.LoadFile(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics.txt", RichTextBoxStreamType.PlainText)

        ' These tab stops are in pixels and line up the diagnostics columns. SelectionTabs applies
        ' only to the selected text, so all text is selected first.
        Dim intTabs(6) As Integer
        intTabs(0) = 330
        intTabs(1) = 420
        intTabs(2) = 510
        intTabs(3) = 600
        intTabs(4) = 690
        intTabs(5) = 780
        intTabs(6) = 870
        Dim tabs As Integer() = intTabs
        rtbBaseDiag.SelectAll()
        rtbBaseDiag.SelectionTabs = tabs
        rtbBaseDiag.Select(0, 0) 'Unselects the text

        ' The diagnostics text file is only an intermediate for non-TXT output. It is deleted
        ' after it has been loaded above, so the load must stay first.
        If Not (outputFileType = FileType.TXT) Then System.IO.File.Delete(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics.txt")

        UpdateBootSummaryTab()
        pgbRuns.Value = 98
        System.Windows.Forms.Application.DoEvents()

        UpdateBaseDISPSpeciesGrid()

        If outputFileType = FileType.XLS Or outputFileType = FileType.XLSX Then
            WriteErrEstSummaryXls()
        Else
            WriteErrEstSummaryTxt()
        End If

EndRunQuitProcessing:


        Me.Cursor = Windows.Forms.Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        btnStopRuns.Enabled = False
        runInProgress = False
        CheckStatus()
        UpdateBaseDISPSpeciesGrid()
        gbxBootRuns.Enabled = True ' reenable the input and choice area for the bootstrap runs


    End Sub


    Private Sub btnStrong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStrong.Click
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        If Not (haveConData And haveUncData) Then Exit Sub
        ' The row index is saved so the selection can be restored after the grids refresh.
        Dim c As Integer = dgvInputData.CurrentRow.Index
        Dim spName As String = CStr(dgvInputData.SelectedRows(0).Cells(0).Value)
        Dim s As Integer = LookupSpeciesName(spName)
        species(s).category = SpeciesCategory.Strong
        ApplyMissingValues()
        tpgConcentrationUncertainty_Enter(Me, e) ' to repopulate concentration grid once missing category changes to strong
        UpdateBaseDISPSpeciesGrid()
        UpdateConstrainedDISPSpeciesGrid()
        ' A category change affects the model input, so every stored result and the run grid
        ' become invalid.
        dirtyCfgData = True
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveBaseDISPResults = False
        haveBaseBSDISPResults = False
        dgvBaseRuns.Rows.Clear()
        CheckStatus()
        dgvInputData.Focus()
        ' Selection moves to the next species so ratings can be entered row after row. On the last
        ' row it stays in place.
        If c = dgvInputData.RowCount - 1 Then
            dgvInputData.CurrentCell = dgvInputData(0, c)
        Else
            dgvInputData.CurrentCell = dgvInputData(0, c + 1)
        End If

        Me.Cursor = Windows.Forms.Cursors.Default

    End Sub

    Private Sub btnWeak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWeak.Click
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        If Not (haveConData And haveUncData) Then Exit Sub
        Dim c As Integer = dgvInputData.CurrentRow.Index
        Dim spName As String = CStr(dgvInputData.SelectedRows(0).Cells(0).Value) 'Select the first cell in the selected row - Species. True regardless of which cell of the row is selected.
        Dim s As Integer = LookupSpeciesName(spName)
        species(s).category = SpeciesCategory.Weak
        ApplyMissingValues() ' sets missing conc and its unc
        tpgConcentrationUncertainty_Enter(Me, e) ' to repopulate concentration grid once missing category changes to weak
        UpdateBaseDISPSpeciesGrid()
        UpdateConstrainedDISPSpeciesGrid()
        dirtyCfgData = True
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveBaseDISPResults = False
        haveBaseBSDISPResults = False
        dgvBaseRuns.Rows.Clear()
        CheckStatus()
        dgvInputData.Focus()
        'Resets the selection back to this cell, otherwise the blue selection jumps back to Species in the Input Data table. 
        If c = dgvInputData.RowCount - 1 Then
            dgvInputData.CurrentCell = dgvInputData(0, c)
        Else
            dgvInputData.CurrentCell = dgvInputData(0, c + 1)
        End If
        Me.Cursor = Windows.Forms.Cursors.Default

    End Sub

    Private Sub btnBad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBad.Click
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        If Not (haveConData And haveUncData) Then Exit Sub
        Dim c As Integer = dgvInputData.CurrentRow.Index
        Dim spName As String = CStr(dgvInputData.SelectedRows(0).Cells(0).Value)

        ' code added to prevent totaling variable from being assigned Bad category status

        If spName = cfg("totalVar").Value Then
            MsgBox("The Total Variable may not be declared as Bad.")
            Me.Cursor = Windows.Forms.Cursors.Default
            Return
        End If
        Dim s As Integer = LookupSpeciesName(spName)
        species(s).category = SpeciesCategory.Bad
        ApplyMissingValues() ' sets missing conc or Unc to bad value
        UpdateBaseDISPSpeciesGrid() ' to populate grid for display of weak and strong species concentrations and uncertainties only
        UpdateConstrainedDISPSpeciesGrid()

        tpgConcentrationUncertainty_Enter(Me, e) ' to repopulate concentration grid once missing category changes to bad
        dirtyCfgData = True
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveBaseDISPResults = False
        haveBaseBSDISPResults = False
        dgvBaseRuns.Rows.Clear()
        CheckStatus()
        dgvInputData.Focus()
        'Resets the selection back to this cell, otherwise the blue selection jumps back to Species in the Input Data table. 
        If c = dgvInputData.RowCount - 1 Then
            dgvInputData.CurrentCell = dgvInputData(0, c)
        Else
            dgvInputData.CurrentCell = dgvInputData(0, c + 1)
        End If
        Me.Cursor = Windows.Forms.Cursors.Default


    End Sub

    Private Sub txtEMU_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEMU.TextChanged
        ' Changes made while the form loads do not count as user edits.
        If Not loaded Then Exit Sub
        ' The key is removed and added again to replace the stored value.
        cfg.Remove("EMU")
        cfg.Add("EMU", txtEMU.Text)
        dirtyCfgData = True
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False

        dgvBaseRuns.Rows.Clear()
        CheckStatus()

    End Sub

    ''' <summary>
    ''' Starts the model in the startup folder and polls its status file until it exits, moving
    ''' bar for j runs. Every run handler goes through here; Stop kills the model.
    ''' </summary>
    Public Sub RunModel(ByVal j As Integer, ByVal bar As ProgressBar)
        Dim statusFileName As String = Application.StartupPath & "\pmfstatus.txt"
        ' A status file left from an earlier run would read as this run's.
        Try
            If System.IO.File.Exists(statusFileName) Then System.IO.File.Delete(statusFileName)
        Catch
        End Try
        modelRunning = True
        System.Windows.Forms.Application.DoEvents()

        Dim modelProcess As New Process()

        modelProcess.StartInfo.FileName = me2exeName

        ' arguments are the script name and nothing else

        modelProcess.StartInfo.Arguments = scriptName

        ' make sure all data file names are full paths to file locations because hardwired to work on files in same folder as the executable, and working directory otherwise shifts to temp folder
        modelProcess.StartInfo.WorkingDirectory = Application.StartupPath

        ' this sets the option to not show the DOs console window
        modelProcess.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
        modelProcess.Start()

        ' first set to machine core 0 (of possible multiple cores), then within PMF make sure to spawn threads to put pfer iterations on that core, only.  rest of the cores go for DISP runs

        modelProcess.ProcessorAffinity = CType(1, IntPtr) ' machien core 0 in hex.
        modelProcess.PriorityClass = System.Diagnostics.ProcessPriorityClass.Idle ' idle priority for new instance

        Dim timeCheck As DateTime = Now()
        ' This loop polls instead of waiting so the form stays responsive. DoEvents lets the Stop
        ' button click set stopButtonPressed while the model is running.
        While (Not modelProcess.HasExited)

            Dim ss As String
            ' Seconds is the seconds part of the span, not the total. Because the loop checks
            ' continuously, it trips as soon as one second has passed, so the status file is
            ' polled about once per second.
            If (Now() - timeCheck).Seconds >= 1 Then
                timeCheck = Now()
                ' should have colleted base runs by now.

                Try
                    ' have to use these file constructors to allow readiing of active runstatus file by more than one process at a time, in case two Main processes are running

                    Dim statusFileStream As System.IO.Stream = System.IO.File.Open(statusFileName, IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                    Dim statusFileStreamReader As System.IO.StreamReader = New StreamReader(statusFileStream)
                    ss = statusFileStreamReader.ReadToEnd()
                    statusFileStreamReader.Close()
                    statusFileStream.Close()

                    ' The run count is read from the fixed columns 14 to 21 of the status file. If
                    ' the file is missing, still short or not yet numeric, the exception is
                    ' swallowed and the bar keeps its last value until the next poll. The -1 drops
                    ' the final tally run from the count.
                    Dim i2 As Integer = CInt(ss.Substring(14, 8)) - 1 'the  -1 is to eliminate the last run (which is the base run tally run)
                    If i2 = 0 Then i2 = 1
                    ' Only 90 % of the bar is spent on model runs. For example, with j = 20 runs
                    ' and i2 = 10, the value is 10 / 20 * 100 * 0.9 = 45. The remaining 10 %
                    ' covers reading and writing results.
                    bar.Value = CInt(CDbl(i2) / j * 100.0 * 0.9) ' make the last 10 % of the progress occur during bootstrap analysis
                Catch
                End Try



            End If

            Application.DoEvents()

            If stopButtonPressed Then
                ' The model is killed once and waited for; the loop then ends, and the stop branch
                ' of the caller skips all result processing.
                If Not modelProcess.HasExited Then modelProcess.Kill()
                modelProcess.WaitForExit()
                Exit While
            End If



        End While

        bar.Style = ProgressBarStyle.Blocks
        modelRunning = False
        ' This releases the process handle on both the normal path and the stopped path.
        modelProcess.Close()
    End Sub

    Private Sub btnStopRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopRuns.Click
        stopButtonPressed = True
    End Sub

#End Region

#Region "Run Selection Grid Management"

    ' runs grid at bottom of page
    Private Sub dgvBaseRuns_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBaseRuns.RowEnter

        ' update form current run because ckeckstate disables run changing during processing
        If runInProgress Then Exit Sub

        ' Column 0 of the runs grid holds the run number.
        Dim rn As Integer = CInt(dgvBaseRuns(0, e.RowIndex).Value)
        ' Re-entering the current row would otherwise reload every tab for no change.
        If rn = currentRun Then Exit Sub ' select the same row - do nothing
        currentRun = rn
        txtSelectedBootstrapBaseRun.Text = currentRun.ToString
        txtSelectedFpeakBaseRun.Text = currentRun.ToString
        txtSelectedConstrainedBaseRun.Text = currentRun.ToString

        ' Updates the run in the main grid, the run info on the configuration page, the results on every tab. 
        If Not neverMind Then

            UpdateCurrentRun()
            CheckStatus()
            UpdateAllTabs()

        End If

    End Sub

#End Region

End Class
