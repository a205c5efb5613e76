Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Base Model Results: pages and pickers"

    ''' <summary>
    ''' This page only holds the result sub-tabs, so the sub-tab shown is the current one.
    ''' </summary>
    Private Sub tpgBaseModelResults_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseModelResults.Paint
        currentSubTab = tcBaseModelResults.SelectedTab.Name
        CheckStatus()
    End Sub

    ''' <summary>
    ''' Coming back to the base results, the sub-tab shown is redrawn for the run and factor that
    ''' may have been chosen meanwhile in the runs grid.
    ''' </summary>
    Private Sub tcModelExecution_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tcModelExecution.SelectedIndexChanged
        If tcModelExecution.SelectedTab Is tpgBaseModelResults AndAlso haveBaseResults Then
            currentSubTab = tcBaseModelResults.SelectedTab.Name
            RedrawBaseResultsPage()
        End If
    End Sub

    Private Sub tpgFactorFingerprints_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFactorFingerprints.Paint
        currentSubTab = tpgFactorFingerprints.Name
        CheckStatus()
        UpdateFactorFingerprints(currentRun, False, Nothing)
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    ''' <summary>
    ''' The run pickers of the base result sub-tabs. A picked run becomes the current run as a row
    ''' of the runs grid does (dgvBaseRuns_RowEnter), and the sub-tab shown is redrawn. The pickers
    ''' are refilled in code: clearing them gives index -1, and setting them to the current run or
    ''' under neverMind changes nothing.
    ''' </summary>
    Private Sub tscbBaseRuns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbResidualAnalysisRuns.SelectedIndexChanged,
            tscbOPScatterPlotRuns.SelectedIndexChanged, tscbOPTimeSeriesRuns.SelectedIndexChanged, tscbPCRuns.SelectedIndexChanged, tscbACRuns.SelectedIndexChanged,
            tscbBFFRuns.SelectedIndexChanged, tscbBGSRuns.SelectedIndexChanged, tscbFPCRuns.SelectedIndexChanged

        Dim runIndex As Integer = CType(sender, ToolStripComboBox).SelectedIndex
        If neverMind OrElse runInProgress OrElse runIndex < 0 OrElse runIndex + 1 = currentRun Then Exit Sub

        currentRun = runIndex + 1
        txtSelectedBootstrapBaseRun.Text = currentRun.ToString
        txtSelectedFpeakBaseRun.Text = currentRun.ToString
        txtSelectedConstrainedBaseRun.Text = currentRun.ToString
        UpdateCurrentRun()
        UpdateAllTabs()
        RedrawBaseResultsPage()
    End Sub

    ''' <summary>
    ''' The factor pickers of the Profiles/Contributions and Aggregate Contributions sub-tabs, on the
    ''' pattern of tscbCEESFactors_SelectedIndexChanged.
    ''' </summary>
    Private Sub tscbBaseFactors_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbPCFactors.SelectedIndexChanged, tscbACFactors.SelectedIndexChanged
        Dim factorIndex As Integer = CType(sender, ToolStripComboBox).SelectedIndex
        If neverMind OrElse factorIndex < 0 OrElse factorIndex + 1 = currentFactor Then Exit Sub

        currentFactor = factorIndex + 1
        RedrawBaseResultsPage()
        UpdateCurrentFactor()
    End Sub

    ''' <summary>
    ''' Draws the graphs of the base result sub-tab shown for currentRun and currentFactor.
    ''' </summary>
    Private Sub RedrawBaseResultsPage()
        Select Case tcBaseModelResults.SelectedTab.Name
            Case tpgResidualAnalysis.Name
                UpdateScaledResidualsHistogram()
                UpdateScaledResidualsGrid()
            Case tpgObservedPredictedSP.Name
                UpdateOPScatterPlot(currentRun, currentModSpecies, False, Nothing)
            Case tpgObservedPredictedTS.Name
                UpdateOPTimeSeries(currentRun, currentModSpecies, False, Nothing)
            Case tpgProfilesContributions.Name
                UpdateFactorProfileGraph(currentRun, currentFactor, False, Nothing)
                UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)
            Case tpgFactorFingerprints.Name
                UpdateFactorFingerprints(currentRun, False, Nothing)
            Case tpgAggregateContributions.Name
                UpdateAggregateContribGraph(currentRun, currentFactor)
            Case tpgGSpacePlot.Name
                UpdateGSScatterPlot(currentRun, lstGSSPYAxis.SelectedIndex, lstGSSPXAxis.SelectedIndex)
            Case tpgFactorContributions.Name
                UpdateFPieChart(currentRun, currentModSpecies)
                UpdateFactorTimeSeries(False, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Q/Qexp (CheckOnClick): the profile shows Q/Qexp per species and the contributions Q/Qexp per
    ''' sample instead of the current factor.
    ''' </summary>
    Private Sub tsbBaseQQexp_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbBaseQQexp.CheckedChanged
        showQQexp = tsbBaseQQexp.Checked
        UpdateFactorProfileGraph(currentRun, currentFactor, False, Nothing)
        UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)
    End Sub

    Private Sub chkAutoscaleHistogram_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoscaleHistogram.CheckedChanged
        If haveBaseResults Then UpdateScaledResidualsHistogram()
    End Sub

