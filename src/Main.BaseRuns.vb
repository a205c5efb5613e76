Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a batch of base runs: it checks the input, clears all earlier results, writes the model
    ''' input files and runs the model. On success it reads the results, computes statistics, writes
    ''' the output files and refreshes the tabs.
    ''' </summary>
    Private Sub btnStartBaseRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartBaseRuns.Click
        runType = rnType.Base
        If Not ValidateBaseRunInput() Then Exit Sub
        If OverwriteCheckFail() Then Exit Sub

        ' Missing values are filled only when both the concentration data and the uncertainty data
        ' are loaded.
        If haveConData And haveUncData Then ApplyMissingValues()
        gbxBaseRuns.Enabled = False
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ' Every later kind of run rests on the base runs, so all earlier results go.
        haveBaseResults = False
        haveBootResults = False
        haveBaseBSDISPResults = False
        haveBaseDISPResults = False
        haveFpeakResults = False
        haveFpeakBootResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveConstrainedBSDISPResults = False
        haveConstrainedDISPResults = False
        dgvBaseRuns.Rows.Clear()

        ' j is the requested run count, and run n is stored in base(n - 1).
        Dim j As Integer = CInt(cfg("numBaseRuns").Value)
        ReDim base(j - 1)
        ' The factor names table holds one row per run and one column per factor of these runs.
        If dtFactorNames.Rows.Count <> j Or dtFactorNames.Columns.Count <> CInt(cfg("numBaseFactors").Value) Then
            RebuildFactorNames()
            UpdateFactorNamesGrid()
        End If

        ' While runInProgress is set, dgvBaseRuns_RowEnter and the run pickers ignore changes, so
        ' the current run cannot switch mid-batch.
        runInProgress = True
        CheckStatus()
        ' The model reads these files from the startup folder, so they must be written before
        ' RunModel.
        WritePmfData()
        WriteIniParam()

        If File.Exists(Application.StartupPath & "\moreparams.txt") Then File.Delete(Application.StartupPath & "\moreparams.txt")

        btnStopRuns.Enabled = True
        btnStopRuns.Focus()
        pgbRuns.Value = 5

        RunModel(j, pgbRuns)
        ' A failed CheckRunStatus is handled like a stop, and the flag is reset so the next batch
        ' is not killed at once.
        If stopButtonPressed = True OrElse CheckRunStatus() = False Then
            stopButtonPressed = False
            Me.Cursor = Cursors.Default
            MsgBox("Base runs terminated before completion.")
        Else
            pgbRuns.Value = 90
            Application.DoEvents()
            UpdateBaseRunsGrid()
            ReadPMFBaseData()
            ReadPMFBaseResiduals()
            haveBaseResults = True
            CalcBaseStats(base)
            CalcBaseRunStats()
            CalcBaseQQexp()
            AnalyzeScaledResiduals()
            ReadLogFile()
            pgbRuns.Value = 93
            Application.DoEvents()

            CheckForOutputFolder()
            ' Workbooks are added only for XLS or XLSX output, but the text files below are
            ' written for every type.
            If outputFileType = FileType.XLS Or outputFileType = FileType.XLSX Then
                WriteDiagXls()
                WriteBaseXls()
            End If
            WriteProfileTxt()
            WriteContribTxt()
            WriteResidTxt()
            WriteStrengthTxt()
            WriteRunComparisonTxt()
            WriteDiagTxt()
            ' The diagnostics file is loaded before the non-TXT branch deletes it, so this load
            ' must come first.
            rtbBaseDiag.LoadFile(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics.txt", RichTextBoxStreamType.PlainText)
            rtbBaseDiag.SelectAll()
            ' SelectionTabs applies only to selected text, so all text is selected, then
            ' deselected.
            rtbBaseDiag.SelectionTabs = New Integer() {330, 420, 510, 600, 690, 780, 870}
            rtbBaseDiag.Select(0, 0)
            If Not (outputFileType = FileType.TXT) Then File.Delete(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics.txt")
            pgbRuns.Value = 97
            Application.DoEvents()

            UpdateCurrentRun()
            UpdateOPTimeSeriesTab()
            UpdateResidualsAnalysisTab()
            UpdateOPScatterPlotTab()
            UpdateAllTabs()
            pgbRuns.Value = 100
        End If

        ' This cleanup runs after both a stopped batch and a finished one.
        Me.Cursor = Cursors.Default
        btnStopRuns.Enabled = False
        runInProgress = False
        gbxBaseRuns.Enabled = True
        CheckStatus()
    End Sub

End Class
