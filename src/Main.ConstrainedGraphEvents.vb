' Event handlers on the main form for the constrained-run tabs, the user guide and the
' factor-contribution graphs. Tab Paint and Enter handlers store the tab name in currentSubTab,
' call CheckStatus, and reset the six status-strip labels tssl1 to tssl6, which the mouse handlers
' later fill with readouts for the point under the cursor. The mouse handlers find the plotted
' point nearest the cursor in currentGraphData and store it in the form-level nearestPointIndex; a
' later MouseUp reads that value as the clicked point. The two pull menu items toggle "Pull Down
' Maximally" rows in the constraints table for every index in selectedPointIndex and then redraw.
' The factor-contribution handlers share the drag state mouseIsDown, currentMousePoint,
' lastMousePoint, mouseDownX and mouseDownY for rubber-band selection and Alt-drag zooming.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

    ''' <summary>
    ''' Paint runs on every repaint of the tab, not only when the user switches to it, so the plot
    ''' is rebuilt and the status labels are hidden each time the page redraws.
    ''' </summary>
    Private Sub tpgConstrainedGSpacePlot_Paint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgConstrainedGSpacePlot.Paint
        currentSubTab = Me.tpgConstrainedGSpacePlot.Name
        CheckStatus()
        ' The Y-axis list index is passed first and the X-axis index second, the same order the
        ' mouse handlers use when they redraw after a selection change.
        UpdateConstrainedGSScatterPlot(lstConstrainedGSSPYAxis.SelectedIndex, lstConstrainedGSSPXAxis.SelectedIndex)
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    ''' <summary>
    ''' Same bookkeeping as the other tab Paint handlers, with no graph to redraw.
    ''' </summary>
    Private Sub tpgConstrainedDiagnostics_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tpgConstrainedDiagnostics.Paint
        currentSubTab = Me.tpgConstrainedDiagnostics.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    ''' <summary>
    ''' Before the box plots are drawn, the species indices are brought into range and every sample
    ''' and time selection is cleared.
    ''' </summary>
    Private Sub tpgConstrainedBootstrapBoxPlots_Paint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgConstrainedBootstrapBoxPlots.Paint
        currentSubTab = Me.tpgConstrainedBootstrapBoxPlots.Name
        CheckStatus()

        ' A currentSpecies of -1 is replaced with 0 so the plot always has a species to draw.
        If currentSpecies = -1 Then
            currentSpecies = 0
        End If

        ' An index past the last modelled species falls back to 0. For example, with numModSpecies
        ' = 5, an index of 7 is reset, while 4 is kept.
        If currentModSpecies > numModSpecies - 1 Then
            currentModSpecies = 0
        End If

        ' Every selSample flag is cleared, so no samples stay highlighted from another graph.
        For i As Integer = 0 To selSample.Length - 1
            selSample(i) = False
        Next

        ' The minimum is set above the maximum (-1 against -2), so a loop from idxMinSelTime to
        ' idxMaxSelTime runs zero times.
        idxMinSelTime = -1
        idxMaxSelTime = -2

        UpdateConstrainedBootBoxPlotGraphs(constrainedBaseRun, currentFactor, False, Nothing)

        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgConstrainedBootstrapSummary_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgConstrainedBootstrapSummary.Paint
        currentSubTab = Me.tpgConstrainedBootstrapSummary.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    ''' <summary>
    ''' The whole status strip ssMain is hidden while the user guide is shown. The Leave handler
    ''' below shows it again.
    ''' </summary>
    Private Sub tpgUserGuide_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgUserGuide.Paint
        currentSubTab = Me.tpgUserGuide.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
        Me.ssMain.Visible = False
    End Sub

    Private Sub tpgUserGuide_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tpgUserGuide.Leave
        Me.ssMain.Visible = True
    End Sub

    Private Sub tpgHelp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tpgHelp.Enter
    End Sub

    ''' <summary>
    ''' On each entry the species category totals are counted again from zero. Categories 0, 1 and 2
    ''' are counted as strong, weak and bad, and any other category value is not counted.
    ''' </summary>
    Private Sub tpgConcentrationUncertainty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tpgConcentrationUncertainty.Enter
        currentSubTab = Me.tpgConcentrationUncertainty.Name
        CheckStatus()
        UpdateCUScatterPlot(currentSpecies)
        numStrongSpecies = 0
        numWeakSpecies = 0
        numBadSpecies = 0
        For i As Integer = 0 To species.Length - 1
            Select Case species(i).category
                Case 0
                    numStrongSpecies += 1
                Case 1
                    numWeakSpecies += 1
                Case 2
                    numBadSpecies += 1
            End Select
        Next

        ' The status readout appears only when concentration data is loaded. Otherwise all six
        ' labels are hidden.
        If haveConData Then
            Me.tssl1.ForeColor = Color.Black
            Me.tssl1.Text = "Strong Species:  " & numStrongSpecies
            Me.tssl2.ForeColor = Color.Black
            Me.tssl2.Text = "Weak Species:  " & numWeakSpecies
            Me.tssl3.ForeColor = Color.Black
            Me.tssl3.Text = "Bad Species:  " & numBadSpecies

            ' VB's / divides as floating point even for whole numbers, and the result is rounded
            ' when it is stored in the Integer. For example, 70 of 93 times gives 100 - 75.27 =
            ' 24.73, which rounds to 25 and is shown in red.
            Dim pctSamplesExcluded As Integer = 100.0 - numModTimes / allTimes.Length * 100.0
            ' An exclusion of 25 % or more is shown in red as a warning.
            If pctSamplesExcluded >= 25 Then
                Me.tssl4.ForeColor = Color.Red
            Else
                Me.tssl4.ForeColor = Color.Black
            End If
            Me.tssl4.Text = "Samples Excluded:  " & pctSamplesExcluded & " %"

            Me.tssl1.Visible = True
            Me.tssl2.Visible = True
            Me.tssl3.Visible = True
            Me.tssl4.Visible = True
            Me.tssl5.Visible = False
            Me.tssl6.Visible = False
        Else
            Me.tssl1.Visible = False
            Me.tssl2.Visible = False
            Me.tssl3.Visible = False
            Me.tssl4.Visible = False
            Me.tssl5.Visible = False
            Me.tssl6.Visible = False
        End If

        ' Focus goes to the input grid, and txtEMU is brought in front and made editable.
        Me.dgvInputData.Focus()
        Me.txtEMU.BringToFront()
        Me.txtEMU.Enabled = True
        Me.txtEMU.ReadOnly = False

    End Sub

    ''' <summary>
    ''' The right button is recorded in lastRightClick before the data check, so it is set even when
    ''' no constrained results exist yet.
    ''' </summary>
    Private Sub pbxConstrainedGSScatterPlot_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxConstrainedGSScatterPlot.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "ConstrainedGSScatterPlot"
        End If

        If Not haveConstrainedResults OrElse IsNothing(currentGraphData) Then
            Exit Sub
        End If

        ' The search starts at a distance of 999999 pixels and keeps the point with the smallest
        ' Euclidean pixel distance to the cursor. Only points with x and y both greater than 0 are
        ' considered.
        Dim minDistance As Double = 0
        Dim distance As Double = 999999

        For i As Integer = 0 To currentGraphData.Length - 1
            If currentGraphData(i).x > 0 And currentGraphData(i).y > 0 Then
                minDistance = Math.Sqrt((currentGraphData(i).x - e.X) * (currentGraphData(i).x - e.X) + _
                    (currentGraphData(i).y - e.Y) * (currentGraphData(i).y - e.Y))
                If minDistance < distance Then
                    distance = minDistance
                    nearestPointIndex = i
                End If
            End If
        Next

        ' nearestPointIndex is not reset before the search, so if no point qualifies, the index
        ' from an earlier search stays in place.
        If nearestPointIndex < 0 Then
            Exit Sub
        End If

        ' A plain left click toggles the point's selFpeak flag. Shift with the left button, or any
        ' other button, always clears it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If shiftKeyPressed = False Then
                selFpeak(nearestPointIndex) = Not selFpeak(nearestPointIndex)
            Else
                selFpeak(nearestPointIndex) = False
            End If
        Else
            selFpeak(nearestPointIndex) = False
        End If

        UpdateConstrainedGSScatterPlot(lstConstrainedGSSPYAxis.SelectedIndex, lstConstrainedGSSPXAxis.SelectedIndex)

    End Sub

    ''' <summary>
    ''' The static locals keep their values between calls to this method only, while pointBox and
    ''' nearestPointIndex are form-level fields shared with the other handlers.
    ''' </summary>
    Private Sub pbxConstrainedGSScatterPlot_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxConstrainedGSScatterPlot.MouseMove

        If Not haveConstrainedResults OrElse IsNothing(currentGraphData) Then
            Exit Sub
        End If

        Static lastPointIndex As Integer = -1
        Static lastBoxPoint As Point
        Dim minDistance As Double = 0
        Dim distance As Double = 999999

        For i As Integer = 0 To currentGraphData.Length - 1
            If currentGraphData(i).x > 0 And currentGraphData(i).y > 0 Then
                minDistance = Math.Sqrt((currentGraphData(i).x - e.X) * (currentGraphData(i).x - e.X) + _
                    (currentGraphData(i).y - e.Y) * (currentGraphData(i).y - e.Y))
                If minDistance < distance Then
                    distance = minDistance
                    nearestPointIndex = i
                End If
            End If
        Next

        If nearestPointIndex = -1 Then
            Exit Sub
        End If

        If nearestPointIndex = lastPointIndex Then
            Exit Sub
        End If

        ' DrawReversibleFrame inverts screen pixels, so drawing the same rectangle a second time
        ' erases it. The box at lastBoxPoint is drawn again first, to remove the previous
        ' highlight before the new one is drawn.
        If pointBox Then
            ' A 13-by-13 box is centred on the point. For a point at (100, 50) the box runs from
            ' 94 to 106 across and from 44 to 56 down.
            Dim rect As Rectangle = New Rectangle(lastBoxPoint.X - 6, lastBoxPoint.Y - 6, 13, 13)
            ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)
        End If

        ' Graph coordinates are picture-box client pixels, the same space as e.X and e.Y, but
        ' DrawReversibleFrame works in screen coordinates, so the point is converted first.
        Dim pbxPt As Point = New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)
        pbxPt = Me.pbxConstrainedGSScatterPlot.PointToScreen(pbxPt)

        Dim r As Rectangle = New Rectangle(pbxPt.X - 6, pbxPt.Y - 6, 13, 13)
        ControlPaint.DrawReversibleFrame(r, Color.WhiteSmoke, FrameStyle.Dashed)

        lastBoxPoint = pbxPt
        pointBox = True

        If nearestPointIndex >= 0 Then
            Me.tssl1.ForeColor = Color.Black
            ' The sample ID is shown when IDs exist or when there are no dates. Otherwise the
            ' sample's date and time are shown using dateFormat and timeFormat.
            If haveIDs Or Not haveDates Then
                Me.tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            ElseIf haveDates Then
                Me.tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
            End If
            Me.tssl1.Visible = True
            Me.tssl2.ForeColor = Color.Black
            ' The format {0,8:F5} gives five decimals, right-aligned in eight characters, so 1.5
            ' becomes " 1.50000".
            Me.tssl2.Text = lstConstrainedGSSPYAxis.SelectedItem & " = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue)
            Me.tssl2.Visible = True
            Me.tssl3.ForeColor = Color.Black
            Me.tssl3.Text = lstConstrainedGSSPXAxis.SelectedItem & " = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
            Me.tssl3.Visible = True
            Me.tssl4.Visible = False
            Me.tssl5.Visible = False
            Me.tssl6.Visible = False
        End If

    End Sub
#End Region

    Private Sub tpgFpeakDiag_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tpgFpeakDiag.Enter
        currentSubTab = Me.tpgFpeakDiag.Name
        CheckStatus()
        Me.tssl1.Visible = False
        Me.tssl2.Visible = False
        Me.tssl3.Visible = False
        Me.tssl4.Visible = False
        Me.tssl5.Visible = False
        Me.tssl6.Visible = False
    End Sub

    ''' <summary>
    ''' While the left button is held and mouseIsDown is set, the handler only updates the
    ''' rubber-band rectangle and returns, so no hover readout appears during a drag.
    ''' </summary>
    Private Sub pbxConstrainedFactorContributions_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxConstrainedFactorContributions.MouseMove
        If Not haveConstrainedResults OrElse IsNothing(currentGraphData) Then
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseIsDown Then
                ' The rectangle is anchored at currentMousePoint, and its width is
                ' lastMousePoint.X minus currentMousePoint.X, which can be negative. For an anchor
                ' at (200, 100) and a cursor at (150, 130), the width is -50 and the height is 30.
                ' The old frame is erased, the cursor position is read in screen coordinates, and
                ' then the new frame is drawn.
                Dim rect As New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ControlPaint.DrawReversibleFrame(rect, Me.BackColor, FrameStyle.Dashed)
                lastMousePoint = System.Windows.Forms.Control.MousePosition
                rect = New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ControlPaint.DrawReversibleFrame(rect, Me.BackColor, FrameStyle.Dashed)
                graphDirty = True
                Exit Sub
            End If
        End If
        Static lastBoxPoint As Point
        Dim minDistance As Double = 0
        Dim distance As Double = 999999
        For i As Integer = 0 To currentGraphData.Length - 1
            ' Unlike the scatter plot, this graph accepts points lying exactly on 0 in x or y.
            If currentGraphData(i).x >= 0 And currentGraphData(i).y >= 0 Then
                minDistance = Math.Sqrt((currentGraphData(i).x - e.X) * (currentGraphData(i).x - e.X) + _
                    (currentGraphData(i).y - e.Y) * (currentGraphData(i).y - e.Y))
                If minDistance < distance Then
                    distance = minDistance
                    nearestPointIndex = i
                End If
            End If
        Next
        If nearestPointIndex = -1 Then
            Exit Sub
        End If
        ' pointBox is shared with the scatter handler, but each handler keeps its own static
        ' lastBoxPoint.
        If pointBox Then
            Dim rect As Rectangle = New Rectangle(lastBoxPoint.X - 6, lastBoxPoint.Y - 6, 13, 13)
            ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)
        End If
        Dim pbxPt As Point = New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)
        pbxPt = Me.pbxConstrainedFactorContributions.PointToScreen(pbxPt)
        Dim rect2 As Rectangle = New Rectangle(pbxPt.X - 6, pbxPt.Y - 6, 13, 13)
        ControlPaint.DrawReversibleFrame(rect2, Color.WhiteSmoke, FrameStyle.Dashed)
        lastBoxPoint = pbxPt
        pointBox = True

        If nearestPointIndex >= 0 Then
            Me.tssl1.ForeColor = Color.Black
            If haveIDs Or Not haveDates Then
                Me.tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            Else
                Me.tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
            End If
            Me.tssl1.Visible = True
            ' When mass units are used and a total variable is configured, the readout shows the
            ' concentration, the variable's name and its species factor. The factor is taken from
            ' constrained(0).speciesFactors at the variable's modelled-species row and column
            ' currentFactor - 1, which treats currentFactor as 1-based.
            If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                Me.tssl2.ForeColor = Color.Black
                Me.tssl2.Text = "Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                Me.tssl2.Visible = True
                Me.tssl3.ForeColor = Color.Black
                Me.tssl3.Text = "Total Variable = " & cfg("totalVar").Value
                Me.tssl3.Visible = True
                Me.tssl4.ForeColor = Color.Black
                Me.tssl4.Text = "Species Factor = " & constrained(0).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1)
                Me.tssl4.Visible = True
                Me.tssl5.Visible = False
                Me.tssl6.Visible = False
            Else
                ' Otherwise xValue is labelled as the base value and yValue as the constrained
                ' value, worded as a concentration or a contribution according to useMassUnits.
                If useMassUnits Then
                    Me.tssl2.ForeColor = Color.Black
                    Me.tssl2.Text = "Base Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                    Me.tssl2.Visible = True
                    Me.tssl3.ForeColor = Color.Black
                    Me.tssl3.Text = "Constrained Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue)
                    Me.tssl3.Visible = True
                    Me.tssl4.Visible = False
                    Me.tssl5.Visible = False
                    Me.tssl6.Visible = False
                Else
                    Me.tssl2.ForeColor = Color.Black
                    Me.tssl2.Text = "Base Contribution = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                    Me.tssl2.Visible = True
                    Me.tssl3.ForeColor = Color.Black
                    Me.tssl3.Text = "Constrained Contribution = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue)
                    Me.tssl3.Visible = True
                    Me.tssl4.Visible = False
                    Me.tssl5.Visible = False
                    Me.tssl6.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each selected point, a maximal pull-down constraint with target 0 on the factor chosen
    ''' in the Y-axis list is added, or removed if one already exists. Running the menu item twice
    ''' therefore undoes it.
    ''' </summary>
    Private Sub tsmiPullToX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPullToX.Click

        If selectedPointIndex.Count = 0 OrElse Me.lstGSSPYAxis.SelectedIndex = -1 Then
            Exit Sub
        End If

        For Each index As Integer In selectedPointIndex

            ' Rows are matched on both the time index and the factor index. When matches exist,
            ' only the first one is removed.
            Dim constraintSelects As DataRow() = constraints.Select("ModTimeIndex = " & index & "AND FactorIndex = " & Me.lstGSSPYAxis.SelectedIndex)

            If constraintSelects.Length = 0 Then
                Dim newRow As DataRow = constraints.NewRow()
                newRow("Type") = "Pull Down Maximally"
                ' The factor name comes from row selectedConstrainedBaseRun - 1, which treats the
                ' run number as 1-based, and from the column at the factor index.
                newRow("FactorName") = dtFactorNames.Rows(selectedConstrainedBaseRun - 1)(Me.lstGSSPYAxis.SelectedIndex)
                newRow("FactorIndex") = Me.lstGSSPYAxis.SelectedIndex
                ' ModTime and Element both hold the same formatted sample time.
                newRow("ModTime") = Format(modTimes(index), dateFormat & " " & timeFormat)
                newRow("ModTimeIndex") = index
                newRow("Element") = Format(modTimes(index), dateFormat & " " & timeFormat)
                ' The base run index is read from the text box: Val takes its leading number, so
                ' "3" selects base(2). The value stored is that run's time factor for this sample
                ' and factor.
                newRow("OriginalValue") = base(CInt(Val(Me.txtSelectedConstrainedBaseRun.Text) - 1)).timeFactors(index, Me.lstGSSPYAxis.SelectedIndex)
                newRow("TargetValue") = 0
                newRow("DisplayValue") = "NA"
                newRow("dQ") = defaultDQ
                constraints.Rows.Add(newRow)
            Else
                constraints.Rows.Remove(constraintSelects(0))
            End If

        Next index

        ' The selection is emptied so the next menu action starts fresh. The graph is redrawn and
        ' CheckStatus runs, and DoEvents lets pending repaint messages be handled at once.
        selectedPointIndex.Clear()
        UpdateGSScatterPlot(currentRun, Me.lstGSSPYAxis.SelectedIndex, Me.lstGSSPXAxis.SelectedIndex)
        CheckStatus()
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Mirror of the X-axis pull, but it uses the factor chosen in the X-axis list. The redraw
    ''' still passes the Y index first.
    ''' </summary>
    Private Sub tsmiPullToY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPullToY.Click

        If selectedPointIndex.Count = 0 OrElse Me.lstGSSPXAxis.SelectedIndex = -1 Then
            Exit Sub
        End If

        For Each index As Integer In selectedPointIndex

            Dim constraintSelects As DataRow() = constraints.Select("ModTimeIndex = " & index & "AND FactorIndex = " & Me.lstGSSPXAxis.SelectedIndex)

            If constraintSelects.Length = 0 Then
                Dim newRow As DataRow = constraints.NewRow()
                newRow("Type") = "Pull Down Maximally"
                newRow("FactorName") = dtFactorNames.Rows(selectedConstrainedBaseRun - 1)(Me.lstGSSPXAxis.SelectedIndex)
                newRow("FactorIndex") = Me.lstGSSPXAxis.SelectedIndex
                newRow("ModTime") = Format(modTimes(index), dateFormat & " " & timeFormat)
                newRow("ModTimeIndex") = index
                newRow("Element") = Format(modTimes(index), dateFormat & " " & timeFormat)
                newRow("OriginalValue") = base(CInt(Val(Me.txtSelectedConstrainedBaseRun.Text) - 1)).timeFactors(index, Me.lstGSSPXAxis.SelectedIndex)
                newRow("TargetValue") = 0
                newRow("DisplayValue") = "NA"
                newRow("dQ") = defaultDQ
                constraints.Rows.Add(newRow)
            Else
                constraints.Rows.Remove(constraintSelects(0))
            End If

        Next index

        selectedPointIndex.Clear()
        UpdateGSScatterPlot(currentRun, Me.lstGSSPYAxis.SelectedIndex, Me.lstGSSPXAxis.SelectedIndex)
        CheckStatus()
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Releasing the button ends any drag, and clears the cursor clip by setting the Rectangle to
    ''' its empty default.
    ''' </summary>
    Private Sub pbxFactorContributions_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxFactorContributions.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Without Ctrl, the previous selection is discarded. With Ctrl held, new picks are
            ' added to it or toggled within it. selSample must have at least as many entries as
            ' currentGraphData.
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                selectedSampleIndex.Clear()
                For i As Integer = 0 To currentGraphData.Length - 1
                    selSample(i) = False
                Next
            End If

            ' A drag is told apart from a click by whether the anchor and the last cursor position
            ' differ.
            If currentMousePoint.X <> lastMousePoint.X OrElse currentMousePoint.Y <> lastMousePoint.Y Then
                ' The final rubber band is erased while both points are still in screen
                ' coordinates. Only after that are they converted to client coordinates for the
                ' zoom calculation.
                Dim rect As New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ControlPaint.DrawReversibleFrame(rect, Me.BackColor, FrameStyle.Dashed)
                currentMousePoint = Me.pbxFactorContributions.PointToClient(currentMousePoint)
                lastMousePoint = Me.pbxFactorContributions.PointToClient(lastMousePoint)

                If My.Computer.Keyboard.AltKeyDown Then
                    ' Alt Key is down, checks for zoom function 

                    Dim tempDateTime As Date = FindNearestTime(lastMousePoint.X, 65.0F, Me.pbxFactorContributions.Width - 65)
                    ' Alt with a drag zooms: each end is mapped to the nearest sample time across
                    ' the plot area, which is inset 65 pixels on each side. The swap below makes
                    ' zoomMinTime come first whichever direction the drag went.
                    zoomMaxTime = FindNearestTime(currentMousePoint.X, 65.0F, Me.pbxFactorContributions.Width - 65)
                    zoomMinTime = tempDateTime

                    If zoomMinTime > zoomMaxTime Then
                        Dim exchangeTime As Date = zoomMinTime
                        zoomMinTime = zoomMaxTime
                        zoomMaxTime = exchangeTime
                    End If

                    zoomMode = True
                Else
                    ' Alt Key is not down -- mouse drag to select samples enter this block
                    For i As Integer = 0 To currentGraphData.Length - 1
                        ' Math.Min and Math.Max make the test independent of the drag direction.
                        ' Points inside the rectangle are toggled, so a point that is already
                        ' selected is deselected when Ctrl extends the selection.
                        If currentGraphData(i).x >= Math.Min(e.X, mouseDownX) And currentGraphData(i).x <= Math.Max(e.X, mouseDownX) And _
                            currentGraphData(i).y >= Math.Min(e.Y, mouseDownY) And currentGraphData(i).y <= Math.Max(e.Y, mouseDownY) Then
                            If Not selectedSampleIndex.Contains(i) Then
                                selectedSampleIndex.Add(i)
                                selSample(i) = True
                            Else
                                selectedSampleIndex.Remove(i)
                                selSample(i) = False
                            End If
                        Else
                            If Not My.Computer.Keyboard.CtrlKeyDown Then
                                selSample(i) = False
                            End If
                        End If
                    Next
                End If
            Else
                ' An Alt click without a drag leaves zoom mode and resets zoomMinIndex. A plain
                ' click toggles the point found by the last MouseMove.
                If My.Computer.Keyboard.AltKeyDown Then

                    zoomMinIndex = 0
                    zoomMode = False

                Else

                    ' Any exception from the toggle is discarded, and the handler carries on to
                    ' the redraw.
                    Try
                        If Not selectedSampleIndex.Contains(nearestPointIndex) Then
                            selectedSampleIndex.Add(nearestPointIndex)
                            selSample(nearestPointIndex) = True
                        Else
                            selectedSampleIndex.Remove(nearestPointIndex)
                            selSample(nearestPointIndex) = False
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Only the click path marks the graph as changed and enables the remove and
                ' include sample buttons.
                graphDirty = True
                Me.btnRemoveSamples.Enabled = True
                Me.btnIncludeSamples.Enabled = True

            End If

            ' Every left-button release redraws the contributions graph, so selection and zoom
            ' changes appear at once.
            UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)
        End If

    End Sub

End Class
