Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Fpeak Runs"

    ''' <summary>
    ''' Runs the model once for each checked Fpeak strength (valFpeak(1..numFpeakRuns)), each time
    ''' from the selected base run, into PMF_ab_Fpeak1 to PMF_ab_FpeakN. Each run adds one row to the
    ''' Fpeak runs grid; when all have run, their results are read and the Fpeak tabs are filled.
    ''' </summary>
    Private Sub btnStartFpeakRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartFpeakRuns.Click
        runType = rnType.Fpeak
        If Not ValidateFpeakRunInput() Then Exit Sub
        If OverwriteCheckFail() Then Exit Sub

        SaveFpeakInput()
        If haveConData And haveUncData Then ApplyMissingValues()
        gbxFpeakRuns.Enabled = False
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ' The Fpeak bootstrap rests on the Fpeak runs, so its results go as well.
        haveFpeakResults = False
        haveFpeakBootResults = False
        dgvFpeakRuns.Rows.Clear()
        ' UpdateFpeakRunsGrid fills fpeak(row) for each run and picks the best converged run as
        ' currentFpeak; run 1 is kept when none converges.
        ReDim fpeak(numFpeakRuns - 1)
        currentFpeak = 1

        runInProgress = True
        CheckStatus()
        WritePmfData()
        ' One G-space selection flag per modeled sample.
        ReDim selFpeak(numModeledTimes - 1)

        If File.Exists(Application.StartupPath & "\moreparams.txt") Then File.Delete(Application.StartupPath & "\moreparams.txt")

        btnStopFpeakRuns.Enabled = True
        btnStopFpeakRuns.Focus()
        pgbFpeakRun.Value = 5

        ' The model is started once per strength, because every Fpeak run has its own output files.
        Dim completed As Boolean = True
        For currentFpeakRun = 1 To numFpeakRuns
            WriteIniParam()
            RunModel(numFpeakRuns, pgbFpeakRun)
            If stopButtonPressed = True OrElse CheckRunStatus() = False Then
                completed = False
                Exit For
            End If
            UpdateFpeakRunsGrid()
            pgbFpeakRun.Value = CInt(currentFpeakRun / numFpeakRuns * 90)
            Application.DoEvents()
        Next

        If Not completed Then
            stopButtonPressed = False
            Me.Cursor = Cursors.Default
            MsgBox("Fpeak runs terminated before completion.")
        Else
            ReadPMFFpeakData()
            ReadPMFFpeakResiduals()
            ' The regression diagnostics of each Fpeak run go into the Fpeak diagnostics.
            CalcBaseStats(fpeak)
            haveFpeakResults = True
            pgbFpeakRun.Value = 93
            Application.DoEvents()

            CheckForOutputFolder()
            WriteFpeakDiagTxt()
            UpdateFpDiagnosticsTab()
            pgbFpeakRun.Value = 97
            Application.DoEvents()

            ShowCurrentFpeakRow()
            UpdateFpeakProfileContributionsTab()
            UpdateFpeakGSScatterPlotTab()
            UpdateFpPieChartTab()
            UpdateCurrentFpeak()
            pgbFpeakRun.Value = 100
        End If

        Me.Cursor = Cursors.Default
        btnStopFpeakRuns.Enabled = False
        runInProgress = False
        gbxFpeakRuns.Enabled = True
        CheckStatus()
    End Sub

    ''' <summary>
    ''' Bootstraps the current Fpeak run (its strength, from the Fpeak base run) and fills the
    ''' Fpeak bootstrap box plots and summary.
    ''' </summary>
    Private Sub btnStartFpeakBootRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartFpeakBootRuns.Click
        runType = rnType.FpeakBoot
        If Not ValidateFpeakBootRunInput(haveFpeakResults, "Fpeak", txtNumFpeakBootRuns, txtFpeakMinCorr, txtFpeakBootBlockSize, txtFpeakBootRandomSeed) Then Exit Sub
        If OverwriteCheckFail() Then Exit Sub

        SaveFpeakBootInput()
        If haveConData And haveUncData Then ApplyMissingValues()
        gbxFpeakBootstrapping.Enabled = False
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        currentFactor = 1
        haveFpeakBootResults = False
        fpeakBS = Nothing

        Dim j As Integer = CInt(cfg("txtNumFpeakBootRuns").Value)
        ReDim fpeakBoot(j - 1)
        WriteBSCounts3(CInt(cfg("txtFpeakBootBlockSize").Value), j, cfg("txtFpeakBootRandomSeed").Value)

        runInProgress = True
        CheckStatus()
        WritePmfData()
        WriteIniParam()

        If File.Exists(Application.StartupPath & "\moreparams.txt") Then File.Delete(Application.StartupPath & "\moreparams.txt")

        btnStopFpeakRuns.Enabled = True
        btnStopFpeakRuns.Focus()
        pgbFpeakRun.Value = 5

        RunModel(j, pgbFpeakRun)
        If stopButtonPressed = True OrElse CheckRunStatus() = False Then
            stopButtonPressed = False
            Me.Cursor = Cursors.Default
            MsgBox("Fpeak bootstrap runs terminated before completion.")
        Else
            ' The bootstrap factors are paired with, and scaled to, the factors of currentRun, so
            ' the Fpeak base run becomes the current run, as the base run does for bootstrap runs.
            currentRun = selectedFpeakBaseRun
            UpdateCurrentRun()
            pgbFpeakRun.Value = 90
            Application.DoEvents()

            ReadPMFFpeakBootData()
            ReadPMFFpeakBootResiduals()
            ReadPMFReportTxt()
            haveFpeakBootResults = True
            PairFpeakBaseBootFactors()
            CalcFpeakDDP()
            pgbFpeakRun.Value = 95
            Application.DoEvents()
            CalcFpeakBSStats()
            AdjustFpeakBootProfiles()
            UpdateFpeakBootBoxPlotTab()
            UpdateFpeakBootBoxPlotGraphs(selectedFpeakBaseRun, currentFactor, False, Nothing)
            UpdateFpeakBootSummaryTab()
            pgbFpeakRun.Value = 100
        End If

        Me.Cursor = Cursors.Default
        btnStopFpeakRuns.Enabled = False
        runInProgress = False
        CheckStatus()
        gbxFpeakBootstrapping.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True only if the kind's (Fpeak or constrained) results exist, the number of
    ''' bootstraps is a positive whole number, the minimum correlation is 0 to 1, the block size is
    ''' a whole number from 1 to the number of modeled samples, and the seed is "Random" or a whole
    ''' number; the kind's own boxes are given.
    ''' </summary>
    Private Function ValidateFpeakBootRunInput(ByVal haveKindResults As Boolean, ByVal kind As String, ByVal numRuns As TextBox, ByVal minCorr As TextBox, ByVal blockSize As TextBox, ByVal randomSeed As TextBox) As Boolean
        ValidateFpeakBootRunInput = False
        Dim seed As String = randomSeed.Text

        If Not haveKindResults Then
            MessageBox.Show(kind & " runs must be completed before " & kind & " bootstrap runs")
        ElseIf Not IsWholeNumberIn(numRuns.Text, 1, Integer.MaxValue) Then
            MessageBox.Show("Number of bootstraps must be a positive integer")
            numRuns.Focus()
        ElseIf Not IsNumeric(minCorr.Text) OrElse Val(minCorr.Text) < 0 OrElse Val(minCorr.Text) > 1 Then
            MessageBox.Show("Min. Correlation R-Value must be a number between 0 and 1")
            minCorr.Focus()
        ElseIf Not IsWholeNumberIn(blockSize.Text, 1, numModeledTimes) Then
            MessageBox.Show("Block size must be an integer between 1 and the number of modeled samples (" & numModeledTimes & ")")
            blockSize.Focus()
        ElseIf Not (seed.ToLower = "rand" Or seed.ToLower = "random" Or IsWholeNumberIn(seed, -Integer.MaxValue, Integer.MaxValue)) Then
            MessageBox.Show("Bootstrap random seed must be Random or an integer")
            randomSeed.Focus()
        Else
            ValidateFpeakBootRunInput = True
        End If
    End Function

    ''' <summary>Stores the Fpeak bootstrap inputs under their cfg keys, which the run reads.</summary>
    Private Sub SaveFpeakBootInput()
        cfg.Remove("txtNumFpeakBootRuns")
        cfg.Add("txtNumFpeakBootRuns", txtNumFpeakBootRuns.Text)
        cfg.Remove("txtFpeakMinCorr")
        cfg.Add("txtFpeakMinCorr", txtFpeakMinCorr.Text)
        cfg.Remove("txtFpeakBootBlockSize")
        cfg.Add("txtFpeakBootBlockSize", txtFpeakBootBlockSize.Text)
        cfg.Remove("txtFpeakBootRandomSeed")
        cfg.Add("txtFpeakBootRandomSeed", txtFpeakBootRandomSeed.Text)
    End Sub

    Private Sub btnFpeakSuggestBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFpeakSuggestBS.Click
        ' EMU is kept in cfg as a percentage and scaled to a fraction here, so 5 becomes 0.05.
        txtFpeakBootBlockSize.Text = BlockLengthCalc(modCon, modUnc, CSng(cfg("EMU").Value) * 0.01)
    End Sub

    ' The boxes are named like their cfg keys, which SaveFpeakInput also writes and RestoreFromCfg reads.
    Private Sub txtFpeak_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFpeak1.TextChanged, txtFpeak2.TextChanged, txtFpeak3.TextChanged, txtFpeak4.TextChanged, txtFpeak5.TextChanged
        If Not loaded Then Return
        Dim box As TextBox = CType(sender, TextBox)
        cfg.Remove(box.Name)
        cfg.Add(box.Name, box.Text)
        dirtyCfgData = True
    End Sub

    ''' <summary>
    ''' The box is read into selectedFpeakBaseRun only when Fpeak runs start, so the results shown
    ''' keep their base run; a change only marks the configuration dirty, as the strength boxes do.
    ''' </summary>
    Private Sub txtSelectedFpeakBaseRun_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSelectedFpeakBaseRun.TextChanged
        If loaded Then dirtyCfgData = True
    End Sub

