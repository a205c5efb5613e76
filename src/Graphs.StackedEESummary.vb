' Renders a bitmap of stacked panels, one per base factor, where each species slot shows a bar
' from the fifth to the ninety-fifth percentile for each result set passed in, plus a horizontal
' mark at the base-run value. For each panel, the vertical range is gathered from all present
' sets, padded, and optionally moved to log10 units. The bars, the base-run marks and the YAxis
' call all use that one value-to-row mapping. Within a slot, bars are placed side by side in the
' order bs, bsDisp, disp, counting only the sets that are not Nothing. Rotated species labels, the
' title and an optional legend are drawn last, and the drawing objects are disposed before the
' bitmap is returned.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Module Graphs

    ''' <summary>
    ''' Returns Nothing when the bitmap leaves no plot area, which happens when bmWidth is 75 or
    ''' less or bmHeight is 113 or less, given the 50 px left margin, 25 px right margin, 33 px top
    ''' and 80 px bottom reserve. Only element 0 of each result array is read, and its percentile
    ''' tables are indexed by species and then by factor.
    ''' </summary>
    Public Function DrawStackedEESummaryGraph(ByVal graphTitle As String, ByVal xAxisLabel As String, ByVal yAxisLabel As String, ByVal xLabels As String(),
                                      ByVal bs As ErrEstResultsType(), ByVal bsDisp As ErrEstResultsType(),
                                      ByVal disp As ErrEstResultsType(), ByVal factor As Integer, ByVal bmWidth As Integer, ByVal bmHeight As Integer,
                                      Optional ByVal drawPoints As Boolean = False, Optional ByVal drawLines As Boolean = False, Optional ByVal logScale As Boolean = False) As Bitmap
        '
        '  creates stacked boxplots of error estimation results
        '  one panel per factor, each panel can hold multiple boxplots
        '
        Dim leftMargin As Single = 50
        Dim graphRight As Single = bmWidth - 25
        Dim graphTop As Single
        Dim graphBottom As Single

        Dim xPos As Integer
        Dim yPos As Integer
        Dim ptBottom As Point
        Dim pointSize As Short
        Dim numFactors As Byte
        Dim minPct1 As Single
        Dim maxPct1 As Single
        Dim ptTop1 As Integer
        Dim ptBottom1 As Integer
        Dim index1 As Integer
        Dim combMinVal As Single
        Dim combMaxVal As Single
        Dim ptSpacer As Single
        Dim scaleFactor As Single
        Dim boxWidth As Single
        Dim index2 As Byte
        Dim index3 As Short
        Dim labelHeight As Single
        Dim xPosStart As Integer
        Dim baseValue As Single
        Dim labelHeaderPos As Single
        Dim labelBottom As Single
        Dim factorCount As Integer
        Dim xPosEnd As Integer
        Dim xValSpacer As Single
        Dim bitmap1 As Bitmap
        Dim g As Graphics
        Dim usableGraphHeight As Single
        Dim usableGraphWidth As Single
        Dim bgcolor As SolidBrush
        Dim bsColor As SolidBrush
        Dim disp2Color As SolidBrush
        Dim dispColor As SolidBrush

        Dim axisFont As Font
        Dim axisFontUnderline As Font
        Dim titleFont As Font
        Dim titleFontBold As Font
        '
        '  identify the graph area
        '
        If graphRight <= leftMargin Then
            Return Nothing
        End If
        graphTop = 33
        graphBottom = bmHeight - 80
        If graphBottom <= graphTop Then
            Return Nothing
        End If
        usableGraphWidth = graphRight - leftMargin
        usableGraphHeight = graphBottom - graphTop
        ' When all three sets are Nothing, the result is a framed empty plot captioned (No Data)
        ' rather than Nothing. At that point only the title font and background brush exist, so
        ' only those two are disposed in that branch.
        Dim noData As Boolean = IsNothing(bs) AndAlso IsNothing(bsDisp) AndAlso IsNothing(disp)
        bitmap1 = New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(bitmap1)
        g.Clear(Color.White)
        bgcolor = New SolidBrush(Color.WhiteSmoke)
        titleFont = New Font("Arial", 12, GraphicsUnit.Pixel)
        If noData Then
            Dim textY As Integer = 7
            Dim textX As Integer = leftMargin + usableGraphWidth / 2 - g.MeasureString("(No Data)", titleFont).Width / 2
            g.DrawString("(No Data)", titleFont, Brushes.Black, textX, textY)
            g.DrawRectangle(Pens.Black, leftMargin, graphTop, usableGraphWidth, usableGraphHeight)
            DrawStackedEESummaryGraph = bitmap1
            g.Dispose()
            titleFont.Dispose()
            bgcolor.Dispose()
            Exit Function
        End If
        g.SmoothingMode = SmoothingMode.Default
        axisFont = New Font("Arial", 10, GraphicsUnit.Pixel)
        axisFontUnderline = New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        titleFontBold = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        bsColor = New SolidBrush(Color.Goldenrod)
        disp2Color = New SolidBrush(Color.FromArgb(128, Color.Green))
        dispColor = New SolidBrush(Color.FromArgb(128, Color.Blue))
        ptBottom = New Point
        ' The panel count comes from configuration. Each panel is 10 px shorter than an even share
        ' of the plot height, and consecutive panels start labelHeight + 12 px apart. Example:
        ' bmHeight 593 gives a 480 px plot, so 4 factors give 110 px panels starting at rows 33,
        ' 155, 277 and 399.
        numFactors = cfg("numBaseFactors").Value
        labelHeight = (usableGraphHeight / numFactors) - 10
        ' The factor parameter serves as the panel counter and is the second index into every
        ' percentile table, base-run table and factor-name row below.
        For factor = 0 To cfg("numBaseFactors").Value - 1
            labelHeaderPos = graphTop + (factor * labelHeight) + (factor * 12)
            labelBottom = labelHeaderPos + labelHeight
            g.FillRectangle(bgcolor, leftMargin, labelHeaderPos, usableGraphWidth, labelHeight)
            g.FillRectangle(bgcolor, leftMargin, labelHeaderPos, usableGraphWidth, labelHeight)
            factorCount = 0
            '
            '  scale the vertical
            '
            combMinVal = 9999
            combMaxVal = -9999
            For index1 = 0 To numModSpecies - 1
                If Not IsNothing(bs) Then
                    factorCount = factorCount + 1
                    If bs(0).fifthPercentile(index1, factor) < combMinVal Then combMinVal = bs(0).fifthPercentile(index1, factor)
                    If bs(0).ninetyfifthPercentile(index1, factor) > combMaxVal Then combMaxVal = bs(0).ninetyfifthPercentile(index1, factor)
                End If
                If Not IsNothing(bsDisp) Then
                    factorCount = factorCount + 1
                    If bsDisp(0).fifthPercentile(index1, factor) < combMinVal Then combMinVal = bsDisp(0).fifthPercentile(index1, factor)
                    If bsDisp(0).ninetyfifthPercentile(index1, factor) > combMaxVal Then combMaxVal = bsDisp(0).ninetyfifthPercentile(index1, factor)
                End If
                If Not IsNothing(disp) Then
                    factorCount = factorCount + 1
                    If disp(0).fifthPercentile(index1, factor) < combMinVal Then combMinVal = disp(0).fifthPercentile(index1, factor)
                    If disp(0).ninetyfifthPercentile(index1, factor) > combMaxVal Then combMaxVal = disp(0).ninetyfifthPercentile(index1, factor)
                End If
            Next index1
            '
            '  pad the axis range by 10% on both ends
            '
            combMinVal = combMinVal - (combMaxVal - combMinVal) * 0.1
            combMaxVal = combMaxVal + (combMaxVal - combMinVal) * 0.1
            If combMinVal > combMaxVal Then noData = True
            ' The axis floor is clamped to 0.00005 before log10, while bar ends and base values
            ' are clamped to 0.0001 below, so any clamped value sits at or above the panel floor.
            If logScale Then
                If combMinVal < 0.00005 Then combMinVal = 0.00005
                combMinVal = Math.Log10(combMinVal)
                combMaxVal = Math.Log10(combMaxVal)
            End If
            ' Every value maps to a row by labelBottom - (v - combMinVal) / scaleFactor *
            ' labelHeight, so combMinVal lands on the panel bottom and combMaxVal on its top, in
            ' log10 units when logScale is set.
            scaleFactor = combMaxVal - combMinVal
            '
            '  now have the count of total boxplots drawn - determine the box width
            '
            pointSize = xLabels.Length
            factorCount = factorCount / pointSize
            xValSpacer = usableGraphWidth / pointSize
            boxWidth = (xValSpacer / factorCount) - 4
            If boxWidth > 20 Then boxWidth = 20
            If boxWidth < 1 Then boxWidth = 1
            index3 = 0
            index2 = 0
            ' Each slot centre lies half a slot in from the slot's left edge, where the grey
            ' separator goes; in the example, slot 0 is at 50 + 18.125, stored as 68. The slot
            ' index also selects the species row in the percentile and base-run tables.
            For index As Short = 0 To pointSize - 1
                xPos = leftMargin + ((index + 1) * xValSpacer) - (xValSpacer / 2)
                g.DrawLine(Pens.LightGray, xPos - (xValSpacer / 2), labelBottom, xPos - (xValSpacer / 2), labelHeaderPos)
                index2 = 0
                If Not IsNothing(bs) Then
                    index2 = index2 + 1
                    ' Bars are centred as a group on the slot centre: one straddles it, two sit
                    ' either side of it, and three span 1.5 widths each way. index2 is this set's
                    ' position among the present sets, so bsDisp takes the first position when bs
                    ' is Nothing. Any other factorCount keeps the previous x range.
                    If factorCount = 1 And index2 = 1 Then
                        xPosStart = xPos - boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 0.5
                    ElseIf factorCount = 2 And index2 = 1 Then
                        xPosStart = xPos - boxWidth
                        xPosEnd = xPos
                    ElseIf factorCount = 2 And index2 = 2 Then
                        xPosStart = xPos
                        xPosEnd = xPos + boxWidth
                    ElseIf factorCount = 3 And index2 = 1 Then
                        xPosStart = xPos - boxWidth * 1.5
                        xPosEnd = xPos - boxWidth * 0.5
                    ElseIf factorCount = 3 And index2 = 2 Then
                        xPosStart = xPos - boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 0.5
                    ElseIf factorCount = 3 And index2 = 3 Then
                        xPosStart = xPos + boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 1.5
                    End If
                    If logScale Then
                        minPct1 = bs(0).fifthPercentile(index, factor)
                        maxPct1 = bs(0).ninetyfifthPercentile(index, factor)
                        ' The floor of 0.0001 keeps zero and negative values away from Math.Log10.
                        If minPct1 < 0.0001 Then minPct1 = 0.0001
                        If maxPct1 < 0.0001 Then maxPct1 = 0.0001
                        ptTop1 = labelBottom - ((Math.Log10(minPct1) - combMinVal) / scaleFactor * labelHeight)
                        ptBottom1 = labelBottom - ((Math.Log10(maxPct1) - combMinVal) / scaleFactor * labelHeight)
                    Else
                        ' ptTop1 comes from the fifth percentile and has the larger row number,
                        ' because rows grow downward; the rectangle therefore starts at ptBottom1
                        ' and extends down by the difference. Example: with range 1 to 13.1,
                        ' labelBottom 143 and labelHeight 110, the value 12 maps to row 43 and the
                        ' value 2 maps to row 134, giving a 91 px bar.
                        ptTop1 = labelBottom - ((bs(0).fifthPercentile(index, factor) - combMinVal) / scaleFactor * labelHeight)
                        ptBottom1 = labelBottom - ((bs(0).ninetyfifthPercentile(index, factor) - combMinVal) / scaleFactor * labelHeight)
                    End If
                    ' A zero-height range is drawn as a solid fill with an outline, because
                    ' LinearGradientBrush cannot be built from a rectangle of zero height.
                    If ptTop1 - ptBottom1 <> 0 Then
                        Dim rect1 As Rectangle = New Rectangle(xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                        ' The gradient runs left to right, and the triangular blend focused at 0.5
                        ' puts the lighter colour at the bar's centre, fading to the darker colour
                        ' at both sides.
                        Dim gradientBrush1 As LinearGradientBrush = New LinearGradientBrush(rect1, Color.DarkGoldenrod, Color.Gold, 0.0F, False)
                        gradientBrush1.SetBlendTriangularShape(0.5F, 1.0F)
                        g.FillRectangle(gradientBrush1, rect1)
                        gradientBrush1.Dispose()
                    Else
                        g.FillRectangle(bsColor, xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                        g.DrawRectangle(Pens.Brown, xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                    End If
                End If
                ' The bsDisp and disp blocks repeat the bs steps in green and blue, so any change
                ' to placement or scaling must be made in all three.
                If Not IsNothing(bsDisp) Then
                    index2 = index2 + 1
                    If factorCount = 1 And index2 = 1 Then
                        xPosStart = xPos - boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 0.5
                    ElseIf factorCount = 2 And index2 = 1 Then
                        xPosStart = xPos - boxWidth
                        xPosEnd = xPos
                    ElseIf factorCount = 2 And index2 = 2 Then
                        xPosStart = xPos
                        xPosEnd = xPos + boxWidth
                    ElseIf factorCount = 3 And index2 = 1 Then
                        xPosStart = xPos - boxWidth * 1.5
                        xPosEnd = xPos - boxWidth * 0.5
                    ElseIf factorCount = 3 And index2 = 2 Then
                        xPosStart = xPos - boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 0.5
                    ElseIf factorCount = 3 And index2 = 3 Then
                        xPosStart = xPos + boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 1.5
                    End If
                    If logScale Then
                        minPct1 = bsDisp(0).fifthPercentile(index, factor)
                        maxPct1 = bsDisp(0).ninetyfifthPercentile(index, factor)
                        If minPct1 < 0.0001 Then minPct1 = 0.0001
                        If maxPct1 < 0.0001 Then maxPct1 = 0.0001
                        ptTop1 = labelBottom - ((Math.Log10(minPct1) - combMinVal) / scaleFactor * labelHeight)
                        ptBottom1 = labelBottom - ((Math.Log10(maxPct1) - combMinVal) / scaleFactor * labelHeight)
                    Else
                        ptTop1 = labelBottom - ((bsDisp(0).fifthPercentile(index, factor) - combMinVal) / scaleFactor * labelHeight)
                        ptBottom1 = labelBottom - ((bsDisp(0).ninetyfifthPercentile(index, factor) - combMinVal) / scaleFactor * labelHeight)
                    End If
                    If ptTop1 - ptBottom1 <> 0 Then
                        Dim rect2 As Rectangle = New Rectangle(xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                        Dim gradientBrush2 As LinearGradientBrush = New LinearGradientBrush(rect2, Color.Green, Color.LightGreen, 0.0F, False)
                        gradientBrush2.SetBlendTriangularShape(0.5F, 1.0F)
                        g.FillRectangle(gradientBrush2, rect2)
                        gradientBrush2.Dispose()
                    Else
                        g.FillRectangle(disp2Color, xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                        g.DrawRectangle(Pens.Green, xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                    End If
                End If
                If Not IsNothing(disp) Then
                    index2 = index2 + 1
                    If factorCount = 1 And index2 = 1 Then
                        xPosStart = xPos - boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 0.5
                    ElseIf factorCount = 2 And index2 = 1 Then
                        xPosStart = xPos - boxWidth
                        xPosEnd = xPos
                    ElseIf factorCount = 2 And index2 = 2 Then
                        xPosStart = xPos
                        xPosEnd = xPos + boxWidth
                    ElseIf factorCount = 3 And index2 = 1 Then
                        xPosStart = xPos - boxWidth * 1.5
                        xPosEnd = xPos - boxWidth * 0.5
                    ElseIf factorCount = 3 And index2 = 2 Then
                        xPosStart = xPos - boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 0.5
                    ElseIf factorCount = 3 And index2 = 3 Then
                        xPosStart = xPos + boxWidth * 0.5
                        xPosEnd = xPos + boxWidth * 1.5
                    End If
                    If logScale Then
                        minPct1 = disp(0).fifthPercentile(index, factor)
                        maxPct1 = disp(0).ninetyfifthPercentile(index, factor)
                        If minPct1 < 0.0001 Then minPct1 = 0.0001
                        If maxPct1 < 0.0001 Then maxPct1 = 0.0001
                        ptTop1 = labelBottom - ((Math.Log10(minPct1) - combMinVal) / scaleFactor * labelHeight)
                        ptBottom1 = labelBottom - ((Math.Log10(maxPct1) - combMinVal) / scaleFactor * labelHeight)
                    Else
                        ptTop1 = labelBottom - ((disp(0).fifthPercentile(index, factor) - combMinVal) / scaleFactor * labelHeight)
                        ptBottom1 = labelBottom - ((disp(0).ninetyfifthPercentile(index, factor) - combMinVal) / scaleFactor * labelHeight)
                    End If
                    If ptTop1 - ptBottom1 <> 0 Then
                        Dim rect3 As Rectangle = New Rectangle(xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                        Dim gradientBrush3 As LinearGradientBrush = New LinearGradientBrush(rect3, Color.Blue, Color.LightBlue, 0.0F, False)
                        gradientBrush3.SetBlendTriangularShape(0.5F, 1.0F)
                        g.FillRectangle(gradientBrush3, rect3)
                        gradientBrush3.Dispose()
                    Else
                        g.FillRectangle(dispColor, xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                        g.DrawRectangle(Pens.Blue, xPosStart, ptBottom1, xPosEnd - xPosStart, ptTop1 - ptBottom1)
                    End If
                End If
                ' The title test picks the run for the base-run mark here and for the factor-name
                ' row below, so both follow the same run. Run numbers are 1-based, hence the - 1.
                baseValue = 0
                If graphTitle.Contains("Constrained") Then
                    baseValue = base(constrainedBaseRun - 1).speciesFactors(index, factor)
                Else
                    baseValue = base(selectedBootBaseRun - 1).speciesFactors(index, factor)
                End If
                If logScale Then
                    If baseValue < 0.0001 Then baseValue = 0.0001
                    yPos = labelBottom - ((Math.Log10(baseValue) - combMinVal) / scaleFactor * labelHeight)
                Else
                    yPos = labelBottom - ((baseValue - combMinVal) / scaleFactor * labelHeight)
                End If
                ' The mark spans the whole slot less 2 px at each end, so it crosses every bar in
                ' the slot. The panel border is drawn after the mark so the frame stays on top.
                xPosStart = xPos - (xValSpacer / 2) + 2
                xPosEnd = xPos + (xValSpacer / 2) - 2
                g.DrawLine(Pens.Black, xPosStart, yPos, xPosEnd, yPos)
                g.DrawRectangle(Pens.Black, leftMargin, labelHeaderPos, usableGraphWidth, labelHeight)
            Next index
            ' Each panel is captioned with its own factor name, taken from the column for this
            ' factor in the chosen run's row.
            If graphTitle.Contains("Constrained") Then
                yAxisLabel = dtFactorNames.Rows(constrainedBaseRun - 1).Item(factor)
            Else
                yAxisLabel = dtFactorNames.Rows(selectedBootBaseRun - 1).Item(factor)
            End If
            ' The two calls differ only in the tenth argument, which follows logScale. combMinVal
            ' and combMaxVal are already in log10 units when that flag is true.
            If logScale = True Then
                YAxis(g, leftMargin, labelBottom, labelHeaderPos, combMinVal, combMaxVal, Color.Black, yAxisLabel, True, True, False, True, 4, 8, False)
            Else
                YAxis(g, leftMargin, labelBottom, labelHeaderPos, combMinVal, combMaxVal, Color.Black, yAxisLabel, True, True, False, False, 4, 8, False)
            End If
        Next factor
        ' Labels reuse the panels' slot width, so each tick lines up under its bars. Each label is
        ' drawn in a frame shifted just below the plot and turned 45 degrees, and ResetTransform
        ' restores plain coordinates before the next label and the title.
        pointSize = xLabels.Length
        ptSpacer = usableGraphWidth / pointSize
        For index As Short = 0 To pointSize - 1
            xPos = leftMargin + ((index + 1) * ptSpacer) - (ptSpacer / 2)
            g.DrawLine(Pens.Black, CSng(xPos), graphBottom, CSng(xPos), graphBottom + 5)
            xPosStart = xPos - g.MeasureString("X", axisFont).Height / 2
            ptTop1 = graphBottom - 6
            g.TranslateTransform(xPosStart + 10, ptTop1 + 10)
            g.RotateTransform(45)
            g.DrawString(xLabels(index), axisFont, Brushes.Black, 0, 0)
            g.ResetTransform()
        Next index
        yPos = 7
        ' The title starts at a fixed 260 px past the margin, unlike the centred (No Data)
        ' caption.
        xPos = leftMargin + 260
        g.DrawString(graphTitle, titleFont, Brushes.Black, xPos, yPos)
        ' Legend entries appear only for the sets passed in. They use the solid translucent
        ' brushes rather than the bar gradients, and sit at fixed x offsets, so a missing set
        ' leaves a gap.
        If drawPoints Then
            If Not IsNothing(bs) Then
                yPos = 10
                xPos = leftMargin + 20
                g.DrawString("BS", axisFont, Brushes.Black, xPos, yPos)
                yPos = yPos + 1
                xPos = leftMargin + 5
                g.FillRectangle(bsColor, xPos, yPos, 10, 10)
                g.DrawRectangle(Pens.Brown, xPos, yPos, 10, 10)
            End If
            If Not IsNothing(bsDisp) Then
                yPos = 10
                xPos = leftMargin + 65
                g.DrawString("BS Disp", axisFont, Brushes.Black, xPos, yPos)
                yPos = yPos + 1
                xPos = leftMargin + 50
                g.FillRectangle(disp2Color, xPos, yPos, 10, 10)
                g.DrawRectangle(Pens.Green, xPos, yPos, 10, 10)
            End If
            If Not IsNothing(disp) Then
                yPos = 10
                xPos = leftMargin + 130
                g.DrawString("Disp", axisFont, Brushes.Black, xPos, yPos)
                yPos = yPos + 1
                xPos = leftMargin + 115
                g.FillRectangle(dispColor, xPos, yPos, 10, 10)
                g.DrawRectangle(Pens.Blue, xPos, yPos, 10, 10)
            End If
            ' The Base Run entry shows whenever the legend does, as a 10 px black line matching
            ' the slot marks.
            yPos = 10
            xPos = leftMargin + 180
            g.DrawString("Base Run", axisFont, Brushes.Black, xPos, yPos)
            yPos = 16
            xPos = leftMargin + 175
            g.DrawLine(Pens.Black, xPos - 10, yPos, xPos, yPos)
        End If
        ' The caller owns the returned bitmap. The Graphics object, fonts and brushes are disposed here.
        DrawStackedEESummaryGraph = bitmap1
        g.Dispose()
        axisFont.Dispose()
        axisFontUnderline.Dispose()
        titleFont.Dispose()
        titleFontBold.Dispose()
        bgcolor.Dispose()
        bsColor.Dispose()
        disp2Color.Dispose()
        dispColor.Dispose()

    End Function

End Module
