Option Explicit On

Imports Bytescout.Spreadsheet
Imports Extreme.Statistics
Imports Extreme.Statistics.TimeSeriesAnalysis


Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' A left-button drag redraws the selection frame. Otherwise the graph point nearest the cursor
    ''' is boxed and its values are shown in the status bar.
    ''' </summary>
    Private Sub pbxFactorContributions_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxFactorContributions.MouseMove

        'If no graph data has been loaded, get out
        If Not haveBaseResults OrElse IsNothing(currentGraphData) Then Exit Sub


        If e.Button = Windows.Forms.MouseButtons.Left Then
            'If we are in the middle of a click-and-drag click
            If mouseIsDown Then
                ' DrawReversibleFrame inverts screen pixels, so drawing the same rectangle a
                ' second time erases it. The old frame is redrawn first to remove it, then the new
                ' one is drawn. The width and height are the cursor position minus the anchor. For
                ' example, an anchor at (100,200) and a cursor at (130,250) give a frame 30 wide
                ' and 50 high. Dragging left or up makes them negative.
                Dim rec As Rectangle

                'Set rec to be the current rectangle we are expanding
                rec = New Rectangle(currentMousePoint.X, currentMousePoint.Y,
                                    -(currentMousePoint.X - lastMousePoint.X),
                                    -(currentMousePoint.Y - lastMousePoint.Y))

                'Erase the previous reversible frame for rec
                ControlPaint.DrawReversibleFrame(rec, BackColor, FrameStyle.Dashed)
                'Get the current mouse-cursor position
                lastMousePoint = MousePosition

                'This is where the rectangle being drawn is set
                rec = New Rectangle(currentMousePoint.X, currentMousePoint.Y,
                                    -(currentMousePoint.X - lastMousePoint.X),
                                    -(currentMousePoint.Y - lastMousePoint.Y))
                'Draw the new rectangle
                ControlPaint.DrawReversibleFrame(rec, BackColor, FrameStyle.Dashed)

                'A frame is now drawn over the graph
                graphDirty = True
                ' While dragging, the nearest-point search and the status bar are left alone.
                Exit Sub
            End If
        End If


        Dim d As Double = 0
        Dim dNear As Double = 999999
        ' An index of -1 means no point was found. Points at exactly (0,0) are skipped as gaps,
        ' and any point 999999 pixels or more away can never be chosen.
        nearestPointIndex = -1

        'For each data point
        For i = 0 To currentGraphData.Length - 1
            'If it is not a space between the yearly data:
            If Not (currentGraphData(i).x = 0 And currentGraphData(i).y = 0) Then
                'Compute the distance from the data point to the mouse cursor point
                d = Math.Sqrt((currentGraphData(i).x - e.X) * (currentGraphData(i).x - e.X) +
                              (currentGraphData(i).y - e.Y) * (currentGraphData(i).y - e.Y))
                'And if it's less than the last value of dNear
                If d < dNear Then
                    'Set dNear to be this value and flag this data point as the one closest to the cursor
                    dNear = d
                    ' The comparison is strict, so on a tie the earlier index is kept.
                    nearestPointIndex = i
                End If
            End If
        Next
        'If we didn't find a data point close to the cursor, leave
        If nearestPointIndex = -1 Then Exit Sub

        Dim rectt As Rectangle

        'If a point box is currently drawn
        If pointBox Then
            'Erase (draw over twice) the old rectangle
            rectt = New Rectangle(cf.X - 6, cf.Y - 6, 13, 13)
            ' Redrawing the box saved in cf erases it. cf is in screen coordinates, so the box is
            ' erased in the right place even if the nearest point has changed.
            System.Windows.Forms.ControlPaint.DrawReversibleFrame(rectt, System.Drawing.Color.WhiteSmoke, System.Windows.Forms.FrameStyle.Dashed)
        End If

        'Get the location of the current point, in the full screen's coordinate system
        Dim p As Point = New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)
        ' DrawReversibleFrame works in screen coordinates, so the graph point is mapped from
        ' picture-box coordinates before the box is drawn.
        p = pbxFactorContributions.PointToScreen(p)
        'Set the rectangle with the upper corner 6 pixels up and to the left of this center, and 13 pix on each side
        rectt = New Rectangle(p.X - 6, p.Y - 6, 13, 13)
        ' The box is centred on the point. For p=(300,400) it spans 294..306 by 394..406, which is
        ' 13 pixels on each side.
        System.Windows.Forms.ControlPaint.DrawReversibleFrame(rectt, System.Drawing.Color.WhiteSmoke, System.Windows.Forms.FrameStyle.Dashed)
        ' The next mouse move, or the menu opening, relies on cf and pointBox to know whether a
        ' box is on screen and where it is.
        cf = p     '---------- Save current feature parameters for later UnMark
        pointBox = True

        If nearestPointIndex >= 0 Then

            ' When both IDs and dates exist, the ID goes in tssl1, the time in tssl2 and the
            ' values start at tssl3. Otherwise every readout moves up one label.
            If haveIDs And haveDates Then
                tssl1.ForeColor = Color.Black
                tssl1.Text = "Sample ID:  " & modSampleID(nearestPointIndex)
                tssl1.Visible = True
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Sample Time:  " & Format(currentGraphData(nearestPointIndex).sampleDT, dateFormat & " " & timeFormat)
                tssl2.Visible = True

                If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                    tssl3.ForeColor = Color.Black
                    ' "{0,8:F5}" gives five decimals right-aligned in eight characters, so 1.5
                    ' shows as " 1.50000".
                    tssl3.Text = "Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                    tssl3.Visible = True
                    tssl4.ForeColor = Color.Black
                    tssl4.Text = "Total Variable = " & cfg("totalVar").Value
                    tssl4.Visible = True
                    tssl5.ForeColor = Color.Black
                    ' currentRun and currentFactor are 1-based here and are reduced by one to
                    ' index base and speciesFactors.
                    tssl5.Text = "Species Factor = " &
                        CStr(base(currentRun - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1))
                    tssl5.Visible = True
                    tssl6.Visible = False
                Else
                    If useMassUnits Then
                        tssl3.ForeColor = Color.Black
                        tssl3.Text = "Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                        tssl3.Visible = True
                    Else
                        tssl3.ForeColor = Color.Black
                        tssl3.Text = "Contribution = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                        tssl3.Visible = True
                        tssl4.Visible = False
                        tssl5.Visible = False
                        tssl6.Visible = False
                    End If
                End If
            Else
                ' The ID is shown when IDs exist or dates are absent. Only when there are dates
                ' but no IDs is the date shown in its place.
                If haveIDs Or Not haveDates Then
                    tssl1.ForeColor = Color.Black
                    tssl1.Text = "Sample ID:  " & modSampleID(nearestPointIndex)
                    tssl1.Visible = True
                Else
                    tssl1.ForeColor = Color.Black
                    tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
                    tssl1.Visible = True
                End If

                If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                    tssl2.Visible = True
                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Total Variable = " & cfg("totalVar").Value
                    tssl3.Visible = True
                    tssl4.ForeColor = Color.Black
                    tssl4.Text = "Species Factor = " &
                        CStr(base(currentRun - 1).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), currentFactor - 1))
                    tssl4.Visible = True
                    tssl5.Visible = False
                    tssl6.Visible = False
                Else
                    If useMassUnits Then
                        tssl2.ForeColor = Color.Black
                        tssl2.Text = "Concentration = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                        tssl2.Visible = True
                    Else
                        tssl2.ForeColor = Color.Black
                        tssl2.Text = "Contribution = " & String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
                        tssl2.Visible = True
                        tssl3.Visible = False
                        tssl4.Visible = False
                        tssl5.Visible = False
                        tssl6.Visible = False
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Every item is hidden first because the one menu is shared by all graphs. Each graph then
    ''' turns on its own items by control name, so renaming a picture box silently drops its items.
    ''' </summary>
    Private Sub cmsGraph_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles cmsGraph.Opening

        'Disable or enable the Enable/Disable Constraint menu item

        'Disable or enable the Pull to X and Pull to Y values in the pbxGSScatterPlot menu
        pointBox = False


        'Hide may of the standard menu choices, until we know which graph was clicked on
        tsmiEnableConstraint.Visible = False
        tsmiPullToX.Visible = False
        tsmiPullToY.Visible = False
        tsmiFactorName.Visible = False
        tss6.Visible = False
        tsmiAddToNotes.Visible = False
        tssAddToNotes.Visible = False
        ToolStripSeparator11.Visible = False
        StackedGraphsToolStripMenuItem.Visible = False
        GraphEachFactor.Visible = False
        GraphEachSpecies.Visible = False


        'If we clicked on the pbxSpeciesProfile graph:
        If cmsGraph.SourceControl.Name = "pbxSpeciesProfile" Then

            ' Enable Constraint is offered only when species are selected, the run shown is the
            ' constrained base run, and the Q/Q expected view is off.
            If selectedSpeciesIndex.Count > 0 AndAlso
               currentRun = selectedConstrainedBaseRun AndAlso
               showQQexp = False Then
                tsmiEnableConstraint.Visible = True
                ToolStripSeparator11.Visible = True
            End If

            If showQQexp = False Then
                tsmiFactorName.Visible = True
                tss6.Visible = True
                ToolStripSeparator11.Visible = True
                StackedGraphsToolStripMenuItem.Visible = True
            End If

            GraphEachFactor.Visible = True

            'If we clicked on the pbxFactorContributions graph:
        ElseIf cmsGraph.SourceControl.Name = "pbxFactorContributions" Then

            'Check to see if the enable constraint choice should be presented
            Dim rowSelected As Boolean = False

            ' Samples are checked against selSample only as far as currentGraphData.Length. The
            ' first selected one is enough to offer Enable Constraint.
            For i = 0 To If(IsNothing(currentGraphData), 0, currentGraphData.Length) - 1
                If selSample(i) Then
                    rowSelected = True
                    Exit For
                End If
            Next
            If (rowSelected) AndAlso currentRun = selectedConstrainedBaseRun AndAlso showQQexp = False Then
                tsmiEnableConstraint.Visible = True
                ToolStripSeparator11.Visible = True
            End If

            If showQQexp = False Then
                tsmiFactorName.Visible = True
                tss6.Visible = True
                ToolStripSeparator11.Visible = True
                StackedGraphsToolStripMenuItem.Visible = True
            End If

            GraphEachFactor.Visible = True


        ElseIf cmsGraph.SourceControl.Name = "pbxGSScatterPlot" Then

            'Check to see if the pull to X or Y choices should be presented
            If selectedPointIndex.Count > 0 AndAlso currentRun = selectedConstrainedBaseRun Then
                tsmiPullToX.Visible = True
                tsmiPullToY.Visible = True
            End If
            tss6.Visible = True


        ElseIf cmsGraph.SourceControl.Name = "pbxBP0" OrElse
               cmsGraph.SourceControl.Name = "pbxBP1" OrElse
               cmsGraph.SourceControl.Name = "pbxBP2" OrElse
               cmsGraph.SourceControl.Name = "pbxBootBoxPlot0" OrElse
               cmsGraph.SourceControl.Name = "pbxBootBoxPlot1" OrElse
               cmsGraph.SourceControl.Name = "pbxFpeakSpeciesProfile" OrElse
               cmsGraph.SourceControl.Name = "pbxFpeakFactorContributions" OrElse
               cmsGraph.SourceControl.Name = "pbxConstrainedSpeciesProfile" OrElse
               cmsGraph.SourceControl.Name = "pbxConstrainedFactorContributions" OrElse
               cmsGraph.SourceControl.Name = "pbxEESummary" OrElse
               cmsGraph.SourceControl.Name = "pbxBaseBSDISPBoxPlot0" OrElse
               cmsGraph.SourceControl.Name = "pbxBaseBSDISPBoxPlot1" OrElse
               cmsGraph.SourceControl.Name = "pbxBaseDISPBoxPlot0" OrElse
               cmsGraph.SourceControl.Name = "pbxBaseDISPBoxPlot1" Then

            tsmiFactorName.Visible = True
            GraphEachFactor.Visible = True

            If cmsGraph.SourceControl.Name = "pbxFpeakSpeciesProfile" OrElse
               cmsGraph.SourceControl.Name = "pbxFpeakFactorContributions" OrElse
               cmsGraph.SourceControl.Name = "pbxConstrainedSpeciesProfile" OrElse
               cmsGraph.SourceControl.Name = "pbxConstrainedFactorContributions" Then
                StackedGraphsToolStripMenuItem.Visible = True
            End If

            ' Enabled is set here because the resets above change only Visible. For the graphs
            ' that only set Visible, the item keeps whatever Enabled state it already had.
            If cmsGraph.SourceControl.Name = "pbxBootBoxPlot0" OrElse cmsGraph.SourceControl.Name = "pbxBootBoxPlot1" Then
                StackedGraphsToolStripMenuItem.Visible = True
                StackedGraphsToolStripMenuItem.Enabled = True
            End If

            If cmsGraph.SourceControl.Name = "pbxBaseBSDISPBoxPlot0" OrElse cmsGraph.SourceControl.Name = "pbxBaseBSDISPBoxPlot1" Then
                StackedGraphsToolStripMenuItem.Visible = True
                StackedGraphsToolStripMenuItem.Enabled = True
            End If

            If cmsGraph.SourceControl.Name = "pbxBaseDISPBoxPlot0" OrElse cmsGraph.SourceControl.Name = "pbxBaseDISPBoxPlot1" Then
                StackedGraphsToolStripMenuItem.Visible = True
                StackedGraphsToolStripMenuItem.Enabled = True
            End If


        ElseIf cmsGraph.SourceControl.Name = "pbxFpeakGSScatterPlot" Then
            tsmiAddToNotes.Visible = True
            tssAddToNotes.Visible = True
            'The next two cases are for the Test Sig vs Sig graph of the Explained Variation plot
        ElseIf cmsGraph.SourceControl.Name = "pbxOPScatterPlot" OrElse
               cmsGraph.SourceControl.Name = "pbxOPTimeSeries" Then
            GraphEachSpecies.Visible = True

        ElseIf cmsGraph.SourceControl.Name = "pbxEESConcentration" OrElse cmsGraph.SourceControl.Name = "pbxEESRatio" OrElse
                cmsGraph.SourceControl.Name = "pbxCEESConcentration" OrElse cmsGraph.SourceControl.Name = "pbxCEESRatio" Then
            GraphEachFactor.Visible = True
            StackedGraphsToolStripMenuItem.Visible = True
            StackedGraphsToolStripMenuItem.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' While neverMind is set, selection changes are ignored.
    ''' </summary>
    Private Sub clbSpecies_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbSpecies.SelectedIndexChanged
        'When a new species is selected from the list, display the base run results (species profile and factor contributions)
        If neverMind Then Exit Sub
        Dim NewSpecies As String
        NewSpecies = CStr(clbSpecies.Items(clbSpecies.SelectedIndex))
        ' Picking the species already shown does nothing, so nothing is redrawn.
        If NewSpecies = currentSpeciesName Then Exit Sub
        currentSpeciesName = NewSpecies
        UpdateCurrentSpecies()
    End Sub


    ''' <summary>
    ''' A right-click records which species' time series was clicked. A left-click starts a drag.
    ''' </summary>
    Private Sub pbxOPTimeSeries_MouseDown(sender As Object, e As MouseEventArgs) Handles pbxOPTimeSeries.MouseDown
        Dim ct As Point
        If e.Button = MouseButtons.Right Then lastRightClick = "OPTimeSeries_" & currentSpeciesName
        'Clean up the last graph to be destroyed
        If graphDirty Then
            Dim rec As Rectangle
            ' The last frame is erased by redrawing currentRectangle with the same style.
            ControlPaint.DrawReversibleFrame(currentRectangle, BackColor, FrameStyle.Thick)
            graphDirty = False
        End If

        If e.Button = MouseButtons.Left Then
            'Set the flag that indicates that the mouse is being clicked down
            mouseIsDown = True
            'Record the X and Y coords of the point where the initial mouse press occured
            mouseDownX = e.X
            mouseDownY = e.Y
            'Set the current mouse position to the location of the click
            currentMousePoint = MousePosition


            'Set the lastMousePoint var to point to current cursor location
            ct = New Point(0, 48)
            ' The anchor's Y is replaced by the screen Y one pixel below point (0,48) of the plot.
            ' The drag frame therefore always starts on that fixed line, whatever height was
            ' clicked.
            currentMousePoint.Y = pbxOPTimeSeries.PointToScreen(ct).Y + 1    'Point rect to region below graph

            lastMousePoint = currentMousePoint

            'Confine the mouse movement to only within the client region of the form
            Cursor.Clip = pbxOPTimeSeries.RectangleToScreen(pbxOPTimeSeries.ClientRectangle)

        End If
    End Sub


    ''' <summary>
    ''' A right-click records the axes in 1-based form, for example Y index 0 and X index 2 give
    ''' "G-SpacePlot_Factor1-Factor3". This happens before the check for loaded data.
    ''' </summary>
    Private Sub pbxGSScatterPlot_MouseDown(sender As Object, e As MouseEventArgs) Handles pbxGSScatterPlot.MouseDown

        Dim br As Rectangle
        If e.Button = MouseButtons.Right Then
            lastRightClick = "G-SpacePlot_Factor" & CStr(lstGSSPYAxis.SelectedIndex + 1) &
                                                           "-Factor" & CStr(lstGSSPXAxis.SelectedIndex + 1)
        Else
            'If no graph data has been loaded, get out
            If Not haveBaseResults OrElse IsNothing(currentGraphData) Then Exit Sub

            'Clean up the last graph to be destroyed
            If graphDirty Then
                ControlPaint.DrawReversibleFrame(currentRectangle, BackColor, FrameStyle.Thick)
                graphDirty = False
            End If

            If e.Button = MouseButtons.Left Then
                'Set the flag that indicates that the mouse is being clicked down
                mouseIsDown = True
                'Record the X and Y coords of the point where the initial mouse press occured
                mouseDownX = e.X
                mouseDownY = e.Y
                'Set the current mouse position to the location of the click
                currentMousePoint = MousePosition
                'Set the lastMousePoint var to point to current cursor location
                lastMousePoint = currentMousePoint

                'Confine the mouse movement to only within the client region of the form
                Cursor.Clip = pbxGSScatterPlot.RectangleToScreen(pbxGSScatterPlot.ClientRectangle)

            End If
        End If

    End Sub

    Private Sub pbxFPieChart_MouseDown(sender As Object, e As MouseEventArgs) Handles pbxFPieChart.MouseDown
        If e.Button = MouseButtons.Right Then lastRightClick = "FactorPieChart_" & currentSpeciesName
    End Sub


    ''' <summary>
    ''' Returns True only if the base-run input passes, the chosen base run is a whole number from 1
    ''' to base.Length, and at least one checked Fpeak box holds a non-zero number.
    ''' </summary>
    Public Function ValidateFpeakRunInput() As Boolean
        ValidateFpeakRunInput = False


        ' A failed base-run check leaves the result False with no message from this function.
        If Not ValidateBaseRunInput() Then
        ElseIf Not IsNumeric(txtSelectedFpeakBaseRun.Text) OrElse
               Val(txtSelectedFpeakBaseRun.Text) Mod 1 <> 0 OrElse
               Val(txtSelectedFpeakBaseRun.Text) < 1 OrElse
               Val(txtSelectedFpeakBaseRun.Text) > base.Length Then
            ' Val(...) Mod 1 rejects fractions, so "2.5" leaves 0.5 and fails.
            MessageBox.Show("Please select a Base Run number")
            txtSelectedFpeakBaseRun.Focus()
        Else

            ' Checked values are packed into valFpeak from index 1, so gaps close up. If boxes 2
            ' and 4 are checked, they fill valFpeak(1) and valFpeak(2). Entries above numFpeakRuns
            ' keep earlier values, and an early exit leaves numFpeakRuns partly counted.
            numFpeakRuns = 0
            If chkFpeak1.Checked Then
                If (Not IsNumeric(txtFpeak1.Text)) OrElse
                   Val(txtFpeak1.Text) = 0 Then
                    MessageBox.Show("Strength of Fpeak must be a non-zero number")
                    txtFpeak1.Focus()
                    Exit Function
                Else
                    numFpeakRuns += 1
                    valFpeak(numFpeakRuns) = Val(txtFpeak1.Text)
                End If
            End If

            If chkFpeak2.Checked Then
                If (Not IsNumeric(txtFpeak2.Text)) OrElse
                   Val(txtFpeak2.Text) = 0 Then
                    MessageBox.Show("Strength of Fpeak must be a non-zero number")
                    txtFpeak2.Focus()
                    Exit Function
                Else
                    numFpeakRuns += 1
                    valFpeak(numFpeakRuns) = Val(txtFpeak2.Text)
                End If
            End If
            If chkFpeak3.Checked Then
                If (Not IsNumeric(txtFpeak3.Text)) OrElse
                   Val(txtFpeak3.Text) = 0 Then
                    MessageBox.Show("Strength of Fpeak must be a non-zero number")
                    txtFpeak3.Focus()
                    Exit Function
                Else
                    numFpeakRuns += 1
                    valFpeak(numFpeakRuns) = Val(txtFpeak3.Text)
                End If
            End If
            If chkFpeak4.Checked Then
                If (Not IsNumeric(txtFpeak4.Text)) OrElse
                   Val(txtFpeak4.Text) = 0 Then
                    MessageBox.Show("Strength of Fpeak must be a non-zero number")
                    txtFpeak4.Focus()
                    Exit Function
                Else
                    numFpeakRuns += 1
                    valFpeak(numFpeakRuns) = Val(txtFpeak4.Text)
                End If
            End If
            If chkFpeak5.Checked Then
                If (Not IsNumeric(txtFpeak5.Text)) OrElse
                   Val(txtFpeak5.Text) = 0 Then
                    MessageBox.Show("Strength of Fpeak must be a non-zero number")
                    txtFpeak5.Focus()
                    Exit Function
                Else
                    numFpeakRuns += 1
                    valFpeak(numFpeakRuns) = Val(txtFpeak5.Text)
                End If
            End If
            If numFpeakRuns = 0 Then
                MessageBox.Show("At least one Fpeak run must be selected")
                chkFpeak1.Focus()
            Else
                ValidateFpeakRunInput = True
            End If
        End If

    End Function


    ''' <summary>
    ''' Checkbox changes mark the configuration dirty only after loaded is set, so setting the boxes
    ''' while loading does not.
    ''' </summary>
    Private Sub chkFpeak1_CheckedChanged(sender As Object, e As EventArgs) Handles chkFpeak1.CheckedChanged
        If loaded Then dirtyCfgData = True
    End Sub

    Private Sub chkFpeak2_CheckedChanged(sender As Object, e As EventArgs) Handles chkFpeak2.CheckedChanged
        If loaded Then dirtyCfgData = True
    End Sub

    Private Sub chkFpeak3_CheckedChanged(sender As Object, e As EventArgs) Handles chkFpeak3.CheckedChanged
        If loaded Then dirtyCfgData = True
    End Sub

    Private Sub chkFpeak4_CheckedChanged(sender As Object, e As EventArgs) Handles chkFpeak4.CheckedChanged
        If loaded Then dirtyCfgData = True
    End Sub

    Private Sub chkFpeak5_CheckedChanged(sender As Object, e As EventArgs) Handles chkFpeak5.CheckedChanged
        If loaded Then dirtyCfgData = True
    End Sub


    ''' <summary>
    ''' Nothing is checked here. The base run goes through CInt(Val(...)), so non-numeric text
    ''' becomes 0.
    ''' </summary>
    Public Sub SaveFpeakInput()
        'SaveFpeakInput stores data from the input window into global variables:
        selectedFpeakBaseRun = CInt(Val(txtSelectedFpeakBaseRun.Text))

        ' Each setting is written by removing its key and adding it again. Checkboxes are stored
        ' as CStr of a Boolean and text boxes exactly as typed.
        cfg.Remove("chkFpeak1")
        cfg.Add("chkFpeak1", CStr(chkFpeak1.Checked))
        cfg.Remove("chkFpeak2")
        cfg.Add("chkFpeak2", CStr(chkFpeak2.Checked))
        cfg.Remove("chkFpeak3")
        cfg.Add("chkFpeak3", CStr(chkFpeak3.Checked))
        cfg.Remove("chkFpeak4")
        cfg.Add("chkFpeak4", CStr(chkFpeak4.Checked))
        cfg.Remove("chkFpeak5")
        cfg.Add("chkFpeak5", CStr(chkFpeak5.Checked))
        cfg.Remove("txtFpeak1")
        cfg.Add("txtFpeak1", txtFpeak1.Text)
        cfg.Remove("txtFpeak2")
        cfg.Add("txtFpeak2", txtFpeak2.Text)
        cfg.Remove("txtFpeak3")
        cfg.Add("txtFpeak3", txtFpeak3.Text)
        cfg.Remove("txtFpeak4")
        cfg.Add("txtFpeak4", txtFpeak4.Text)
        cfg.Remove("txtFpeak5")
        cfg.Add("txtFpeak5", txtFpeak5.Text)
    End Sub


End Class
