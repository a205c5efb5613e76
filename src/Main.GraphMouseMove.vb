Imports System.Drawing.Imaging
Imports Bytescout.Spreadsheet
Imports Extreme.Statistics
Imports Extreme.Mathematics

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

#Region " Dim Variables and Constants "

#Region " Dim Private Variables and Constants "

    ' Screen position of the point box currently on screen, whichever plot drew it.
    Private pointBoxScreenVerts As Point

#End Region

#End Region

#Region " Sub dgvBaseStats_SelectionChanged "
    ''' <summary>
    ''' The grid is used late-bound through sender, so this handler needs a DataGridView that
    ''' exposes SelectedRows and DefaultCellStyle.
    ''' </summary>
    Private Sub dgvBaseStats_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBaseStats.SelectionChanged

        'If no species are present, exit the Sub procedure:
        '--------------------------------------------------
        If sender.SelectedRows.Count() > 0 Then

            'Change the selected cell color according to the selected row's value:
            '-----------------------------------------------------------------------
            If sender.SelectedRows.Item(0).Cells(1).Value = "Strong" Then
                ' Set on DefaultCellStyle, so the color applies to every selected cell in the
                ' grid, not only the row that picked it.
                sender.DefaultCellStyle.SelectionBackColor = Color.FromArgb(192, 255, 192)

            ElseIf sender.SelectedRows.Item(0).Cells(1).Value = "Weak" Then
                sender.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 128)

            Else
                sender.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 192)
            End If

            'Ensure that the selected text is black:
            '---------------------------------------
            sender.DefaultCellStyle.SelectionForeColor = Color.Black

            'Update the OP Scatter Plot:
            '---------------------------
            Call UpdateOPScatterPlot(currentRun, currentModSpecies, False, Nothing)
        End If

    End Sub
#End Region

#Region " Sub tsbMassUnits_CheckedChanged "
    Sub tsbMassUnits_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMassUnits.CheckedChanged, tsbFpeakMassUnits.CheckedChanged, tsbConstrainedMassUnits.CheckedChanged

        ' useMassUnits always mirrors the button's checked state.
        If sender.Checked Then
            useMassUnits = True

        Else
            useMassUnits = False
        End If

        'Change the Status Bar information:
        '----------------------------------
        Call CheckStatus()

    End Sub
#End Region