#End Region

#Region "Fpeak Runs Grid"

    Private Sub dgvFpeakRuns_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvFpeakRuns.RowEnter
        ' While the runs go, the grid is being filled and the current Fpeak must not change.
        If runInProgress Then Exit Sub

        ' Column 0 holds the Fpeak run number, which indexes valFpeak and (less one) fpeak.
        Dim rn As Integer = CInt(dgvFpeakRuns(0, e.RowIndex).Value)
        If rn = currentFpeak Then Exit Sub
        currentFpeak = rn

        ' The Fpeak tabs draw currentFpeak when they are shown.
        If Not neverMind Then UpdateCurrentFpeak()
    End Sub

    ''' <summary>
    ''' The row of currentFpeak becomes the grid's current row (RowEnter then has nothing to do),
    ''' so that clicking another run in the grid always chooses it.
    ''' </summary>
    Private Sub ShowCurrentFpeakRow()
        For Each row As DataGridViewRow In dgvFpeakRuns.Rows
            If CInt(row.Cells(0).Value) = currentFpeak Then dgvFpeakRuns.CurrentCell = row.Cells(0)
        Next
    End Sub

    ''' <summary>
    ''' The Fpeak grid holds decimal and negative numbers, so cells compare as numbers; a cell that
    ''' is not a number (Converged) leaves the grid's own comparison.
    ''' </summary>
    Private Sub dgvFpeakRuns_SortCompare(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs) Handles dgvFpeakRuns.SortCompare
        Dim value1, value2 As Double
        If Not Double.TryParse(CStr(e.CellValue1), value1) Then Exit Sub
        If Not Double.TryParse(CStr(e.CellValue2), value2) Then Exit Sub
        e.SortResult = value1.CompareTo(value2)
        e.Handled = True
    End Sub