#End Region

#Region "Base Model Results: mouse up on the graphs"

    ''' <summary>
    ''' Ends a click or drag on the factor profile and frees the mouse from the graph. Species are
    ''' numbered as in pbxSpeciesProfile_MouseDown. A drag with Alt zooms the profile to the species
    ''' it spans and an Alt click shows all species again; a drag without Alt adds the species it
    ''' spans to the selection.
    ''' </summary>
    Private Sub pbxSpeciesProfile_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxSpeciesProfile.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing
        If e.Button <> MouseButtons.Left OrElse Not haveBaseResults Then Exit Sub

        mouseUpSpecies = CShort(((((e.X - 65) + ((pbxSpeciesProfile.Width - 130) / numProfileSpecies / 2)) / (pbxSpeciesProfile.Width - 130)) * numProfileSpecies))
        If zoomModeProfiles Then mouseUpSpecies = CShort(mouseUpSpecies + (zoomMinSpecies - 1))
        Dim first As Integer = Math.Max(1, Math.Min(mouseDownSpecies, mouseUpSpecies))
        Dim last As Integer = Math.Min(numModSpecies, Math.Max(mouseDownSpecies, mouseUpSpecies))

        If My.Computer.Keyboard.AltKeyDown Then
            zoomModeProfiles = first < last
            If zoomModeProfiles Then
                zoomMinSpecies = first
                zoomMaxSpecies = last
            End If
        ElseIf mouseUpSpecies <> mouseDownSpecies Then
            For s As Short = CShort(first) To CShort(last)
                If Not selectedSpeciesIndex.Contains(s) Then selectedSpeciesIndex.Add(s)
            Next
        End If

        UpdateFactorProfileGraph(currentRun, currentFactor, False, Nothing)
    End Sub

    ''' <summary>
    ''' Ends a click or drag on the observed/predicted time series, on the model of
    ''' pbxFactorContributions_MouseUp: the mouse is freed and the band erased. An Alt drag zooms to
    ''' the times it spans and an Alt click zooms out; otherwise the samples under the band, or the
    ''' nearest one for a click, are selected (added to with Ctrl).
    ''' </summary>
    Private Sub pbxOPTimeSeries_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxOPTimeSeries.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing
        If e.Button <> MouseButtons.Left OrElse Not haveBaseResults OrElse IsNothing(currentGraphData) Then Exit Sub

        If Not My.Computer.Keyboard.CtrlKeyDown Then
            For i As Integer = 0 To selSample.Length - 1
                selSample(i) = False
            Next
        End If

        If currentMousePoint.X <> lastMousePoint.X Then
            ControlPaint.DrawReversibleFrame(New Rectangle(currentMousePoint.X, currentMousePoint.Y, lastMousePoint.X - currentMousePoint.X, lastMousePoint.Y - currentMousePoint.Y), BackColor, FrameStyle.Dashed)
            graphDirty = False
            Dim x1 As Integer = Math.Min(pbxOPTimeSeries.PointToClient(currentMousePoint).X, pbxOPTimeSeries.PointToClient(lastMousePoint).X)
            Dim x2 As Integer = Math.Max(pbxOPTimeSeries.PointToClient(currentMousePoint).X, pbxOPTimeSeries.PointToClient(lastMousePoint).X)
            If My.Computer.Keyboard.AltKeyDown Then
                ' Both ends are read on the time axis shown before the zoom changes it.
                zoomMinTime = FindNearestTime(x1, 65.0F, pbxOPTimeSeries.Width - 65)
                zoomMaxTime = FindNearestTime(x2, 65.0F, pbxOPTimeSeries.Width - 65)
                zoomMode = True
            Else
                For i As Integer = 0 To currentGraphData.Length - 1
                    If currentGraphData(i).x >= x1 AndAlso currentGraphData(i).x <= x2 Then selSample(i) = Not selSample(i)
                Next
            End If
        ElseIf My.Computer.Keyboard.AltKeyDown Then
            zoomMode = False
        ElseIf nearestPointIndex >= 0 AndAlso nearestPointIndex < currentGraphData.Length Then
            selSample(nearestPointIndex) = Not selSample(nearestPointIndex)
        End If

        UpdateOPTimeSeries(currentRun, currentModSpecies, False, Nothing)
    End Sub

    ''' <summary>
    ''' Ends a click or drag on the G-space plot: the mouse is freed and the band erased, and the
    ''' points in the band, or the nearest one for a click, are selected (toggled with Ctrl). The
    ''' selection is what Pull to X / Pull to Y act on.
    ''' </summary>
    Private Sub pbxGSScatterPlot_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxGSScatterPlot.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing
        If e.Button <> MouseButtons.Left OrElse Not haveBaseResults OrElse IsNothing(currentGraphData) Then Exit Sub

        If Not My.Computer.Keyboard.CtrlKeyDown Then selectedPointIndex.Clear()

        If currentMousePoint <> lastMousePoint Then
            ControlPaint.DrawReversibleFrame(New Rectangle(currentMousePoint.X, currentMousePoint.Y, lastMousePoint.X - currentMousePoint.X, lastMousePoint.Y - currentMousePoint.Y), BackColor, FrameStyle.Dashed)
            graphDirty = False
            For i As Integer = 0 To currentGraphData.Length - 1
                If currentGraphData(i).x >= Math.Min(e.X, mouseDownX) AndAlso currentGraphData(i).x <= Math.Max(e.X, mouseDownX) AndAlso
                   currentGraphData(i).y >= Math.Min(e.Y, mouseDownY) AndAlso currentGraphData(i).y <= Math.Max(e.Y, mouseDownY) Then
                    If selectedPointIndex.Contains(i) Then selectedPointIndex.Remove(i) Else selectedPointIndex.Add(i)
                End If
            Next
        ElseIf nearestPointIndex >= 0 AndAlso nearestPointIndex < currentGraphData.Length Then
            If selectedPointIndex.Contains(nearestPointIndex) Then selectedPointIndex.Remove(nearestPointIndex) Else selectedPointIndex.Add(nearestPointIndex)
        End If

        UpdateGSScatterPlot(currentRun, lstGSSPYAxis.SelectedIndex, lstGSSPXAxis.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Shows in a window of its own the scaled residuals of the current run less those of the
    ''' lowest-Q run, per modeled species (columns) and sample (rows): the run-pair differences that
    ''' AnalyzeScaledResiduals sums. The colour key is centred on zero.
    ''' </summary>
    Private Sub btnPenttiPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPenttiPlot.Click
        If Not haveBaseResults Then Exit Sub

        Dim diff(numModSpecies - 1, numModeledTimes - 1) As Single
        Dim zMax As Single = 0
        For s As Integer = 0 To numModSpecies - 1
            For t As Integer = 0 To numModeledTimes - 1
                diff(s, t) = CSng(base(currentRun - 1).scaledResiduals(t, s) - base(minQrobustRun - 1).scaledResiduals(t, s))
                zMax = Math.Max(zMax, Math.Abs(diff(s, t)))
            Next
        Next
        If zMax = 0 Then zMax = 1

        Dim plot As New Floater
        plot.Text = btnPenttiPlot.Text & " - Run " & currentRun & " less Run " & minQrobustRun
        plot.pbxGraph.Image = DrawColorContourGraph(diff, New String() {plot.Text}, "Species", 0, numModSpecies - 1, "Sample", 0, numModeledTimes - 1,
                                                    "Difference", -zMax, zMax, plot.pbxGraph.Width, Math.Max(plot.pbxGraph.Height, 110 + 14 * numModeledTimes))
        plot.Show(Me)
    End Sub

