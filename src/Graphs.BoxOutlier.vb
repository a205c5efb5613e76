' Renders a box-and-whisker chart into a new 32-bit ARGB bitmap, or returns Nothing when the
' bitmap leaves no room for a plot area. Every value is mapped to a pixel row through the same
' formula, either linearly or after Log10 when logScale is set. For each label it draws a wheat
' box from yData columns 1 to 3, a green median line from column 2, brown crosses for xData values
' outside the box, and an optional blue zData point with dashed links between points. The YAxis
' helper then draws the y axis, and the title and legend go on top; the legend text depends on the
' module-level currentSubTab value. In log mode, small values are clamped in place inside the
' caller's yData, xData and zData arrays.
Option Strict On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Bytescout.Spreadsheet

Partial Module Graphs

    ''' <summary>
    ''' Draw a box-and-whisker diagram from 2-dimensional array of data vs. labels given in 1-dimensional array.
    ''' Columns 1 and 3 of yData are the lower and upper limits of the box, column 2 is the median.
    ''' Values of xData outside the box are drawn as outlier crosses.
    ''' Draws a zData point over top of all other for each index if not equal to -999.
    ''' Set zData to -999 for a given a index to not draw the zData value there, only used for BaseRunResponses value.
    ''' </summary>
    Public Function DrawBoxAndOutlierGraph(ByVal graphTitles As String(), ByVal xLabels As String(), ByVal xAxisLabel As String, _
                                ByVal xData As Double(,), ByVal yData As Double(,), ByVal yMin As Double, ByVal yMax As Double, _
                                ByVal yAxisLabel As String, ByVal zData As Double(), ByVal bmWidth As Integer, ByVal bmHeight As Integer, _
        Optional ByVal drawPoints As Boolean = False, Optional ByVal drawLines As Boolean = False, Optional ByVal logScale As Boolean = False) As Bitmap
        Dim graphBitmap As Bitmap        'bitmap on which to draw
        Dim g As Graphics                'graphics objecto to draw on
        Dim graphTop As Single
        Dim graphBottom As Single
        Dim graphLeft As Single = 50
        ' The left 50 pixels are kept for the y axis and the right 25 for a margin, so a bmWidth
        ' of 75 or less returns Nothing.
        Dim graphRight As Single = bmWidth - 25
        Dim graphWidth As Single
        Dim graphHeight As Single
        Dim brushWhiteSmoke As SolidBrush
        Dim titleFont As Font
        Dim axisLabelFont As Font
        Dim axisFont As Font
        Dim underlineFont As Font
        Dim brushWheat As SolidBrush
        Dim prevPoint As Point = New Point()
        Dim labelSpacing As Single
        Dim pointSize As Short
        Dim pointSizeHalf As Short
        Dim graphXPixelStart, graphXPixelEnd, graphYPixel As Single
        Dim midPoint As Single
        Dim loopIndex As Short
        Dim nLabels As Short
        Dim graphYPixelMinRect As Single
        Dim graphYPixelMaxRect As Single
        Dim boxPen As Pen
        Dim j As Integer
        Dim pt As Point
        Dim sizef As SizeF

        'Don't bother trying if there aren't enough pixels available
        If graphRight <= graphLeft Then Return Nothing
        ' The top 33 pixels hold the title and legend and the bottom 80 hold the rotated labels,
        ' so a bmHeight of 113 or less leaves no plot area.
        graphTop = 33
        graphBottom = bmHeight - 80
        'Don't bother trying if there aren't enough pixels available
        If graphBottom <= graphTop Then Return Nothing

        graphWidth = graphRight - graphLeft
        graphHeight = graphBottom - graphTop
        Dim noValues As Boolean = False
        'Special cases of min > max
        If yMin >= yMax Or xData.GetLength(1) = 0 Then noValues = True
        ' The floor keeps Log10 finite. From here on yMin and yMax are in log units, so every data
        ' value must also go through Log10 before it is compared with them.
        If logScale Then
            If yMin < 0.00005 Then yMin = 0.00005
            yMin = Math.Log10(yMin) : yMax = Math.Log10(yMax)
        End If
        Dim yRange As Single
        yRange = CSng(yMax - yMin)

        'Create the basic image
        graphBitmap = New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(graphBitmap)

        'Draw the basic graph
        g.Clear(Color.White)
        brushWhiteSmoke = New SolidBrush(Color.WhiteSmoke)
        g.FillRectangle(brushWhiteSmoke, graphLeft, graphTop, graphWidth, graphHeight)

        'Establish fonts
        axisLabelFont = New Font("Arial", 12, GraphicsUnit.Pixel)
        'Check for no data
        If noValues Then
            Dim textWidth As Single
            Dim cLeft As Single
            Dim cTop As Single = 7
            cLeft = graphLeft + graphWidth / 2
            sizef = g.MeasureString("(No Data)", axisLabelFont)
            textWidth = sizef.Width
            cLeft -= textWidth / 2
            g.DrawString("(No Data)", axisLabelFont, Brushes.Black, cLeft, cTop)
            'Draw the graph box
            g.DrawRectangle(Pens.Black, graphLeft, graphTop, graphWidth, graphHeight)
            DrawBoxAndOutlierGraph = graphBitmap
            g.Dispose()
            brushWhiteSmoke.Dispose()
            axisLabelFont.Dispose()
            Exit Function
        End If

        'Set the smoothing mode
        g.SmoothingMode = SmoothingMode.Default
        'Establish fonts
        axisFont = New Font("Arial", 10, GraphicsUnit.Pixel)
        underlineFont = New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        titleFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        'Create brushes
        brushWheat = New SolidBrush(Color.Wheat)

        prevPoint = New Point()
        g.DrawRectangle(Pens.Black, graphLeft, graphTop, graphWidth, graphHeight)
        'Get label information
        nLabels = CShort(xLabels.Length)
        ' The width is split into equal slots, one per label. For example, a 400-pixel width with
        ' 5 labels gives 80-pixel slots, a pointSize of 10 and a half size of 5; narrow slots
        ' still get a 4-pixel point.
        labelSpacing = CSng(graphWidth / nLabels)
        pointSize = CShort(labelSpacing / 8)
        If pointSize < 4 Then pointSize = 4
        pointSizeHalf = CShort(pointSize / 2)

        For loopIndex = 0 To CShort(nLabels - 1)
            'Draw the x value
            'labels,midpoints, and rectangle
            midPoint = graphLeft + (loopIndex + 1) * labelSpacing - labelSpacing / 2
            'Draw only the median point
            If logScale Then
                ' Clamping writes into the caller's array, so the change is still there after
                ' return.
                If yData(loopIndex, 2) < 0.0001 Then yData(loopIndex, 2) = 0.0001
                ' yMin maps to graphBottom and yMax to graphTop. For example, with yMin 0, yMax
                ' 10, a height of 200 and a bottom of 233, a median of 5 lands at 233 - 0.5 * 200
                ' = 133.
                graphYPixel = CSng(graphBottom - (Math.Log10(yData(loopIndex, 2)) - yMin) / yRange * graphHeight)
            Else
                graphYPixel = CSng(graphBottom - (yData(loopIndex, 2) - yMin) / yRange * graphHeight)
            End If
            'Draw the rectangle
            If labelSpacing <= 200 Then
                graphXPixelStart = CSng(graphLeft + (loopIndex + 1) * labelSpacing - labelSpacing * 0.75)
                graphXPixelEnd = graphXPixelStart + labelSpacing / 2
            Else
                graphXPixelStart = midPoint - 50
                graphXPixelEnd = graphXPixelStart + 100
            End If
            If logScale Then
                If yData(loopIndex, 1) < 0.0001 Then yData(loopIndex, 1) = 0.0001
                If yData(loopIndex, 3) < 0.0001 Then yData(loopIndex, 3) = 0.0001
                graphYPixelMinRect = CSng(graphBottom - (Math.Log10(yData(loopIndex, 1)) - yMin) / yRange * graphHeight)
                graphYPixelMaxRect = CSng(graphBottom - (Math.Log10(yData(loopIndex, 3)) - yMin) / yRange * graphHeight)
            Else
                graphYPixelMinRect = CSng(graphBottom - (yData(loopIndex, 1) - yMin) / yRange * graphHeight)
                graphYPixelMaxRect = CSng(graphBottom - (yData(loopIndex, 3) - yMin) / yRange * graphHeight)
            End If

            'Fill the box
            g.FillRectangle(brushWheat, graphXPixelStart, graphYPixelMaxRect, graphXPixelEnd - graphXPixelStart, graphYPixelMinRect - graphYPixelMaxRect)
            'Draw the box
            g.DrawRectangle(Pens.Brown, graphXPixelStart, graphYPixelMaxRect, graphXPixelEnd - graphXPixelStart, graphYPixelMinRect - graphYPixelMaxRect)

            'Now draw the points on top
            'Draw median
            If xData.GetUpperBound(1) > 0 Then g.DrawLine(Pens.Green, graphXPixelStart, graphYPixel, graphXPixelEnd, graphYPixel)

            'Now draw the outliers
            If xData.GetUpperBound(1) > 0 Then
                ' Outlier crosses are 8 pixels wide, centred on midPoint. Each row of xData is
                ' read at index loopIndex, so xData, yData and zData need at least as many rows as
                ' there are labels.
                graphXPixelStart = midPoint - 4
                graphXPixelEnd = midPoint + 4
                For j = 0 To xData.GetLength(1) - 1
                    If xData(loopIndex, j) < yData(loopIndex, 1) Or xData(loopIndex, j) > yData(loopIndex, 3) Then
                        If logScale Then
                            ' This clamp also modifies the caller's xData array.
                            If xData(loopIndex, j) < 0.0001 Then xData(loopIndex, j) = 0.0001
                            graphYPixel = CSng(graphBottom - (Math.Log10(xData(loopIndex, j)) - yMin) / yRange * graphHeight)
                        Else
                            graphYPixel = CSng(graphBottom - (xData(loopIndex, j) - yMin) / yRange * graphHeight)
                        End If
                        ' The test is repeated in pixel space. In log mode, a value below the box
                        ' that clamps to the same 0.0001 floor as column 1 lands exactly on the
                        ' box edge and is not drawn.
                        If graphYPixel > graphYPixelMinRect OrElse graphYPixel < graphYPixelMaxRect Then
                            Dim graphYPixeLoop As Single
                            Dim graphYPixelEnd As Single
                            graphYPixeLoop = graphYPixel - 4
                            graphYPixelEnd = graphYPixel + 4
                            'Horizontal line
                            g.DrawLine(Pens.Brown, graphXPixelStart, graphYPixel, graphXPixelEnd, graphYPixel)
                            'Vertical line
                            g.DrawLine(Pens.Brown, midPoint, graphYPixeLoop, midPoint, graphYPixelEnd)
                        End If
                    End If
                Next
            End If

            'Draw the zData value as a point unless it is -999
            boxPen = New Pen(Color.Brown)
            boxPen.DashStyle = Drawing2D.DashStyle.Dash
            ' The value -999 skips the point but keeps prevPoint, so the dashed line bridges from
            ' the last drawn point straight to the next one.
            If zData(loopIndex) <> -999 Then
                graphXPixelEnd = midPoint
                If logScale Then
                    If zData(loopIndex) < 0.0001 Then zData(loopIndex) = 0.0001
                    graphYPixelMaxRect = CSng(graphBottom - (Math.Log10(zData(loopIndex)) - yMin) / yRange * graphHeight)
                Else
                    graphYPixelMaxRect = CSng(graphBottom - (zData(loopIndex) - yMin) / yRange * graphHeight)
                End If
                ' This is the blue square matching the one drawn in the legend.
                If drawPoints Then g.FillRectangle(Brushes.Blue, graphXPixelEnd - pointSizeHalf, graphYPixelMaxRect - pointSizeHalf, pointSize, pointSize)
                pt = New Point(CInt(graphXPixelEnd), CInt(graphYPixelMaxRect))
                ' The dashed line joins this point to the last drawn point. The first drawn
                ' point never starts a line.
                If drawLines And Not prevPoint.IsEmpty Then g.DrawLine(boxPen, prevPoint, pt)
                prevPoint = pt
            End If
            boxPen.Dispose()

            graphXPixelEnd = midPoint
            'Draw tick on axis
            g.DrawLine(Pens.Black, graphXPixelEnd, graphBottom, graphXPixelEnd, graphBottom + 5)
            'Draw label underneath
            graphXPixelStart = CSng(graphXPixelEnd - g.MeasureString("X", axisFont).Height / 2)
            graphYPixel = graphBottom - 6
            g.TranslateTransform(graphXPixelStart + 10, graphYPixel + 10)
            g.RotateTransform(45)
            g.DrawString(xLabels(loopIndex), axisFont, Brushes.Black, 0, 0)
            g.ResetTransform()
        Next

        If logScale Then
            ' yMin and yMax are passed already in log units when logScale is set, and the only
            ' argument that differs between the two calls is the tenth, which follows logScale.
            Call YAxis(g, CInt(graphLeft), CInt(graphBottom), CInt(graphTop), CSng(yMin), CSng(yMax), Drawing.Color.Black, yAxisLabel,
                       True, True, False, True, 4, 8, False)
        Else : Call YAxis(g, CInt(graphLeft), CInt(graphBottom), CInt(graphTop), CSng(yMin), CSng(yMax), Drawing.Color.Black, yAxisLabel,
                       True, True, False, False, 4, 8, False)
        End If

        'Draw titles
        graphYPixel = 7
        ' Only graphTitles(0) is drawn, centred over the plot area rather than over the whole
        ' bitmap.
        graphXPixelStart = CSng(graphLeft + graphWidth / 2)
        sizef = g.MeasureString(graphTitles(0), axisLabelFont)
        graphXPixelStart -= sizef.Width / 2
        g.DrawString(graphTitles(0), axisLabelFont, Brushes.Black, graphXPixelStart, graphYPixel)
        ' The legend sits in the top right corner: its text is chosen by currentSubTab, with a
        ' blue square beside it and, when xData has more than one column, a "Median" entry with a
        ' green line.
        If drawPoints Then
            graphYPixel = 4
            graphXPixelStart = CSng(graphRight - 59)
            If currentSubTab = "tpgFpeakBootstrapBoxPlots" Then
                g.DrawString("Fpeak Run", axisFont, Brushes.Black, graphXPixelStart, graphYPixel)
            ElseIf Module1.currentSubTab = "tpgConstrainedBootstrapBoxPlots" Then
                g.DrawString("Const. Run", axisFont, Brushes.Black, graphXPixelStart, graphYPixel)
            Else
                g.DrawString("Base Run", axisFont, Brushes.Black, graphXPixelStart, graphYPixel)
            End If
            graphYPixel = 10
            graphXPixelStart = CSng(graphRight - 66)
            g.FillRectangle(Brushes.Blue, graphXPixelStart - pointSizeHalf, graphYPixel - pointSizeHalf, pointSize, pointSize)
            If xData.GetUpperBound(1) > 0 Then
                graphYPixel += 6
                graphXPixelStart = CSng(graphRight - 59)
                g.DrawString("Median", axisFont, Brushes.Black, graphXPixelStart, graphYPixel)
                graphYPixel += 6
                graphXPixelStart = CSng(graphRight - 71)
                g.DrawLine(Pens.Green, graphXPixelStart, graphYPixel, graphXPixelStart + 10, graphYPixel)
            End If
        End If
        ' Assigning to the function name sets the return value; the bitmap itself is not disposed
        ' here, while every font, brush and the Graphics object are.
        DrawBoxAndOutlierGraph = graphBitmap
        g.Dispose()
        brushWhiteSmoke.Dispose()
        brushWheat.Dispose()
        axisLabelFont.Dispose()
        axisFont.Dispose()
        underlineFont.Dispose()
        titleFont.Dispose()
    End Function
End Module
