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
    Private a As Single
    Private b As Single
    Private c As Single
    Private d As String
    Private f As Double
    Private g As Integer
    Private h As Integer
    Private l As Integer
    Private m As Integer
    Private q As Integer
    Private r As Integer
    Private s As Integer
    Private u As Integer
    Private ad As Double
    Private ae As Double
    Private ag As Double
    Private ai As Single
    Private aj As Single
    Private ak As Double
    Private an As Single
    Private ao As Single
    Private ap As Double
    Private ar As Double
    Private at As Single
    Private au As Double
    Private av As Single
    Private ay As Double
    Private az As Single
    Private ba As Double
    Private bb As Single
    Private be As Double
    Private bf As Double
    Private bg As Double
    Private bh As Double
    Private bj As Double
    Private bk As Double
    Private bn As Single
    Private bo As Single
    Private bq As String
    Private bt As String
    Private bv As Boolean

    ''' <summary>
    ''' Tick steps scale with data units per inch of axis. Example: 0..100 across 400 pixels at 96
    ''' dpi is 24 units per inch, which gives s 0, minor step 1, and major step 13 cut to 10.
    ''' </summary>
    Sub XAxis(ByRef gr As System.Drawing.Graphics, ByVal leftX As Integer, ByVal rightX As Integer, ByVal axisY As Integer, ByVal min As Single, ByVal max As Single, ByVal aColor As System.Drawing.Color, Optional ByVal axisTitle As String = "", Optional ByVal bottomAxis As Boolean = True, Optional ByVal lableAxis As Boolean = True, Optional ByVal reverse As Boolean = False)
        'draws an X-axis from the min to max values of the axis
        Dim aPen As Pen, LastX As Single = -99999
        Dim keepLabels As Boolean
        Dim txtFont As Font
        ' Equal bounds or a zero width would divide by zero in b and be.
        If min = max Then Exit Sub
        If leftX = rightX Then Exit Sub
        b = max - min
        be = Abs(b) / (Abs(rightX - leftX) / gr.DpiX)
        txtFont = New Font("Arial", 12, GraphicsUnit.Pixel)

        ' A maximum of exactly 23 bypasses scaling: major 1 and minor 0.5 on axes wider than 500
        ' pixels, otherwise major 2 and minor 1.
        If max = 23 Then
            If Abs(rightX - leftX) > 500 Then
                bj = 1 : bg = 0.5
            Else
                bj = 2 : bg = 1
            End If
        Else
            ' Int floors, so below 4 units per inch s turns negative. For example, 0.2 per inch
            ' gives s -2, minor step 0.01 and major step 0.1.
            s = Int(Math.Log10(be / 4)) 'exponent of the classing variable
            bg = (10 ^ s)
            If bg < 1 Then
                bj = 10 ^ (s + 1)
                bj = Round(bj, Abs(s + 1))
            Else
                bj = (Int(be / 2 / bg) + 1) * bg
                If bj > 10 Then
                    bj = Int((bj / 10)) * 10
                ElseIf bj > 5 Then
                    bj = Int((bj / 5)) * 5
                End If
            End If
        End If
        aPen = New Pen(aColor)
        gr.DrawLine(aPen, leftX, axisY, rightX, axisY)

        'draw the tick marks
        ay = Int(Math.Ceiling(min / bj) * bj)
        If reverse Then LastX = 99999
        ' Steps are always positive, so min above max draws no ticks.
        For ar = ay To max Step bj
            If ar >= min - 0.0001 Then
                ' Linear map: with min 0 and max 100 on pixels 50..450, the value 25 lands at 150,
                ' and reverse mirrors it to 350.
                ai = leftX + (ar - min) / b * (rightX - leftX)
                If reverse Then
                    ai = rightX - (ai - leftX)
                End If
                at = ai
                an = axisY
                az = an - 8
                gr.DrawLine(aPen, at, az, ai, an)
                If lableAxis = True Then
                    ' Decimals follow the major step, narrowest case first. Steps under 0.0001
                    ' switch to scientific notation.
                    If bj > -0.0001 And bj < 0.0001 Then
                        bq = Format(Round(ar, Abs(s + 1)), "0.0E-")
                    ElseIf bj >= -0.001 And bj <= 0.001 Then
                        bq = Format(ar, "0.000")
                    ElseIf bj >= -0.01 And bj <= 0.01 Then
                        bq = Format(ar, "0.00")
                    ElseIf bj > -1 And bj < 1 Then
                        bq = Format(ar, "0.0")
                    Else
                        bq = Format(ar, "0")
                    End If
                    bn = gr.MeasureString(bq, txtFont).Width
                    at = ai - bn / 2
                    ' Labels are drawn left to right, and LastX holds the previous label's left
                    ' edge. A label is kept only when its left edge clears that one by its own
                    ' width. LastX starts at -99999, so the first label is always drawn.
                    keepLabels = False
                    If reverse Then
                        If at + bn < LastX - bn - 12 Then keepLabels = True
                    ElseIf at > LastX + bn Then
                        keepLabels = True
                    End If
                    If keepLabels Then
                        ' Bottom-axis labels sit 8 pixels below the line. Top-axis labels sit 10
                        ' pixels plus the text height above it.
                        If bottomAxis Then
                            az = an + 5 + 3
                        Else
                            az = an - 10 - gr.MeasureString(bq, txtFont).Height
                        End If

                        gr.DrawString(bq, txtFont, Brushes.Black, at, az)
                        LastX = at
                    End If
                End If
            End If
        Next
        'draw the minor ticks
        ay = Int(Math.Ceiling(min / bg) * bg)
        For ar = ay To max Step bg
            If ar >= min Then
                ai = leftX + (ar - min) / b * (rightX - leftX)
                If reverse Then ai = rightX - (ai - leftX)
                at = ai
                an = axisY
                az = an - 4
                gr.DrawLine(aPen, at, az, ai, an)
            End If
        Next
        'add the axis title
        If lableAxis = True And Not axisTitle = "" Then
            bn = gr.MeasureString(axisTitle, txtFont).Width
            at = leftX + (rightX - leftX) / 2 - bn / 2
            If bottomAxis Then
                az = (axisY) + gr.MeasureString(axisTitle, txtFont).Height * 1.5
            Else
                az = (axisY - 15) - gr.MeasureString(axisTitle, txtFont).Height * 1.5
            End If
            gr.DrawString(axisTitle, txtFont, Brushes.Black, at, az)
        End If
        txtFont.Dispose() : aPen.Dispose()
    End Sub

    ''' <summary>
    ''' Example: 0..50 over 300 pixels at 96 dpi is 16 units per inch, which gives u 0, minor step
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
        c = max - min
        bf = Abs(c) / (Abs(bottomY - topY) / gr.DpiY)
        txtFont = New Font("Arial", 12, GraphicsUnit.Pixel)

        ' Date steps count in days, so 1/24 is an hour and 1/288 is five minutes.
        If IsDate(min) Then
            bv = True
            Select Case bf
                Case Is >= 200
                    bk = CInt(bf) : bh = 30
                Case Is >= 20
                    bk = CInt(bf) : bh = 7
                Case Is >= 2
                    bk = CInt(bf) : bh = 1
                Case Is >= 1
                    bk = 2 : bh = 1
                Case Is >= 0.375
                    bk = 1 : bh = (1 / 24)
                Case Is >= (1 / 24)
                    bk = (1 / 24) : bh = (1 / 48)
                Case Is >= (1 / 48)
                    bk = (1 / 144) : bh = (1 / 288)
                Case Else   'minutes
                    bk = (1 / 288) : bh = (1 / 288)

            End Select
        Else  '**************************scale data (not a date time)
            bv = False
            ' In log scale bk and bh are not recomputed. The log branch below draws one tick per
            ' whole exponent and never reads them.
            If logScale = True Then
                u = 1
            Else
                u = Int(Math.Log10(bf / 5)) 'exponent of the classing variable
                bh = (10 ^ u)
                'NiceRangeY/5 gives the minimum tick mark interval DivBy which is adjusted below
                If bh < 1 Then
                    bk = 10 ^ (u + 1)
                    bk = Round(bk, Abs(u + 1))
                Else
                    bk = (Int(bf / 2 / bh) + 1) * bh
                    ' A bk of 40 comes from 60 to 80 units per inch and is halved to 20 before the
                    ' clamp below.
                    If bk = 40 Then bk /= 2
                    If bk > 10 Then
                        'major tick interval limited to multiples of 10
                        bk = Int((bk / 10)) * 10
                    ElseIf bk > 5 Then
                        'major tick interval limited to multiples of 5
                        bk = Int((bk / 5)) * 5
                    End If
                End If
            End If
        End If

        aPen = New Pen(aColor)
        gr.DrawLine(aPen, x, topY, x, bottomY)

        ba = Int(Math.Ceiling(min / bk) * bk)
        If logScale Then
            txtFont2 = New Font("Arial", 8, GraphicsUnit.Pixel)
            ' Here min and max are taken as base-10 exponents. Each whole value u gets a tick and
            ' a "10" label, and the trailing spaces widen the measured text to leave room for the
            ' exponent.
            For u = Int(min) To Int(max)
                If u >= min Then
                    ao = bottomY - (u - min) / c * (bottomY - topY)
                    If reverse Then ao = topY - (ao - bottomY)
                    bb = ao
                    aj = x
                    If leftAxis Then
                        av = aj + tickMajorLength
                    Else
                        av = aj - tickMajorLength
                    End If
                    gr.DrawLine(aPen, av, bb, aj, ao)
                    If lableAxis Then
                        bt = "10           "
                        bo = gr.MeasureString(bt, txtFont).Width
                        a = gr.MeasureString(bt, txtFont).Height
                        bb = ao - a / 2
                        If Not leftAxis Then
                            av = aj + 5
                            If av + bo > maxValue Then maxValue = av + bo
                        Else
                            av = aj - 9 - gr.MeasureString(bt, txtFont).Width
                            If av < minValue Then minValue = av
                        End If
                        gr.DrawString(bt, txtFont, Brushes.Black, av, bb)
                        ' The exponent goes 14 pixels right of and 4 pixels above the base text,
                        ' in the 8-pixel font.
                        av += 14
                        bb -= 4
                        gr.DrawString(u.ToString(), txtFont2, Brushes.Black, av, bb)
                    End If
                End If
            Next
            txtFont2.Dispose()
        Else
            'draw major ticks
            If reverse Then LastY = 99999
            For au = ba To max Step bk
                If au >= min - 0.0001 Then
                    ao = (bottomY - (au - min) / c * (bottomY - topY))
                    If reverse Then
                        ao = topY - (ao - bottomY)
                    End If
                    bb = ao
                    aj = x
                    ' A positive tick length points into the plot: right of a left axis, left of a
                    ' right axis.
                    If leftAxis Then
                        av = aj + tickMajorLength
                    Else
                        av = aj - tickMajorLength
                    End If
                    gr.DrawLine(aPen, av, bb, aj, ao)
                    If lableAxis = True Then
                        If bv = True Then
                            Select Case bk
                                Case 7
                                    bt = Format(au, "Short Date")
                                Case Is >= 1
                                    bt = Format(au, "Short Date")
                                Case 1 / 24
                                    bt = Format(au, "hh")  'hours
                                Case Else 'minutes
                                    bt = Format(au, "hhnn")
                            End Select
                        ElseIf au > -0.0001 And au < 0.0001 And au <> 0 Then      'catch scientific notation numbers
                            bt = Format(Round(au, Abs(u + 1)), "0.0E-")
                        Else
                            ' Decimals match the major step 10^(u+1). For example, u -2 gives step
                            ' 0.1 and one decimal, u -5 gives four, and u -1 or higher prints
                            ' whole numbers.
                            Select Case u + 2
                                Case -3
                                    bt = Format(Round(au, 4), "0.0000")
                                Case -2
                                    bt = Format(Round(au, 3), "0.000")
                                Case -1
                                    bt = Format(Round(au, 2), "0.00")
                                Case 0
                                    bt = Format(Round(au, 1), "0.0")
                                Case Else
                                    bt = Format(Round(au, 0), "0")
                            End Select
                        End If

                        bo = gr.MeasureString(bt, txtFont).Width
                        a = gr.MeasureString(bt, txtFont).Height
                        ' Screen y falls as values rise, so labels go upward. A label is kept only
                        ' when its top is at least one text height above the previous one. LastY
                        ' starts at 9999, so the first label is always kept.
                        bb = ao - a / 2
                        keepLabels = False
                        If reverse Then
                            If bb + a < LastY - a - 3 Then keepLabels = True
                        Else
                            If bb < (LastY - a) Then keepLabels = True
                        End If
                        If keepLabels Then
                            If leftAxis = False Then
                                ' A negative tick length on a right axis points outward, so the
                                ' labels move past the tick.
                                If tickMajorLength >= 0 Then
                                    av = aj + 5
                                Else
                                    av = aj + 5 - tickMajorLength
                                End If

                                ' minValue and maxValue track the outermost label edge so the
                                ' title clears the labels.
                                If av + bo > maxValue Then maxValue = av + bo
                            Else
                                av = aj - 5 - gr.MeasureString(bt, txtFont).Width
                                If av < minValue Then minValue = av
                            End If
                            gr.DrawString(bt, txtFont, Brushes.Black, av, bb)
                            LastY = bb
                        End If
                    End If
                End If
            Next
            'draw the minor ticks
            ba = Int(Math.Ceiling(min / bh) * bh)
            For au = ba To max Step bh
                If au >= min Then
                    ao = (bottomY - (au - min) / c * (bottomY - topY))
                    If reverse Then ao = topY - (ao - bottomY)
                    bb = ao
                    aj = x
                    If leftAxis Then
                        av = aj + tickMinorLength
                    Else
                        av = aj - tickMinorLength
                    End If
                    gr.DrawLine(aPen, av, bb, aj, ao)
                End If
            Next
        End If
        'add the axis title
        breshBrush = New SolidBrush(Color.Black)
        If lableAxis = True And Not axisTitle = "" Then
            bo = gr.MeasureString(axisTitle, txtFont).Width
            a = gr.MeasureString(axisTitle, txtFont).Height

            ' The left title is turned -90 degrees to read bottom to top. Its origin is one line
            ' height left of the outermost label and half the title width below center, which
            ' centers it along the axis.
            If leftAxis Then
                av = (minValue - a)
                bb = (bottomY - (bottomY - topY) / 2) + (bo / 2)
                gr.TranslateTransform(av, bb)
                gr.RotateTransform(-90)
                gr.DrawString(axisTitle, txtFont, breshBrush, 0, 0)
                ' ResetTransform returns gr to identity, which also clears any transform the
                ' caller had set.
                gr.ResetTransform()
            Else
                ' The right title reads top to bottom, starting half the title width above center.
                av = maxValue + a - 1
                bb = (bottomY - (bottomY - topY) / 2) - (bo / 2)
                gr.TranslateTransform(av, bb)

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
            'f is the slope of the line
            f = (y2 - y1) / (x2 - x1)
        Else
            ' A vertical segment gets slope 999999999, so its crossings of the top and bottom edge
            ' lines fall almost exactly at x1.
            f = 999999999
        End If
        ' A zero slope becomes 1e-9 so that ap and ag below don't divide by zero. A horizontal
        ' line then meets the top and bottom edge lines far outside the box, and those edges don't
        ' count.
        If f = 0 Then f = 0.000000001

        'ad is the y-intercept 
        ad = y2 - f * x2

        'ak is the y-coordinate where the line x= FScaleX
        ak = FScaleX * f + ad

        'ap is the x-coordinate where the line y= FScaleY
        ap = (FScaleY - ad) / f

        'ae is the y-coordinate where the line x= OriginX
        ae = OriginX * f + ad

        'ag is the x-coordinate where the line y= OriginY
        ag = (OriginY - ad) / f

        g = 0 : h = 0 : l = 0 : m = 0 : q = 0 : r = 0

        ' An edge counts only when the crossing lies strictly inside that edge and the endpoints
        ' sit on opposite sides of it. A crossing exactly at a corner, or an endpoint lying on the
        ' edge line, is not counted.
        If (ae > OriginY And ae < FScaleY) And ((x1 < OriginX And x2 > OriginX) Or (x1 > OriginX And x2 < OriginX)) Then
            g = -1
            r += 1
        End If

        If (ag > OriginX And ag < FScaleX) And ((y1 < OriginY And y2 > OriginY) Or (y1 > OriginY And y2 < OriginY)) Then
            h = -1
            r += 1
        End If

        If (ak > OriginY And ak < FScaleY) And ((x1 < FScaleX And x2 > FScaleX) Or (x1 > FScaleX And x2 < FScaleX)) Then
            l = -1
            r += 1
        End If

        If (ap > OriginX And ap < FScaleX) And ((y1 < FScaleY And y2 > FScaleY) Or (y1 > FScaleY And y2 < FScaleY)) Then
            m = -1
            r += 1
        End If

        ' r is the number of edges crossed. One crossing means one endpoint is inside, and only
        ' the outside endpoint moves. Two crossings mean both endpoints are outside, and the
        ' crossings become the new endpoints. Any other count leaves the points unchanged.
        Select Case r
            Case 0    ' No lines cross the viewport
                x1 = -999
            Case 1
                ' g, h, l and m are -1 or 0, so If reads them as True or False.
                If g Then   ' The Left Edge is crossed
                    If x1 < OriginX Then
                        x1 = OriginX
                        y1 = ae
                    Else
                        x2 = OriginX
                        y2 = ae
                    End If
                ElseIf h Then ' The Bottom Edge
                    If y1 < OriginY Then
                        x1 = ag
                        y1 = OriginY
                    Else
                        x2 = ag
                        y2 = OriginY
                    End If
                ElseIf l Then ' The Right Edge
                    If x1 > FScaleX Then
                        x1 = FScaleX
                        y1 = ak
                    Else
                        x2 = FScaleX
                        y2 = ak
                    End If
                ElseIf m Then ' The Top Edge
                    If y1 > FScaleY Then
                        x1 = ap
                        y1 = FScaleY
                    Else
                        x2 = ap
                        y2 = FScaleY
                    End If
                End If
            Case 2 'Two line cross the viewport
                ' q marks that the first point has already been taken by an earlier edge, so a
                ' later edge fills the second point. Edges are taken in the order left, bottom,
                ' right, top.
                q = 0
                If g <> 0 Then   ' The Left Edge is crossed
                    x1 = OriginX
                    y1 = ae
                    q = -1
                End If
                If h <> 0 Then ' The Bottom Edge
                    If q Then
                        x2 = ag
                        y2 = OriginY
                    Else
                        x1 = ag
                        y1 = OriginY
                        q = -1
                    End If
                End If
                If l <> 0 Then ' The Right Edge
                    If q Then
                        x2 = FScaleX
                        y2 = ak
                    Else
                        x1 = FScaleX
                        y1 = ak
                    End If
                End If
                If m <> 0 Then ' The Top Edge
                    x2 = ap
                    y2 = FScaleY
                End If
        End Select
    End Sub

End Module