#Region " Sub pbxCScatterPlot_MouseMove "
    Private Sub pbxCScatterPlot_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxCScatterPlot.MouseMove

        'If no results are present, exit the procedure:
        '----------------------------------------------
        If IsNothing(currentGraphData) = True Then Exit Sub

        ' Static values persist between calls of this handler only.
        Static currentIndex As Integer = -1
        Dim j As Integer
        Dim currentDistance As Double = 0
        ' Starts larger than any on-screen distance, so the first eligible point always becomes
        ' the nearest.
        Dim closestDistance As Double = 999999
        Dim rect As Rectangle

        'Determine which point is closest to the mouse location:
        '-------------------------------------------------------
        For j = 0 To currentGraphData.Length - 1

            ' Points at zero or negative pixel coordinates are never candidates, so they cannot be
            ' highlighted.
            If currentGraphData(j).x > 0 And currentGraphData(j).y > 0 Then

                currentDistance = Math.Sqrt(((currentGraphData(j).x - e.X) * (currentGraphData(j).x - e.X)) + _
                                            ((currentGraphData(j).y - e.Y) * (currentGraphData(j).y - e.Y)))

                'If the distance to the current point is less than the closest point so far, then save
                'the closest point's index and distance:
                '----------------------------------------------------------------------------------------
                If currentDistance < closestDistance Then
                    closestDistance = currentDistance
                    nearestPointIndex = j
                End If
            End If
        Next

        'Determine if the current index is different from the last:
        '----------------------------------------------------------
        If nearestPointIndex = -1 Then Exit Sub
        If nearestPointIndex = currentIndex Then Exit Sub

        'Display a different point box:
        '------------------------------
        If pointBox = True Then
            ' Erases the box from the previous hover by redrawing it at its saved screen position.
            ' This only works while pointBox says a box is still on screen.
            rect = New Rectangle(pointBoxScreenVerts.X - 6, pointBoxScreenVerts.Y - 6, 13, 13)
            ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)
        End If

        'Display the location of the current point box:
        '----------------------------------------------
        Dim pt As New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)
        ' DrawReversibleFrame works in screen coordinates, so the plot's pixel position must be
        ' converted before drawing and before it is saved for the next erase.
        pt = pbxCScatterPlot.PointToScreen(pt)
        ' The box is 13 pixels square and centered on the point: a point at screen (100, 50) gives
        ' a frame from (94, 44) to (106, 56).
        rect = New Rectangle(pt.X - 6, pt.Y - 6, 13, 13)
        ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)

        'Save the current point location:
        '--------------------------------
        pointBoxScreenVerts = pt
        ' Tells the next hover on any plot that a box is on screen and must be erased first.
        pointBox = True

        If nearestPointIndex >= 0 Then
            tssl1.ForeColor = Color.Black
            If haveIDs = True Then
                tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            ElseIf haveDates = True Then
                tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
            Else
                tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            End If
            tssl1.Visible = True

            tssl2.ForeColor = Color.Black
            ' Each value is padded to 8 characters with five decimals, so 1.5 shows as " 1.50000",
            ' and the units come from the plotted species.
            tssl2.Text = species(currentGraphData(nearestPointIndex).ySpecies).name & " = " & _
                         String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue) & " " & _
                         species(currentGraphData(nearestPointIndex).ySpecies).units
            tssl2.Visible = True

            tssl3.ForeColor = Color.Black
            tssl3.Text = species(currentGraphData(nearestPointIndex).xSpecies).name & " = " & _
                         String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue) & " " & _
                         species(currentGraphData(nearestPointIndex).xSpecies).units
            tssl3.Visible = True

            tssl4.ForeColor = Color.Black
            tssl4.Text = currentRegressionLine
            tssl4.Visible = True

            ' The last two labels are not used by this plot and are hidden so text from another
            ' view does not linger.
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

#Region " Sub dgvResiduals_SortCompare "
    Private Sub dgvResiduals_SortCompare(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvResiduals.SortCompare

        'This procedure performs a custom sort by ignoring the white character space that is
        'appended for proper display in the grid output:
        '-------------------------------------------------------------------------------------
        If IsNumeric(e.CellValue1) Then
            ' Val reads the leading number and ignores the trailing spaces used for display, so
            ' "10 " sorts after "9 " instead of before it as plain text would.
            If Val(e.CellValue1) > Val(e.CellValue2) Then
                e.SortResult = 1
            ElseIf Val(e.CellValue1) < Val(e.CellValue2) Then
                e.SortResult = -1
            Else
                e.SortResult = 0
            End If

        ElseIf IsDate(e.CellValue1) Then
            If Date.Compare(e.CellValue1, e.CellValue2) > 0 Then
                e.SortResult = 1
            ElseIf Date.Compare(e.CellValue1, e.CellValue2) < 0 Then
                e.SortResult = -1
            Else
                e.SortResult = 0
            End If
        Else
            ' The third argument makes the text comparison ignore case.
            e.SortResult = String.Compare(e.CellValue1, e.CellValue2, True)
        End If

        ' Marks the comparison as done, so the grid uses this result instead of its own.
        e.Handled = True

    End Sub
#End Region

#Region " Sub pbxOPScatterPlot_MouseMove "
    Private Sub pbxOPScatterPlot_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxOPScatterPlot.MouseMove

        'If model is not run, exit the procedure:
        '----------------------------------------
        If haveBaseResults = False Then Exit Sub

        'If no graph data, exit the procedure:
        '-------------------------------------
        If IsNothing(currentGraphData) = True Then Exit Sub

        Static currentIndex As Integer = -1
        Dim j As Integer
        Dim currentDistance As Double = 0
        Dim closestDistance As Double = 999999
        Dim rect As Rectangle

        'Determine which point is closest to the mouse location:
        '------------------------------------------------------
        For j = 0 To currentGraphData.Length - 1

            If currentGraphData(j).x > 0 And currentGraphData(j).y > 0 Then

                currentDistance = Math.Sqrt(((currentGraphData(j).x - e.X) * (currentGraphData(j).x - e.X)) + _
                                            ((currentGraphData(j).y - e.Y) * (currentGraphData(j).y - e.Y)))

                'If the distance to the current point is less than the closest point so far, then save
                'the closest point's index and distance:
                '----------------------------------------------------------------------------------------
                If currentDistance < closestDistance Then
                    closestDistance = currentDistance
                    nearestPointIndex = j
                End If
            End If
        Next

        'Determine if the current index if different from the last:
        '----------------------------------------------------------
        If nearestPointIndex = -1 Then Exit Sub
        If nearestPointIndex = currentIndex Then Exit Sub

        'Display a different point box:
        '------------------------------
        If pointBox = True Then
            rect = New Rectangle(pointBoxScreenVerts.X - 6, pointBoxScreenVerts.Y - 6, 13, 13)
            ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)
        End If

        'Display the location of the current point box:
        '----------------------------------------------
        Dim pt As New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)
        pt = pbxOPScatterPlot.PointToScreen(pt)
        rect = New Rectangle(pt.X - 6, pt.Y - 6, 13, 13)
        ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)

        'Save the current point location:
        '--------------------------------
        pointBoxScreenVerts = pt
        pointBox = True

        If nearestPointIndex >= 0 Then
            tssl1.ForeColor = Color.Black
            If haveIDs = True Then
                tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            ElseIf haveDates = True Then
                tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
            Else
                tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            End If
            tssl1.Visible = True

            tssl2.ForeColor = Color.Black
            tssl2.Text = "Observed Concentration = " & _
                         String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue) & " " & _
                         species(currentGraphData(nearestPointIndex).xSpecies).units
            tssl2.Visible = True

            tssl3.ForeColor = Color.Black
            tssl3.Text = "Predicted Concentration = " & _
                         String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue) & " " & _
                         species(currentGraphData(nearestPointIndex).ySpecies).units
            tssl3.Visible = True

            tssl4.ForeColor = Color.Black
            tssl4.Text = currentRegressionLine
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