#End Region

#Region "Factor names"

    ''' <summary>
    ''' "Reset to Defaults": every run gets the names Factor 1..n again.
    ''' </summary>
    Private Sub btnRebuildFactorNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRebuildFactorNames.Click
        RebuildFactorNames()
        FactorNamesChanged()
    End Sub

    ''' <summary>
    ''' "Apply to All Runs": the names of the run being edited in the names grid go to every run.
    ''' </summary>
    Private Sub btnApplyToAllRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyToAllRuns.Click
        If dgvFactorNames.CurrentRow Is Nothing Then Exit Sub
        dgvFactorNames.EndEdit()
        Dim names() As Object = dtFactorNames.Rows(dgvFactorNames.CurrentRow.Index).ItemArray
        For Each dr As DataRow In dtFactorNames.Rows
            dr.ItemArray = names
        Next
        userFactorNames = True
        FactorNamesChanged()
    End Sub

    ''' <summary>
    ''' "Update Output Files": the names in the grid count as the user's, and the output files that
    ''' carry factor names are written again.
    ''' </summary>
    Private Sub btnUpdateDiagFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDiagFiles.Click
        dgvFactorNames.EndEdit()
        userFactorNames = True
        FactorNamesChanged()
        If Not haveBaseResults Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        CheckForOutputFolder()
        If outputFileType = FileType.XLS Or outputFileType = FileType.XLSX Then
            WriteDiagXls()
            If haveBootResults Or haveBaseBSDISPResults Or haveBaseDISPResults Then WriteErrEstSummaryXls()
        Else
            WriteProfileTxt()
            WriteContribTxt()
            If haveBootResults Or haveBaseBSDISPResults Or haveBaseDISPResults Then WriteErrEstSummaryTxt()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The names are kept in the configuration, and the pickers and graph titles show them.
    ''' </summary>
    Private Sub FactorNamesChanged()
        dirtyCfgData = True
        UpdateFactorNamesGrid()
        If haveBaseResults Then
            UpdateAllTabs()
            RedrawBaseResultsPage()
        End If
    End Sub

    ''' <summary>
    ''' The graph menu's Factor Name item: the box below it starts from the current factor's name.
    ''' </summary>
    Private Sub tsmiFactorName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiFactorName.Click
        If currentRun > 0 AndAlso currentFactor > 0 AndAlso currentRun <= dtFactorNames.Rows.Count Then tstxtFactorName.Text = CStr(dtFactorNames.Rows(currentRun - 1)(currentFactor - 1))
        tstxtFactorName.Focus()
        tstxtFactorName.SelectAll()
    End Sub

    Private Sub tstxtFactorName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tstxtFactorName.TextChanged
        ToolStripMenuItem1.Enabled = tstxtFactorName.Text.Trim.Length > 0
    End Sub

    ''' <summary>
    ''' Enter in the name box applies the name as "Apply Factor Name" does and closes the menu.
    ''' </summary>
    Private Sub tstxtFactorName_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tstxtFactorName.KeyUp
        If e.KeyCode = Keys.Enter Then
            ToolStripMenuItem1.PerformClick()
            cmsGraph.Close()
        End If
    End Sub

    ''' <summary>
    ''' "Apply Factor Name": the current factor of the current run takes the name typed in the box.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        If tstxtFactorName.Text.Trim.Length = 0 OrElse currentRun < 1 OrElse currentFactor < 1 OrElse currentRun > dtFactorNames.Rows.Count Then Exit Sub
        dtFactorNames.Rows(currentRun - 1)(currentFactor - 1) = tstxtFactorName.Text.Trim
        userFactorNames = True
        FactorNamesChanged()
    End Sub

#End Region

End Class
