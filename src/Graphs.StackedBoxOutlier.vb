' Renders a bitmap holding one horizontal panel per base factor, and within each panel one column
' per modelled species. Each column shows a box from the 25th to the 75th percentile of that
' species' bootstrap factor values, a median line, a cross for each value outside the box, and a
' blue square for the base run's value. For each panel, values from converged bootstrap runs are
' gathered on a stack, copied into bp/bpT, and summarised with Extreme.Statistics. Their minimum
' and maximum set the panel's vertical scale before anything is drawn. Module-level state (cfg,
' boot, base, numModSpecies, missingValue, dtFactorNames, selectedBootBaseRun, currentSubTab) must
' be filled before the call, and rotated species labels are drawn once after all panels.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Imports Extreme.Numerics

Imports Extreme.Statistics
Imports Extreme.Statistics.Graphs
Imports Extreme.Statistics.Tests

Imports Bytescout.Spreadsheet

Imports System.IO.Compression

Partial Module Graphs

    ''' <summary>
    ''' Returns Nothing when bmWidth is 75 or less or bmHeight is 113 or less, since no plot area
    ''' would remain. Otherwise the bitmap is returned undisposed and the caller must dispose it.
    ''' </summary>
    Public Function DrawStackedBoxAndOutlierGraph(ByVal graphTitle As String, ByVal xLabels() As String, ByVal bmWidth As Integer, ByVal bmHeight As Integer, ByVal isPercentage As Boolean, Optional logScale As Boolean = False) As Bitmap

        'exit if size is too small
        If (bmWidth - 25) <= 50 Then Return Nothing
        ' The top 33 px hold the title and legend, and the bottom 80 px hold the rotated species
        ' labels.
        Dim yStart As Single = 33
        Dim yEnd As Single = bmHeight - 80
        If yEnd <= yStart Then Return Nothing

        ' The left 50 px leave room for the y axis drawn by YAxis.
        Dim xStart As Single = 50
        Dim xEnd As Single = bmWidth - 25

        Dim graphWidth As Single = xEnd - xStart
        Dim graphHeight As Single = yEnd - yStart

        ' drawOutliers controls both the blue base-run squares and the legend; connectOutliers
        ' would join successive base points with a dashed line.
        Dim drawOutliers As Boolean = True
        Dim connectOutliers As Boolean = False
        Dim drawTimeTrend As Boolean = False

        Dim bm As New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb) ' width, height
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Color.White)
        Dim backBrush As New SolidBrush(Color.WhiteSmoke)
        Dim titleFont As New Drawing.Font("Arial", 12, GraphicsUnit.Pixel)
        g.SmoothingMode = SmoothingMode.Default
        Dim axisFont As New Drawing.Font("Arial", 10, GraphicsUnit.Pixel)
        Dim axisUnderFont As New Drawing.Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        Dim boldFont As New Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim boxBrush As New SolidBrush(Color.Goldenrod)
        Dim boxFontBrush As New SolidBrush(Color.Wheat)
        Dim outlierBrush As New SolidBrush(Color.FromArgb(128, Color.Green))
        Dim teamBrush As New SolidBrush(Color.FromArgb(128, Color.Blue))
        ' Holds the previous species' base point so the optional connecting line can be drawn from
        ' it to the next one.
        Dim lastMeanPt As New System.Drawing.Point()

        Dim numBaseFactors As Byte = cfg("numBaseFactors").Value
        ' Each panel gets an equal share of the height minus 10 px; for example, graphHeight 400
        ' with 4 factors gives 90 px boxes.
        Dim boxHeight As Single = (graphHeight / numBaseFactors) - 10
        Dim y As Integer = 0
        Dim i_base As Object = 0
        Dim baseFactorMatch As Object = 0
        Dim annotationText As String = ""
        Dim rowLabelText As String = ""
        Dim colLabelText As String = ""

        ' One panel per base factor y; bootstrap factors are matched to y through baseFactorMatch.
        For y = 0 To cfg("numBaseFactors").Value - 1

            ' Only columns 1, 2 and 3 are filled here: Q1, median and Q3 for species x.
            Dim outliers(numModSpecies - 1, 4) As Double
            Dim bases(numModSpecies - 1) As Double
            Dim bootMin As Double
            Dim bootMax As Double
            ' Percentage panels start from a fixed 0–100 axis; absolute panels start from opposite
            ' sentinels so the first real minimum and maximum replace them.
            If isPercentage Then
                bootMin = 0.0
                bootMax = 100.0
            Else
                bootMin = 99999.0
                bootMax = -99999.0
            End If
            Dim bp(numModSpecies - 1, cfg("txtNumConstrainedBootRuns").Value ^ 2 - 1) As Double
            Dim bpT(cfg("txtNumConstrainedBootRuns").Value ^ 2 - 1) As Double

            ' Panels are stacked with a 12 px gap; with yStart 33 and boxHeight 90, panel 1 starts
            ' at 33 + 90 + 12 = 135.
            Dim y1 As Single = yStart + (y * boxHeight) + (y * 12)
            Dim y2 As Single = y1 + boxHeight
            g.FillRectangle(backBrush, xStart, y1, graphWidth, boxHeight)
            g.DrawRectangle(Pens.Black, xStart, y1, graphWidth, boxHeight)

            If Not isPercentage Then
                'reinitialize bootstrap percent arrays with bootstrap run size
                ReDim bp(numModSpecies - 1, cfg("numBootRuns").Value ^ 2 - 1)
                ' In absolute mode bp is filled without resizing first, so numBootRuns squared
                ' slots hold every match as long as numBaseFactors does not exceed numBootRuns.
                ReDim bpT(cfg("numBootRuns").Value ^ 2 - 1)
            End If

            For x As Integer = 0 To numModSpecies - 1

                ' Stack order is reversed on Pop, which does not matter because only percentiles
                ' and extremes are taken from the values.
                Dim bpStack As New Stack(100)

                If isPercentage Then
                    Dim sum As Double = 0.0

                    ' For each converged run, the bootstrap factor mapped to y is found, and
                    ' species x's value in it is converted to a percent of that species' total
                    ' across all factors. For example, values 2, 6 and 2 with the match on 6 give
                    ' 60.
                    For bt As Integer = 0 To cfg("numBootRuns").Value - 1
                        If boot(bt).converged Then
                            For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                                If boot(bt).baseFactorMatch(i) = y Then
                                    sum = 0.0
                                    For t As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        sum += boot(bt).speciesFactors(x, t)
                                    Next
                                    If sum > 0 Then
                                        bpStack.Push(boot(bt).speciesFactors(x, i) / sum * 100)
                                    Else
                                        bpStack.Push(0.0)
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' ReDim Preserve can only change the last dimension, which is why bp keeps its
                    ' species dimension fixed and only the sample count changes.
                    ReDim Preserve bp(numModSpecies - 1, bpStack.Count - 1)
                    ReDim Preserve bpT(bpStack.Count - 1)
                    Dim ii As Integer = 0
                    While bpStack.Count <> 0
                        bp(x, ii) = bpStack.Pop
                        bpT(ii) = bp(x, ii)
                        ii += 1
                    End While

                    ' With no matches ii is 0, so the upper bound becomes -1 and the arrays end up
                    ' empty.
                    ReDim Preserve bp(numModSpecies - 1, ii - 1)
                    ReDim Preserve bpT(ii - 1)
                    ' Quartiles are computed only when samples exist; otherwise missingValue marks
                    ' the species as having no box.
                    If ii > 0 Then
                        Dim v As New Extreme.Statistics.NumericalVariable(bpT)

                        outliers(x, 1) = Extreme.Statistics.Stats.Percentile(v, 25)
                        outliers(x, 2) = v.Median
                        outliers(x, 3) = Extreme.Statistics.Stats.Percentile(v, 75)

                        If v.Minimum < bootMin Then bootMin = v.Minimum
                        If v.Maximum > bootMax Then bootMax = v.Maximum
                    Else
                        outliers(x, 1) = missingValue
                        outliers(x, 2) = missingValue
                        outliers(x, 3) = missingValue
                    End If

                    If y >= 0 Then

                        ' The base run's value is expressed as the same kind of percent, using the
                        ' first base entry because i_base stays 0.
                        sum = 0.0
                        For bt As Integer = 0 To cfg("numBaseFactors").Value - 1
                            sum += base(i_base).speciesFactors(x, bt)
                        Next
                        If sum > 0 Then
                            bases(x) = base(CInt(i_base)).speciesFactors(x, y) / sum * 100
                        Else
                            bases(x) = 0.0
                        End If

                    Else
                        bases(x) = missingValue
                    End If

                Else 'absolute

                    ' Absolute mode keeps the raw factor value of each matched bootstrap factor.
                    For bt As Integer = 0 To cfg("numBootRuns").Value - 1
                        If boot(bt).converged Then
                            For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                                If boot(bt).baseFactorMatch(i) = y Then
                                    bpStack.Push(boot(bt).speciesFactors(x, i))
                                End If
                            Next
                        End If
                    Next

                    Dim ii As Integer = 0
                    While bpStack.Count <> 0
                        bp(x, ii) = bpStack.Pop
                        bpT(ii) = bp(x, ii)
                        ii += 1
                    End While

                    ReDim Preserve bp(numModSpecies - 1, ii - 1)
                    ReDim Preserve bpT(ii - 1)
                    If ii > 0 Then
                        Dim v As New Extreme.Statistics.NumericalVariable(bpT)

                        outliers(x, 1) = Extreme.Statistics.Stats.Percentile(v, 25)
                        outliers(x, 2) = v.Median
                        outliers(x, 3) = Extreme.Statistics.Stats.Percentile(v, 75)

                        If v.Minimum < bootMin Then bootMin = v.Minimum
                        If v.Maximum > bootMax Then bootMax = v.Maximum
                    Else
                        outliers(x, 1) = missingValue
                        outliers(x, 2) = missingValue
                        outliers(x, 3) = missingValue
                    End If

                    If y >= 0 Then
                        bases(x) = base(CInt(i_base)).speciesFactors(x, y)
                        ' In absolute mode the base value also widens the axis so its square stays
                        ' inside the panel.
                        If bases(x) < bootMin Then bootMin = bases(x)
                        If bases(x) > bootMax Then bootMax = bases(x)
                    Else
                        bases(x) = missingValue
                    End If

                End If

            Next

            If Not isPercentage Then
                ' Pads the range by 10 percent. With min 10 and max 50, min becomes 6, and max is
                ' then padded from the new min to 50 + 44 × 0.1 = 54.4.
                bootMin = bootMin - ((bootMax - bootMin) * 0.1)
                bootMax = bootMax + ((bootMax - bootMin) * 0.1)
            End If

            If logScale Then
                ' The minimum is floored at 0.00005 so Log10 stays defined; afterwards bootMin and
                ' bootMax are in log units.
                If bootMin < 0.00005 Then bootMin = 0.00005
                bootMin = System.Math.Log10(bootMin)
                bootMax = System.Math.Log10(bootMax)
            End If

            Dim range As Single = bootMax - bootMin
            Dim numXLabels As Int16 = xLabels.Length
            ' Each species gets an equal slot. With width 600 and 12 labels, the slot is 50 px,
            ' symbolSize is CShort(6.25) = 6, and offset is 3; the 4 px floor keeps symbols
            ' visible in narrow slots.
            Dim graphIncrement As Single = (graphWidth / numXLabels)
            Dim symbolSize As Short = CShort(graphIncrement / 8)
            If symbolSize < 4 Then symbolSize = 4
            Dim offset As Short = CShort(symbolSize / 2)

            'ERROR-BAR PLOT
            For i As Int16 = 0 To numXLabels - 1

                ' bcX is the slot centre, xStart + (i + 0.5) × graphIncrement. Outliers and bases
                ' are indexed by label position, so xLabels must not be longer than numModSpecies.
                Dim bcX As Single = xStart + ((i + 1) * graphIncrement) - (graphIncrement / 2)
                Dim medianPt As Single
                If logScale Then
                    If outliers(i, 2) < 0.0001 Then outliers(i, 2) = 0.0001
                    ' Values map to pixels as y2 minus the fraction of the range times boxHeight.
                    ' With bootMin 0, range 100, boxHeight 90 and y2 123, a median of 50 lands at
                    ' 78.
                    medianPt = y2 - (((System.Math.Log10(outliers(i, 2)) - bootMin) / range) * boxHeight)
                Else
                    medianPt = y2 - (((outliers(i, 2) - bootMin) / range) * boxHeight)
                End If

                Dim qrtlX As Single
                Dim qrtlRightX As Single

                ' The box is half a slot wide and centred. Above 200 px per slot it is capped at
                ' 100 px wide around bcX.
                If graphIncrement <= 200 Then
                    qrtlX = xStart + ((i + 1) * graphIncrement) - (0.75 * graphIncrement)
                    qrtlRightX = qrtlX + (graphIncrement / 2)
                Else
                    qrtlX = bcX - 50
                    qrtlRightX = qrtlX + 100
                End If



                Dim quartile1Pt As Single
                Dim quartile3Pt As Single

                If logScale Then
                    ' Quartiles are floored at 0.0001 before Log10, which also replaces
                    ' missingValue when it lies below that floor.
                    If outliers(i, 1) < 0.0001 Then outliers(i, 1) = 0.0001
                    If outliers(i, 3) < 0.0001 Then outliers(i, 3) = 0.0001
                    quartile1Pt = y2 - (((System.Math.Log10(outliers(i, 1)) - bootMin) / range) * boxHeight)
                    quartile3Pt = y2 - (((System.Math.Log10(outliers(i, 3)) - bootMin) / range) * boxHeight)
                Else
                    quartile1Pt = y2 - (((outliers(i, 1) - bootMin) / range) * boxHeight)
                    quartile3Pt = y2 - (((outliers(i, 3) - bootMin) / range) * boxHeight)
                End If

                'plot quartiles
                g.FillRectangle(boxFontBrush, qrtlX, quartile3Pt, qrtlRightX - qrtlX, quartile1Pt - quartile3Pt)
                ' Pixel y grows downward, so the rectangle starts at Q3 and its height Q1 − Q3 is
                ' positive.
                g.DrawRectangle(Pens.Brown, qrtlX, quartile3Pt, qrtlRightX - qrtlX, quartile1Pt - quartile3Pt)

                'plot medians
                If bp.GetUpperBound(1) > 0 Then
                    g.DrawLine(Pens.Green, qrtlX, medianPt, qrtlRightX, medianPt)
                End If

                ' Medians and outlier crosses are drawn only when bp has at least two sample
                ' columns.
                If bp.GetUpperBound(1) > 0 Then
                    qrtlX = bcX - 4
                    qrtlRightX = bcX + 4
                    'plot outliers
                    For k As Integer = 0 To bp.GetLength(1) - 1
                        ' Samples strictly outside Q1..Q3 are drawn as an 8 px cross centred on
                        ' the slot.
                        If bp(i, k) < outliers(i, 1) Or bp(i, k) > outliers(i, 3) Then 'outliers
                            Dim outlierPt As Single
                            If logScale Then
                                If bp(i, k) < 0.0001 Then bp(i, k) = 0.0001
                                outlierPt = y2 - (((System.Math.Log10(bp(i, k)) - bootMin) / range) * boxHeight)
                            Else
                                outlierPt = y2 - (((bp(i, k) - bootMin) / range) * boxHeight)
                            End If
                            If outlierPt > quartile1Pt OrElse outlierPt < quartile3Pt Then
                                Dim yTop As Single = outlierPt - 4
                                Dim yBot As Single = outlierPt + 4
                                g.DrawLine(Pens.Brown, qrtlX, outlierPt, qrtlRightX, outlierPt)
                                g.DrawLine(Pens.Brown, bcX, yTop, bcX, yBot)
                            End If
                        End If
                    Next
                End If

                'plot base point
                Dim bsPenColor As New System.Drawing.Pen(Color.Brown)
                bsPenColor.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                ' Base points equal to -999 are skipped; anything else gets a square centred on
                ' bcX.
                If bases(i) <> -999 Then
                    qrtlRightX = bcX
                    Dim baseline_y As Single
                    If logScale Then
                        If bases(i) < 0.0001 Then bases(i) = 0.0001
                        baseline_y = y2 - (((System.Math.Log10(bases(i)) - bootMin) / range) * boxHeight)
                    Else
                        baseline_y = y2 - (((bases(i) - bootMin) / range) * boxHeight)
                    End If
                    If drawOutliers Then g.FillRectangle(Brushes.Blue, qrtlRightX - offset, baseline_y - offset, symbolSize, symbolSize)
                    Dim bsPt As System.Drawing.Point = New System.Drawing.Point(CInt(qrtlRightX), CInt(baseline_y))
                    ' The connecting line starts at the second species, using the point stored for
                    ' the previous one.
                    If connectOutliers And i > 0 Then g.DrawLine(bsPenColor, lastMeanPt, bsPt)
                    lastMeanPt = bsPt
                End If
                bsPenColor.Dispose()
            Next

            ' selectedBootBaseRun is 1-based, so its row is one less; column y gives this panel's
            ' factor name for the axis label.
            colLabelText = dtFactorNames.Rows(selectedBootBaseRun - 1).Item(y)
            If logScale Then
                ' The two calls differ only in the tenth argument, which is True for the log
                ' scale.
                YAxis(g, CInt(xStart), CInt(y2), CInt(y1), CSng(bootMin), CSng(bootMax), Color.Black, colLabelText, True, True, False, True, 4, 8, False)
            Else
                YAxis(g, CInt(xStart), CInt(y2), CInt(y1), CSng(bootMin), CSng(bootMax), Color.Black, colLabelText, True, True, False, False, 4, 8, False)
            End If

            'Title
            Dim ypos As Single = 7
            ' The title is centred over the plot width and is redrawn in the same place for every
            ' panel.
            Dim xpos As Single = xStart + (graphWidth / 2)
            Dim yAxisLabelSize As SizeF = g.MeasureString(graphTitle, titleFont)
            xpos -= yAxisLabelSize.Width / 2
            g.DrawString(graphTitle, titleFont, Brushes.Black, xpos, ypos)

            If drawOutliers Then
                ypos = 4

                xpos = xEnd - 59
                ' The legend caption for the base-point square depends on which sub-tab is active.
                If currentSubTab = "tpgFpeakBootstrapBoxPlots" Then
                    g.DrawString("Fpeak Run", axisFont, Brushes.Black, xpos, ypos)
                ElseIf currentSubTab = "tpgConstrainedBootstrapBoxPlots" Then
                    g.DrawString("Const. Run", axisFont, Brushes.Black, xpos, ypos)
                Else
                    g.DrawString("Base Run", axisFont, Brushes.Black, xpos, ypos)
                End If


                ypos = 10
                xpos = xEnd - 66
                g.FillRectangle(Brushes.Blue, xpos - offset, ypos - offset, symbolSize, symbolSize)

                ' The median legend entry appears only when medians were drawn, using the same
                ' column check as the plot.
                If bp.GetUpperBound(1) > 0 Then
                    ypos += 6
                    xpos = xEnd - 59
                    g.DrawString("Median", axisFont, Brushes.Black, xpos, ypos)
                    ypos += 6
                    xpos = xEnd - 71
                    g.DrawLine(Pens.Green, xpos, ypos, xpos + 10, ypos)
                End If
            End If

        Next

        Dim numLabels As Int16 = xLabels.Length
        Dim labelInc As Single = graphWidth / numLabels
        Dim x1 As Single
        For i As Int16 = 0 To numLabels - 1
            ' Tick marks sit at the same slot centres as the boxes, just below the bottom panel.
            x1 = xStart + ((i + 1) * labelInc) - (labelInc / 2)
            g.DrawLine(Pens.Black, x1, yEnd, x1, yEnd + 5)
            Dim ypos As Single = x1
            ' xpos is shifted left by half the text height so the rotated label begins at the
            ' tick.
            Dim xpos As Single = ypos - (g.MeasureString("X", axisFont).Height / 2)
            ypos = yEnd - 6
            ' The origin is translated, then rotated 45 degrees, so each label turns about its own
            ' start point. ResetTransform keeps the rotation from accumulating to the next label.
            g.TranslateTransform(xpos + 10, ypos + 10)
            g.RotateTransform(45.0!)
            g.DrawString(xLabels(i), axisFont, Brushes.Black, 0, 0)
            g.ResetTransform()
        Next


        ' The result is assigned before the Graphics and drawing resources are disposed; the
        ' bitmap itself is left for the caller.
        DrawStackedBoxAndOutlierGraph = bm
        g.Dispose()
        backBrush.Dispose()
        titleFont.Dispose()
        axisFont.Dispose()
        axisUnderFont.Dispose()
        boldFont.Dispose()
        boxBrush.Dispose()
        boxFontBrush.Dispose()
        outlierBrush.Dispose()
        teamBrush.Dispose()


    End Function


End Module
