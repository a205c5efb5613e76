' Handles the main form's analysis tabs, graph clicks, a stop button and a menu item that opens
' stacked graphs. Each tab-page Paint handler records its tab name in currentSubTab, calls
' CheckStatus, redraws that tab's graphs through the matching Update routine and shows or hides
' the six status-strip labels tssl1 to tssl6. Right-clicks on graph picture boxes store a key
' string in lastRightClick, and the stacked-graphs menu handler later reads that key to pick which
' Draw routine renders into a new StackedGraphs window. Left-clicks record the drag start and clip
' the cursor to the picture box. Several Paint handlers also clear the sample selection by
' resetting selSample, idxMinSelTime and idxMaxSelTime.
Imports Bytescout.Spreadsheet
Imports System.Math
Imports System.Drawing.Imaging

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Form, Control and Menu: Event Handlers"
    ''' <summary>
    ''' Builds a separate StackedGraphs window for whichever graph was last right-clicked, so a
    ''' MouseDown handler must have set lastRightClick before this menu item is used. Each branch
    ''' renders an image sized to the new window's picture box. If the key matches no branch, the
    ''' window is still shown, with no image.
    ''' </summary>
    Private Sub StackedGraphsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StackedGraphsToolStripMenuItem.Click

        Dim frmStacked As StackedGraphs
        Dim pbxStacked As PictureBox
        Dim digits As Single
        Dim digitsDISP As Single
        Dim digitsConc As Single
        Dim ratio As Single

        ' Every branch draws from model results, so nothing happens until base results exist.
        If haveBaseResults = False Then Return

        frmStacked = New StackedGraphs
        ' Sizes come from this picture box, so each Draw routine renders at the picture box's
        ' size.
        pbxStacked = frmStacked.pbxStackedGraphs

        'Profiles
        If lastRightClick = "SpeciesProfile_Factor" Then

            frmStacked.Text = "Stacked Base Factor Profiles"
            ' Base graphs use the run currently chosen in the UI, and the run number goes into the
            ' title.
            pbxStacked.Image = DrawStackedFingerprintGraphs(base, currentRun, "Base Factor Profiles - Run " & currentRun.ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "FactorContributions_Factor" Then

            frmStacked.Text = "Stacked Base Factor Contributions"
            pbxStacked.Image = DrawStackedTimeSeriesGraphs(base, currentRun, "Base Factor Contributions - Run " & currentRun.ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "FpeakSpeciesProfile_Factor" Then

            frmStacked.Text = "Stacked Fpeak Factor Profiles"
            ' Fpeak titles show the Fpeak strength stored in valFpeak for the current Fpeak index,
            ' not the index itself.
            pbxStacked.Image = DrawStackedFingerprintGraphs(fpeak, currentFpeak, "Fpeak Factor Profiles - Fpeak " & valFpeak(currentFpeak).ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "FpeakFactorContributions_Factor" Then

            frmStacked.Text = "Stacked Fpeak Factor Contributions"
            pbxStacked.Image = DrawStackedTimeSeriesGraphs(fpeak, currentFpeak, "Fpeak Factor Contributions - Fpeak " & valFpeak(currentFpeak).ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "ConstrainedSpeciesProfile_Factor" Then

            frmStacked.Text = "Stacked Constrained Factor Profiles"
            ' Constrained results are always drawn with 1 as the run argument.
            pbxStacked.Image = DrawStackedFingerprintGraphs(constrained, 1, "Constrained Factor Profiles", pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "ConstrainedFactorContributions_Factor" Then

            frmStacked.Text = "Stacked Constrained Factor Contributions"
            pbxStacked.Image = DrawStackedTimeSeriesGraphs(constrained, 1, "Constrained Factor Contributions", pbxStacked.Width, pbxStacked.Height)

            'Error Estimates
        ElseIf lastRightClick = "EESConcentration_Factor" Then

            frmStacked.Text = "Error Estimation Concentration Summary"
            ' Error-estimation graphs take bootstrap, bootstrap-DISP and DISP results together,
            ' with -1 passed in place of a single factor.
            pbxStacked.Image = DrawStackedEESummaryGraph("Error Estimation Concentration Summary", "Species", "Concentration", modSpeciesNames, bs, bsDisp, disp, -1, pbxStacked.Width, pbxStacked.Height, True, False, True)

        ElseIf lastRightClick = "EESRatio_Factor" Then

            frmStacked.Text = "Error Estimation Interval Ratio Summary"
            ' The upper limit for the interval-ratio axis comes from the text box: "2.5" gives
            ' 2.5, and non-numeric text such as "abc" gives -9999. IIf evaluates both arguments,
            ' but Val returns 0 for non-numeric text, so no exception is raised before the choice
            ' is made.
            digits = CSng(IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999))
            pbxStacked.Image = DrawStackedEEIntervalRatioGraph("Error Estimation Interval Ratio Summary", "Species", "Interval Ratio", modSpeciesNames, bs, bsDisp, disp, -1, pbxStacked.Width, pbxStacked.Height, True, False, False, digits)

        ElseIf lastRightClick = "CEESConcentration_Factor" Then

            ' The constrained EE branches do not set frmStacked.Text, so the window keeps the
            ' caption it was created with.
            pbxStacked.Image = DrawStackedEESummaryGraph("Constrained EE Concentration Summary", "Species", "Concentration", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, -1, pbxStacked.Width, pbxStacked.Height, True, False, True)

        ElseIf lastRightClick = "CEESRatio_Factor" Then

            ' Constrained interval ratios read their axis limit from a separate text box, with the
            ' same -9999 fallback.
            digits = CSng(IIf(IsNumeric(tttbCIRMax.Text), Val(tttbCIRMax.Text), -9999))
            pbxStacked.Image = DrawStackedEEIntervalRatioGraph("Constrained EE Interval Ratio Summary", "Species", "Interval Ratio", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, -1, pbxStacked.Width, pbxStacked.Height, True, False, False, digits)

        ElseIf lastRightClick = "BSPercentage_Factor" Then

            digits = CSng(IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999))
            ' The last two Boolean arguments are True, False here and False, True in the
            ' concentration branch below. They are the only difference between the percentage and
            ' concentration box plots.
            pbxStacked.Image = DrawStackedBoxAndOutlierGraph("Variability in Percentage of Species - Run " & currentRun.ToString, modSpeciesNames, pbxStacked.Width, pbxStacked.Height, True, False)

        ElseIf lastRightClick = "BSConcentration_Factor" Then

            digits = CSng(IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999))
            pbxStacked.Image = DrawStackedBoxAndOutlierGraph("Variability in Concentration of Species - Run " & currentRun.ToString, modSpeciesNames, pbxStacked.Width, pbxStacked.Height, False, True)

        ElseIf lastRightClick = "BaseDISPPercentage_Factor" Then

            frmStacked.Text = "Stacked Base Model DISP"
            ' The DISP and BS-DISP stacked graphs below all use the base results of the current
            ' run.
            pbxStacked.Image = DrawStackedBaseDispPercentGraph(base, currentRun, "Variability in Percentage of Species - Run " & currentRun.ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "BaseDISPConcentration_Factor" Then

            frmStacked.Text = "Stacked Base Model DISP"
            pbxStacked.Image = DrawStackedBaseDispConcGraph(base, currentRun, "Variability in Concentration of Species - Run " & currentRun.ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "BaseBSDISPPercentage_Factor" Then

            frmStacked.Text = "Stacked Base Model BS DISP"
            pbxStacked.Image = DrawStackedBaseBSDispPercentGraph(base, currentRun, "Variability in Percentage of Species - Run " & currentRun.ToString, pbxStacked.Width, pbxStacked.Height)

        ElseIf lastRightClick = "BaseBSDISPConcentration_Factor" Then

            frmStacked.Text = "Stacked Base Model BS DISP"
            pbxStacked.Image = DrawStackedBaseBSDispConcGraph(base, currentRun, "Variability in Concentration of Species - Run " & currentRun.ToString, pbxStacked.Width, pbxStacked.Height)

        End If

        ' Only the local reference is released. The picture box and its image stay on the form,
        ' which is shown modelessly so the main form remains usable.
        pbxStacked = Nothing
        frmStacked.Show()

    End Sub

    ''' <summary>
    ''' Handles clicks on the constrained profile graph. A right click records its key for the
    ''' stacked-graphs menu. A left click toggles the species under the pointer in
    ''' selectedSpeciesIndex and starts a drag.
    ''' </summary>
    Private Sub pbxConstrainedSpeciesProfile_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedSpeciesProfile.MouseDown

        ' A reversible frame left from an earlier drag is drawn again at the same rectangle, which
        ' erases it, before any new interaction starts.
        If graphDirty = True Then
            ControlPaint.DrawReversibleFrame(currentRectangle, Me.BackColor, FrameStyle.Thick)
            graphDirty = False
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then

            lastRightClick = "ConstrainedSpeciesProfile_Factor"

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then  'React to left mouse button

            ' Without Ctrl, a click starts a fresh selection. With Ctrl, it adds to or toggles
            ' within the existing one.
            If My.Computer.Keyboard.CtrlKeyDown = False Then selectedSpeciesIndex.Clear()

            ' Maps pixel X to a 1-based species slot, assuming 60-pixel margins on each side. For
            ' example, with width 620 and 10 species the plot spans 500 pixels and each slot is
            ' 50. X=130 gives (130-60+25)/500*10 = 1.9, which rounds to species 2, and species 1
            ' covers X from 60 to just under 110. Clicks in the left margin give 0.
            mouseDownSpecies = CShort((e.X - 60 + (pbxConstrainedSpeciesProfile.Width - 120) / numProfileSpecies / 2) / (pbxConstrainedSpeciesProfile.Width - 120) * numProfileSpecies)
            ' When zoomed, slot numbers count from the first visible species, so the zoom offset
            ' turns them back into absolute species numbers.
            If zoomModeProfiles = True Then mouseDownSpecies += (zoomMinSpecies - 1)

            ' A species is added only if it is not already selected and lies between 1 and the
            ' number of modelled species. Clicking a selected species therefore removes it, and
            ' clicks outside that range go to the Remove branch.
            If selectedSpeciesIndex.Contains(mouseDownSpecies) = False AndAlso mouseDownSpecies > 0 AndAlso mouseDownSpecies < modSpeciesNames.Length + 1 Then

                selectedSpeciesIndex.Add(mouseDownSpecies)

            Else

                selectedSpeciesIndex.Remove(mouseDownSpecies)

            End If

            mouseIsDown = True

            mouseDownX = e.X
            mouseDownY = e.Y

            currentMousePoint = MousePosition
            ' The tracked point keeps the pointer's screen X, but its Y is pinned one pixel below
            ' row 40 of the picture box. The drag therefore always starts at a fixed height,
            ' whatever height was clicked.
            currentMousePoint.Y = pbxConstrainedSpeciesProfile.PointToScreen(New Point(0, 40)).Y + 1
            lastMousePoint = currentMousePoint

            ' Until Cursor.Clip is reset, the pointer cannot leave the picture box, so drag
            ' coordinates stay inside the graph.
            Cursor.Clip = pbxConstrainedSpeciesProfile.RectangleToScreen(pbxConstrainedSpeciesProfile.ClientRectangle)

        End If

    End Sub

    ''' <summary>
    ''' Handles clicks on the constrained contributions graph. Unlike the profile handler, it
    ''' records the right-click key before erasing any old frame, does no species selection and does
    ''' not pin the start Y.
    ''' </summary>
    Private Sub pbxConstrainedFactorContributions_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedFactorContributions.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            lastRightClick = "ConstrainedFactorContributions_Factor"

        End If

        If graphDirty = True Then
            ControlPaint.DrawReversibleFrame(currentRectangle, Me.BackColor, FrameStyle.Thick)
            graphDirty = False
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then  'React to left mouse button

            mouseIsDown = True

            mouseDownX = e.X
            mouseDownY = e.Y

            currentMousePoint = MousePosition
            lastMousePoint = currentMousePoint

            ' The pointer is confined to this graph while dragging, in the same way as on the
            ' profile graph.
            Cursor.Clip = pbxConstrainedFactorContributions.RectangleToScreen(pbxConstrainedFactorContributions.ClientRectangle)

        End If


    End Sub

    ''' <summary>
    ''' Only sets the shared stopButtonPressed flag. Nothing in this handler clears it again.
    ''' </summary>
    Private Sub btnStopFpeak_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStopFpeakRuns.Click

        stopButtonPressed = True

    End Sub

    ''' <summary>
    ''' Paint runs on every repaint, so the residual tab re-records itself as current and hides all
    ''' status labels each time.
    ''' </summary>
    Private Sub tpgResidualAnalysis_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgResidualAnalysis.Paint

        currentSubTab = tpgResidualAnalysis.Name

        CheckStatus()

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub

#Region "Data Files: Click Handlers"
    ''' <summary>
    ''' The Data Files tab uses all six status labels as a checklist of what has been loaded or
    ''' computed. Each label is green with HAVE or dark red with NO.
    ''' </summary>
    Private Sub tpgDataFiles_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgDataFiles.Paint


        currentSubTab = tpgDataFiles.Name

        CheckStatus()

        If haveConData = True Then
            tssl1.ForeColor = Color.DarkGreen
            tssl1.Text = "HAVE Concentration Data"
        Else
            tssl1.ForeColor = Color.DarkRed
            tssl1.Text = "NO Concentration Data"
        End If

        If haveUncData = True Then
            tssl2.ForeColor = Color.DarkGreen
            tssl2.Text = "HAVE Uncertainty Data"
        Else
            tssl2.ForeColor = Color.DarkRed
            tssl2.Text = "NO Uncertainty Data"
        End If

        If haveBaseResults = True Then
            tssl3.ForeColor = Color.DarkGreen
            tssl3.Text = "HAVE Base Results"
        Else
            tssl3.ForeColor = Color.DarkRed
            tssl3.Text = "NO Base Results"
        End If

        If haveBaseDISPResults = True Then
            tssl4.ForeColor = Color.DarkGreen
            tssl4.Text = "HAVE DISP Results"
        Else
            tssl4.ForeColor = Color.DarkRed
            tssl4.Text = "NO DISP Results"
        End If

        If haveBootResults = True Then
            tssl5.ForeColor = Color.DarkGreen
            tssl5.Text = "HAVE Bootstrap Results"
        Else
            tssl5.ForeColor = Color.DarkRed
            tssl5.Text = "NO Bootstrap Results"
        End If

        If haveBaseBSDISPResults = True Then
            tssl6.ForeColor = Color.DarkGreen
            tssl6.Text = "HAVE BS-DISP Results"
        Else
            tssl6.ForeColor = Color.DarkRed
            tssl6.Text = "NO BS-DISP Results"
        End If

        ' The labels are made visible after their text is set, because other tabs' Paint handlers
        ' hide them.
        tssl1.Visible = True
        tssl2.Visible = True
        tssl3.Visible = True
        tssl4.Visible = True
        tssl5.Visible = True
        tssl6.Visible = True

    End Sub
#End Region

#Region "Concentration Scatter Plot Tab: Click Handlers"
    Private Sub tpgConcentrationScatterPlot_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgConcentrationScatterPlot.Paint

        currentSubTab = tpgConcentrationScatterPlot.Name

        CheckStatus()

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

        ' The scatter plot is redrawn on every repaint of its tab.
        UpdateConcentrationScatterPlot(False, Nothing)

    End Sub
#End Region

#Region "Species Time Series Tab: Events, Methods and Functions"
    ''' <summary>
    ''' Redraws the species time series and reports the current time selection in the status labels.
    ''' idxMinSelTime is negative when nothing is selected.
    ''' </summary>
    Private Sub tpgConcentrationTimeSeries_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgConcentrationTimeSeries.Paint

        Dim numSamples As Integer

        currentSubTab = tpgConcentrationTimeSeries.Name

        CheckStatus()

        ' Keeps the species list's highlighted item in step with currentSpecies before the graph
        ' is redrawn.
        If clbSpecies.Items.Count > 0 Then clbSpecies.SelectedIndex = currentSpecies

        UpdateConcentrationTimeSeries(False, Nothing)

        If idxMinSelTime >= 0 Then

            ' With sample IDs, the first two labels show the ID and time of the selection start.
            ' Without IDs, they show the minimum and maximum selected times, or the ID if no dates
            ' are loaded.
            If haveIDs = True Then
                tssl1.ForeColor = Color.Black
                tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Sample Time:  " & Format(sampleDT(idxMinSelTime), dateFormat & " " & timeFormat)
            Else
                tssl1.ForeColor = Color.Black
                If haveDates = True Then
                    tssl1.Text = "Time Min:  " & Format(allTimes(idxMinSelTime), dateFormat & " " & timeFormat)
                Else
                    tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                End If
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Time Max:  " & Format(allTimes(idxMaxSelTime), dateFormat & " " & timeFormat)
            End If

            tssl3.ForeColor = Color.Black
            ' A one-sample selection shows that sample's value for the first checked species.
            ' currentGraphData holds only the zoomed range, so the index is shifted by
            ' zoomMinIndex.
            If idxMaxSelTime = idxMinSelTime Then
                tssl3.Text = species(clbSpecies.CheckedIndices(0)).name & " = " & String.Format("{0,8:F5}", currentGraphData(idxMinSelTime - zoomMinIndex).xValue) & " " & species(clbSpecies.CheckedIndices(0)).units
            Else
                tssl3.Text = "Samples Included:  " & numModTimes & " of " & allTimes.Length
            End If

            ' The excluded percentage is 100 minus the included share. For example, 150 of 200
            ' samples included gives 100-75 = 25, which turns the label red at the 25 % threshold.
            numSamples = CInt(100 - numModTimes / allTimes.Length * 100)
            If numSamples >= 25 Then
                tssl4.ForeColor = Color.Red
            Else
                tssl4.ForeColor = Color.Black
            End If
            tssl4.Text = "Samples Excluded:  " & numSamples & " %"

            tssl1.Visible = True
            ' The second label is shown only when dates are loaded.
            tssl2.Visible = haveDates
            tssl3.Visible = True
            tssl4.Visible = True
            tssl5.Visible = False
            tssl6.Visible = False

        Else

            tssl1.Visible = False
            tssl2.Visible = False
            tssl3.Visible = False
            tssl4.Visible = False
            tssl5.Visible = False
            tssl6.Visible = False

        End If

    End Sub
#End Region

#Region "Data Exceptions Tab: Events, Methods and Functions"
    Private Sub tpgDataExceptions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgDataExceptions.Paint

        currentSubTab = tpgDataExceptions.Name

        CheckStatus()

        ' The exceptions tab content is rebuilt on each repaint.
        UpdateDataExceptionsTab()

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Base Model Runs Tab"
    ''' <summary>
    ''' Prepares the Base Model Runs tab. It moves focus to the next useful button, normalises the
    ''' current species indices, clears any sample selection and labels the factor-name grid rows.
    ''' </summary>
    Private Sub tpgBaseModelRuns_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseModelRuns.Paint


        Dim runIter As Integer

        currentSubTab = tpgBaseModelRuns.Name

        CheckStatus()


        ' With base results already present, the next step offered is bootstrapping. With both
        ' concentration and uncertainty data, it is starting base runs.
        If haveBaseResults = True Then

            btnStartBootRuns.Focus()

        ElseIf haveConData = True And haveUncData = True Then

            btnStartBaseRuns.Focus()

        End If

        ' A -1 species index is replaced with 0, and a modelled-species index past the last
        ' species wraps back to 0, so later graph code always receives a valid index.
        If currentSpecies = -1 Then currentSpecies = 0

        If currentModSpecies > numModSpecies - 1 Then currentModSpecies = 0

        ' Runs on every repaint, so any sample selection is cleared whenever this tab is drawn.
        For sample As Integer = 0 To selSample.Length - 1
            selSample(sample) = False
        Next sample

        ' -1 and -2 mark "no selection". A max below the min makes the range empty, and the
        ' negative min hides the time-series status labels.
        idxMinSelTime = -1
        idxMaxSelTime = -2

        ' Row headers are numbered from 1: grid row 0 becomes "Run 1".
        For runIter = 1 To dgvFactorNames.Rows.Count

            dgvFactorNames.Rows(runIter - 1).HeaderCell.Value = "Run " & runIter.ToString

        Next

        ' Status is checked again after the selection reset and relabelling, then all six labels
        ' are shown.
        CheckStatus()

        tssl1.Visible = True
        tssl2.Visible = True
        tssl3.Visible = True
        tssl4.Visible = True
        tssl5.Visible = True
        tssl6.Visible = True

    End Sub
#End Region

#Region "Observed vs. Predicted Tab: Events, Methods and Functions"

    Private Sub tpgObservedPredictedSP_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgObservedPredictedSP.Paint

        currentSubTab = tpgObservedPredictedSP.Name

        CheckStatus()

        ' The observed/predicted scatter uses the current run and the current modelled species.
        UpdateOPScatterPlot(currentRun, currentModSpecies, False, Nothing)

    End Sub

    Private Sub tpgObservedPredictedTS_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgObservedPredictedTS.Paint

        currentSubTab = tpgObservedPredictedTS.Name

        CheckStatus()

        ' The observed/predicted time series uses the same run and species as the scatter tab.
        UpdateOPTimeSeries(currentRun, currentModSpecies, False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Factor Profiles and Contributions Tab: Click Handlers"
    Private Sub tpgProfilesContributions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgProfilesContributions.Paint

        currentSubTab = tpgProfilesContributions.Name

        CheckStatus()

        ' Profile and contribution graphs are redrawn only when currentFactor is non-zero.
        If currentFactor <> 0 Then UpdateFactorProfileGraph(currentRun, currentFactor, False, Nothing)
        If currentFactor <> 0 Then UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Aggregate Contributions Tab: Click Handlers and Functions"
    Private Sub tpgAggregateContributions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgAggregateContributions.Paint

        currentSubTab = tpgAggregateContributions.Name

        CheckStatus()

        ' Unlike the profile tab, the aggregate graph is redrawn with no check on currentFactor.
        UpdateAggregateContribGraph(currentRun, currentFactor)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False


    End Sub
#End Region

#Region "G-Space Tab"
    Private Sub tpgGSpacePlot_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgGSpacePlot.Paint

        currentSubTab = tpgGSpacePlot.Name

        CheckStatus()

        ' The axes come from the two list boxes' SelectedIndex values, which are -1 when nothing
        ' is selected.
        UpdateGSScatterPlot(currentRun, lstGSSPYAxis.SelectedIndex, lstGSSPXAxis.SelectedIndex)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Factor Pie Chart Tab"
    ''' <summary>
    ''' Handles Paint for the factor contributions tab. It draws the pie chart for the current
    ''' modelled species and then the factor time series.
    ''' </summary>
    Private Sub tpgFactorPieChart_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFactorContributions.Paint

        currentSubTab = tpgFactorContributions.Name

        CheckStatus()

        UpdateFPieChart(currentRun, currentModSpecies)
        UpdateFactorTimeSeries(False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Diagnostics Tab: Events, Methods and Functions"
    Private Sub tpgDiagnostics_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgDiagnostics.Paint
        currentSubTab = tpgDiagnostics.Name

        ' The diagnostics tab only updates status here and draws nothing.
        CheckStatus()

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Bootstrap Tab: Sub Tab"
    Private Sub tpgBoxPlots_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseBootstrapBoxPlots.Paint

        Dim sample As Integer

        currentSubTab = tpgBaseBootstrapBoxPlots.Name

        CheckStatus()

        ' Applies the same index normalisation and selection reset as the base runs tab.
        If currentSpecies = -1 Then currentSpecies = 0

        If currentModSpecies > numModSpecies - 1 Then currentModSpecies = 0

        For sample = 0 To selSample.Length - 1
            selSample(sample) = False
        Next sample

        idxMinSelTime = -1
        idxMaxSelTime = -2

        ' Box plots use the base run chosen for bootstrapping, not currentRun, and are drawn only
        ' after bootstrap results exist.
        If haveBootResults = True Then UpdateBootBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Bootstrap Tab: Summary Sub Tab"
    Private Sub tpgSummary_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgBaseBootstrapSummary.Paint

        ' The summary tab redraws nothing on paint and only updates status and hides labels.
        currentSubTab = tpgBaseBootstrapSummary.Name

        CheckStatus()

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#End Region

#Region "Fpeak Model Runs Tab"
    ''' <summary>
    ''' Resets species indices and the sample selection like the other run tabs, then gives focus to
    ''' the Fpeak start button.
    ''' </summary>
    Private Sub tpgFpeakModelRuns_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakModelRuns.Paint

        Dim sample As Integer

        currentSubTab = tpgFpeakModelRuns.Name

        CheckStatus()

        If currentSpecies = -1 Then currentSpecies = 0

        If currentModSpecies > numModSpecies - 1 Then currentModSpecies = 0

        For sample = 0 To selSample.Length - 1
            selSample(sample) = False
        Next sample

        idxMinSelTime = -1
        idxMaxSelTime = -2

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

        btnStartFpeakRuns.Focus()

    End Sub
#End Region

#Region "Fpeak Profiles/Contributions Tab"
    Private Sub tpgFpeakProfilesContribs_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakProfilesContribs.Paint

        currentSubTab = tpgFpeakProfilesContribs.Name

        CheckStatus()

        ' Fpeak graphs are indexed by currentFpeak instead of a base run, and are skipped while
        ' currentFactor is 0.
        If currentFactor <> 0 Then UpdateFpFactorProfileGraph(currentFpeak, currentFactor, False, Nothing)
        If currentFactor <> 0 Then UpdateFpFactorContributionsGraph(currentFpeak, currentFactor, False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Fpeak G-Space Tab"
    Private Sub tpgFpeakGSpace_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgFpeakGSpace.Paint

        currentSubTab = tpgFpeakGSpace.Name

        CheckStatus()

        ' Mirrors the base G-space tab but reads the Fpeak axis list boxes and the current Fpeak
        ' index.
        UpdateFpGSScatterPlot(currentFpeak, lstFpGSSPYAxis.SelectedIndex, lstFpGSSPXAxis.SelectedIndex)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

#Region "Constrained Profiles/Contribs Tab"
    Private Sub tpgConstrainedProfilesContributions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgConstrainedProfilesContributions.Paint

        currentSubTab = tpgConstrainedProfilesContributions.Name

        CheckStatus()

        ' Constrained graphs are drawn for constrainedBaseRun, the base run chosen for the
        ' constrained model, not for currentRun.
        If currentFactor <> 0 Then UpdateConstrainedFactorProfileGraph(constrainedBaseRun, currentFactor, False, Nothing)
        If currentFactor <> 0 Then UpdateConstrainedFactorContributionsGraph(constrainedBaseRun, currentFactor, False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub
#End Region

End Class
