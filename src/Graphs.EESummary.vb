' Renders an error-estimation summary chart as a bitmap. For each species slot along the x axis it
' draws up to three vertical bars, one per non-null result set, each spanning the fifth to
' ninety-fifth percentile for the chosen factor, plus a black line at the base-run value. Only
' element 0 of each result array is read. The function first scans all species to find a shared
' value range, pads it, and optionally converts it to log10; every value is then mapped into the
' plot area with the same linear formula. Axis drawing is handed to YAxis, and the caller owns the
' returned bitmap while the Graphics object is disposed here.
Imports System.Drawing.Drawing2D
Imports Bytescout.Spreadsheet
Imports DORRINIX.Module1
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Math


Partial Module Graphs

    ''' <summary>
    ''' Draws Error Estimation Summary Graphs
    ''' </summary>
    Public Function DrawEESummaryGraph(graphTitle As String, xAxisLabel As String, yAxisLabel As String, _
                              ByVal xLabels As String(), ByVal bs() As ErrEstResultsType, _
                              ByVal bsDisp() As ErrEstResultsType, ByVal disp() As ErrEstResultsType, _
                              factor As Integer, bmWidth As Integer, bmHeight As Integer, _
                              Optional drawPoints As Boolean = False, _
                              Optional drawLines As Boolean = False, _
                              Optional logScale As Boolean = False) As Bitmap
        'set up basic graph params
        Dim xPos As Single = 50, xRight As Single = bmWidth - 25
        ' With the 50 px left inset, the plot area leaves 33 px above for the title and legend and
        ' 80 px below for the rotated x labels.
        Dim top As Single = 33
        Dim bottom As Single = bmHeight - 80
        ' The right edge of the plot area lies 25 px in from the bitmap edge.
        Dim chartWidth As Single = xRight - xPos
        Dim chartHeight As Single = bottom - top
        Dim xSlice As Single
        Dim i As Byte
        Dim j As Single
        Dim x As Integer
        Dim x0 As Integer
        Dim x1 As Integer
        Dim y0 As Integer
        Dim y1 As Integer
        Dim y2 As Integer
        Dim numBoxesPerSpecies As Integer = 0
        ' These are sentinels that any real percentile replaces; if every result set is null they
        ' survive, and the padding below leaves minValue above maxValue, which marks the chart as
        ' having no data.
        Dim minValue As Single = 9999.0F
        Dim maxValue As Single = -9999.0F
        Dim bsVal1 As Single, bsVal2 As Single
        Dim bsDispVal1 As Single, bsDispVal2 As Single
        Dim dispVa1 As Single, dispVal2 As Single
        Dim range As Single
        Dim noData As Boolean
        Dim lgbBs As LinearGradientBrush
        Dim rectBs As Rectangle
        Dim lgbBsDisp As LinearGradientBrush
        Dim rectBsDisp As Rectangle
        Dim lgbDisp As LinearGradientBrush
        Dim rectDisp As Rectangle

        ' A bitmap no wider than 75 px or no taller than 113 px leaves no plot area, so nothing is
        ' drawn and Nothing is returned.
        If xRight <= xPos Then Return Nothing
        If bottom <= top Then Return Nothing
        ' boxCount ends as numModSpecies times the number of non-null result sets; it is later
        ' divided by the label count to get the bars per slot.
        Dim boxCount As Integer = 0
        ' Percentiles are indexed by species and factor, and only the first element of each result
        ' array is consulted.
        For w = 0 To numModSpecies - 1
            If Not IsNothing(bs) Then
                boxCount += 1
                If bs(0).fifthPercentile(w, factor) < minValue Then minValue = bs(0).fifthPercentile(w, factor)
                If bs(0).ninetyfifthPercentile(w, factor) > maxValue Then maxValue = bs(0).ninetyfifthPercentile(w, factor)
            End If
            If Not IsNothing(bsDisp) Then
                boxCount += 1
                If bsDisp(0).fifthPercentile(w, factor) < minValue Then minValue = bsDisp(0).fifthPercentile(w, factor)
                If bsDisp(0).ninetyfifthPercentile(w, factor) > maxValue Then maxValue = bsDisp(0).ninetyfifthPercentile(w, factor)
            End If
            If Not IsNothing(disp) Then
                boxCount += 1
                If disp(0).fifthPercentile(w, factor) < minValue Then minValue = disp(0).fifthPercentile(w, factor)
                If disp(0).ninetyfifthPercentile(w, factor) > maxValue Then maxValue = disp(0).ninetyfifthPercentile(w, factor)
            End If
        Next w

        ' Pads the range by 10% on each side. The second line uses the already lowered minimum, so
        ' 0..10 becomes -1 and 10 + 11 × 0.1 = 11.1. With all sets null, 9999 and -9999 become
        ' 11998.8 and -12198.78, so noData is set.
        minValue -= (maxValue - minValue) * 0.1
        maxValue += (maxValue - minValue) * 0.1
        noData = False
        If minValue > maxValue Then noData = True
        ' For log scale the limits become base-10 exponents, so 0.001..100 gives -3..2. A minimum
        ' under 0.00005, including zero or a negative value left by the padding, is raised first
        ' so Log10 stays finite.
        If logScale Then
            If minValue < 0.00005 Then minValue = 0.00005
            minValue = Log10(minValue)
            maxValue = Log10(maxValue)
        End If
        range = maxValue - minValue
        ' A zero range would divide by zero in every y mapping below, so it is treated as no data,
        ' as is a range whose text shows an infinite value.
        If range = 0 OrElse range.ToString.Contains("Infinity") Then noData = True

        ' The bitmap is handed back to the caller, so only the Graphics is disposed here, in the
        ' Finally block.
        Dim grBmp As New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(grBmp)
        Try

        Dim whiteSmoke As New SolidBrush(Color.WhiteSmoke)

        g.Clear(Color.White)
        g.FillRectangle(whiteSmoke, xPos, top, chartWidth, chartHeight)
        Dim fntTitle As New Font("Arial", 12.0, GraphicsUnit.Pixel)
        ' With no data only the background, a centered "(No Data)" caption and the plot border are
        ' drawn.
        If noData Then
            y1 = 7
            x0 = xPos + (chartWidth / 2) - g.MeasureString("(No Data)", fntTitle).Width / 2
            g.DrawString("(No Data)", fntTitle, Brushes.Black, x0, y1)
            g.DrawRectangle(Pens.Black, xPos, top, chartWidth, chartHeight)
            fntTitle.Dispose()
            whiteSmoke.Dispose()

            DrawEESummaryGraph = grBmp
        Else
            g.SmoothingMode = SmoothingMode.Default
            Dim fntXAxis As New Font("Arial", 10.0, GraphicsUnit.Pixel)
            Dim fntXAxisUnderline As New Font("Arial", 10.0, FontStyle.Underline, GraphicsUnit.Pixel)
            Dim titleFont As New Font("Arial", 12.0, FontStyle.Bold, GraphicsUnit.Pixel)
            Dim goldenRod As New SolidBrush(Color.Goldenrod)
            Dim greenTrans As New SolidBrush(Color.FromArgb(128, Color.Green))
            Dim blueTrans As New SolidBrush(Color.FromArgb(128, Color.Blue))
            ' The loop reads species w for each label, so xLabels needs one entry per species.
            ' That makes numBoxesPerSpecies the count of non-null sets (1 to 3); the division
            ' result is rounded when assigned to the Integer.
            Dim numTicks As Int16 = xLabels.Length
            numBoxesPerSpecies = boxCount / numTicks
            xSlice = chartWidth / numTicks
            ' j is the bar width: the slot width shared among the bars, minus 4 px of gap, capped
            ' at 20 px. For an 800 px bitmap with 5 labels and 2 sets, chartWidth is 725 and
            ' xSlice 145, so 145 / 2 - 4 = 68.5 is capped to 20.
            j = xSlice / numBoxesPerSpecies - 4
            If j > 20 Then j = 20

            i = 0
            Dim w As Int16 = 0
            For w = 0 To numTicks - 1
                ' x is the slot centre, xPos + (w + 0.5) × xSlice, and the light gray line marks
                ' the slot's left boundary.
                x = xPos + ((w + 1) * xSlice) - xSlice / 2
                g.DrawLine(Pens.LightGray, x - xSlice / 2, bottom, x - xSlice / 2, top)
                'reset boxNum when x changes
                i = 0
                ' i counts the bars placed so far in this slot, in the fixed order bs, bsDisp,
                ' disp. Together with numBoxesPerSpecies it picks the offset from x: one bar is
                ' centred, two sit left and right of x, and three span x - 1.5j to x + 1.5j.
                If Not IsNothing(bs) Then
                    i += 1
                    If numBoxesPerSpecies = 1 And i = 1 Then 'center
                        x0 = x - j * 0.5
                        x1 = x + j * 0.5
                    ElseIf numBoxesPerSpecies = 2 And i = 1 Then 'left
                        x0 = x - j
                        x1 = x
                    ElseIf numBoxesPerSpecies = 2 And i = 2 Then 'right
                        x0 = x
                        x1 = x + j
                    ElseIf numBoxesPerSpecies = 3 And i = 1 Then 'left
                        x0 = x - j * 1.5
                        x1 = x - j * 0.5
                    ElseIf numBoxesPerSpecies = 3 And i = 2 Then 'center
                        x0 = x - j * 0.5
                        x1 = x + j * 0.5
                    ElseIf numBoxesPerSpecies = 3 And i = 3 Then 'right
                        x0 = x + j * 0.5
                        x1 = x + j * 1.5
                    End If
                    ' Each value maps to y = bottom - (v - min) / range × chartHeight, so larger
                    ' values sit higher on screen. The fifth percentile gives the lower edge y1
                    ' and the ninety-fifth the upper edge y2. In log scale, values under 0.0001
                    ' are raised to it before Log10.
                    If logScale Then
                        bsVal1 = bs(0).fifthPercentile(w, factor)
                        bsVal2 = bs(0).ninetyfifthPercentile(w, factor)
                        If bsVal1 < 0.0001 Then bsVal1 = 0.0001
                        If bsVal2 < 0.0001 Then bsVal2 = 0.0001
                        y1 = bottom - ((Log10(bsVal1) - minValue) / range) * chartHeight
                        y2 = bottom - ((Log10(bsVal2) - minValue) / range) * chartHeight
                    Else
                        y1 = bottom - ((bs(0).fifthPercentile(w, factor) - minValue) / range) * chartHeight
                        y2 = bottom - ((bs(0).ninetyfifthPercentile(w, factor) - minValue) / range) * chartHeight
                    End If

                    ' The gradient runs left to right with its blend peak at the centre, so the
                    ' edges are DarkGoldenrod and the middle Gold. When both percentiles land on
                    ' the same pixel row, a flat fill and outline are drawn instead and show as a
                    ' line.
                    If y1 - y2 <> 0 Then
                        rectBs = New Rectangle(x0, y2, x1 - x0, y1 - y2)
                        lgbBs = New LinearGradientBrush(rectBs, Color.DarkGoldenrod, Color.Gold, 0.0F, False)
                        lgbBs.SetBlendTriangularShape(0.5F, 1.0F)
                        g.FillRectangle(lgbBs, rectBs)
                        lgbBs.Dispose()
                    Else
                        g.FillRectangle(goldenRod, x0, y2, x1 - x0, y1 - y2)
                        g.DrawRectangle(Pens.Brown, x0, y2, x1 - x0, y1 - y2)
                    End If
                End If

                ' This uses the same placement and mapping as above with a green gradient; i gives
                ' this bar the position after bs when bs is present.
                If Not IsNothing(bsDisp) Then
                    i += 1
                    If numBoxesPerSpecies = 1 And i = 1 Then 'center
                        x0 = x - j * 0.5
                        x1 = x + j * 0.5
                    ElseIf numBoxesPerSpecies = 2 And i = 1 Then 'left
                        x0 = x - j
                        x1 = x
                    ElseIf numBoxesPerSpecies = 2 And i = 2 Then 'right
                        x0 = x
                        x1 = x + j
                    ElseIf numBoxesPerSpecies = 3 And i = 1 Then 'left
                        x0 = x - j * 1.5
                        x1 = x - j * 0.5
                    ElseIf numBoxesPerSpecies = 3 And i = 2 Then 'center
                        x0 = x - j * 0.5
                        x1 = x + j * 0.5
                    ElseIf numBoxesPerSpecies = 3 And i = 3 Then 'right
                        x0 = x + j * 0.5
                        x1 = x + j * 1.5
                    End If
                    If logScale Then
                        bsDispVal1 = bsDisp(0).fifthPercentile(w, factor)
                        bsDispVal2 = bsDisp(0).ninetyfifthPercentile(w, factor)
                        If bsDispVal1 < 0.0001 Then bsDispVal1 = 0.0001
                        If bsDispVal2 < 0.0001 Then bsDispVal2 = 0.0001
                        y1 = bottom - ((Log10(bsDispVal1) - minValue) / range) * chartHeight
                        y2 = bottom - ((Log10(bsDispVal2) - minValue) / range) * chartHeight
                    Else
                        y1 = bottom - ((bsDisp(0).fifthPercentile(w, factor) - minValue) / range) * chartHeight
                        y2 = bottom - ((bsDisp(0).ninetyfifthPercentile(w, factor) - minValue) / range) * chartHeight
                    End If
                    If y1 - y2 <> 0 Then
                        rectBsDisp = New Rectangle(x0, y2, x1 - x0, y1 - y2)
                        lgbBsDisp = New LinearGradientBrush(rectBsDisp, Color.Green, Color.LightGreen, 0.0F, False)
                        lgbBsDisp.SetBlendTriangularShape(0.5F, 1.0F)
                        g.FillRectangle(lgbBsDisp, rectBsDisp)
                        lgbBsDisp.Dispose()
                    Else
                        g.FillRectangle(greenTrans, x0, y2, x1 - x0, y1 - y2)
                        g.DrawRectangle(Pens.Green, x0, y2, x1 - x0, y1 - y2)
                    End If

                End If
                ' This uses the same placement and mapping with a blue gradient and always takes
                ' the last position in the slot.
                If Not IsNothing(disp) Then
                    i += 1
                    If numBoxesPerSpecies = 1 And i = 1 Then 'center
                        x0 = x - j * 0.5
                        x1 = x + j * 0.5
                    ElseIf numBoxesPerSpecies = 2 And i = 1 Then 'left
                        x0 = x - j
                        x1 = x
                    ElseIf numBoxesPerSpecies = 2 And i = 2 Then 'right
                        x0 = x
                        x1 = x + j
                    ElseIf numBoxesPerSpecies = 3 And i = 1 Then 'left
                        x0 = x - j * 1.5
                        x1 = x - j * 0.5
                    ElseIf numBoxesPerSpecies = 3 And i = 2 Then 'center
                        x0 = x - j * 0.5
                        x1 = x + j * 0.5
                    ElseIf numBoxesPerSpecies = 3 And i = 3 Then 'right
                        x0 = x + j * 0.5
                        x1 = x + j * 1.5
                    End If
                    If logScale Then
                        dispVa1 = disp(0).fifthPercentile(w, factor)
                        dispVal2 = disp(0).ninetyfifthPercentile(w, factor)
                        If dispVa1 < 0.0001 Then dispVa1 = 0.0001
                        If dispVal2 < 0.0001 Then dispVal2 = 0.0001
                        y1 = bottom - ((Log10(dispVa1) - minValue) / range) * chartHeight
                        y2 = bottom - ((Log10(dispVal2) - minValue) / range) * chartHeight
                    Else
                        y1 = bottom - ((disp(0).fifthPercentile(w, factor) - minValue) / range) * chartHeight
                        y2 = bottom - ((disp(0).ninetyfifthPercentile(w, factor) - minValue) / range) * chartHeight
                    End If
                    If y1 - y2 <> 0 Then
                        rectDisp = New Rectangle(x0, y2, x1 - x0, y1 - y2)
                        lgbDisp = New LinearGradientBrush(rectDisp, Color.Blue, Color.LightBlue, 0.0F, False)
                        lgbDisp.SetBlendTriangularShape(0.5F, 1.0F)
                        g.FillRectangle(lgbDisp, rectDisp)
                        lgbDisp.Dispose()
                    Else
                        g.FillRectangle(blueTrans, x0, y2, x1 - x0, y1 - y2)
                        g.DrawRectangle(Pens.Blue, x0, y2, x1 - x0, y1 - y2)
                    End If
                End If
                ' The reference value comes from constrainedBaseRun when the title contains
                ' "Constrained", otherwise from selectedBootBaseRun; either run number is reduced
                ' by 1 to index base.
                Dim baseValue As Single = 0.0F
                If graphTitle.Contains("Constrained") Then
                    baseValue = base(constrainedBaseRun - 1).speciesFactors(w, factor)
                Else
                    baseValue = base(selectedBootBaseRun - 1).speciesFactors(w, factor)
                End If
                ' The base value gets the same clamp and mapping as the bars, so its line matches
                ' them on either scale.
                If logScale Then
                    If baseValue < 0.0001 Then baseValue = 0.0001
                    y0 = bottom - ((Log10(baseValue) - minValue) / range) * chartHeight
                Else
                    y0 = bottom - ((baseValue - minValue) / range) * chartHeight
                End If
                ' The base line spans the slot with 2 px trimmed at each end, and a 5 px tick is
                ' drawn below the axis at the slot centre.
                x0 = x - xSlice / 2 + 2
                x1 = x + xSlice / 2 - 2
                g.DrawLine(Pens.Black, x0, y0, x1, y0)
                g.DrawLine(Pens.Black, x, bottom, x, bottom + 5)
                x0 = x - g.MeasureString("X", fntXAxis).Height / 2
                y1 = bottom - 6
                ' The label is drawn at the origin after moving it near the tick and rotating by
                ' 45°, so it slants down to the right. ResetTransform must follow, or every later
                ' drawing, including the next slot and the axis, would be rotated too.
                g.TranslateTransform(x0 + 10, y1 + 10)
                g.RotateTransform(45)
                g.DrawString(xLabels(w), fntXAxis, Brushes.Black, 0, 0)
                g.ResetTransform()
            Next w

            'Y Axis
            If logScale Then
                ' The two calls differ only in the Boolean that is True for log scale, where
                ' minValue and maxValue are already exponents.
                YAxis(g, xPos, bottom, top, minValue, maxValue, Color.Black, yAxisLabel, True, True, False, True, 4, 8, False)
            Else
                YAxis(g, xPos, bottom, top, minValue, maxValue, Color.Black, yAxisLabel, True, True, False, False, 4, 8, False)
            End If
            g.DrawRectangle(Pens.Black, xPos, top, chartWidth, chartHeight)
            y1 = 7
            x0 = 400
            ' The title is placed at a fixed x of 400 px whatever the bitmap width.
            g.DrawString(graphTitle, fntTitle, Brushes.Black, x0, y1)

            ' A legend is drawn in the top margin only when drawPoints is True. Its swatches use
            ' the flat brushes from the zero-height case, at fixed offsets from xPos for each
            ' present set, followed by a short black line for the base run.
            If drawPoints = True Then
                If Not IsNothing(bs) Then
                    y1 = 10
                    x0 = xPos + 20
                    g.DrawString("BS", fntXAxis, Brushes.Black, x0, y1)

                    y1 += 1
                    x0 = xPos + 5
                    g.FillRectangle(goldenRod, x0, y1, 10, 10)
                    g.DrawRectangle(Pens.Brown, x0, y1, 10, 10)
                End If

                If Not IsNothing(bsDisp) Then
                    y1 = 10
                    x0 = xPos + 65
                    g.DrawString("BS Disp", fntXAxis, Brushes.Black, x0, y1)

                    y1 += 1
                    x0 = xPos + 50
                    g.FillRectangle(greenTrans, x0, y1, 10, 10)
                    g.DrawRectangle(Pens.Green, x0, y1, 10, 10)
                End If
                If Not IsNothing(disp) Then
                    y1 = 10
                    x0 = xPos + 130
                    g.DrawString("Disp", fntXAxis, Brushes.Black, x0, y1)

                    y1 += 1
                    x0 = xPos + 115
                    g.FillRectangle(blueTrans, x0, y1, 10, 10)
                    g.DrawRectangle(Pens.Blue, x0, y1, 10, 10)
                End If
                'base run values
                y1 = 10
                x0 = xPos + 180
                g.DrawString("Base Run", fntXAxis, Brushes.Black, x0, y1)

                y1 = 16
                x0 = xPos + 175
                g.DrawLine(Pens.Black, x0 - 10, y1, x0, y1)
            End If
            ' Only the fonts and brushes are disposed here; the returned bitmap stays alive for
            ' the caller.
            fntXAxis.Dispose()
            fntXAxisUnderline.Dispose()
            titleFont.Dispose()
            goldenRod.Dispose()
            greenTrans.Dispose()
            blueTrans.Dispose()
            fntTitle.Dispose()
            whiteSmoke.Dispose()
            DrawEESummaryGraph = grBmp
        End If
        Finally
            ' Disposing the Graphics in Finally releases it whether or not drawing throws.
            g.Dispose()
        End Try

    End Function
End Module
