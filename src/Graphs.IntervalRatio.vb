' Renders three kinds of chart as 32-bit ARGB bitmaps with GDI+: per-species interval-ratio
' markers grouped under x labels, a histogram of bin rectangles, and a pie chart with a legend.
' Each function first derives a plot rectangle from the bitmap size and returns Nothing if that
' rectangle has no width or height. It then maps data values linearly (or through log10) into
' pixel coordinates, draws, disposes the Graphics and its fonts, brushes and pens, and returns the
' bitmap for the caller to keep. Axes are drawn through the module's YAxis and XAxis routines.
' Layout also depends on module-level state such as numModSpecies, factorColors, haveUnits,
' species and currentSpeciesName.
Option Explicit On
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.math

Partial Module Graphs

    ''' <summary>
    ''' Draws one ellipse marker per supplied dataset for each x label: the bs interval ratio, the
    ''' bsDisp interval ratio, and a dispersion ratio computed from disp as |95th - 5th percentile|
    ''' divided by their midpoint. Only element 0 of each array is read, at column factor. Passing
    ''' yMax fixes the top of the axis; leaving it at -9999 lets the data set it. Returns Nothing
    ''' when the bitmap is too small for the plot area.
    ''' </summary>
    Public Function DrawEEIntervalRatioGraph(ByVal graphTitle As String, ByVal xAxisLabel As String, ByVal yAxisLabel As String,
                                             ByVal xLabels() As String, ByVal bs() As ErrEstResultsType, ByVal bsDisp() As ErrEstResultsType,
                                             ByVal disp() As ErrEstResultsType, ByVal factor As Integer,
                                             ByVal bmWidth As Integer, ByVal bmHeight As Integer,
                                             Optional ByVal drawPoints As Boolean = False, Optional ByVal drawLines As Boolean = False,
                                             Optional ByVal logScale As Boolean = False, Optional ByVal yMax As Single = -9999) As Bitmap
        ' The plot area is inset 50 px on the left for y-axis text and 25 px on the right, so
        ' bmWidth 600 gives x2 = 575 and xRange = 525.
        Dim x1 As Single = 50
        Dim x2 As Single = bmWidth - 25
        Dim y1 As Single
        Dim y2 As Single
        Dim xRange As Single
        Dim yRange As Single

        If x2 <= x1 Then Return Nothing
        ' Establish the y-axis start (y1) and end (y2) so that there will be sufficient room
        ' for the x-axis tick label text.
        y1 = 33
        ' The bottom 80 px are reserved for the rotated x labels, so bmHeight 400 gives y2 = 320
        ' and yRange = 287.
        y2 = bmHeight - 80

        If y2 <= y1 Then Return Nothing
        xRange = x2 - x1
        yRange = y2 - y1

        ' These arrays are filled by species index here but read by x-label index j in the drawing
        ' loop, so xLabels must not be longer than numModSpecies.
        Dim bsRatio(numModSpecies - 1) As Single
        Dim bsDispRatio(numModSpecies - 1) As Single
        Dim dispRatio(numModSpecies - 1) As Single
        Dim numDatasets As Integer = 0

        Dim yMin As Single = 9999
        ' -9999 is the sentinel for "auto". yMax then starts below any real ratio, and yMin starts
        ' at 9999 for the same reason.
        Dim yMaxDefault As Boolean = (yMax = -9999)

        For i As Integer = 0 To numModSpecies - 1
            ' bs also needs its intervalRatio array allocated. Values of -999 are kept out of the
            ' minimum only, not the maximum.
            If Not IsNothing(bs) AndAlso Not IsNothing(bs(0).intervalRatio) Then
                numDatasets = numDatasets + 1
                bsRatio(i) = bs(0).intervalRatio(i, factor)
                If bsRatio(i) <> -999 AndAlso bsRatio(i) < yMin Then yMin = bsRatio(i)
                If yMaxDefault AndAlso bsRatio(i) > yMax Then yMax = bsRatio(i)
            End If

            If Not IsNothing(bsDisp) Then
                numDatasets = numDatasets + 1
                bsDispRatio(i) = bsDisp(0).intervalRatio(i, factor)
                If bsDispRatio(i) <> -999 AndAlso bsDispRatio(i) < yMin Then yMin = bsDispRatio(i)
                If yMaxDefault AndAlso bsDispRatio(i) > yMax Then yMax = bsDispRatio(i)
            End If

            If Not IsNothing(disp) Then
                numDatasets = numDatasets + 1
                Dim d As Single
                ' Midpoint of the 5th and 95th percentiles. For example, p5 = 2 and p95 = 6 give d
                ' = 4 and a ratio of 4 / 4 = 1.
                d = (disp(0).fifthPercentile(i, factor) + disp(0).ninetyfifthPercentile(i, factor)) / 2.0
                dispRatio(i) = Abs(disp(0).ninetyfifthPercentile(i, factor) - disp(0).fifthPercentile(i, factor)) / d
                ' Unlike the two ratios above, this value has no -999 exclusion.
                If dispRatio(i) < yMin Then yMin = dispRatio(i)
                If yMaxDefault AndAlso dispRatio(i) > yMax Then yMax = dispRatio(i)
            End If
        Next

        ' Add a 10 percent buffer on the y axis
        yMin = yMin - (yMax - yMin) * 0.1
        ' yMin has already been lowered, so the top padding uses the widened span. Example: data
        ' 1..3 becomes yMin 0.8 and yMax 3 + 2.2 × 0.1 = 3.22.
        yMax = yMax + (yMax - yMin) * 0.1
        Dim noData As Boolean = False
        ' With no datasets, the sentinels remain (9999 > -9999), and this path is taken. A
        ' non-positive maximum is treated the same way.
        If yMin > yMax Or yMax <= 0 Then noData = True
        If logScale Then
            ' Log10 needs a positive argument, so the floor is clamped. From here on, yMin and
            ' yMax are exponents and yAxisRange is measured in decades.
            If yMin < 0.00005 Then yMin = 0.00005
            yMin = Math.Log10(yMin)
            yMax = Math.Log10(yMax)
        End If
        Dim yAxisRange As Single = yMax - yMin

        Dim bm As New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Color.White)
        Dim b1 As New SolidBrush(Color.WhiteSmoke)
        g.FillRectangle(b1, x1, y1, xRange, yRange)
        b1.Dispose()
        Dim fontPixels12 As New Font("Arial", 12, GraphicsUnit.Pixel)

        ' The no-data path centres "(No Data)" in the top margin, frames the empty plot area, and
        ' returns early with its own disposals.
        If noData Then
            Dim x, y As Single

            y = 7.0F
            Dim sz As SizeF
            x = x1 + xRange / 2.0F
            sz = g.MeasureString("(No Data)", fontPixels12)
            x = x - sz.Width / 2.0F
            g.DrawString("(No Data)", fontPixels12, Brushes.Black, x, y)
            g.DrawRectangle(Pens.Black, x1, y1, xRange, yRange)
            DrawEEIntervalRatioGraph = bm
            g.Dispose()
            fontPixels12.Dispose()
            Exit Function
        End If

        g.SmoothingMode = SmoothingMode.Default

        Dim fontPixels10a As New Font("Arial", 10, GraphicsUnit.Pixel)
        Dim fontPixels12u As New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        Dim fontPixels12b As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        '----- Create and define the brushes for displaying the intervals
        Dim bsBaseBrush As New SolidBrush(Color.Goldenrod)
        ' These translucent brushes (alpha 128) are used only for the legend symbols. The plotted
        ' markers use path-gradient brushes instead.
        Dim bsDispBrush As New SolidBrush(Color.FromArgb(128, Color.Green))
        Dim dBrush As New SolidBrush(Color.FromArgb(128, Color.Blue))
        Dim dPt As New Point

        Dim numIntervals As Short = xLabels.Length
        ' Turns the total count back into datasets per group. This gives 1 to 3 only when the
        ' number of labels equals numModSpecies, e.g. 3 × 10 / 10 = 3.
        numDatasets = numDatasets / numIntervals
        Dim groupWidth As Single = xRange / numIntervals
        ' Each marker gets an equal share of the group width minus 4 px of gap, capped at 20 px.
        ' Example: 525 / 10 = 52.5, divided by 3 is 17.5, CShort rounds that to 18, so boxW = 14.
        Dim boxW As Short = CShort(groupWidth / numDatasets) - 4
        If boxW > 20 Then boxW = 20

        Dim dataSet As Byte = 0
        Dim xc As Single
        Dim yh, yl As Single
        Dim j As Short
        ' One pass per x label. xc is the centre of group j, e.g. 50 + 52.5 − 26.25 = 76.25 for j
        ' = 0.
        For j = 0 To numIntervals - 1
            Dim x, xRight, y As Single
            xc = x1 + (j + 1) * groupWidth - groupWidth / 2.0F
            ' A light grey separator is drawn at the left edge of each group.
            g.DrawLine(Pens.LightGray, xc - groupWidth / 2.0F, y2, xc - groupWidth / 2.0F, y1)
            ' The slot counter restarts for each group and is advanced in the fixed order bs,
            ' bsDisp, disp. A dataset's horizontal slot therefore depends on which of the others
            ' are present.
            dataSet = 0
            '================== Draw BaseStep intervals
            If Not IsNothing(bs) Then
                dataSet = dataSet + 1
                ' One dataset is centred, two sit either side of xc, and three span 1.5 boxW on
                ' each side. With boxW 14 and xc 76.25, three slots run 55.25–69.25, 69.25–83.25
                ' and 83.25–97.25.
                If numDatasets = 1 And dataSet = 1 Then
                    x = xc - (boxW * 0.5)
                    xRight = xc + (boxW * 0.5)
                ElseIf numDatasets = 2 And dataSet = 1 Then
                    x = xc - boxW
                    xRight = xc
                ElseIf numDatasets = 2 And dataSet = 2 Then
                    x = xc
                    xRight = xc + boxW
                ElseIf numDatasets = 3 And dataSet = 1 Then
                    x = xc - boxW * 1.5
                    xRight = xc - boxW * 0.5
                ElseIf numDatasets = 3 And dataSet = 2 Then
                    x = xc - boxW * 0.5
                    xRight = xc + boxW * 0.5
                ElseIf numDatasets = 3 And dataSet = 3 Then
                    x = xc + boxW * 0.5
                    xRight = xc + boxW * 1.5
                End If

                ' The marker is a circle of diameter boxW centred on the value's pixel height. yh
                ' is the lower edge (larger pixel y) and yl the upper edge.
                If logScale Then
                    ' The clamp writes back into the array, and this floor (0.0001) differs from
                    ' the axis floor of 0.00005.
                    If bsRatio(j) < 0.0001 Then bsRatio(j) = 0.0001
                    yh = y2 - ((Math.Log10(bsRatio(j)) - yMin) / yAxisRange * yRange) + boxW * 0.5
                    yl = y2 - ((Math.Log10(bsRatio(j)) - yMin) / yAxisRange * yRange) - boxW * 0.5
                Else
                    yh = y2 - ((bsRatio(j) - yMin) / yAxisRange * yRange) + boxW * 0.5
                    yl = y2 - ((bsRatio(j) - yMin) / yAxisRange * yRange) - boxW * 0.5
                End If
                ' A marker is skipped when its centre falls outside y1..y2. In linear scale this
                ' includes -999 entries whenever yMin lies above them.
                If (yh + yl) / 2 >= y1 AndAlso (yh + yl) / 2 <= y2 Then
                    Dim gPathBs As New GraphicsPath
                    ' The path gradient runs from the centre colour to the surround colour at the
                    ' ellipse edge, giving a shaded disc.
                    gPathBs.AddEllipse(x, yl, xRight - x, yh - yl)
                    Dim pGradientBrushBs As New PathGradientBrush(gPathBs)
                    pGradientBrushBs.CenterColor = Color.Gold
                    Dim clrsBs() As Color = {Color.DarkGoldenrod}
                    pGradientBrushBs.SurroundColors = clrsBs
                    g.FillPath(pGradientBrushBs, gPathBs)
                    pGradientBrushBs.Dispose()
                    gPathBs.Dispose()
                End If
            End If

            '================== Draw BaseStep + Disp intervals
            If Not IsNothing(bsDisp) Then
                ' Same slot rules as the bs block. This dataset lands in slot 1 or 2 depending on
                ' whether bs was present.
                dataSet = dataSet + 1
                If numDatasets = 1 And dataSet = 1 Then
                    x = xc - (boxW * 0.5)
                    xRight = xc + (boxW * 0.5)
                ElseIf numDatasets = 2 And dataSet = 1 Then
                    x = xc - boxW
                    xRight = xc
                ElseIf numDatasets = 2 And dataSet = 2 Then
                    x = xc
                    xRight = xc + boxW
                ElseIf numDatasets = 3 And dataSet = 1 Then
                    x = xc - boxW * 1.5
                    xRight = xc - boxW * 0.5
                ElseIf numDatasets = 3 And dataSet = 2 Then
                    x = xc - boxW * 0.5
                    xRight = xc + boxW * 0.5
                ElseIf numDatasets = 3 And dataSet = 3 Then
                    x = xc + boxW * 0.5
                    xRight = xc + boxW * 1.5
                End If

                ' Same clamping and mapping as the bs marker, applied to the bsDisp ratio.
                If logScale Then
                    If bsDispRatio(j) < 0.0001 Then bsDispRatio(j) = 0.0001
                    yh = y2 - ((Math.Log10(bsDispRatio(j)) - yMin) / yAxisRange * yRange) + boxW * 0.5
                    yl = y2 - ((Math.Log10(bsDispRatio(j)) - yMin) / yAxisRange * yRange) - boxW * 0.5
                Else
                    yh = y2 - ((bsDispRatio(j) - yMin) / yAxisRange * yRange) + boxW * 0.5
                    yl = y2 - ((bsDispRatio(j) - yMin) / yAxisRange * yRange) - boxW * 0.5
                End If
                ' Markers whose centre is off the plot are skipped, as above. The green gradient
                ' distinguishes this dataset.
                If (yh + yl) / 2 >= y1 AndAlso (yh + yl) / 2 <= y2 Then
                    Dim gpath As New GraphicsPath
                    gpath.AddEllipse(x, yl, xRight - x, yh - yl)
                    Dim pgBrush As New PathGradientBrush(gpath)
                    pgBrush.CenterColor = Color.LightGreen
                    Dim clrs() As Color = {Color.Green}
                    pgBrush.SurroundColors = clrs
                    g.FillPath(pgBrush, gpath)
                    pgBrush.Dispose()
                    gpath.Dispose()
                End If
            End If

            '================== Draw Disp intervals
            If Not IsNothing(disp) Then
                ' The dispersion dataset always takes the last occupied slot in the group.
                dataSet = dataSet + 1
                If numDatasets = 1 And dataSet = 1 Then
                    x = xc - (boxW * 0.5)
                    xRight = xc + (boxW * 0.5)
                ElseIf numDatasets = 2 And dataSet = 1 Then
                    x = xc - boxW
                    xRight = xc
                ElseIf numDatasets = 2 And dataSet = 2 Then
                    x = xc
                    xRight = xc + boxW
                ElseIf numDatasets = 3 And dataSet = 1 Then
                    x = xc - boxW * 1.5
                    xRight = xc - boxW * 0.5
                ElseIf numDatasets = 3 And dataSet = 2 Then
                    x = xc - boxW * 0.5
                    xRight = xc + boxW * 0.5
                ElseIf numDatasets = 3 And dataSet = 3 Then
                    x = xc + boxW * 0.5
                    xRight = xc + boxW * 1.5
                End If

                ' Same log clamping as above; the clamped value replaces the computed dispersion
                ' ratio.
                If logScale Then
                    If dispRatio(j) < 0.0001 Then dispRatio(j) = 0.0001
                    yh = y2 - ((Math.Log10(dispRatio(j)) - yMin) / yAxisRange * yRange) + boxW * 0.5
                    yl = y2 - ((Math.Log10(dispRatio(j)) - yMin) / yAxisRange * yRange) - boxW * 0.5
                Else
                    yh = y2 - ((dispRatio(j) - yMin) / yAxisRange * yRange) + boxW * 0.5
                    yl = y2 - ((dispRatio(j) - yMin) / yAxisRange * yRange) - boxW * 0.5
                End If
                ' The blue gradient marks the dispersion dataset.
                If (yh + yl) / 2 >= y1 AndAlso (yh + yl) / 2 <= y2 Then
                    Dim gpath As New GraphicsPath
                    gpath.AddEllipse(x, yl, xRight - x, yh - yl)
                    Dim pgBrush As New PathGradientBrush(gpath)
                    pgBrush.CenterColor = Color.LightBlue
                    Dim clrs() As Color = {Color.Blue}
                    pgBrush.SurroundColors = clrs
                    g.FillPath(pgBrush, gpath)
                    pgBrush.Dispose()
                    gpath.Dispose()
                End If
            End If

            '================= Draw tick only for x-axis 
            g.DrawLine(Pens.Black, xc, y2, xc, y2 + 5)
            Dim sz As SizeF
            ' The label's start is shifted left by half the text height so the rotated text begins
            ' near the tick.
            x = xc
            sz = g.MeasureString("X", fontPixels10a)
            x = x - sz.Height / 2.0F
            y = y2 - 6
            ' The origin is moved to the label start and rotated 45° so the text slopes down and
            ' right under the tick. ResetTransform must follow, or the next group and the axes
            ' would be drawn rotated.
            g.TranslateTransform(x + 10, y + 10)
            g.RotateTransform(45)
            g.DrawString(xLabels(j), fontPixels10a, Brushes.Black, 0, 0)
            g.ResetTransform()
        Next

        If logScale Then
            ' In log mode, yMin and yMax are already log10 exponents. The only difference between
            ' the two calls is the flag passed in this position.
            YAxis(g, x1, y2, y1, yMin, yMax, Color.Black, yAxisLabel, True, True, False, True, 4, 8, False)
        Else
            YAxis(g, x1, y2, y1, yMin, yMax, Color.Black, yAxisLabel, True, True, False, False, 4, 8, False)
        End If
        '----- Draw a rectangle for the plot area.
        g.DrawRectangle(Pens.Black, x1, y1, xRange, yRange)

        '----- Add graph title
        Dim x4, y4 As Single
        y4 = 7.0F
        ' The title is placed at a fixed x of 400 px, whatever the bitmap width.
        x4 = 400
        g.DrawString(graphTitle, fontPixels12, Brushes.Black, x4, y4)

        '----- Add the legend
        Dim dispSymbolSize As Single = 10
        ' The legend is drawn only when drawPoints is set. Entries sit at fixed offsets from x1
        ' (5, 50 and 115 px for the symbols), so positions do not shift when a dataset is absent.
        If drawPoints = True Then
            Dim dispLegendX As Single
            Dim dispLegendY As Single
            '----- Add the base step intervals
            If Not IsNothing(bs) Then
                dispLegendY = 10
                dispLegendX = x1 + 20
                g.DrawString("BS", fontPixels10a, Brushes.Black, dispLegendX, dispLegendY)
                dispLegendY += 1
                dispLegendX = x1 + 5
                g.FillEllipse(bsBaseBrush, dispLegendX, dispLegendY, dispSymbolSize, dispSymbolSize)
                g.DrawEllipse(Pens.Brown, dispLegendX, dispLegendY, dispSymbolSize, dispSymbolSize)
            End If

            If Not IsNothing(bsDisp) Then
                dispLegendY = 10
                dispLegendX = x1 + 65
                g.DrawString("BS Disp", fontPixels10a, Brushes.Black, dispLegendX, dispLegendY)
                dispLegendY += 1
                dispLegendX = x1 + 50
                g.FillEllipse(bsDispBrush, dispLegendX, dispLegendY, dispSymbolSize, dispSymbolSize)
                g.DrawEllipse(Pens.Green, dispLegendX, dispLegendY, dispSymbolSize, dispSymbolSize)
            End If

            '----- Add the dispersion intervals
            If Not IsNothing(disp) Then
                dispLegendY = 10
                dispLegendX = x1 + 130
                g.DrawString("Disp", fontPixels10a, Brushes.Black, dispLegendX, dispLegendY)
                dispLegendY += 1
                dispLegendX = x1 + 115
                g.FillEllipse(dBrush, dispLegendX, dispLegendY, dispSymbolSize, dispSymbolSize)
                g.DrawEllipse(Pens.Blue, dispLegendX, dispLegendY, dispSymbolSize, dispSymbolSize)
            End If
        End If

        ' The return value is assigned before cleanup. Only the drawing objects are disposed; the
        ' bitmap belongs to the caller.
        DrawEEIntervalRatioGraph = bm
        g.Dispose()
        fontPixels12.Dispose()
        fontPixels10a.Dispose()
        fontPixels12u.Dispose()
        fontPixels12b.Dispose()
        bsBaseBrush.Dispose()
        bsDispBrush.Dispose()
        dBrush.Dispose()
    End Function

    ''' <summary>
    ''' Draws a histogram with one rectangle per row of binData, where column 0 is the left edge,
    ''' column 1 the right edge and column 2 the height, all in data units. The caller supplies the
    ''' axis bounds. title(0) is centred above the plot, and an optional title(1) is drawn small and
    ''' red in the top-left corner.
    ''' </summary>
    Public Function DrawHistogram(ByVal title() As String, ByVal xLabel As String, ByVal yLabel As String,
                                  ByVal binData(,) As Double, ByVal xMin As Double, ByVal xMax As Double,
                                  ByVal yMin As Double, ByVal yMax As Double,
                                  ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap
        Dim x1 As Single = 50
        Dim x2 As Single = bmWidth - 20
        Dim y1 As Single
        Dim y2 As Single
        Dim xRange As Single
        Dim yRange As Single
        Dim yAxisRange As Single
        Dim xAxisRange As Single

        If x2 <= x1 Then Return Nothing
        ' Establish the y-axis start (y1) and end (y2) so that there will be sufficient room
        ' for the x-axis tick label text.
        y1 = 30
        ' 40 px are reserved under the plot for x-axis text, so bmHeight 300 gives y2 = 260 and
        ' yRange = 230.
        y2 = bmHeight - 40
        If y2 <= y1 Then Return Nothing
        xRange = x2 - x1
        yRange = y2 - y1

        xAxisRange = xMax - xMin
        yAxisRange = yMax - yMin
        ' Both spans are divisors in the pixel mapping below, so a zero span returns Nothing
        ' rather than dividing by zero.
        If xAxisRange = 0 OrElse yAxisRange = 0 Then Return Nothing

        Dim bm As New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Color.White)
        Dim b1 As New SolidBrush(Color.WhiteSmoke)
        g.FillRectangle(b1, x1, y1, xRange, yRange)

        g.SmoothingMode = SmoothingMode.Default
        Dim fontPixels12 As New Font("Arial", 12, GraphicsUnit.Pixel)
        Dim fontPixels8 As New Font("Arial", 8, GraphicsUnit.Pixel)
        Dim fontPixels10u As New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        Dim fontPixels12b As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim bsBaseBrush As New SolidBrush(Color.PowderBlue)
        Dim borderPen As New Pen(Color.Blue)
        Dim rectLeft, rectRight, rectTop, rectBottom As Single

        Dim row As Short
        For row = 0 To binData.GetLength(0) - 1
            ' Linear map from data x to pixels. With xMin -5, xMax 5 and xRange 530, a bin from -1
            ' to 0 spans 50 + 0.4 × 530 = 262 to 315.
            rectLeft = x1 + ((binData(row, 0) - xMin) / xAxisRange * xRange)
            rectRight = x1 + ((binData(row, 1) - xMin) / xAxisRange * xRange)
            rectBottom = y2
            ' Bars grow upward from the bottom edge. A count below yMin gives rectTop below y2 and
            ' a negative height.
            rectTop = y2 - ((binData(row, 2) - yMin) / yAxisRange * yRange)
            g.FillRectangle(bsBaseBrush, rectLeft, rectTop, rectRight - rectLeft, rectBottom - rectTop)
            g.DrawRectangle(borderPen, rectLeft, rectTop, rectRight - rectLeft, rectBottom - rectTop)
        Next

        Dim dashPen As New Pen(Color.Gray)
        dashPen.DashStyle = Drawing2D.DashStyle.Dot

        ' Draw vertical dashed lines at +/- 3 standard deviations
        rectLeft = x1 + ((-3.0 - xMin) / xAxisRange * xRange)
        rectRight = x1 + ((3.0 - xMin) / xAxisRange * xRange)
        g.DrawLine(dashPen, rectLeft, y2, rectLeft, y1)
        g.DrawLine(dashPen, rectRight, y2, rectRight, y1)

        '----- Draw the x-axis
        XAxis(g, x1, x2, y2, xMin, xMax, Color.Black, xLabel, True, True, False)

        '----- Draw the y-axis
        YAxis(g, x1, y2, y1, yMin, yMax, Color.Black, yLabel, True, True, False, False, 4, 8, False)

        '----- Add graph title
        Dim x4, y4 As Single
        y4 = 9.0F
        ' The title is centred over the plot area by subtracting half its measured width.
        x4 = x1 + xRange / 2.0F
        Dim sz As SizeF
        sz = g.MeasureString(title(0), fontPixels12)
        rectLeft = x4 - sz.Width / 2.0F
        g.DrawString(title(0), fontPixels12, Brushes.Black, rectLeft, y4)

        If title.Length > 1 Then
            ' Add source identifier text if available
            Dim fontPixels8a As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            g.DrawString(title(1), fontPixels8a, Brushes.Red, 5, 5)
            fontPixels8a.Dispose()
            fontPixels8a = Nothing
        End If

        '----- Draw a rectangle for the plot area.
        g.DrawRectangle(Pens.Black, x1, y1, xRange, yRange)
        DrawHistogram = bm

        g.Dispose()
        g = Nothing
        fontPixels12.Dispose()
        fontPixels12 = Nothing
        fontPixels8.Dispose()
        fontPixels8 = Nothing
        fontPixels12b.Dispose()
        fontPixels12b = Nothing
        borderPen.Dispose()
        borderPen = Nothing
        bsBaseBrush.Dispose()
        bsBaseBrush = Nothing
        dashPen.Dispose()
        b1.Dispose()
        fontPixels10u.Dispose()
    End Function

    ''' <summary>
    ''' Draws a pie of value() proportions, one slice per entry whose share exceeds 0.0005, with a
    ''' legend listing label, value, optional units and percentage. Slice colours come from
    ''' factorColors by entry index. The legend is placed at fixed x positions (380, 300 or a second
    ''' column), not relative to x2.
    ''' </summary>
    Public Function DrawPieChart(ByVal title() As String, ByVal label() As String, ByVal value() As Single, ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap
        Dim x1 As Single = 30
        ' 120 px on the right are kept out of the pie area, and another 60 px are subtracted when
        ' sizing the circle.
        Dim x2 As Single = bmWidth - 120
        Dim y1 As Single = 40
        Dim y2 As Single = bmHeight - 20
        If x2 <= x1 Then Return Nothing
        If y2 <= y1 Then Return Nothing
        Dim xRange As Single = x2 - x1
        Dim yRange As Single = y2 - y1
        '----- Create a new bitmap and a graphics object to draw graphics.
        Dim bm As New Bitmap(bmWidth, bmHeight, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Color.White)
        g.SmoothingMode = SmoothingMode.HighQuality
        '----- Create and define the font for displaying the text
        Dim fontPixels12 As New Font("Arial", 12, GraphicsUnit.Pixel)
        Dim x, y As Single
        Dim sz As SizeF
        '---------------- Draw the title for the pie chart
        y = 15
        ' The title is centred on x1 + 125, a fixed point rather than the pie's measured centre.
        x = x1 + 125
        sz = g.MeasureString(title(0), fontPixels12)
        x = x - sz.Width / 2
        g.DrawString(title(0), fontPixels12, Brushes.Black, x, y)

        '---------------- Create the fonts for the factor labels
        Dim txY As Single = 17
        Dim fontPixels13 As New Font("Arial", 13, GraphicsUnit.Pixel)
        Dim fontPixels13b As New Font("Arial", 13, FontStyle.Underline, GraphicsUnit.Pixel)
        If title.Length > 1 Then
            ' Add source identifier text if available
            Dim fontPixels8a As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            g.DrawString(title(1), fontPixels8a, Brushes.Red, 5, 5)
            fontPixels8a.Dispose()
            fontPixels8a = Nothing
        End If
        ' Figure out if we are using the height or width as the limiting size
        Dim circleDiameter As Single
        ' The diameter is the smaller of (width − 60) and height. For a 600 × 400 bitmap: 390
        ' versus 340, so the diameter is 340, radius 170, and the centre is at (200, 210).
        If (x2 - x1 - 60 < y2 - y1) Then
            circleDiameter = x2 - x1 - 60
        Else
            circleDiameter = y2 - y1
        End If
        Dim radius As Single = circleDiameter / 2.0F
        Dim circleCenterX As Single = x1 + radius
        Dim circleCenterY As Single = y1 + radius

        Dim totValue As Single = 0
        Dim i As Byte
        For i = 0 To value.Length - 1
            totValue = totValue + value(i)
        Next

        Dim valuefrx As Single = 0
        Dim numPies As Byte = 0
        ' This first pass only counts slices over the 0.05 % threshold, to choose where the legend
        ' starts.
        For i = 0 To value.Length - 1
            valuefrx = value(i) / totValue
            If valuefrx > 0.0005 Then
                numPies = numPies + 1
            End If
        Next
        Dim legX As Single = 380
        If numPies > 12 Then legX = 300
        g.DrawString("Factor Contribution > 0.05 %", fontPixels13b, Brushes.Black, legX, txY)
        txY = 40

        Dim brushColor As Color = Color.LightGreen
        Dim curBrush As SolidBrush
        Dim thinPen As New Pen(Color.Black)

        ' In GDI+, angles run clockwise from the positive x axis, so 270° puts the first slice at
        ' twelve o'clock, and slices proceed clockwise.
        Dim startAngle As Single = 90 * 3
        Dim sweepAngle As Single = 0
        numPies = 0
        For i = 0 To value.Length - 1
            valuefrx = value(i) / totValue
            If valuefrx > 0.0005 Then
                ' The colour is indexed by the original position i, so a factor keeps its colour
                ' even when smaller entries before it are skipped.
                brushColor = factorColors(i)
                curBrush = New SolidBrush(brushColor)
                '-- Draw the legend box
                Dim txFactor As String = String.Format("{0, 1:F5} ", value(i))
                If haveUnits Then txFactor = txFactor & species(LookupSpeciesName(currentSpeciesName)).units
                If numPies >= 12 Then legX = 300 + (bmWidth - 300) / 2
                If numPies = 12 Then txY = 40
                ' The swatch is outlined, filled, and outlined again, so the fill does not hide
                ' the border.
                g.DrawRectangle(Pens.Black, legX, txY, 10, 10)
                g.FillRectangle(curBrush, legX, txY, 10, 10)
                g.DrawRectangle(thinPen, legX, txY, 10, 10)
                legX += 20
                g.DrawString(label(i) & " = " & txFactor & String.Format(" ({0, 1:P1})", valuefrx), fontPixels13, Brushes.Black, legX, txY - 2)
                txY += 20
                legX -= 20
                '-- Draw the pie segment
                sweepAngle = value(i) / totValue * 360
                g.FillPie(curBrush, circleCenterX - radius, circleCenterY - radius, circleDiameter, circleDiameter, startAngle, sweepAngle)
                g.DrawPie(thinPen, circleCenterX - radius, circleCenterY - radius, circleDiameter, circleDiameter, startAngle, sweepAngle)
                startAngle = startAngle + sweepAngle
                curBrush.Dispose()
                curBrush = Nothing
                numPies += 1
            End If
        Next

        ' The pen, Graphics and fonts are released here. The bitmap itself is returned undisposed
        ' for the caller to use.
        thinPen.Dispose()
        thinPen = Nothing
        g.Dispose()
        g = Nothing
        fontPixels12.Dispose()
        fontPixels12 = Nothing
        fontPixels13.Dispose()
        fontPixels13b.Dispose()

        '----- Return the graph as a bitmap.
        Return bm
    End Function

End Module
