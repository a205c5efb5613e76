Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Error Estimation: DISP and BS-DISP Runs"

    ''' <summary>
    ''' DISP displaces every Strong species of one base run. Bootstrap, DISP and BS-DISP results
    ''' share the error-estimation tabs, which show the base run selectedBootBaseRun; without
    ''' bootstrap results DISP takes the run selected in the base run grid.
    ''' </summary>
    Private Sub btnStartDISPRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartDISPRuns.Click
        runType = rnType.DISP
        If OverwriteCheckFail() Then Exit Sub

        If Not haveBootResults Then selectedBootBaseRun = currentRun
        txtSelectedDISPBaseRun.Text = selectedBootBaseRun.ToString
        If haveConData And haveUncData Then ApplyMissingValues()
        gbxDISPRuns.Enabled = False
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        haveBaseDISPResults = False
        disp = Nothing

        ' The model reports one finished step per displaced species and factor.
        Dim numStrong As Integer = 0
        For Each sp As speciesType In species
            If sp.category = speciesCategory.Strong Then numStrong += 1
        Next
        Dim j As Integer = Math.Max(1, numStrong * CInt(cfg("numBaseFactors").Value))

        runInProgress = True
        CheckStatus()
        WritePmfData()
        WriteIniParam()
        DeleteRunStatusFiles()

        btnStopRuns.Enabled = True
        btnStopRuns.Focus()
        pgbRuns.Value = 5

        RunModel(j, pgbRuns)
        If stopButtonPressed = True OrElse CheckRunStatus() = False Then
            stopButtonPressed = False
            Me.Cursor = Cursors.Default
            MsgBox("DISP runs terminated before completion.")
        Else
            pgbRuns.Value = 90
            Application.DoEvents()
            CheckForOutputFolder()
            ReadDISPData(txtBaseDISPSummary)
            haveBaseDISPResults = True
            UpdateBaseDISPBoxPlotTab()
            UpdateBaseDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
            pgbRuns.Value = 95
            Application.DoEvents()
            FinishErrorEstimationRun()
        End If

        Me.Cursor = Cursors.Default
        btnStopRuns.Enabled = False
        runInProgress = False
        gbxDISPRuns.Enabled = True
        CheckStatus()
    End Sub

    ''' <summary>
    ''' BS-DISP displaces the species ticked in dgvBaseBSDISP in the refit of every bootstrap
    ''' resample of the bootstrap base run. It is enabled only once bootstrap results exist.
    ''' </summary>
    Private Sub btnStartBaseBSDISPRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartBaseBSDISPRuns.Click
        runType = rnType.BSDISP
        If OverwriteCheckFail() Then Exit Sub

        If haveConData And haveUncData Then ApplyMissingValues()
        gbxBaseDISP.Enabled = False
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        haveBaseBSDISPResults = False
        bsDisp = Nothing

        ' One case per bootstrap run made; its resamples are drawn as for the bootstrap runs, with
        ' the same block size and seed (a numbered seed gives the same resamples).
        Dim j As Integer = boot.Length
        WriteBSCounts3(CInt(cfg("bootBlockSize").Value), j, cfg("bootRandomSeed").Value)

        runInProgress = True
        CheckStatus()
        WritePmfData()
        WriteIniParam()
        DeleteRunStatusFiles()

        btnStopRuns.Enabled = True
        btnStopRuns.Focus()
        pgbRuns.Value = 5

        RunModel(j, pgbRuns)
        If stopButtonPressed = True OrElse CheckRunStatus() = False Then
            stopButtonPressed = False
            Me.Cursor = Cursors.Default
            MsgBox("BS-DISP runs terminated before completion.")
        Else
            pgbRuns.Value = 90
            Application.DoEvents()
            CheckForOutputFolder()
            ReadBSDISPData()
            ' With too few accepted cases the reader has shown its message and set neverMind
            ' without reading any case.
            If IsNothing(bsDisp) Then
                neverMind = False
            Else
                haveBaseBSDISPResults = True
                UpdateBaseBSDISPSummaryTab()
                UpdateBaseBSDISPBoxPlotTab()
                UpdateBaseBSDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
                pgbRuns.Value = 95
                Application.DoEvents()
                FinishErrorEstimationRun()
            End If
        End If

        Me.Cursor = Cursors.Default
        btnStopRuns.Enabled = False
        runInProgress = False
        gbxBaseDISP.Enabled = True
        CheckStatus()
    End Sub

    ' The model rewrites the status file; a left-over moreparams.txt would constrain the run.
    Private Sub DeleteRunStatusFiles()
        If File.Exists(Application.StartupPath & "\moreparams.txt") Then File.Delete(Application.StartupPath & "\moreparams.txt")
    End Sub

    ''' <summary>
    ''' Shared end of the DISP and BS-DISP runs: the Error Estimation Summary tab, its graphs and
    ''' the _BaseErrorEstimationSummary output file, as after the bootstrap runs.
    ''' </summary>
    Private Sub FinishErrorEstimationRun()
        If currentFactor < 1 Then currentFactor = 1
        UpdateErrorEstimationSummaryTab()
        UpdateEESConcentrationGraph(currentFactor, False)
        UpdateEESIntervalRatioGraph(currentFactor, False, , IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999))

        If outputFileType = FileType.XLS Or outputFileType = FileType.XLSX Then
            WriteErrEstSummaryXls()
        Else
            WriteErrEstSummaryTxt()
        End If
        pgbRuns.Value = 100
    End Sub

    ''' <summary>
    ''' Rows of dgvBaseBSDISP are species by name; the Displacement column picks the species that
    ''' BS-DISP displaces. While a row is being added its name cell may still be empty.
    ''' </summary>
    Private Sub dgvBaseBSDISP_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvBaseBSDISP.CellValueChanged
        If e.RowIndex < 0 OrElse e.ColumnIndex <> dgvcDISP.Index OrElse IsNothing(dgvBaseBSDISP(1, e.RowIndex).Value) Then Exit Sub
        Dim s As Integer = LookupSpeciesName(CStr(dgvBaseBSDISP(1, e.RowIndex).Value))
        If s >= 0 Then species(s).baseDisplacement = CBool(dgvBaseBSDISP(e.ColumnIndex, e.RowIndex).Value)
    End Sub

    ' A check box cell commits its value only on leaving the cell unless the edit is committed here.
    Private Sub dgvBaseBSDISP_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvBaseBSDISP.CurrentCellDirtyStateChanged
        If dgvBaseBSDISP.IsCurrentCellDirty Then dgvBaseBSDISP.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

#End Region

#Region "Error Estimation Tabs: Pickers, Right Clicks and Paint"

    ''' <summary>
    ''' The run pickers of the error-estimation tabs hold only the bootstrap base run, which
    ''' becomes the current run.
    ''' </summary>
    Private Sub tscbEESRuns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbEESRuns.SelectedIndexChanged, tscbBBSRuns.SelectedIndexChanged, tscbBaseBSDISPRuns.SelectedIndexChanged, tscbBaseDISPRuns.SelectedIndexChanged
        If neverMind OrElse selectedBootBaseRun < 1 OrElse currentRun = selectedBootBaseRun Then Exit Sub
        currentRun = selectedBootBaseRun
        UpdateCurrentRun()
    End Sub

    ''' <summary>
    ''' The factor pickers of the bootstrap, BS-DISP, DISP and summary tabs redraw every
    ''' error-estimation graph for the chosen factor, then sync the other pickers.
    ''' </summary>
    Private Sub tscbEESFactors_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbEESFactors.SelectedIndexChanged, tscbBBSFactors.SelectedIndexChanged, tscbBaseBSDISPFactors.SelectedIndexChanged, tscbBaseDISPFactors.SelectedIndexChanged
        Dim picker As ToolStripComboBox = CType(sender, ToolStripComboBox)
        If neverMind OrElse picker.SelectedIndex < 0 Then Exit Sub

        currentFactor = picker.SelectedIndex + 1

        If haveBootResults Then UpdateBootBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        If haveBaseBSDISPResults Then UpdateBaseBSDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        If haveBaseDISPResults Then UpdateBaseDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        If haveBootResults OrElse haveBaseBSDISPResults OrElse haveBaseDISPResults Then
            UpdateEESConcentrationGraph(currentFactor, False, Nothing)
            UpdateEESIntervalRatioGraph(currentFactor, False, Nothing, IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999))
        End If

        UpdateCurrentFactor()
    End Sub

    Private Sub pbxEESConcentration_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxEESConcentration.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "EESConcentration_Factor"
        End If
    End Sub

    Private Sub pbxEESRatio_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxEESRatio.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "EESRatio_Factor"
        End If
    End Sub

    Private Sub pbxBaseDISPBoxPlot0_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxBaseDISPBoxPlot0.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "BaseDISPPercentage_Factor"
        End If
    End Sub

    Private Sub pbxBaseDISPBoxPlot1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxBaseDISPBoxPlot1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "BaseDISPConcentration_Factor"
        End If
    End Sub

    Private Sub pbxBaseBSDISPBoxPlot0_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxBaseBSDISPBoxPlot0.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "BaseBSDISPPercentage_Factor"
        End If
    End Sub

    Private Sub pbxBaseBSDISPBoxPlot1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxBaseBSDISPBoxPlot1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "BaseBSDISPConcentration_Factor"
        End If
    End Sub

    Private Sub tpgBaseModelBootstrapResults_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseModelBootstrapResults.Paint
        ShowErrorEstimationPage(tpgBaseModelBootstrapResults)
    End Sub

    Private Sub tpgBaseBSDISPBoxPlots_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseBSDISPBoxPlots.Paint
        ShowErrorEstimationPage(tpgBaseBSDISPBoxPlots)
    End Sub

    Private Sub tpgBaseBSDISPSummary_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseBSDISPSummary.Paint
        ShowErrorEstimationPage(tpgBaseBSDISPSummary)
    End Sub

    Private Sub tpgBaseDISPBoxPlots_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseDISPBoxPlots.Paint
        ShowErrorEstimationPage(tpgBaseDISPBoxPlots)
    End Sub

    Private Sub tpgBaseDISPSummary_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseDISPSummary.Paint
        ShowErrorEstimationPage(tpgBaseDISPSummary)
    End Sub

    Private Sub tpgBaseEESummary_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseEESummary.Paint
        ShowErrorEstimationPage(tpgBaseEESummary)
    End Sub

    ' As the other tab-page Paint handlers: the page becomes the current sub-tab and the status
    ' labels are hidden.
    Private Sub ShowErrorEstimationPage(ByVal page As TabPage)
        currentSubTab = page.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

#End Region

End Class
