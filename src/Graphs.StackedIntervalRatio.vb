' Builds a bitmap that stacks one panel per base factor, with the factor count read from
' cfg("numBaseFactors"). Each panel plots per-column interval ratios from up to three result sets
' (bs, bsDisp and disp) as gradient-filled ellipses placed side by side in each x-label column.
' For each panel the code gathers the values, pads the minimum and maximum by 10%, optionally
' converts both to log10, maps values to pixel rows and calls YAxis with a factor name taken from
' dtFactorNames. Once every panel is drawn, it adds the rotated x labels, the title and an
' optional legend, disposes its GDI objects and returns the bitmap to the caller.
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Module Graphs

#Region "Time Plot Graphs"

#Region "Stacked Interval Ratio Graphs"

    'Draw a stacked interval ratio graph, one panel per factor.
    Public Function DrawStackedEEIntervalRatioGraph(ByVal graphTitle As String, ByVal xAxisLabel As String, ByVal yAxisLabel As String, ByVal xLabels As String(), _
                                                    ByVal bs() As ErrEstResultsType, ByVal bsDisp() As ErrEstResultsType, ByVal disp() As ErrEstResultsType, _
                                                    ByVal factor As Integer, ByVal bmWidth As Integer, ByVal bmHeight As Integer, _
                                                    Optional ByVal drawPoints As Boolean = False, Optional ByVal drawLines As Boolean = False, _
                                                    Optional ByVal logScale As Boolean = False, Optional ByVal yMax As Single = -9999) As Bitmap

        Dim bm As Bitmap
        Dim gr As Graphics
        Dim solidBrushWS As SolidBrush
        Dim solidBrushBS As SolidBrush
        Dim largeLabelFont As Font
        Dim labelFont As Font
        Dim labelFontUnderline As Font
        Dim titleFont As Font
        Dim panelTop As Single
        Dim panelBottom As Single
        ' The plot area is inset 50 px on the left, 25 on the right, 33 at the top and 80 at the
        ' bottom, where the rotated x labels go; an 800x600 bitmap gives a plot area from x 50 to
        ' 775 and y 33 to 520 (725 by 487).
        Dim bm_left As Single = 50
        Dim bm_right As Single = bmWidth - 25
        Dim bm_width As Single = bm_right - bm_left
        Dim bm_top As Single = 33
        Dim bm_bottom As Single = bmHeight - 80
        Dim bm_height As Single = bm_bottom - bm_top
        Dim containsNoData As Boolean = False
        Dim x1, x2, y As Integer

        ' If the bitmap is too small for the margins, no image is made; for example, bmWidth 75
        ' gives bm_right 50, which equals bm_left.
        If bm_right <= bm_left Then Return Nothing
        If bm_bottom <= bm_top Then Return Nothing

        ' -9999 is the sentinel for auto-scaling; an explicit yMax instead gets 10% headroom, so 2
        ' becomes 2.2.
        Dim autoYMax As Boolean = (yMax = -9999)
        If Not autoYMax Then yMax += (yMax * 0.1)

        'Create a bitmap with the appropriate dimensions
        bm = New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        gr = Graphics.FromImage(bm)

        'Clear the graphics
        gr.Clear(Color.White)

        solidBrushWS = New SolidBrush(Color.WhiteSmoke)
        largeLabelFont = New Font("Arial", 12, GraphicsUnit.Pixel)

        If containsNoData Then
            Dim textHeight As Integer = 7
            Dim leftMargin As Integer = CInt(bm_left + (bm_width / 2) - (gr.MeasureString("(No Data)", largeLabelFont).Width / 2))
            gr.DrawString("(No Data)", largeLabelFont, Brushes.Black, leftMargin, textHeight)
            gr.DrawRectangle(Pens.Black, bm_left, bm_top, bm_width, bm_height)

            DrawStackedEEIntervalRatioGraph = bm
            gr.Dispose()
            solidBrushWS.Dispose()
            largeLabelFont.Dispose()
            Exit Function
        End If

        gr.SmoothingMode = SmoothingMode.Default

        labelFontUnderline = New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        labelFont = New Font("Arial", 10, GraphicsUnit.Pixel)
        titleFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        solidBrushBS = New SolidBrush(Color.Goldenrod)
        ' The legend swatches use alpha 128, so they are half-transparent.
        Dim solidBrushBSDisp As New SolidBrush(Color.FromArgb(128, Color.Green))
        Dim solidBrushDisp As New SolidBrush(Color.FromArgb(128, Color.Blue))

        Dim position As New Point

        ' CByte limits the factor count to 0–255, and each panel loses 10 px; with 3 factors and a
        ' 487 px plot area, each panel is 487/3 - 10 = 152.33 px tall.
        Dim numBaseFactors As Byte = CByte(cfg("numBaseFactors").Value)
        Dim intervalRatioHeight As Single = (bm_height / numBaseFactors) - 10

        ' The loop variable is the factor parameter itself, so the value passed in is overwritten;
        ' each pass draws one panel.
        For factor = 0 To CDbl(cfg("numBaseFactors").Value) - 1
            ' reset yMax if it's auto-calculated per page, otherwise keeps increasing
            If autoYMax Then yMax = -9999

            ' Panels are stacked with a 12 px step between them; with 152.33 px panels, factor 1
            ' starts at 33 + 152.33 + 12 = 197.33.
            panelTop = bm_top + (factor * intervalRatioHeight) + (factor * 12)
            panelBottom = panelTop + intervalRatioHeight

            gr.FillRectangle(solidBrushWS, bm_left, panelTop, bm_width, intervalRatioHeight)

            gr.FillRectangle(solidBrushWS, bm_left, panelTop, bm_width, intervalRatioHeight)

            ' Collect IntervalRatios for this factor
            Dim intervalRatio(numModSpecies - 1) As Single
            Dim intervalRatioDisp(numModSpecies - 1) As Single
            Dim intervalRatioDisp2(numModSpecies - 1) As Single
            ' count adds one per species for each non-null result set, and is later divided by the
            ' column count to give the number of sets per column.
            Dim count As Integer = 0

            ' minValue starts at the 9999 sentinel; bs and bsDisp values equal to -999 are treated
            ' as missing and are left out of the minimum.
            Dim minValue As Single = 9999

            For s As Integer = 0 To numModSpecies - 1
                If Not IsNothing(bs) Then
                    count += 1
                    intervalRatio(s) = bs(0).intervalRatio(s, factor)
                    If intervalRatio(s) <> -999 AndAlso intervalRatio(s) < minValue Then minValue = intervalRatio(s)
                    ' A -999 value can still raise an auto yMax that starts at -9999; if every
                    ' value is -999, yMax ends at -999 and the panel is shown as no data.
                    If autoYMax AndAlso intervalRatio(s) > yMax Then yMax = intervalRatio(s)
                End If
                If Not IsNothing(bsDisp) Then
                    count += 1
                    intervalRatioDisp(s) = bsDisp(0).intervalRatio(s, factor)
                    If intervalRatioDisp(s) <> -999 AndAlso intervalRatioDisp(s) < minValue Then minValue = intervalRatioDisp(s)
                    If autoYMax AndAlso intervalRatioDisp(s) > yMax Then yMax = intervalRatioDisp(s)
                End If
                If Not IsNothing(disp) Then
                    count += 1
                    ' The disp ratio is the width of the 5th–95th percentile interval divided by
                    ' its midpoint; with percentiles 2 and 6, the midpoint is 4 and the ratio is
                    ' 4/4 = 1.
                    Dim mean As Single = CSng((disp(0).fifthPercentile(s, factor) + disp(0).ninetyfifthPercentile(s, factor)) / 2)
                    intervalRatioDisp2(s) = CSng(Math.Abs(disp(0).ninetyfifthPercentile(s, factor) - disp(0).fifthPercentile(s, factor)) / mean)
                    If intervalRatioDisp2(s) < minValue Then minValue = intervalRatioDisp2(s)
                    If autoYMax AndAlso intervalRatioDisp2(s) > yMax Then yMax = intervalRatioDisp2(s)
                End If
            Next

            ' Add a little padding to the minimum value
            minValue = minValue - ((yMax - minValue) * 0.1)

            ' Add a little padding to the maximum value
            If autoYMax Then yMax = yMax + ((yMax - minValue) * 0.1)

            ' A panel with an inverted or non-positive range gets only an outline and a centred
            ' "(No Data)" label, and no y axis is drawn for it.
            If minValue > yMax Or yMax <= 0 Then
                containsNoData = True
                gr.DrawRectangle(Pens.Black, bm_left, panelTop, bm_width, intervalRatioHeight)
                gr.DrawString("(No Data)", largeLabelFont, Brushes.Black, CInt(bm_left + (bm_width / 2) - (gr.MeasureString("(No Data)", largeLabelFont).Width / 2)), panelTop + 7)
                Continue For
            End If

            If logScale Then
                ' Before the log step, the minimum is clamped to 0.00005 so Log10 stays finite;
                ' from here on minValue and yMax hold log10 values, which YAxis receives with its
                ' log flag set.
                If minValue < 0.00005 Then minValue = 0.00005
                minValue = CSng(Math.Log10(minValue))
                yMax = CSng(Math.Log10(yMax))
            End If

            Dim yRange As Single = (yMax - minValue)

            gr.DrawRectangle(Pens.Black, bm_left, panelTop, bm_width, intervalRatioHeight)

            ' count becomes the number of sets per column: 3 sets with 20 species and 20 labels
            ' gives 60/20 = 3. With a width of 725, spaceUnit is 36.25, and the radius is
            ' CShort(36.25/3) - 4 = 8, capped at 20.
            Dim numSpaces As Short = CType(xLabels.Length, Short)
            count = CInt(count / numSpaces)
            Dim spaceUnit As Single = bm_width / numSpaces
            Dim radius As Short = CShort(spaceUnit / count) - 4
            If radius > 20 Then radius = 20
            Dim count2 As Byte = 0
            For x As Short = 0 To numSpaces - 1 Step 1
                ' x1 is the centre of column x; the light gray gridline marks the left edge of the
                ' column.
                x1 = CInt(bm_left + ((x + 1) * spaceUnit) - (spaceUnit / 2))
                gr.DrawLine(Pens.LightGray, x1 - (spaceUnit / 2), panelBottom, x1 - (spaceUnit / 2), panelTop)
                count2 = 0
                If Not IsNothing(bs) Then
                    count2 += 1
                    ' position.X and position.Y are the left and right horizontal edges of the
                    ' ellipse, not a point. With three sets, the slots span -1.5r to -0.5r, -0.5r
                    ' to 0.5r and 0.5r to 1.5r around x1; a single set is centred.
                    If count = 1 And count2 = 1 Then
                        position.X = CInt(x1 - (radius * 0.5)) : position.Y = CInt(x1 + (radius * 0.5))
                    ElseIf count = 2 And count2 = 1 Then
                        position.X = x1 - radius : position.Y = x1
                    ElseIf count = 2 And count2 = 2 Then
                        position.X = x1 : position.Y = x1 + radius
                    ElseIf count = 3 And count2 = 1 Then
                        position.X = CInt(x1 - (radius * 1.5)) : position.Y = CInt(x1 - (radius * 0.5))
                    ElseIf count = 3 And count2 = 2 Then
                        position.X = CInt(x1 - (radius * 0.5)) : position.Y = CInt(x1 + (radius * 0.5))
                    ElseIf count = 3 And count2 = 3 Then
                        position.X = CInt(x1 + (radius * 0.5)) : position.Y = CInt(x1 + (radius * 1.5))
                    End If
                    If logScale Then
                        ' Values below 0.0001 are clamped before Log10, and the clamped value is
                        ' written back into the array.
                        If intervalRatio(x) < 0.0001 Then intervalRatio(x) = 0.0001
                        ' y is the bottom edge and x2 the top edge of the ellipse, around a centre
                        ' of panelBottom - (v - min)/range * height. For example, v = 2, min 0.8,
                        ' range 2.42 and height 152.33 put the centre about 75.5 px above the
                        ' panel bottom.
                        y = CInt(panelBottom - (((Math.Log10(intervalRatio(x))) - minValue) / yRange * intervalRatioHeight) + (radius * 0.5))
                        x2 = CInt(panelBottom - (((Math.Log10(intervalRatio(x))) - minValue) / yRange * intervalRatioHeight) - (radius * 0.5))
                    Else
                        y = CInt(panelBottom - ((intervalRatio(x) - minValue) / yRange * intervalRatioHeight) + (radius * 0.5))
                        x2 = CInt(panelBottom - ((intervalRatio(x) - minValue) / yRange * intervalRatioHeight) - (radius * 0.5))
                    End If
                    ' An ellipse is drawn only when its vertical centre falls inside the panel, so
                    ' values outside the padded range, such as those above a fixed yMax, are left
                    ' out.
                    If (((y + x2) / 2) >= panelTop AndAlso (((y + x2) / 2) <= panelBottom)) Then
                        Dim path As New GraphicsPath
                        path.AddEllipse(position.X, x2, position.Y - position.X, y - x2)
                        ' The path gradient runs from Gold at the centre to DarkGoldenrod at the
                        ' edge; the brush and path are created and disposed for each ellipse.
                        Dim pthGrBrush As New PathGradientBrush(path)
                        pthGrBrush.CenterColor = Color.Gold
                        Dim colors As Color() = {System.Drawing.Color.DarkGoldenrod}
                        pthGrBrush.SurroundColors = colors
                        gr.FillPath(pthGrBrush, path)
                        pthGrBrush.Dispose()
                        path.Dispose()
                    End If
                End If
                ' Slots are handed out in the order bs, bsDisp, disp, and count2 grows only for
                ' sets that are present, so the slots stay packed with no gaps.
                If Not IsNothing(bsDisp) Then
                    count2 += 1
                    If count = 1 And count2 = 1 Then
                        position.X = CInt(x1 - (radius * 0.5)) : position.Y = CInt(x1 + (radius * 0.5))
                    ElseIf count = 2 And count2 = 1 Then
                        position.X = x1 - radius : position.Y = x1
                    ElseIf count = 2 And count2 = 2 Then
                        position.X = x1 : position.Y = x1 + radius
                    ElseIf count = 3 And count2 = 1 Then
                        position.X = CInt(x1 - (radius * 1.5)) : position.Y = CInt(x1 - (radius * 0.5))
                    ElseIf count = 3 And count2 = 2 Then
                        position.X = CInt(x1 - (radius * 0.5)) : position.Y = CInt(x1 + (radius * 0.5))
                    ElseIf count = 3 And count2 = 3 Then
                        position.X = CInt(x1 + (radius * 0.5)) : position.Y = CInt(x1 + (radius * 1.5))
                    End If
                    If logScale Then
                        If intervalRatioDisp(x) < 0.0001 Then intervalRatioDisp(x) = 0.0001
                        y = CInt(panelBottom - (((Math.Log10(intervalRatioDisp(x))) - minValue) / yRange * intervalRatioHeight) + (radius * 0.5))
                        x2 = CInt(panelBottom - (((Math.Log10(intervalRatioDisp(x))) - minValue) / yRange * intervalRatioHeight) - (radius * 0.5))
                    Else
                        y = CInt(panelBottom - ((intervalRatioDisp(x) - minValue) / yRange * intervalRatioHeight) + (radius * 0.5))
                        x2 = CInt(panelBottom - ((intervalRatioDisp(x) - minValue) / yRange * intervalRatioHeight) - (radius * 0.5))
                    End If
                    If (((y + x2) / 2) >= panelTop AndAlso (((y + x2) / 2) <= panelBottom)) Then
                        Dim path As New GraphicsPath
                        path.AddEllipse(position.X, x2, position.Y - position.X, y - x2)
                        Dim pthGrBrush As New PathGradientBrush(path)
                        pthGrBrush.CenterColor = Color.LightGreen
                        Dim colors As Color() = {System.Drawing.Color.Green}
                        pthGrBrush.SurroundColors = colors
                        gr.FillPath(pthGrBrush, path)
                        pthGrBrush.Dispose()
                        path.Dispose()
                    End If
                End If
                If Not IsNothing(disp) Then
                    count2 += 1
                    If count = 1 And count2 = 1 Then
                        position.X = CInt(x1 - (radius * 0.5)) : position.Y = CInt(x1 + (radius * 0.5))
                    ElseIf count = 2 And count2 = 1 Then
                        position.X = x1 - radius : position.Y = x1
                    ElseIf count = 2 And count2 = 2 Then
                        position.X = x1 : position.Y = x1 + radius
                    ElseIf count = 3 And count2 = 1 Then
                        position.X = CInt(x1 - (radius * 1.5)) : position.Y = CInt(x1 - (radius * 0.5))
                    ElseIf count = 3 And count2 = 2 Then
                        position.X = CInt(x1 - (radius * 0.5)) : position.Y = CInt(x1 + (radius * 0.5))
                    ElseIf count = 3 And count2 = 3 Then
                        position.X = CInt(x1 + (radius * 0.5)) : position.Y = CInt(x1 + (radius * 1.5))
                    End If
                    If logScale Then
                        If intervalRatioDisp2(x) < 0.0001 Then intervalRatioDisp2(x) = 0.0001
                        y = CInt(panelBottom - (((Math.Log10(intervalRatioDisp2(x))) - minValue) / yRange * intervalRatioHeight) + (radius * 0.5))
                        x2 = CInt(panelBottom - (((Math.Log10(intervalRatioDisp2(x))) - minValue) / yRange * intervalRatioHeight) - (radius * 0.5))
                    Else
                        y = CInt(panelBottom - ((intervalRatioDisp2(x) - minValue) / yRange * intervalRatioHeight) + (radius * 0.5))
                        x2 = CInt(panelBottom - ((intervalRatioDisp2(x) - minValue) / yRange * intervalRatioHeight) - (radius * 0.5))
                    End If
                    If (((y + x2) / 2) >= panelTop AndAlso (((y + x2) / 2) <= panelBottom)) Then
                        Dim path As New GraphicsPath
                        path.AddEllipse(position.X, x2, position.Y - position.X, y - x2)
                        Dim pthGrBrush As New PathGradientBrush(path)
                        pthGrBrush.CenterColor = Color.LightBlue
                        Dim colors As Color() = {System.Drawing.Color.Blue}
                        pthGrBrush.SurroundColors = colors
                        gr.FillPath(pthGrBrush, path)
                        pthGrBrush.Dispose()
                        path.Dispose()
                    End If
                End If
            Next

            ' y-axis labels
            If graphTitle.Contains("Constrained") Then
                ' The y-axis label parameter is replaced by a factor name. If the title contains
                ' "Constrained" (case-sensitive), the name comes from row constrainedBaseRun - 1;
                ' otherwise it comes from row selectedBootBaseRun - 1, in column factor.
                yAxisLabel = CStr(dtFactorNames.Rows(constrainedBaseRun - 1)(factor))
            Else
                yAxisLabel = CStr(dtFactorNames.Rows(selectedBootBaseRun - 1)(factor))
            End If
            If logScale Then
                ' The two calls differ only in the tenth argument, which is True exactly when
                ' logScale is set.
                YAxis(gr, CInt(bm_left), CInt(panelBottom), CInt(panelTop), minValue, yMax, Color.Black, yAxisLabel, True, True, False, True, 4, 8, False)
            Else
                YAxis(gr, CInt(bm_left), CInt(panelBottom), CInt(panelTop), minValue, yMax, Color.Black, yAxisLabel, True, True, False, False, 4, 8, False)
            End If

        Next factor

        ' Major X-Axis labels
        Dim numSpaces2 As Short = CType(xLabels.Length, Short)
        ' The x labels are drawn once, below the bottom panel, using the same column centres as
        ' the panels.
        Dim spaceUnit2 As Single = bm_width / numSpaces2
        For x As Short = 0 To numSpaces2 - 1 Step 1
            x1 = CInt(bm_left + ((x + 1) * spaceUnit2) - (spaceUnit2 / 2))
            gr.DrawLine(Pens.Black, x1, bm_bottom, x1, bm_bottom + 5)
            y = CInt(bm_bottom - 6)
            x2 = CInt(x1 - gr.MeasureString("X", labelFont).Height / 2)
            ' Each label is translated to just below its 5 px tick and then rotated 45°.
            ' ResetTransform is required; without it the next label's translation and rotation
            ' would add to this one.
            gr.TranslateTransform(x2 + 10, y + 10)

            gr.RotateTransform(45)
            gr.DrawString(xLabels(x), labelFont, Brushes.Black, 0, 0)
            gr.ResetTransform()
        Next

        'Draw a title string
        y = 7
        ' The title sits at a fixed 260 px offset from the plot's left edge and is not centred.
        x1 = CInt(bm_left + 260)
        gr.DrawString(graphTitle, largeLabelFont, Brushes.Black, x1, y)

        'Draw legends
        If drawPoints Then
            ' The legend entries sit at fixed offsets (5, 50 and 115 px from bm_left) along the
            ' top margin and use solid swatches rather than the gradient fills of the plot.
            If Not IsNothing(bs) Then
                y = 10
                x1 = CInt(bm_left + 20)
                gr.DrawString("BS", labelFont, Brushes.Black, x1, y)
                y += 1
                x1 = CInt(bm_left + 5)
                gr.FillEllipse(solidBrushBS, x1, y, 10, 10)
                gr.DrawEllipse(Pens.Brown, x1, y, 10, 10)

            End If
            If Not IsNothing(bsDisp) Then
                y = 10
                x1 = CInt(bm_left + 65)
                gr.DrawString("BS Disp", labelFont, Brushes.Black, x1, y)
                y += 1
                x1 = CInt(bm_left + 50)
                gr.FillEllipse(solidBrushBSDisp, x1, y, 10, 10)
                gr.DrawEllipse(Pens.Green, x1, y, 10, 10)

            End If
            If Not IsNothing(disp) Then
                y = 10
                x1 = CInt(bm_left + 130)
                gr.DrawString("Disp", labelFont, Brushes.Black, x1, y)
                y += 1
                x1 = CInt(bm_left + 115)
                gr.FillEllipse(solidBrushDisp, x1, y, 10, 10)
                gr.DrawEllipse(Pens.Blue, x1, y, 10, 10)

            End If
        End If

        ' The bitmap is returned to the caller; the Graphics object, fonts and brushes are released here.
        DrawStackedEEIntervalRatioGraph = bm
        gr.Dispose()
        solidBrushWS.Dispose()
        solidBrushBS.Dispose()
        solidBrushBSDisp.Dispose()
        solidBrushDisp.Dispose()
        largeLabelFont.Dispose()
        labelFont.Dispose()
        labelFontUnderline.Dispose()
        titleFont.Dispose()

    End Function

#End Region

#End Region

End Module