#Region " Sub pbxOPTimeSeries_MouseMove "
    Private Sub pbxOPTimeSeries_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxOPTimeSeries.MouseMove

        Static following As Boolean = False
        Static lastopTSVerts As Point
        Dim j As Integer
        Dim rect As Rectangle
        Dim pt As Point

        'If process is currently updating point box location, then exit:
        '--------------------------------------------------------------
        If following = True Then Exit Sub

        'If base model is not run, or no data exist to graph, exit the Sub procedure:
        '----------------------------------------------------------------------------
        If haveBaseResults = False Then Exit Sub
        If IsNothing(currentGraphData) = True Then Exit Sub

        'Set the following boolean flag:
        '-------------------------------
        following = True

        'Pan the graph if the left mouse button is clicked:
        '--------------------------------------------------
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseIsDown = True Then
                'Clear the old rubber band rectangle:
                '------------------------------------
                rect = New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ' A reversible frame drawn twice in the same place cancels out, so the old band is
                ' erased by redrawing it with the same rectangle and color before lastMousePoint
                ' moves. Swapping these steps would leave stale outlines on the screen.
                ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)

                'Draw the new rubber band rectangle:
                '-----------------------------------
                lastMousePoint = Control.MousePosition
                ' Pins the band's bottom edge to the screen row that lies 40 pixels above the
                ' bottom of the time series box, so only the X extent follows the mouse. For a box
                ' 400 pixels high, the edge sits on box row 360 whatever the cursor's height.
                lastMousePoint.Y = pbxOPTimeSeries.PointToScreen(New Point(0, pbxOPTimeSeries.Height - 40 + 1)).Y - 1
                rect = New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)

                'Set the graphDirty flag:
                '------------------------
                graphDirty = True
            End If
        End If


        'Only look for the nearest point if the mouse is inside the plot region:
        '-----------------------------------------------------------------------
        If e.X >= 55 AndAlso e.X <= pbxOPTimeSeries.Width - 50 AndAlso _
           e.Y >= 45 AndAlso e.Y <= pbxOPTimeSeries.Height - 35 Then

            Dim currentDistance As Double = 0
            Dim closestDistance As Double = 999999

            'Determine which point is closest to the mouse location:
            '------------------------------------------------------
            For j = 0 To currentGraphData.Length - 1

                If currentGraphData(j).x >= 0 Then

                    ' Only horizontal distance counts here, so the nearest point is the one
                    ' closest in time, whatever the cursor's height. Unlike the scatter plots, x =
                    ' 0 is still eligible.
                    currentDistance = Math.Abs(currentGraphData(j).x - e.X)

                    'If the distance to the current point is less than the closest point so far, then save
                    'the closest point's index and distance:
                    '----------------------------------------------------------------------------------------
                    If currentDistance < closestDistance Then
                        closestDistance = currentDistance
                        nearestPointIndex = j
                    End If
                End If
            Next

            'If there are no points at all, exit this sub:
            '--------------------------------------------
            If nearestPointIndex = -1 Then
                following = False
                Exit Sub
            End If

            'Clear old point box:
            '--------------------
            If pointBox = True Then
                rect = New Rectangle(pointBoxScreenVerts.X - 6, pointBoxScreenVerts.Y - 6, 13, 13)
                ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)
                pointBox = False
            End If

            'Find the coordinates of the new point:
            '--------------------------------------
            pt = New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)

            'Save the new point box location:
            '--------------------------------
            pt = pbxOPTimeSeries.PointToScreen(pt)
            ' The box position is saved in screen coordinates, matching what DrawReversibleFrame
            ' expects.
            lastopTSVerts = pt

            'Display the Sample ID and results information:
            '----------------------------------------------
            If nearestPointIndex >= 0 Then
                If haveIDs = True And haveDates = True Then
                    tssl1.ForeColor = Color.Black
                    ' The ID is taken from modSampleID at the same index as currentGraphData, so
                    ' the two arrays must be in the same order.
                    tssl1.Text = "Sample ID:  " & modSampleID(nearestPointIndex)
                    tssl1.Visible = True

                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Sample Time:  " & Format(currentGraphData(nearestPointIndex).sampleDT, dateFormat & " " & timeFormat)
                    tssl2.Visible = True

                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Observed Concentration = " & _
                                 String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue) & " " & _
                                 species(currentGraphData(nearestPointIndex).xSpecies).units
                    tssl3.Visible = True

                    tssl4.ForeColor = Color.Black
                    tssl4.Text = "Predicted Concentration = " & _
                                 String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue) & " " & _
                                 species(currentGraphData(nearestPointIndex).ySpecies).units
                    tssl4.Visible = True

                    tssl5.Visible = False
                    tssl6.Visible = False

                Else
                    ' IDs win whenever present; the date is shown only when dates exist and IDs do
                    ' not.
                    If haveIDs = True Or haveDates = False Then
                        tssl1.ForeColor = Color.Black
                        tssl1.Text = "Sample ID:  " & modSampleID(nearestPointIndex)
                        tssl1.Visible = True
                    Else
                        tssl1.ForeColor = Color.Black
                        tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
                        tssl1.Visible = True
                    End If

                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Observed Concentration = " & _
                                 String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue) & " " & _
                                 species(currentGraphData(nearestPointIndex).xSpecies).units
                    tssl2.Visible = True

                    tssl3.ForeColor = Color.Black
                    tssl3.Text = "Predicted Concentration = " & _
                                 String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue) & " " & _
                                 species(currentGraphData(nearestPointIndex).ySpecies).units
                    tssl3.Visible = True

                    tssl4.Visible = False
                    tssl5.Visible = False
                    tssl6.Visible = False
                End If
            Else
                tssl1.Visible = False
                tssl2.Visible = False
                tssl3.Visible = False
                tssl4.Visible = False
                tssl5.Visible = False
                tssl6.Visible = False
            End If
        End If

        'Reset the following boolean flag:
        '--------------------------------
        following = False

    End Sub