#End Region

#Region "Fpeak Tool-Strip Pickers"

    ''' <summary>
    ''' The run pickers of the Fpeak tabs choose currentFpeak; the tab of the picker is redrawn and
    ''' UpdateCurrentFpeak moves the other pickers along.
    ''' </summary>
    Private Sub tscbFpeakRuns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbFP.SelectedIndexChanged, tscbFFFRuns.SelectedIndexChanged, tscbFpPCRuns.SelectedIndexChanged, tscbFPGS.SelectedIndexChanged
        Dim picker As ToolStripComboBox = CType(sender, ToolStripComboBox)
        If neverMind OrElse picker.SelectedIndex < 0 Then Exit Sub

        currentFpeak = picker.SelectedIndex + 1
        If picker Is tscbFP Then
            If currentFactor <> 0 Then UpdateFpFactorProfileGraph(currentFpeak, currentFactor, False, Nothing)
            If currentFactor <> 0 Then UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)
        ElseIf picker Is tscbFFFRuns Then
            UpdateFpeakFactorFingerprints(currentFpeak, False, Nothing)
        ElseIf picker Is tscbFpPCRuns Then
            If currentModSpecies >= 0 Then UpdateFpPieChart(currentFpeak, currentModSpecies)
            UpdateFpFactorTimeSeries(False, Nothing)
        Else
            UpdateFpGSScatterPlot(currentFpeak, lstFpGSSPYAxis.SelectedIndex, lstFpGSSPXAxis.SelectedIndex)
        End If
        ShowCurrentFpeakRow()
        UpdateCurrentFpeak()
    End Sub

    Private Sub tscbFPFactors_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbFPFactors.SelectedIndexChanged
        If neverMind OrElse tscbFPFactors.SelectedIndex < 0 Then Exit Sub
        currentFactor = tscbFPFactors.SelectedIndex + 1
        UpdateFpFactorProfileGraph(currentFpeak, currentFactor, False, Nothing)
        UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)
        UpdateCurrentFactor()
    End Sub

    Private Sub tscbFBSFactors_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbFBSFactors.SelectedIndexChanged
        If neverMind OrElse tscbFBSFactors.SelectedIndex < 0 Then Exit Sub
        currentFactor = tscbFBSFactors.SelectedIndex + 1
        UpdateFpeakBootBoxPlotGraphs(selectedFpeakBaseRun, currentFactor, False, Nothing)
        UpdateCurrentFactor()
    End Sub

    ' The box lists only the Fpeak base run, so a choice just redraws the box plots.
    Private Sub tscbFBSRuns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbFBSRuns.SelectedIndexChanged
        If neverMind OrElse tscbFBSRuns.SelectedIndex < 0 Then Exit Sub
        UpdateFpeakBootBoxPlotGraphs(selectedFpeakBaseRun, currentFactor, False, Nothing)
    End Sub

    ''' <summary>
    ''' Mass units change both graphs of the tab. ItemClicked comes before the button toggles, so
    ''' the redraw is queued behind the click.
    ''' </summary>
    Private Sub tspFpeakProfileContrib_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tspFpeakProfileContrib.ItemClicked
        If e.ClickedItem Is tsbFpeakMassUnits Then
            BeginInvoke(New MethodInvoker(Sub()
                                              If currentFactor <> 0 Then UpdateFpFactorProfileGraph(currentFpeak, currentFactor, False, Nothing)
                                              If currentFactor <> 0 Then UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)
                                          End Sub))
        End If
    End Sub

    ' BaseRun and Delta (CheckOnClick) show the base-run points and the base-to-Fpeak lines.
    Private Sub BaseRun_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BaseRun.CheckedChanged, Delta.CheckedChanged
        showFpeakBasePoints = BaseRun.Checked
        showFpeakDeltaLines = Delta.Checked
        UpdateFpGSScatterPlot(currentFpeak, lstFpGSSPYAxis.SelectedIndex, lstFpGSSPXAxis.SelectedIndex)
    End Sub

