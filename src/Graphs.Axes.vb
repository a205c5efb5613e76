Imports System.Drawing.Drawing2D
Imports Bytescout.Spreadsheet
Imports Extreme.Numerics
Imports System.Drawing.Printing
Imports System.Math

Partial Module Graphs
    ''' <summary>
    ''' All working values live at module level, so the routines share them between calls and must
    ''' not run at the same time on different threads.
    ''' </summary>
    Private yAxisTextHeight As Single
    Private xAxisSpan As Single
    Private yAxisSpan As Single
    Private trimSlope As Double
    Private leftCrossed As Integer
    Private bottomCrossed As Integer
    Private rightCrossed As Integer
    Private topCrossed As Integer
    Private firstPointSet As Integer
    Private edgesCrossed As Integer
    Private xAxisExponent As Integer
    Private yAxisExponent As Integer
    Private trimIntercept As Double
    Private leftEdgeY As Double
    Private bottomEdgeX As Double
    Private xAxisTickPixel As Single
    Private yAxisLineX As Single
    Private rightEdgeY As Double
    Private xAxisLineY As Single
    Private yAxisTickPixel As Single
    Private topEdgeX As Double
    Private xAxisTickValue As Double
    Private xAxisDrawX As Single
    Private yAxisTickValue As Double
    Private yAxisDrawX As Single
    Private xAxisFirstTick As Double
    Private xAxisDrawY As Single
    Private yAxisFirstTick As Double
    Private yAxisDrawY As Single
    Private xAxisUnitsPerInch As Double
    Private yAxisUnitsPerInch As Double
    Private xAxisMinorStep As Double
    Private yAxisMinorStep As Double
    Private xAxisMajorStep As Double
    Private yAxisMajorStep As Double
    Private xAxisTextWidth As Single
    Private yAxisTextWidth As Single
    Private xAxisLabelText As String
    Private yAxisLabelText As String
    Private yAxisIsDate As Boolean

    ''' <summary>
    ''' Tick steps scale with data units per inch of axis. Example: 0..100 across 400 pixels at 96
    ''' dpi is 24 units per inch, which gives xAxisExponent 0, minor step 1, and major step 13 cut to 10.
    ''' </summary>
    Sub XAxis(ByRef gr As System.Drawing.Graphics, ByVal leftX As Integer, ByVal rightX As Integer, ByVal axisY As Integer, ByVal min As Single, ByVal max As Single, ByVal aColor As System.Drawing.Color, Optional ByVal axisTitle As String = "", Optional ByVal bottomAxis As Boolean = True, Optional ByVal lableAxis As Boolean = True, Optional ByVal reverse As Boolean = False)
        'draws an X-axis from the min to max values of the axis
        Dim aPen As Pen, LastX As Single = -99999
        Dim keepLabels As Boolean
        Dim txtFont As Font
        ' Equal bounds or a zero width would divide by zero in xAxisSpan and xAxisUnitsPerInch.
        If min = max Then Exit Sub
        If leftX = rightX Then Exit Sub
        xAxisSpan = max - min
        xAxisUnitsPerInch = Abs(xAxisSpan) / (Abs(rightX - leftX) / gr.DpiX)
        txtFont = New Font("Arial", 12, GraphicsUnit.Pixel)

        ' A maximum of exactly 23 bypasses scaling: major 1 and minor 0.5 on axes wider than 500
        ' pixels, otherwise major 2 and minor 1.
        If max = 23 Then
            If Abs(rightX - leftX) > 500 Then
                xAxisMajorStep = 1 : xAxisMinorStep = 0.5
            Else
                xAxisMajorStep = 2 : xAxisMinorStep = 1
            End If
        Else
            ' Int floors, so below 4 units per inch xAxisExponent turns negative. For example, 0.2 per inch
            ' gives xAxisExponent -2, minor step 0.01 and major step 0.1.
            xAxisExponent = Int(Math.Log10(xAxisUnitsPerInch / 4)) 'exponent of the classing variable
            xAxisMinorStep = (10 ^ xAxisExponent)
            If xAxisMinorStep < 1 Then
                xAxisMajorStep = 10 ^ (xAxisExponent + 1)
                xAxisMajorStep = Round(xAxisMajorStep, Abs(xAxisExponent + 1))
            Else
                xAxisMajorStep = (Int(xAxisUnitsPerInch / 2 / xAxisMinorStep) + 1) * xAxisMinorStep
                If xAxisMajorStep > 10 Then
                    xAxisMajorStep = Int((xAxisMajorStep / 10)) * 10
                ElseIf xAxisMajorStep > 5 Then
                    xAxisMajorStep = Int((xAxisMajorStep / 5)) * 5
                End If
            End If
        End If
        aPen = New Pen(aColor)
        gr.DrawLine(aPen, leftX, axisY, rightX, axisY)

        'draw the tick marks
        xAxisFirstTick = Int(Math.Ceiling(min / xAxisMajorStep) * xAxisMajorStep)
        If reverse Then LastX = 99999
        ' Steps are always positive, so min above max draws no ticks.
        For xAxisTickValue = xAxisFirstTick To max Step xAxisMajorStep
            If xAxisTickValue >= min - 0.0001 Then
                ' Linear map: with min 0 and max 100 on pixels 50..450, the value 25 lands at 150,
                ' and reverse mirrors it to 350.
                xAxisTickPixel = leftX + (xAxisTickValue - min) / xAxisSpan * (rightX - leftX)
                If reverse Then
                    xAxisTickPixel = rightX - (xAxisTickPixel - leftX)
                End If
                xAxisDrawX = xAxisTickPixel
                xAxisLineY = axisY
                xAxisDrawY = xAxisLineY - 8
                gr.DrawLine(aPen, xAxisDrawX, xAxisDrawY, xAxisTickPixel, xAxisLineY)
                If lableAxis = True Then
                    ' Decimals follow the major step, narrowest case first. Steps under 0.0001
                    ' switch to scientific notation.
                    If xAxisMajorStep > -0.0001 And xAxisMajorStep < 0.0001 Then
                        xAxisLabelText = Format(Round(xAxisTickValue, Abs(xAxisExponent + 1)), "0.0E-")
                    ElseIf xAxisMajorStep >= -0.001 And xAxisMajorStep <= 0.001 Then
                        xAxisLabelText = Format(xAxisTickValue, "0.000")
                    ElseIf xAxisMajorStep >= -0.01 And xAxisMajorStep <= 0.01 Then
                        xAxisLabelText = Format(xAxisTickValue, "0.00")
                    ElseIf xAxisMajorStep > -1 And xAxisMajorStep < 1 Then
                        xAxisLabelText = Format(xAxisTickValue, "0.0")
                    Else
                        xAxisLabelText = Format(xAxisTickValue, "0")
                    End If
                    xAxisTextWidth = gr.MeasureString(xAxisLabelText, txtFont).Width
                    xAxisDrawX = xAxisTickPixel - xAxisTextWidth / 2
                    ' Labels are drawn left to right, and LastX holds the previous label's left
                    ' edge. A label is kept only when its left edge clears that one by its own
                    ' width. LastX starts at -99999, so the first label is always drawn.
                    keepLabels = False
                    If reverse Then
                        If xAxisDrawX + xAxisTextWidth < LastX - xAxisTextWidth - 12 Then keepLabels = True
                    ElseIf xAxisDrawX > LastX + xAxisTextWidth Then
                        keepLabels = True
                    End If
                    If keepLabels Then
                        ' Bottom-axis labels sit 8 pixels below the line. Top-axis labels sit 10
                        ' pixels plus the text height above it.
                        If bottomAxis Then
                            xAxisDrawY = xAxisLineY + 5 + 3
                        Else
                            xAxisDrawY = xAxisLineY - 10 - gr.MeasureString(xAxisLabelText, txtFont).Height
                        End If

                        gr.DrawString(xAxisLabelText, txtFont, Brushes.Black, xAxisDrawX, xAxisDrawY)
                        LastX = xAxisDrawX
                    End If
                End If
            End If
        Next
        'draw the minor ticks
        xAxisFirstTick = Int(Math.Ceiling(min / xAxisMinorStep) * xAxisMinorStep)
        For xAxisTickValue = xAxisFirstTick To max Step xAxisMinorStep
            If xAxisTickValue >= min Then
                xAxisTickPixel = leftX + (xAxisTickValue - min) / xAxisSpan * (rightX - leftX)
                If reverse Then xAxisTickPixel = rightX - (xAxisTickPixel - leftX)
                xAxisDrawX = xAxisTickPixel
                xAxisLineY = axisY
                xAxisDrawY = xAxisLineY - 4
                gr.DrawLine(aPen, xAxisDrawX, xAxisDrawY, xAxisTickPixel, xAxisLineY)
            End If
        Next
        'add the axis title
        If lableAxis = True And Not axisTitle = "" Then
            xAxisTextWidth = gr.MeasureString(axisTitle, txtFont).Width
            xAxisDrawX = leftX + (rightX - leftX) / 2 - xAxisTextWidth / 2
            If bottomAxis Then
                xAxisDrawY = (axisY) + gr.MeasureString(axisTitle, txtFont).Height * 1.5
            Else
                xAxisDrawY = (axisY - 15) - gr.MeasureString(axisTitle, txtFont).Height * 1.5
            End If
            gr.DrawString(axisTitle, txtFont, Brushes.Black, xAxisDrawX, xAxisDrawY)
        End If
        txtFont.Dispose() : aPen.Dispose()
    End Sub

    ''' <summary>
    ''' Example: 0..50 over 300 pixels at 96 dpi is 16 units per inch, which gives yAxisExponent 0, minor step
    ''' 1, and major step 9 cut to 5.
    ''' </summary>
    Sub YAxis(ByRef gr As System.Drawing.Graphics, ByVal x As Integer, ByVal bottomY As Integer, ByVal topY As Integer, ByVal min As Single, ByVal max As Single, ByVal aColor As System.Drawing.Color, Optional ByVal axisTitle As String = "", Optional ByVal leftAxis As Boolean = True, Optional ByVal lableAxis As Boolean = True, Optional ByVal reverse As Boolean = False, Optional ByVal logScale As System.Boolean = False, Optional ByVal tickMinorLength As System.Int32 = 4, Optional ByVal tickMajorLength As System.Int32 = 8, Optional ByVal stacked As Boolean = False)
        'draws an Y-axis from the min to max values of the axis
        Dim aPen As Pen, LastY As Single = 9999, minValue As Single = 9999, maxValue As Single = -9999
        Dim keepLabels As Boolean
        Dim txtFont, txtFont2 As Font
        Dim breshBrush As SolidBrush

        If min = max Then Exit Sub
        If bottomY = topY Then Exit Sub
        yAxisSpan = max - min
        yAxisUnitsPerInch = Abs(yAxisSpan) / (Abs(bottomY - topY) / gr.DpiY)
        txtFont = New Font("Arial", 12, GraphicsUnit.Pixel)

        ' Date steps count in days, so 1/24 is an hour and 1/288 is five minutes.
        If IsDate(min) Then
            yAxisIsDate = True
            Select Case yAxisUnitsPerInch
                Case Is >= 200
                    yAxisMajorStep = CInt(yAxisUnitsPerInch) : yAxisMinorStep = 30
                Case Is >= 20
                    yAxisMajorStep = CInt(yAxisUnitsPerInch) : yAxisMinorStep = 7
                Case Is >= 2
                    yAxisMajorStep = CInt(yAxisUnitsPerInch) : yAxisMinorStep = 1
                Case Is >= 1
                    yAxisMajorStep = 2 : yAxisMinorStep = 1
                Case Is >= 0.375
                    yAxisMajorStep = 1 : yAxisMinorStep = (1 / 24)
                Case Is >= (1 / 24)
                    yAxisMajorStep = (1 / 24) : yAxisMinorStep = (1 / 48)
                Case Is >= (1 / 48)
                    yAxisMajorStep = (1 / 144) : yAxisMinorStep = (1 / 288)
                Case Else   'minutes
                    yAxisMajorStep = (1 / 288) : yAxisMinorStep = (1 / 288)

            End Select
        Else  '**************************scale data (not a date time)
            yAxisIsDate = False
            ' In log scale yAxisMajorStep and yAxisMinorStep are not recomputed. The log branch below draws one tick per
            ' whole exponent and never reads them.
            If logScale = True Then
                yAxisExponent = 1
            Else
                yAxisExponent = Int(Math.Log10(yAxisUnitsPerInch / 5)) 'exponent of the classing variable
                yAxisMinorStep = (10 ^ yAxisExponent)
                'NiceRangeY/5 gives the minimum tick mark interval DivBy which is adjusted below
                If yAxisMinorStep < 1 Then
                    yAxisMajorStep = 10 ^ (yAxisExponent + 1)
                    yAxisMajorStep = Round(yAxisMajorStep, Abs(yAxisExponent + 1))
                Else
                    yAxisMajorStep = (Int(yAxisUnitsPerInch / 2 / yAxisMinorStep) + 1) * yAxisMinorStep
                    ' A yAxisMajorStep of 40 comes from 60 to 80 units per inch and is halved to 20 before the
                    ' clamp below.
                    If yAxisMajorStep = 40 Then yAxisMajorStep /= 2
                    If yAxisMajorStep > 10 Then
                        'major tick interval limited to multiples of 10
                        yAxisMajorStep = Int((yAxisMajorStep / 10)) * 10
                    ElseIf yAxisMajorStep > 5 Then
                        'major tick interval limited to multiples of 5
                        yAxisMajorStep = Int((yAxisMajorStep / 5)) * 5
                    End If
                End If
            End If
        End If

        aPen = New Pen(aColor)
        gr.DrawLine(aPen, x, topY, x, bottomY)

        yAxisFirstTick = Int(Math.Ceiling(min / yAxisMajorStep) * yAxisMajorStep)
        If logScale Then
            txtFont2 = New Font("Arial", 8, GraphicsUnit.Pixel)
            ' Here min and max are taken as base-10 exponents. Each whole value yAxisExponent gets a tick and
            ' a "10" label, and the trailing spaces widen the measured text to leave room for the
            ' exponent.
            For yAxisExponent = Int(min) To Int(max)
                If yAxisExponent >= min Then
                    yAxisTickPixel = bottomY - (yAxisExponent - min) / yAxisSpan * (bottomY - topY)
                    If reverse Then yAxisTickPixel = topY - (yAxisTickPixel - bottomY)
                    yAxisDrawY = yAxisTickPixel
                    yAxisLineX = x
                    If leftAxis Then
                        yAxisDrawX = yAxisLineX + tickMajorLength
                    Else
                        yAxisDrawX = yAxisLineX - tickMajorLength
                    End If
                    gr.DrawLine(aPen, yAxisDrawX, yAxisDrawY, yAxisLineX, yAxisTickPixel)
                    If lableAxis Then
                        yAxisLabelText = "10           "
                        yAxisTextWidth = gr.MeasureString(yAxisLabelText, txtFont).Width
                        yAxisTextHeight = gr.MeasureString(yAxisLabelText, txtFont).Height
                        yAxisDrawY = yAxisTickPixel - yAxisTextHeight / 2
                        If Not leftAxis Then
                            yAxisDrawX = yAxisLineX + 5
                            If yAxisDrawX + yAxisTextWidth > maxValue Then maxValue = yAxisDrawX + yAxisTextWidth
                        Else
                            yAxisDrawX = yAxisLineX - 9 - gr.MeasureString(yAxisLabelText, txtFont).Width
                            If yAxisDrawX < minValue Then minValue = yAxisDrawX
                        End If
                        gr.DrawString(yAxisLabelText, txtFont, Brushes.Black, yAxisDrawX, yAxisDrawY)
                        ' The exponent goes 14 pixels right of and 4 pixels above the base text,
                        ' in the 8-pixel font.
                        yAxisDrawX += 14
                        yAxisDrawY -= 4
                        gr.DrawString(yAxisExponent.ToString(), txtFont2, Brushes.Black, yAxisDrawX, yAxisDrawY)
                    End If
                End If
            Next
            txtFont2.Dispose()
        Else
            'draw major ticks
            If reverse Then LastY = 99999
            For yAxisTickValue = yAxisFirstTick To max Step yAxisMajorStep
                If yAxisTickValue >= min - 0.0001 Then
                    yAxisTickPixel = (bottomY - (yAxisTickValue - min) / yAxisSpan * (bottomY - topY))
                    If reverse Then
                        yAxisTickPixel = topY - (yAxisTickPixel - bottomY)
                    End If
                    yAxisDrawY = yAxisTickPixel
                    yAxisLineX = x
                    ' A positive tick length points into the plot: right of a left axis, left of a
                    ' right axis.
                    If leftAxis Then
                        yAxisDrawX = yAxisLineX + tickMajorLength
                    Else
                        yAxisDrawX = yAxisLineX - tickMajorLength
                    End If
                    gr.DrawLine(aPen, yAxisDrawX, yAxisDrawY, yAxisLineX, yAxisTickPixel)
                    If lableAxis = True Then
                        If yAxisIsDate = True Then
                            Select Case yAxisMajorStep
                                Case 7
                                    yAxisLabelText = Format(yAxisTickValue, "Short Date")
                                Case Is >= 1
                                    yAxisLabelText = Format(yAxisTickValue, "Short Date")
                                Case 1 / 24
                                    yAxisLabelText = Format(yAxisTickValue, "hh")  'hours
                                Case Else 'minutes
                                    yAxisLabelText = Format(yAxisTickValue, "hhnn")
                            End Select
                        ElseIf yAxisTickValue > -0.0001 And yAxisTickValue < 0.0001 And yAxisTickValue <> 0 Then      'catch scientific notation numbers
                            yAxisLabelText = Format(Round(yAxisTickValue, Abs(yAxisExponent + 1)), "0.0E-")
                        Else
                            ' Decimals match the major step 10^(yAxisExponent+1). For example, yAxisExponent -2 gives step
                            ' 0.1 and one decimal, yAxisExponent -5 gives four, and yAxisExponent -1 or higher prints
                            ' whole numbers.
                            Select Case yAxisExponent + 2
                                Case -3
                                    yAxisLabelText = Format(Round(yAxisTickValue, 4), "0.0000")
                                Case -2
                                    yAxisLabelText = Format(Round(yAxisTickValue, 3), "0.000")
                                Case -1
                                    yAxisLabelText = Format(Round(yAxisTickValue, 2), "0.00")
                                Case 0
                                    yAxisLabelText = Format(Round(yAxisTickValue, 1), "0.0")
                                Case Else
                                    yAxisLabelText = Format(Round(yAxisTickValue, 0), "0")
                            End Select
                        End If

                        yAxisTextWidth = gr.MeasureString(yAxisLabelText, txtFont).Width
                        yAxisTextHeight = gr.MeasureString(yAxisLabelText, txtFont).Height
                        ' Screen y falls as values rise, so labels go upward. A label is kept only
                        ' when its top is at least one text height above the previous one. LastY
                        ' starts at 9999, so the first label is always kept.
                        yAxisDrawY = yAxisTickPixel - yAxisTextHeight / 2
                        keepLabels = False
                        If reverse Then
                            If yAxisDrawY + yAxisTextHeight < LastY - yAxisTextHeight - 3 Then keepLabels = True
                        Else
                            If yAxisDrawY < (LastY - yAxisTextHeight) Then keepLabels = True
                        End If
                        If keepLabels Then
                            If leftAxis = False Then
                                ' A negative tick length on a right axis points outward, so the
                                ' labels move past the tick.
                                If tickMajorLength >= 0 Then
                                    yAxisDrawX = yAxisLineX + 5
                                Else
                                    yAxisDrawX = yAxisLineX + 5 - tickMajorLength
                                End If

                                ' minValue and maxValue track the outermost label edge so the
                                ' title clears the labels.
                                If yAxisDrawX + yAxisTextWidth > maxValue Then maxValue = yAxisDrawX + yAxisTextWidth
                            Else
                                yAxisDrawX = yAxisLineX - 5 - gr.MeasureString(yAxisLabelText, txtFont).Width
                                If yAxisDrawX < minValue Then minValue = yAxisDrawX
                            End If
                            gr.DrawString(yAxisLabelText, txtFont, Brushes.Black, yAxisDrawX, yAxisDrawY)
                            LastY = yAxisDrawY
                        End If
                    End If
                End If
            Next
            'draw the minor ticks
            yAxisFirstTick = Int(Math.Ceiling(min / yAxisMinorStep) * yAxisMinorStep)
            For yAxisTickValue = yAxisFirstTick To max Step yAxisMinorStep
                If yAxisTickValue >= min Then
                    yAxisTickPixel = (bottomY - (yAxisTickValue - min) / yAxisSpan * (bottomY - topY))
                    If reverse Then yAxisTickPixel = topY - (yAxisTickPixel - bottomY)
                    yAxisDrawY = yAxisTickPixel
                    yAxisLineX = x
                    If leftAxis Then
                        yAxisDrawX = yAxisLineX + tickMinorLength
                    Else
                        yAxisDrawX = yAxisLineX - tickMinorLength
                    End If
                    gr.DrawLine(aPen, yAxisDrawX, yAxisDrawY, yAxisLineX, yAxisTickPixel)
                End If
            Next
        End If
        'add the axis title
        breshBrush = New SolidBrush(Color.Black)
        If lableAxis = True And Not axisTitle = "" Then
            yAxisTextWidth = gr.MeasureString(axisTitle, txtFont).Width
            yAxisTextHeight = gr.MeasureString(axisTitle, txtFont).Height

            ' The left title is turned -90 degrees to read bottom to top. Its origin is one line
            ' height left of the outermost label and half the title width below center, which
            ' centers it along the axis.
            If leftAxis Then
                yAxisDrawX = (minValue - yAxisTextHeight)
                yAxisDrawY = (bottomY - (bottomY - topY) / 2) + (yAxisTextWidth / 2)
                gr.TranslateTransform(yAxisDrawX, yAxisDrawY)
                gr.RotateTransform(-90)
                gr.DrawString(axisTitle, txtFont, breshBrush, 0, 0)
                ' ResetTransform returns gr to identity, which also clears any transform the
                ' caller had set.
                gr.ResetTransform()
            Else
                ' The right title reads top to bottom, starting half the title width above center.
                yAxisDrawX = maxValue + yAxisTextHeight - 1
                yAxisDrawY = (bottomY - (bottomY - topY) / 2) - (yAxisTextWidth / 2)
                gr.TranslateTransform(yAxisDrawX, yAxisDrawY)

                gr.RotateTransform(90)
                gr.DrawString(axisTitle, txtFont, breshBrush, 0, 0)
                gr.ResetTransform()
            End If

        End If

        txtFont.Dispose() : breshBrush.Dispose() : aPen.Dispose()
    End Sub

    ''' <summary>
    ''' All inputs are fractions from 0 to 1. Example: hue 0, saturation 1 and brightness 0.5 give
    ''' m2 1 and m1 0, which is pure red (255, 0, 0).
    ''' </summary>
    Function FromHSB(ByVal Hue As Single, ByVal Saturation As Single, ByVal Brightness As Single) As System.Drawing.Color
        'Returns a color converted to RGB from HSL where H is hue, S is saturation, and L is luminosity
        Dim m2, m1 As Double, rgb(2), arrHue(), m3 As Double
        Dim i As Integer
        m1 = 0 : m2 = 0 : m3 = 0
        If Brightness = 0 Then
            m1 = 0 : m2 = 0 : m3 = 0 'black
        ElseIf Saturation = 0 Then
            m1 = Brightness : m2 = Brightness : m3 = Brightness 'gray
        Else 'if the color is not black, gray, or white
            If Brightness <= 0.5 Then
                'use this first calculation
                m2 = Brightness * (1 + Saturation)
            Else
                'use this second calculation
                m2 = Brightness + Saturation - Brightness * Saturation
            End If
            m1 = 2 * Brightness - m2
            ' Red, green and blue sample the hue a third of a turn apart, and each is wrapped by
            ' at most one turn.
            arrHue = {Hue + (1 / 3), Hue, Hue - (1 / 3)}

            For i = 0 To 2
                If arrHue(i) < 0 Then
                    arrHue(i) = arrHue(i) + 1
                End If
                If arrHue(i) > 1 Then
                    arrHue(i) = arrHue(i) - 1
                End If
                If 6 * arrHue(i) < 1 Then
                    rgb(i) = m1 + (m2 - m1) * arrHue(i) * 6
                ElseIf 2 * arrHue(i) < 1 Then
                    rgb(i) = m2
                ElseIf 3 * arrHue(i) < 2 Then
                    rgb(i) = m1 + (m2 - m1) * ((2 / 3) - arrHue(i)) * 6
                Else
                    rgb(i) = m1
                End If
            Next
            m1 = rgb(0) : m2 = rgb(1) : m3 = rgb(2)
        End If
        ' The alpha is 255. FromArgb raises ArgumentException for a component outside 0 to 255, so
        ' a gray with Brightness above 1 fails.
        FromHSB = System.Drawing.Color.FromArgb(255 * m1, 255 * m2, 255 * m3)
    End Function

    ''' <summary>
    ''' Clips a segment to the box OriginX..FScaleX by OriginY..FScaleY, with OriginY as the bottom
    ''' edge. Example: (0,1)-(10,6) in the box x 2..8, y 0..10 has slope 0.5, crosses the left edge
    ''' at y 2 and the right edge at y 5, and becomes (2,2)-(8,5).
    ''' </summary>
    Sub TrimLine(ByRef x1 As Single, ByRef y1 As Single, ByRef x2 As Single, ByRef y2 As Single, ByVal OriginX As Single, ByVal OriginY As Single, ByVal FScaleX As Single, ByVal FScaleY As Single)
        'if both x2,y2 points are within or on the graph, then leave them be, but if either or both of the 
        'points are outside of the graph area, calculate whether the line crosses the graph boundaray and determine at which point it crosses and correct to reflect the intercept 

        'x1 and x2 are the x-coordinates of the two points (y=mx+b)
        If x1 >= OriginX And x1 <= FScaleX And x2 >= OriginX And x2 <= FScaleX And y1 >= OriginY And y1 <= FScaleY And y2 >= OriginY And y2 <= FScaleY Then
            Exit Sub
        End If
        'need to avoid problem of infinite slope when x1=x2 
        If x1 <> x2 Then
            'trimSlope is the slope of the line
            trimSlope = (y2 - y1) / (x2 - x1)
        Else
            ' A vertical segment gets slope 999999999, so its crossings of the top and bottom edge
            ' lines fall almost exactly at x1.
            trimSlope = 999999999
        End If
        ' A zero slope becomes 1e-9 so that topEdgeX and bottomEdgeX below don't divide by zero. A horizontal
        ' line then meets the top and bottom edge lines far outside the box, and those edges don't
        ' count.
        If trimSlope = 0 Then trimSlope = 0.000000001

        'trimIntercept is the y-intercept 
        trimIntercept = y2 - trimSlope * x2

        'rightEdgeY is the y-coordinate where the line x= FScaleX
        rightEdgeY = FScaleX * trimSlope + trimIntercept

        'topEdgeX is the x-coordinate where the line y= FScaleY
        topEdgeX = (FScaleY - trimIntercept) / trimSlope

        'leftEdgeY is the y-coordinate where the line x= OriginX
        leftEdgeY = OriginX * trimSlope + trimIntercept

        'bottomEdgeX is the x-coordinate where the line y= OriginY
        bottomEdgeX = (OriginY - trimIntercept) / trimSlope

        leftCrossed = 0 : bottomCrossed = 0 : rightCrossed = 0 : topCrossed = 0 : firstPointSet = 0 : edgesCrossed = 0

        ' An edge counts only when the crossing lies strictly inside that edge and the endpoints
        ' sit on opposite sides of it. A crossing exactly at a corner, or an endpoint lying on the
        ' edge line, is not counted.
        If (leftEdgeY > OriginY And leftEdgeY < FScaleY) And ((x1 < OriginX And x2 > OriginX) Or (x1 > OriginX And x2 < OriginX)) Then
            leftCrossed = -1
            edgesCrossed += 1
        End If

        If (bottomEdgeX > OriginX And bottomEdgeX < FScaleX) And ((y1 < OriginY And y2 > OriginY) Or (y1 > OriginY And y2 < OriginY)) Then
            bottomCrossed = -1
            edgesCrossed += 1
        End If

        If (rightEdgeY > OriginY And rightEdgeY < FScaleY) And ((x1 < FScaleX And x2 > FScaleX) Or (x1 > FScaleX And x2 < FScaleX)) Then
            rightCrossed = -1
            edgesCrossed += 1
        End If

        If (topEdgeX > OriginX And topEdgeX < FScaleX) And ((y1 < FScaleY And y2 > FScaleY) Or (y1 > FScaleY And y2 < FScaleY)) Then
            topCrossed = -1
            edgesCrossed += 1
        End If

        ' edgesCrossed is the number of edges crossed. One crossing means one endpoint is inside, and only
        ' the outside endpoint moves. Two crossings mean both endpoints are outside, and the
        ' crossings become the new endpoints. Any other count leaves the points unchanged.
        Select Case edgesCrossed
            Case 0    ' No lines cross the viewport
                x1 = -999
            Case 1
                ' leftCrossed, bottomCrossed, rightCrossed and topCrossed are -1 or 0, so If reads them as True or False.
                If leftCrossed Then   ' The Left Edge is crossed
                    If x1 < OriginX Then
                        x1 = OriginX
                        y1 = leftEdgeY
                    Else
                        x2 = OriginX
                        y2 = leftEdgeY
                    End If
                ElseIf bottomCrossed Then ' The Bottom Edge
                    If y1 < OriginY Then
                        x1 = bottomEdgeX
                        y1 = OriginY
                    Else
                        x2 = bottomEdgeX
                        y2 = OriginY
                    End If
                ElseIf rightCrossed Then ' The Right Edge
                    If x1 > FScaleX Then
                        x1 = FScaleX
                        y1 = rightEdgeY
                    Else
                        x2 = FScaleX
                        y2 = rightEdgeY
                    End If
                ElseIf topCrossed Then ' The Top Edge
                    If y1 > FScaleY Then
                        x1 = topEdgeX
                        y1 = FScaleY
                    Else
                        x2 = topEdgeX
                        y2 = FScaleY
                    End If
                End If
            Case 2 'Two line cross the viewport
                ' firstPointSet marks that the first point has already been taken by an earlier edge, so a
                ' later edge fills the second point. Edges are taken in the order left, bottom,
                ' right, top.
                firstPointSet = 0
                If leftCrossed <> 0 Then   ' The Left Edge is crossed
                    x1 = OriginX
                    y1 = leftEdgeY
                    firstPointSet = -1
                End If
                If bottomCrossed <> 0 Then ' The Bottom Edge
                    If firstPointSet Then
                        x2 = bottomEdgeX
                        y2 = OriginY
                    Else
                        x1 = bottomEdgeX
                        y1 = OriginY
                        firstPointSet = -1
                    End If
                End If
                If rightCrossed <> 0 Then ' The Right Edge
                    If firstPointSet Then
                        x2 = FScaleX
                        y2 = rightEdgeY
                    Else
                        x1 = FScaleX
                        y1 = rightEdgeY
                    End If
                End If
                If topCrossed <> 0 Then ' The Top Edge
                    x2 = topEdgeX
                    y2 = FScaleY
                End If
        End Select
    End Sub

End Module