#End Region

#Region " Sub UpdateCurrentTab "
    Sub UpdateCurrentTab()

        'Update the toolstrip items:
        '---------------------------
        Call CheckStatus()

    End Sub
#End Region

#Region " Sub pbxGSScatterPlot_MouseMove "
    Private Sub pbxGSScatterPlot_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGSScatterPlot.MouseMove

        Dim j As Integer
        Dim rect As Rectangle

        'If no base model is run or no data exists to be graphed, exit the procedure:
        '----------------------------------------------------------------------------
        If haveBaseResults = False Then Exit Sub
        If IsNothing(currentGraphData) = True Then Exit Sub


        'Pan the plot of the left mouse button is pressed:
        '-------------------------------------------------
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseIsDown = True Then
                'Clear the old rubber band rectangle:
                '------------------------------------
                rect = New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ' Same erase-then-redraw order as the time series band, but here both edges follow
                ' the mouse freely.
                ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)

                'Draw the new rubber band rectangle:
                '-----------------------------------
                lastMousePoint = Control.MousePosition
                rect = New Rectangle(currentMousePoint.X, currentMousePoint.Y, -(currentMousePoint.X - lastMousePoint.X), -(currentMousePoint.Y - lastMousePoint.Y))
                ControlPaint.DrawReversibleFrame(rect, BackColor, FrameStyle.Dashed)

                'Set the graphDirty flag:
                '------------------------
                graphDirty = True

                'Exit this sub-routine because this is a panning operation:
                '----------------------------------------------------------
                Exit Sub
            End If
        End If

        Dim currentDistance As Double = 0
        Dim closestDistance As Double = 999999

        'Determine which point is closest to the mouse location:
        '------------------------------------------------------
        For j = 0 To currentGraphData.Length - 1

            If currentGraphData(j).x > 0 And currentGraphData(j).y > 0 Then

                currentDistance = Math.Sqrt(((currentGraphData(j).x - e.X) * (currentGraphData(j).x - e.X)) + _
                                            ((currentGraphData(j).y - e.Y) * (currentGraphData(j).y - e.Y)))

                'If the distance to the current point is less than the closest point so far, then save
                'the closest point's index and distance:
                '----------------------------------------------------------------------------------------
                If currentDistance < closestDistance Then
                    closestDistance = currentDistance
                    nearestPointIndex = j
                End If
            End If
        Next

        'Determine if a closest point was found:
        '---------------------------------------
        If nearestPointIndex = -1 Then Exit Sub

        'Display a different point box:
        '------------------------------
        If pointBox = True Then
            rect = New Rectangle(pointBoxScreenVerts.X - 6, pointBoxScreenVerts.Y - 6, 13, 13)
            ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)
        End If

        'Display the location of the current point box:
        '----------------------------------------------
        Dim pt As New Point(currentGraphData(nearestPointIndex).x, currentGraphData(nearestPointIndex).y)
        pt = pbxGSScatterPlot.PointToScreen(pt)
        rect = New Rectangle(pt.X - 6, pt.Y - 6, 13, 13)
        ControlPaint.DrawReversibleFrame(rect, Color.WhiteSmoke, FrameStyle.Dashed)

        'Save the current point location:
        '--------------------------------
        pointBoxScreenVerts = pt
        pointBox = True

        If nearestPointIndex >= 0 Then
            tssl1.ForeColor = Color.Black
            ' Same rule as the time series: a date is shown only when there are dates and no IDs.
            If haveIDs = True Or haveDates = False Then
                tssl1.Text = "Sample ID:  " & currentGraphData(nearestPointIndex).sampleID
            ElseIf haveDates = True Then
                tssl1.Text = Format(currentGraphData(nearestPointIndex).dateTime, dateFormat & " " & timeFormat)
            End If
            tssl1.Visible = True

            tssl2.ForeColor = Color.Black
            ' The axis names come from the list boxes' selected items, and no units are appended
            ' because the axes can hold any chosen quantity.
            tssl2.Text = lstGSSPYAxis.SelectedItem & " = " & _
                         String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).yValue)
            tssl2.Visible = True

            tssl3.ForeColor = Color.Black
            tssl3.Text = lstGSSPXAxis.SelectedItem & " = " & _
                         String.Format("{0,8:F5}", currentGraphData(nearestPointIndex).xValue)
            tssl3.Visible = True

            tssl4.Visible = False
            tssl5.Visible = False
            tssl6.Visible = False

        End If

    End Sub
#End Region

End Class
