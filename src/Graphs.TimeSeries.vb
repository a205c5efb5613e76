' Renders a time-series chart into a new 32-bit bitmap: a legend band at the top, a shaded plot
' area, one trace per column of seriesData scaled to a left or right y-axis (optionally log10),
' then the axes and the title. While drawing, DrawTimeSeriesGraph fills the module-level
' currentGraphData array with each plotted point's pixel position, value, date and sample ID, so
' other code can map pixels back to rows. drawIcon draws each marker and cycles circle, square and
' triangle as the sample ID group changes. The caller receives and owns the bitmap, and the
' drawing objects created here are disposed before returning.
Imports System.Drawing.Drawing2D

Partial Module Graphs

    ''' <summary>
    ''' Returns Nothing when the plot area would have no width or height, and returns a
    ''' background-only bitmap when an axis range or the time span is zero. timeData, timeFlag and
    ''' timeSelect are indexed by seriesData row, and rightAxis, showLines and showPoints by
    ''' seriesData column. For titles without the Factor, Constrained or Q/Qexp prefixes,
    ''' seriesLabel is read one index past the series.
    ''' </summary>
    Public Function DrawTimeSeriesGraph(ByVal title() As String, _
                                         ByVal timeData() As Date, _
                                         ByVal timeLabel As String, _
                                         ByVal timeMin As Date, _
                                         ByVal timeMax As Date, _
                                         ByVal timeFlag() As Boolean, _
                                         ByVal timeSelect() As Boolean, _
                                         ByVal timeDelta As Single, _
                                         ByVal seriesData(,) As Double, _
                                         ByVal seriesLabel() As String, _
                                         ByVal seriesColor() As Color, _
                                         ByVal leftAxisLabel As String, _
                                         ByVal leftAxisMin As Double, _
                                         ByVal leftAxisMax As Double, _
                                         ByVal rightAxisLabel As String, _
                                         ByVal rightAxisMin As Double, _
                                         ByVal rightAxisMax As Double, _
                                         ByVal rightAxis() As Boolean, _
                                         ByVal showLines() As Boolean, _
                                         ByVal showPoints() As Boolean, _
                                         ByVal bmWidth As Integer, _
                                         ByVal bmHeight As Integer, _
                                         Optional ByVal logScale As Boolean = False) As Bitmap

        ' The plot spans from 65 px to bmWidth - 65 px, and the two y-axes are drawn on these
        ' edges.
        Const leftDist As Single = 65
        Const rightDist As Single = 65

        Dim bmp As Bitmap
        Dim gr As Graphics
        Dim brLightGray As SolidBrush
        Dim iconSize, icon2 As Short

        Dim fnt12, fntU11, fnt10, fntBold12 As Font
        Dim xmin, xmax, ymax, wd, ht As Single
        Dim txtWidth As Single
        Dim y0 As Single
        Dim oaTimeMin, oaTimeMax, xdelta As Double
        Dim ydeltaLeft, ydeltaRight As Single
        Dim xlabelFont, timeLabelFont As Font
        Dim x1, x2, y1, y2, cx1, cy2 As Single
        Dim brGrayFill As SolidBrush
        Dim penGray As Pen
        Dim lastDate As Date
        Dim titleFont As Font
        Dim seriesLegendFont0 As Font
        Dim pen, penGrayThin, penPinkThick As Pen
        Dim brBlack, brBlack1 As SolidBrush
        Dim count As Byte
        Dim selectedRows() As DataRow
        Dim selectedRows1() As DataRow
        Dim iRun As Byte
        Dim seriesColor0 As Color
        Dim j As Integer
        Dim drawJustLines As Boolean
        Dim goToGraphData0 As Object

        xmin = leftDist
        xmax = bmWidth - rightDist
        ' y0 is still 0 here, so this test only rejects bitmaps 40 px tall or less. The y0 that
        ' accounts for the legend is computed further down. The 40 px strip below ymax holds the
        ' x-axis text, which is drawn at ymax + 7.
        If xmax <= xmin Then Return Nothing
        ymax = bmHeight - 40
        If ymax <= y0 Then Return Nothing

        ' From here on the axis bounds are log10 values, so the point scaling and the YAxis calls
        ' work in decades. Each minimum is clamped to 0.00009 because log10 of zero or a negative
        ' number is not finite. Example: bounds 0.01 and 100 become -2 and 2.
        If logScale Then
            If rightAxisMin < 0.00009 Then rightAxisMin = 0.00009
            rightAxisMin = Math.Log10(rightAxisMin)
            rightAxisMax = Math.Log10(rightAxisMax)
            If leftAxisMin < 0.00009 Then leftAxisMin = 0.00009
            leftAxisMin = Math.Log10(leftAxisMin)
            leftAxisMax = Math.Log10(leftAxisMax)
        End If

        wd = xmax - xmin
        ydeltaLeft = leftAxisMax - leftAxisMin
        ydeltaRight = rightAxisMax - rightAxisMin
        oaTimeMin = timeMin.ToOADate
        oaTimeMax = timeMax.ToOADate
        ' OLE Automation dates count days, so xdelta is the shown span in days, and each timestamp
        ' maps linearly onto the wd pixels.
        xdelta = oaTimeMax - oaTimeMin
        iconSize = 4   ' must be a multiple of 2
        icon2 = (iconSize \ 2)
        j = 0
        bmp = New Bitmap(bmWidth, bmHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        gr = Graphics.FromImage(bmp)
        fnt12 = New Font("Arial", 12, GraphicsUnit.Pixel)
        fnt10 = New Font("Arial", 10, GraphicsUnit.Pixel)
        fntU11 = New Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        fntBold12 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        gr.Clear(Color.White)

        'calculate height and width needed for the series legend
        '-------------------------------------------------------
        txtWidth = 0
        ' Finds the widest series label in 12 px Arial. The added 40 px covers the 27 px sample
        ' line and the 10 px gap drawn before each label.
        For i = 0 To seriesLabel.Length - 1
            If txtWidth < gr.MeasureString(seriesLabel(i), fnt12).Width Then
                txtWidth = (gr.MeasureString(seriesLabel(i), fnt12)).Width
            End If
        Next
        txtWidth += 40
        ' Legend columns per row. For example, wd 670 and txtWidth 100 give 670 \ 100 - 1 = 5.
        ' It is kept at 1 or more, since 0 would make the integer divisions below throw.
        count = CByte(Math.Max(1, wd \ txtWidth - 1))
        ' Each legend row after the first pushes the plot top down 13 px. Example: 7 series with
        ' count 5 gives (6 \ 5) = 1 extra row, so y0 = 61.
        y0 = 48 + (((seriesData.GetLength(1) - 1) \ count) * 13)
        ht = ymax - y0
        If useMassUnits AndAlso ydeltaLeft = 0 Then
            gr.SmoothingMode = SmoothingMode.Default
            gr.DrawString("Total Variable conc. is 0 for this Run/Factor", fnt12, Brushes.Black, 5, 5)
        End If

        ' A zero span would divide by zero in the coordinate formulas, so the bitmap is returned
        ' with only the white background and, possibly, the message above.
        If ydeltaLeft = 0 OrElse ydeltaRight = 0 OrElse xdelta = 0 Then
            gr.Dispose()
            fnt12.Dispose()
            fnt10.Dispose()
            fntU11.Dispose()
            fntBold12.Dispose()
            Return bmp
        End If

        gr.SmoothingMode = SmoothingMode.HighQuality

        brLightGray = New SolidBrush(Color.WhiteSmoke)
        gr.FillRectangle(brLightGray, xmin, y0, wd, ht)

        penGray = New Pen(Color.Black)

        goToGraphData0 = 0
        ' And binds tighter than Or, so this is true when either Q/Qexp option is on together with
        ' its matching sub-tab. In that mode only the first series is drawn, and it uses
        ' seriesColor(1).
        drawJustLines = showQQexp And currentSubTab = "tpgProfilesContributions" Or showConstrainedQQexp And currentSubTab = "tpgConstrainedProfilesContributions"
        For series = 0 To seriesData.GetLength(1) - 1

            If series > 0 And drawJustLines Then Exit For

            pen = New Pen(Color.Black)
            brBlack = New SolidBrush(Color.Black)

            ' Colors repeat every 20 series.
            iRun = (series Mod 20)
            ' A series whose following label starts with "Predicted" is drawn at alpha 128, half
            ' transparent.
            If seriesLabel.Length >= series + 2 AndAlso seriesLabel(series + 1).StartsWith("Predicted") Then
                pen.Color = Color.FromArgb(128, seriesColor(iRun))
                brBlack.Color = Color.FromArgb(128, seriesColor(iRun))
            Else
                If drawJustLines Then
                    pen.Color = seriesColor(1)
                    brBlack.Color = seriesColor(1)
                Else
                    pen.Color = seriesColor(iRun)
                    brBlack.Color = seriesColor(iRun)
                End If
            End If

            ' These pens and brushes are recreated for every series and disposed at the end of its
            ' iteration.
            penGrayThin = New Pen(Color.LightGray)
            penPinkThick = New Pen(Color.HotPink)

            brGrayFill = New SolidBrush(Color.LightGray)
            brBlack1 = New SolidBrush(Color.Black)

            j = 0
            ' The legend slot is column series Mod count and row series \ count. Example with
            ' count 5 and txtWidth 100: series 6 is column 1, row 1, so x1 = 65 + 10 + 120 = 195
            ' and y1 = 47. The sample line ends at 222, and the label starts at 232, 7 px higher.
            x1 = xmin + 10 + (series Mod count) * (txtWidth + 20)
            x2 = x1 + 27
            cx1 = x2 + 10
            y1 = (34 + ((series \ count) * 13))
            y2 = y1
            cy2 = y1 - 7
            If showLines(series) Then
                gr.DrawLine(pen, x1, y1, x2, y2)
            End If
            ' For these titles the labels line up with the series columns. For other titles the
            ' first label is skipped, so each label is taken one index ahead.
            If title(0).StartsWith("Factor") Or title(0).StartsWith("Fpeak Factor") Or title(0).StartsWith("Constrained") Or title(0).StartsWith("Q/Qexp") Then
                gr.DrawString(seriesLabel(series), fnt12, Brushes.Black, cx1, cy2)
            Else
                gr.DrawString(seriesLabel(series + 1), fnt12, Brushes.Black, cx1, cy2)
            End If
            ' The -9999 sentinel means no valid in-range point has been found yet, which selects
            ' the first-point branch. j counts in-range rows, valid or missing, and indexes
            ' currentGraphData. Rows outside timeMin..timeMax are not counted. goToGraphData0
            ' restarts the marker-shape cycle for each series.
            x1 = -9999
            goToGraphData0 = 0
            j = 0
            For i = 0 To seriesData.GetLength(0) - 1
                If x1 = -9999 Then
                    If Not seriesData(i, series) = missingValue And _
                    Date.Compare(timeData(i), timeMin) >= 0 And Date.Compare(timeData(i), timeMax) <= 0 Then
                        '-----------
                        ' treat this point as the first valid data point for the series
                        '-----------
                        ' calculate the x and y coordinates of a data point (center of the point marker)
                        x1 = xmin + (((timeData(i).ToOADate - oaTimeMin) / xdelta) * wd)

                        ' The axis minimum maps to ymax and the maximum to y0. Example: left axis
                        ' 0..100, ht 400, ymax 460 and value 25 give y = 460 - 100 = 360. Values
                        ' outside the range land outside the plot and get no marker.
                        If Not rightAxis(series) Then
                            ' left y-axis
                            If logScale Then
                                y1 = ymax - ((Math.Log10(Math.Max(seriesData(i, series), 0.00009)) - leftAxisMin) / ydeltaLeft * ht)
                            Else
                                y1 = ymax - (((seriesData(i, series)) - leftAxisMin) / ydeltaLeft * ht)
                            End If
                        Else
                            ' right y-axis
                            If logScale Then
                                ' The clamped value is written back into seriesData, whose array
                                ' is shared with the caller, so the stored value below is the
                                ' clamped one. The left-axis path clamps with Math.Max without
                                ' writing back.
                                If seriesData(i, series) < 0.00009 Then seriesData(i, series) = 0.00009
                                y1 = ymax - (((Math.Log10(seriesData(i, series))) - rightAxisMin) / ydeltaRight * ht)
                            Else
                                y1 = ymax - (((seriesData(i, series)) - rightAxisMin) / ydeltaRight * ht)
                            End If
                        End If
                        '----
                        ' records point coordinates , y cord in pixels and series index
                        If series = 0 Then
                            ' Series 0 writes xValue and later series write yValue into the same
                            ' slot j. The coordinate, date and index fields keep whatever the last
                            ' drawn series wrote. currentGraphData needs a slot for every in-range
                            ' row.
                            currentGraphData(j).xValue = seriesData(i, series)
                        Else
                            currentGraphData(j).yValue = seriesData(i, series)

                        End If
                        currentGraphData(j).dateTime = timeData(i)
                        currentGraphData(j).x = x1
                        currentGraphData(j).y = y1
                        currentGraphData(j).dataIndex = i
                        ' Sample IDs come from the raw sample arrays for species concentrations
                        ' and Fpeak or constrained runs. Otherwise they come from the modelled
                        ' arrays, but only when base results exist.
                        If title(0) = "Species Concentrations" Or currentSubTab = "tpgFpeakModelRuns" Or currentSubTab = "tpgConstrainedRun" Then
                            currentGraphData(j).sampleID = sampleID(i)
                            currentGraphData(j).sampleDT = sampleDT(i)
                        ElseIf haveBaseResults Then
                            currentGraphData(j).sampleID = modSampleID(i)
                            currentGraphData(j).sampleDT = modSampleDT(i)
                        End If

                        j += 1

                        If showPoints(series) Then
                            ' only display markers for valid points contained within the graphing area
                            If (y1 >= y0 And y1 <= ymax) Then
                                ' Flagged samples take the series color and unflagged ones light
                                ' gray. For the first point, the marker shape is chosen by the
                                ' ID-group counter goToGraphData0.
                                If timeFlag(i) Then
                                    If seriesLabel.Length >= series + 2 AndAlso seriesLabel(series + 1).StartsWith("Predicted") Then
                                        ' The first point of a predicted series gets a plain 4x4
                                        ' square that does not follow the shape cycle. drawIcon
                                        ' markers are 5x5.
                                        gr.FillRectangle(brBlack, x1 - icon2, y1 - icon2, iconSize, iconSize)
                                    Else
                                        drawIcon(gr, brBlack, x1 - icon2, y1 - icon2, iconSize, iconSize, goToGraphData0)
                                    End If
                                Else
                                    drawIcon(gr, brGrayFill, x1 - icon2, y1 - icon2, iconSize, iconSize, goToGraphData0)
                                End If


                                ' A selected row gets a black dot 2 px wider drawn over its
                                ' marker.
                                If timeSelect(i) Then
                                    gr.FillEllipse(brBlack1, x1 - icon2 - 1, y1 - icon2 - 1, iconSize + 2, iconSize + 2)
                                End If

                                If currentRun = constrainedBaseRun Then
                                    ' Looks up a constraint row for this data row, with
                                    ' FactorIndex matched to currentFactor - 1. A match gets a red
                                    ' ring 4 px wider than the marker.
                                    selectedRows = constraints.Select("ModTimeIndex = " & i & "AND FactorIndex = " & currentFactor - 1)
                                    If selectedRows.Length > 0 Then
                                        gr.DrawEllipse(Pens.Red, x1 - icon2 - 2, y1 - icon2 - 2, iconSize + 4, iconSize + 4)
                                    End If
                                End If

                            End If
                        End If

                        ' lastDate is the reference for deciding whether the next valid point
                        ' joins this one with a line.
                        lastDate = timeData(i)

                    Else
                        ' we haven't hit the first valid data point for the series yet, so don't draw anything
                        ' if this is a point with data for the series, make note of missing data points
                        If seriesData(i, series) = missingValue And _
                        Date.Compare(timeData(i), timeMin) >= 0 And _
                        Date.Compare(timeData(i), timeMax) <= 0 Then
                            ' Missing in-range rows still advance j, so a row keeps the same
                            ' currentGraphData slot in every series.
                            j += 1
                        End If
                    End If

                Else
                    ' we've already detected the first valid data point, so don't need to test again
                    ' if data point is valid and within the date range for the graph, draw it
                    If Not seriesData(i, series) = missingValue And _
                      Date.Compare(timeData(i), timeMin) >= 0 And _
                      Date.Compare(timeData(i), timeMax) <= 0 Then
                        ' calculate the x and y coordinates of a data point (center of the point marker)
                        x2 = xmin + (((timeData(i).ToOADate - oaTimeMin) / xdelta) * wd)

                        If Not rightAxis(series) Then
                            ' left y-axis
                            If logScale Then
                                y2 = ymax - ((Math.Log10(Math.Max(seriesData(i, series), 0.00009)) - leftAxisMin) / ydeltaLeft * ht)
                            Else
                                y2 = ymax - (((seriesData(i, series)) - leftAxisMin) / ydeltaLeft * ht)
                            End If
                        Else
                            ' right y-axis
                            If logScale Then
                                If seriesData(i, series) < 0.00009 Then seriesData(i, series) = 0.00009
                                y2 = ymax - (((Math.Log10(seriesData(i, series))) - rightAxisMin) / ydeltaRight * ht)
                            Else
                                y2 = ymax - (((seriesData(i, series)) - rightAxisMin) / ydeltaRight * ht)
                            End If
                        End If

                        ' cx1 and cy2 keep this point's unclipped position. x1..y2 go to TrimLine,
                        ' and the code tests x1 afterwards. At the end of the iteration x1 and y1
                        ' are reset from cx1 and cy2, so the next segment starts at this point.
                        cx1 = x2
                        cy2 = y2

                        If series = 0 Then
                            currentGraphData(j).xValue = seriesData(i, series)
                        Else
                            currentGraphData(j).yValue = seriesData(i, series)
                        End If
                        currentGraphData(j).dateTime = timeData(i)
                        currentGraphData(j).x = x2
                        currentGraphData(j).y = y2
                        currentGraphData(j).dataIndex = i
                        If title(0) = "Species Concentrations" Or currentSubTab = "tpgFpeakModelRuns" Or currentSubTab = "tpgConstrainedRun" Then
                            currentGraphData(j).sampleID = sampleID(i)
                            currentGraphData(j).sampleDT = sampleDT(i)
                        ElseIf haveBaseResults Then
                            currentGraphData(j).sampleID = modSampleID(i)
                            currentGraphData(j).sampleDT = modSampleDT(i)
                        End If
                        j += 1   ' increment the data point counter

                        ' connect with the previous line if there was a previous valid point and the line connection option is set
                        If showLines(series) Then
                            ' timeDelta is in minutes here, and a point joins the previous one
                            ' only if it comes less than 1.2 intervals later. Example: timeDelta
                            ' 60 allows up to 72 minutes, so a 2-hour gap breaks the line.
                            If Date.Compare(timeData(i), lastDate.AddMinutes(1.2 * timeDelta)) < 0 Then
                                TrimLine(x1, y1, x2, y2, xmin, y0, xmax, ymax)
                                ' An x1 of -999 after TrimLine is treated as nothing left to draw.
                                If Not x1 = -999.0 Then
                                    ' The segment takes the series color only when both this row
                                    ' and row i - 1 are flagged, and thin light gray otherwise.
                                    ' Row i - 1 is the previous data row, which may not be the
                                    ' previous plotted point when rows were skipped.
                                    If ((Not timeFlag(i - 1)) Or (Not timeFlag(i))) Then
                                        ' draw a line segment connecting the two points
                                        gr.DrawLine(penGrayThin, x1, y1, x2, y2)
                                    Else
                                        ' draw a line segment connecting the two points
                                        gr.DrawLine(pen, x1, y1, x2, y2)
                                    End If
                                End If
                            End If
                        End If

                        ' if data point is valid and within the date range for the graph, draw it
                        If showPoints(series) Then
                            ' When the sample ID changes from the previous row, goToGraphData0
                            ' advances, so the next markers change shape. A gray vertical divider
                            ' is also drawn when that option is checked.
                            If title(0) = "Species Concentrations" Then
                                If haveIDs And Not sampleID(i) = sampleID(i - 1) Then
                                    If Main.showVerticalLines.Checked Then gr.DrawLine(Pens.DarkGray, x2, y0, x2, ymax)
                                    goToGraphData0 += 1
                                End If
                            Else
                                If haveIDs And Not modSampleID(i) = modSampleID(i - 1) Then
                                    If Main.showVerticalLines.Checked Then gr.DrawLine(Pens.DarkGray, x2, y0, x2, ymax)
                                    goToGraphData0 += 1
                                End If
                            End If

                            ' only display markers for valid points contained within the graphing area
                            If (y2 >= y0 And y2 <= ymax) Then
                                If timeFlag(i) Then
                                    If seriesLabel.Length >= series + 2 AndAlso seriesLabel(series + 1).StartsWith("Predicted") Then
                                        drawIcon(gr, brBlack, x2 - icon2, y2 - icon2, iconSize, iconSize, goToGraphData0)
                                    Else
                                        drawIcon(gr, brBlack, x2 - icon2, y2 - icon2, iconSize, iconSize, goToGraphData0)
                                    End If
                                Else
                                    drawIcon(gr, brGrayFill, x2 - icon2, y2 - icon2, iconSize, iconSize, goToGraphData0)
                                End If

                                ' For species concentrations the selection is read by data row i.
                                ' Otherwise it is read by j - 1, the currentGraphData slot just
                                ' written, which is the position among in-range rows.
                                If title(0) = "Species Concentrations" And timeSelect(i) OrElse
                                   (Not title(0) = "Species Concentrations") And timeSelect(j - 1) Then
                                    gr.FillEllipse(brBlack1, x2 - icon2 - 1, y2 - icon2 - 1, iconSize + 2, iconSize + 2)
                                End If

                                If currentRun = constrainedBaseRun Then
                                    selectedRows1 = constraints.Select("ModTimeIndex = " & i & "AND FactorIndex = " & currentFactor - 1)
                                    If selectedRows1.Length > 0 Then
                                        gr.DrawEllipse(Pens.Red, x2 - icon2 - 2, y2 - icon2 - 2, iconSize + 4, iconSize + 4)
                                    End If
                                End If

                            End If
                        End If

                        x1 = cx1
                        y1 = cy2

                        ' mark the last valid date of the time series
                        lastDate = timeData(i)

                    Else
                        ' if this is a point with missing data, make note of it
                        If seriesData(i, series) = missingValue And _
                       Date.Compare(timeData(i), timeMin) >= 0 And _
                       Date.Compare(timeData(i), timeMax) <= 0 Then
                            j += 1
                        End If
                    End If
                End If
            Next

            pen.Dispose()
            pen = Nothing
            brBlack.Dispose()
            brBlack = Nothing
            penGrayThin.Dispose()
            penPinkThick.Dispose()
            brGrayFill.Dispose()
            brBlack1.Dispose()
        Next

        'measure the size of X-label font(s)
        If haveIDs Or Not haveDates Then
            If haveIDs And haveDates Then

                'string used for the X label
                If (Not timeLabel = "") Then
                    timeLabelFont = New Font("Arial", 12, GraphicsUnit.Pixel)
                    gr.DrawString(timeLabel, timeLabelFont, Brushes.Black, xmin + wd / 2 - (gr.MeasureString(timeLabel, fnt12)).Width / 2, ymax + 7)
                    timeLabelFont.Dispose()
                End If
            Else
                xlabelFont = New Font("Arial", 12, GraphicsUnit.Pixel)
                gr.DrawString(timeLabel, xlabelFont, Brushes.Black, xmin + wd / 2 - (gr.MeasureString(timeLabel, fnt12)).Width / 2, ymax + 7)
                xlabelFont.Dispose()
            End If
        Else
            If haveDates Then
                XAxisDate(gr, xmin, xmax, ymax, timeMin, timeMax, Color.Black, "", True, True, False, False)
            Else ' date and sampleID are not present
                XAxisDate(gr, xmin, xmax, ymax, timeMin, timeMax, Color.Black, timeLabel, True, True, False, False)
            End If
        End If

        ' The left axis is drawn at xmin and the right one at xmax. When logScale is set, the
        ' bounds passed are already log10 values.
        YAxis(gr, xmin, ymax, y0, leftAxisMin, leftAxisMax, Color.Black, leftAxisLabel, True, True, False, logScale, 4, 8, False)
        YAxis(gr, xmax, ymax, y0, rightAxisMin, rightAxisMax, Color.Black, rightAxisLabel, False, True, False, logScale, 4, 8, False)
        gr.DrawRectangle(penGray, xmin, y0, wd, ht)

        titleFont = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        ' Longer titles append title(4), when present, to the heading and put title(2) in small red
        ' text at the top-left.
        If title.Length > 3 Then
            If drawJustLines OrElse title.Length < 5 Then
                gr.DrawString(title(0), titleFont, Brushes.Black, xmin + wd / 2 - (gr.MeasureString(title(0), fnt12)).Width / 2, 7)

            Else
                gr.DrawString(title(0) + " - " + title(4), titleFont, Brushes.Black, xmin + wd / 2 - (gr.MeasureString(title(0) + " - " + title(4), fnt12)).Width / 2, 7)
            End If


            seriesLegendFont0 = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            ' title(2) is drawn in the same top-left corner as the zero-concentration message.
            gr.DrawString(title(2), seriesLegendFont0, Brushes.Red, 5, 5)
            seriesLegendFont0.Dispose()
            seriesLegendFont0 = Nothing
        Else
            gr.DrawString(title(0), titleFont, Brushes.Black, xmin + wd / 2 - (gr.MeasureString(title(0), fnt12)).Width / 2, 7)
        End If

        ' bmp is not disposed here, because the caller takes ownership of it.
        gr.Dispose()
        penGray.Dispose()
        gr = Nothing
        penGray = Nothing
        fnt12.Dispose()
        fnt12 = Nothing
        fnt10.Dispose()
        fnt10 = Nothing
        fntU11.Dispose()
        fntU11 = Nothing
        fntBold12.Dispose()
        fntBold12 = Nothing
        titleFont.Dispose()
        titleFont = Nothing
        brLightGray.Dispose()
        brLightGray = Nothing
        Return bmp

    End Function

    ''' <summary>
    ''' Chooses the marker shape by j Mod 3: 0 is a circle, 1 a square, 2 a triangle. x2 and y2 are
    ''' the width and height, and each shape starts 1 px up and left and grows by 1 px. The
    ''' coordinates arrive as Integer, so Single pixel positions are rounded on the call. Example:
    ''' (398, 98) with size 4 fills a 5x5 box from (397, 97).
    ''' </summary>
    Public Sub drawIcon(ByRef gr As Graphics, _
                        ByRef br As Brush, _
                        ByVal x1 As Integer, _
                        ByVal y1 As Integer, _
                        ByVal x2 As Integer, _
                        ByVal y2 As Integer, _
                        ByVal j As Integer)

        If j Mod 3 = 0 Then
            gr.FillEllipse(br, x1 - 1, y1 - 1, x2 + 1, y2 + 1)
        ElseIf j Mod 3 = 1 Then
            gr.FillRectangle(br, x1 - 1, y1 - 1, x2 + 1, y2 + 1)
        Else
            Dim p1, p2a, p2b As Point
            ' x2 / 2 is floating division, rounded into Point's Integer fields. Example: (398, 98)
            ' with size 4 gives the apex (400, 97) and the base from (397, 103) to (403, 103).
            p1 = New Point(x1 + x2 / 2, y1 - 1)
            p2a = New Point(x1 - 1, y1 + y2 + 1)
            p2b = New Point(x1 + x2 + 1, y1 + y2 + 1)
            gr.FillPolygon(br, New Point() {p1, p2a, p2b})
        End If
    End Sub

End Module