#End Region

#Region "Fpeak Graphs: Mouse and Size"

    Private Sub lstFpGSSPAxis_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstFpGSSPYAxis.SelectedIndexChanged, lstFpGSSPXAxis.SelectedIndexChanged
        UpdateFpGSScatterPlot(currentFpeak, lstFpGSSPYAxis.SelectedIndex, lstFpGSSPXAxis.SelectedIndex)
    End Sub

    Private Sub pbxFpeakGSScatterPlot_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbxFpeakGSScatterPlot.ClientSizeChanged
        If Not haveFpeakResults Then Exit Sub
        UpdateFpGSScatterPlot(currentFpeak, lstFpGSSPYAxis.SelectedIndex, lstFpGSSPXAxis.SelectedIndex)
    End Sub

    ''' <summary>
    ''' A left click marks or unmarks the nearest sample in selFpeak (Shift unmarks it); the marks
    ''' are drawn in the plot and flagged in the Fpeak diagnostics.
    ''' </summary>
    Private Sub pbxFpeakGSScatterPlot_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakGSScatterPlot.MouseDown
        If e.Button = MouseButtons.Right Then lastRightClick = "FpeakGSScatterPlot"
        If Not haveFpeakResults OrElse IsNothing(currentGraphData) OrElse e.Button <> MouseButtons.Left Then Exit Sub

        Dim nearest As Integer = FpeakNearestPoint(e, 0)
        If nearest < 0 Then Exit Sub
        selFpeak(nearest) = If(shiftKeyPressed, False, Not selFpeak(nearest))
        UpdateFpGSScatterPlot(currentFpeak, lstFpGSSPYAxis.SelectedIndex, lstFpGSSPXAxis.SelectedIndex)
    End Sub

    Private Sub pbxFpeakGSScatterPlot_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakGSScatterPlot.MouseMove
        If Not haveFpeakResults OrElse IsNothing(currentGraphData) Then Exit Sub
        Dim nearest As Integer = FpeakNearestPoint(e, 0)
        If nearest < 0 Then Exit Sub
        FpeakPointBox(pbxFpeakGSScatterPlot, nearest)

        FpeakSampleLabel(nearest)
        tssl2.ForeColor = Color.Black
        tssl2.Text = lstFpGSSPYAxis.SelectedItem & " = " & String.Format("{0,8:F5}", currentGraphData(nearest).yValue)
        tssl2.Visible = True
        tssl3.ForeColor = Color.Black
        tssl3.Text = lstFpGSSPXAxis.SelectedItem & " = " & String.Format("{0,8:F5}", currentGraphData(nearest).xValue)
        tssl3.Visible = True
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub pbxFpeakFactorContributions_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbxFpeakFactorContributions.ClientSizeChanged
        If Not haveFpeakResults OrElse currentFactor = 0 Then Exit Sub
        UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)
    End Sub

    Private Sub pbxFpeakFactorContributions_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakFactorContributions.MouseDown
        If e.Button = MouseButtons.Right Then lastRightClick = "FpeakFactorContributions_Factor"
        If graphDirty Then
            ControlPaint.DrawReversibleFrame(currentRectangle, BackColor, FrameStyle.Thick)
            graphDirty = False
        End If
        If e.Button = MouseButtons.Left Then
            mouseIsDown = True
            mouseDownX = e.X
            mouseDownY = e.Y
            currentMousePoint = MousePosition
            lastMousePoint = currentMousePoint
            Cursor.Clip = pbxFpeakFactorContributions.RectangleToScreen(pbxFpeakFactorContributions.ClientRectangle)
        End If
    End Sub

    ''' <summary>
    ''' Dragging draws the rubber band; otherwise the nearest sample is boxed and its base and
    ''' Fpeak values are shown in the status bar.
    ''' </summary>
    Private Sub pbxFpeakFactorContributions_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakFactorContributions.MouseMove
        If Not haveFpeakResults OrElse IsNothing(currentGraphData) Then Exit Sub
        If e.Button = MouseButtons.Left AndAlso mouseIsDown Then
            Dim rect As New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
            ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)
            lastMousePoint = MousePosition
            rect = New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
            ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)
            graphDirty = True
            Exit Sub
        End If

        Dim nearest As Integer = FpeakNearestPoint(e, -1)
        If nearest < 0 Then Exit Sub
        FpeakPointBox(pbxFpeakFactorContributions, nearest)

        FpeakSampleLabel(nearest)
        Dim unit As String = If(useMassUnits, "Concentration", "Contribution")
        tssl2.ForeColor = Color.Black
        tssl2.Text = "Base " & unit & " = " & String.Format("{0,8:F5}", currentGraphData(nearest).xValue)
        tssl2.Visible = True
        tssl3.ForeColor = Color.Black
        tssl3.Text = "Fpeak " & unit & " = " & String.Format("{0,8:F5}", currentGraphData(nearest).yValue)
        tssl3.Visible = True
        tssl4.Visible = False
        If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
            tssl4.ForeColor = Color.Black
            tssl4.Text = "Species Factor = " & fpeak(currentFpeak - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1)
            tssl4.Visible = True
        End If
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    ''' <summary>
    ''' Releases the mouse clipped by MouseDown. A drag selects the samples in the band (Alt: zooms
    ''' to its time range), a click toggles the nearest sample (Alt: leaves zoom); without Ctrl the
    ''' earlier selection is cleared first.
    ''' </summary>
    Private Sub pbxFpeakFactorContributions_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakFactorContributions.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing
        If e.Button <> MouseButtons.Left OrElse Not haveFpeakResults OrElse IsNothing(currentGraphData) Then Exit Sub

        If Not My.Computer.Keyboard.CtrlKeyDown Then
            selectedSampleIndex.Clear()
            For i As Integer = 0 To currentGraphData.Length - 1
                selSample(i) = False
            Next
        End If

        If currentMousePoint.X <> lastMousePoint.X OrElse currentMousePoint.Y <> lastMousePoint.Y Then
            Dim rect As New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
            ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)
            currentMousePoint = pbxFpeakFactorContributions.PointToClient(currentMousePoint)
            lastMousePoint = pbxFpeakFactorContributions.PointToClient(lastMousePoint)
            If My.Computer.Keyboard.AltKeyDown Then
                zoomMinTime = FindNearestTime(Math.Min(currentMousePoint.X, lastMousePoint.X), 65.0F, pbxFpeakFactorContributions.Width - 65)
                zoomMaxTime = FindNearestTime(Math.Max(currentMousePoint.X, lastMousePoint.X), 65.0F, pbxFpeakFactorContributions.Width - 65)
                zoomMode = True
            Else
                For i As Integer = 0 To currentGraphData.Length - 1
                    If currentGraphData(i).x >= Math.Min(e.X, mouseDownX) And currentGraphData(i).x <= Math.Max(e.X, mouseDownX) And
                        currentGraphData(i).y >= Math.Min(e.Y, mouseDownY) And currentGraphData(i).y <= Math.Max(e.Y, mouseDownY) Then
                        ToggleFpeakSample(i)
                    End If
                Next
            End If
        ElseIf My.Computer.Keyboard.AltKeyDown Then
            zoomMinIndex = 0
            zoomMode = False
        ElseIf nearestPointIndex >= 0 Then
            ToggleFpeakSample(nearestPointIndex)
        End If

        If currentFactor <> 0 Then UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)
    End Sub

    Private Sub ToggleFpeakSample(ByVal i As Integer)
        If selectedSampleIndex.Contains(i) Then
            selectedSampleIndex.Remove(i)
            selSample(i) = False
        Else
            selectedSampleIndex.Add(i)
            selSample(i) = True
        End If
    End Sub

    ''' <summary>
    ''' The index of the point of currentGraphData nearest to the mouse, among the points whose
    ''' pixel coordinates exceed minPixel, or -1. It is also kept in nearestPointIndex.
    ''' </summary>
    Private Function FpeakNearestPoint(ByVal e As MouseEventArgs, ByVal minPixel As Integer) As Integer
        Dim distance As Double = 999999
        Dim nearest As Integer = -1
        For i As Integer = 0 To currentGraphData.Length - 1
            If currentGraphData(i).x > minPixel And currentGraphData(i).y > minPixel Then
                Dim d As Double = Math.Sqrt((currentGraphData(i).x - e.X) ^ 2 + (currentGraphData(i).y - e.Y) ^ 2)
                If d < distance Then
                    distance = d
                    nearest = i
                End If
            End If
        Next
        If nearest >= 0 Then nearestPointIndex = nearest
        Return nearest
    End Function

    ' The dashed box is drawn reversibly: drawing the last box again erases it.
    Private Sub FpeakPointBox(ByVal pbx As PictureBox, ByVal index As Integer)
        Static lastBoxPoint As Point
        If pointBox Then ControlPaint.DrawReversibleFrame(New Rectangle(lastBoxPoint.X - 6, lastBoxPoint.Y - 6, 13, 13), Color.WhiteSmoke, FrameStyle.Dashed)
        lastBoxPoint = pbx.PointToScreen(New Point(currentGraphData(index).x, currentGraphData(index).y))
        ControlPaint.DrawReversibleFrame(New Rectangle(lastBoxPoint.X - 6, lastBoxPoint.Y - 6, 13, 13), Color.WhiteSmoke, FrameStyle.Dashed)
        pointBox = True
    End Sub

    Private Sub FpeakSampleLabel(ByVal index As Integer)
        tssl1.ForeColor = Color.Black
        If haveIDs Or Not haveDates Then
            tssl1.Text = "Sample ID:  " & currentGraphData(index).sampleID
        Else
            tssl1.Text = Format(currentGraphData(index).dateTime, dateFormat & " " & timeFormat)
        End If
        tssl1.Visible = True
    End Sub

    Private Sub pbxFpeakSpeciesProfile_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakSpeciesProfile.MouseDown
        If e.Button = MouseButtons.Right Then lastRightClick = "FpeakSpeciesProfile_Factor"
    End Sub

    Private Sub pbxFpeakBootBoxPlot0_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakBootBoxPlot0.MouseDown
        If e.Button = MouseButtons.Right Then lastRightClick = "FpeakBSPercentage_Factor"
    End Sub

    Private Sub pbxFpeakBootBoxPlot1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxFpeakBootBoxPlot1.MouseDown
        If e.Button = MouseButtons.Right Then lastRightClick = "FpeakBSConcentration_Factor"
    End Sub

#End Region

#Region "Fpeak Sub Tabs"

    Private Sub tpgFpeakFactorFingerprints_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakFactorFingerprints.Paint
        currentSubTab = tpgFpeakFactorFingerprints.Name
        CheckStatus()
        UpdateFpeakFactorFingerprints(currentFpeak, False, Nothing)
        HideFpeakStatusLabels()
    End Sub

    Private Sub tpgFpeakFactorContributions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakFactorContributions.Paint
        currentSubTab = tpgFpeakFactorContributions.Name
        CheckStatus()
        If currentModSpecies >= 0 Then UpdateFpPieChart(currentFpeak, currentModSpecies)
        UpdateFpFactorTimeSeries(False, Nothing)
        HideFpeakStatusLabels()
    End Sub

    Private Sub tpgFpeakBootstrapBoxPlots_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakBootstrapBoxPlots.Paint
        currentSubTab = tpgFpeakBootstrapBoxPlots.Name
        CheckStatus()
        If currentSpecies = -1 Then currentSpecies = 0
        If currentModSpecies > numModSpecies - 1 Then currentModSpecies = 0
        For sample As Integer = 0 To selSample.Length - 1
            selSample(sample) = False
        Next sample
        idxMinSelTime = -1
        idxMaxSelTime = -2
        UpdateFpeakBootBoxPlotGraphs(selectedFpeakBaseRun, currentFactor, False, Nothing)
        HideFpeakStatusLabels()
    End Sub

    Private Sub tpgFpeakBootstrapSummary_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakBootstrapSummary.Paint
        currentSubTab = tpgFpeakBootstrapSummary.Name
        CheckStatus()
        HideFpeakStatusLabels()
    End Sub

    Private Sub HideFpeakStatusLabels()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

#End Region

End Class
