' Renders stacked panel charts into a new bitmap, one panel per factor, with the number of factors
' read from cfg("numBaseFactors"). Inside each panel, each species gets an x slot. A tan box spans
' the 5th to 95th percentile values held in disp(0) or bsDisp(0), and a square marker shows the
' value from base(currentRun - 1) for that species and factor. The first function plots
' concentrations on a log10 scale that is fitted separately to each panel. The second plots each
' species' share of its total across factors on a fixed 0–100 scale. Both use the same margins,
' panel spacing, rotated factor and species labels, title and legend, and they return Nothing when
' the bitmap is too small or an axis range is zero.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Module Graphs

    ''' <summary>
    ''' Builds the concentration version of the chart. It returns Nothing when bmWidth is 120 or
    ''' less, when bmHeight is 120 or less, or when any panel's log range comes out as zero.
    ''' Otherwise it returns the bitmap, which this function does not dispose.
    ''' </summary>
    Function DrawStackedBaseDispConcGraph(ByRef base() As baseResultsType, ByVal currentRun As Integer, ByVal title0 As String, ByVal bmWidth As Integer, ByVal bmHeight As Integer) As System.Drawing.Bitmap

        Dim bm As Drawing.Bitmap
        Dim gr As Drawing.Graphics

        Dim leftMargin As Single = 60
        Dim rightMargin As Single = bmWidth - 60
        Dim topMargin, bottomMargin As Single
        Dim lenX, lenY, beginY, numSpacingBars, charHeight, indexCount As Single
        Dim numGroups As Short
        Dim i As Integer
        Dim brush, brushBlack, brushForeground, brushRed, brushGreen, brushLightGrey, brushTan As Drawing.SolidBrush
        Dim pen, penBlue, penGreen As Drawing.Pen
        Dim font, bsFont, titleFont, errorFont, underlineFont As Drawing.Font
        Dim stringSize As Drawing.SizeF
        Dim yMin, yMax, yMinP, yMaxP As Double
        Dim yAxisRange, yAxisRangeP As Single
        Dim xPercent, yPercent As Single
        Dim j As Integer
        Dim numBaseFactors As Byte
        Dim xMin, xMax As Single
        Dim valuesMat(,) As Double
        Dim factorScale As Single
        Dim valuesVec() As Double
        Dim halfWidth As Short
        Dim axisHalfWidth As Short
        Dim barHeight As Single
        Dim centerX As Single
        Dim numGroup As Integer
        Dim t, numBars As Short
        Dim numSba, numBarsWithinGroup As Integer
        Dim tint As Short
        Dim x0, x3, y0, y2, y3, yAxisMin, yAxisMax, y1 As Single
        Dim xOffset, yOffset As Single
        Dim fontSize As SizeF
        Dim numSes As Short
        Dim groupNames() As String
        Dim titleNames() As String
        Dim rectInset As Object

        ' With bmWidth = 120, rightMargin is 60, which equals leftMargin, so no plot width
        ' remains.
        If rightMargin <= leftMargin Then
            DrawStackedBaseDispConcGraph = Nothing
            Exit Function
        End If
        topMargin = 40
        bottomMargin = bmHeight - 80
        If bottomMargin <= topMargin Then
            DrawStackedBaseDispConcGraph = Nothing
            Exit Function
        End If
        lenX = rightMargin - leftMargin
        lenY = bottomMargin - topMargin

        ' The bitmap is created only after both margin checks pass, so the early exits above
        ' allocate nothing.
        bm = New Drawing.Bitmap(bmWidth, bmHeight, Drawing.Imaging.PixelFormat.Format32bppArgb)
        gr = Drawing.Graphics.FromImage(bm) '; // creates a new graphics object tied to the bitmap. 

        gr.Clear(Color.White) '; // clears the bitmap
        brushForeground = New Drawing.SolidBrush(Color.WhiteSmoke)
        gr.SmoothingMode = SmoothingMode.Default
        font = New Drawing.Font("Arial", 12, GraphicsUnit.Pixel)
        bsFont = New Drawing.Font("Arial", 11, GraphicsUnit.Pixel)
        underlineFont = New Drawing.Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        titleFont = New Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        pen = New Drawing.Pen(Color.Black)
        brush = New Drawing.SolidBrush(Color.Blue)
        penBlue = New Drawing.Pen(Color.Blue)
        brushRed = New Drawing.SolidBrush(Color.Red)
        brushGreen = New Drawing.SolidBrush(Color.LightGreen)
        penGreen = New Drawing.Pen(Color.Green)
        brushTan = New Drawing.SolidBrush(Color.Wheat)

        ' currentRun is 1-based, and j is the matching index into base.
        j = currentRun - 1

        groupNames = modSpeciesNames
        numGroups = groupNames.Length
        ' The species name list sets the x slots. For example, bmWidth = 800 gives lenX = 680.
        ' With 17 species each slot is 40 px wide, which gives axisHalfWidth = 10 (the marker side
        ' length) and halfWidth = 5. Very narrow slots still get a marker at least 4 px wide.
        numSpacingBars = lenX / numGroups
        axisHalfWidth = numSpacingBars / 4
        If axisHalfWidth < 4 Then
            axisHalfWidth = 4
        End If
        halfWidth = axisHalfWidth \ 2
        numBaseFactors = cfg("numBaseFactors").Value
        ' Each panel is the plot height divided by the factor count, less a 12 px gap. For
        ' example, bmHeight = 600 gives lenY = 480, and 4 factors give 120 - 12 = 108 px per
        ' panel.
        barHeight = (bottomMargin - topMargin) / numBaseFactors - 12

        titleNames = New String() {title0}

        yMinP = 0
        yMaxP = 100

        ' An inset of 0 makes the markers below the full axisHalfWidth square.
        rectInset = 0
        ' yMin and yMax are reset to wide sentinels for each factor, so every panel gets its own
        ' concentration scale.
        For groupNum As Integer = 0 To CInt(cfg("numBaseFactors").Value - 1)
            yMax = -99999
            yMin = 99999
            ' set pixel coordinates of bar
            yOffset = topMargin + groupNum * barHeight + groupNum * 12
            yPercent = yOffset + barHeight
            gr.FillRectangle(brushForeground, leftMargin, yOffset, lenX, barHeight)

            ' Only columns 1 (5th percentile) and 3 (95th percentile) carry data; the other
            ' columns are filled with missingValue. The arrays are re-sized for every panel.
            ReDim valuesMat(numModSpecies - 1, 4)
            ReDim valuesVec(numModSpecies - 1)

            For i = 0 To numModSpecies - 1
                valuesMat(i, 0) = missingValue
                valuesMat(i, 1) = disp(0).fifthPercentile(i, groupNum)
                valuesMat(i, 2) = missingValue
                valuesMat(i, 3) = disp(0).ninetyfifthPercentile(i, groupNum)
                valuesMat(i, 4) = missingValue
                ' The panel range covers both percentile bounds and the run's own values, so boxes
                ' and markers share one scale.
                If valuesMat(i, 1) < yMin Then yMin = valuesMat(i, 1)
                If valuesMat(i, 3) > yMax Then yMax = valuesMat(i, 3)

                If groupNum >= 0 Then
                    valuesVec(i) = base(j).speciesFactors(i, groupNum)
                    If valuesVec(i) < yMin Then yMin = valuesVec(i)
                    If valuesVec(i) > yMax Then yMax = valuesVec(i)

                Else
                    valuesVec(i) = missingValue
                End If
            Next i

            ' Now start plotting base run bar
            yMin = yMin - (yMax - yMin) * 0.1
            yMax = yMax + (yMax - yMin) * 0.1
            ' Padding can push yMin to zero or below, so it is floored before Log10 to keep the
            ' lower bound finite.
            If yMin < 0.00005 Then
                yMin = 0.00005
            End If
            yMin = System.Math.Log10(yMin)
            yMax = System.Math.Log10(yMax)
            yAxisRange = yMax - yMin
            yAxisRangeP = yMaxP - yMinP

            ' A zero range would make the pixel mapping below divide by zero, so the whole chart
            ' is abandoned instead.
            If yAxisRange = 0 OrElse yAxisRangeP = 0 Then
                DrawStackedBaseDispConcGraph = Nothing
                Exit Function
            End If

            For t = 0 To numGroups - 1
                ' set pixel coordinates of bars and check for min and max

                If valuesMat(t, 2) < 0.0001 Then
                    valuesMat(t, 2) = 0.0001
                End If

                ' For slots up to 200 px, the box covers the middle half of the slot. For a 40 px
                ' slot at t = 0, that is xMin = 60 + 40 - 30 = 70 and xMax = 90. Wider slots get a
                ' fixed 100 px box centred in the slot.
                If numSpacingBars <= 200 Then
                    xMin = leftMargin + (t + 1) * numSpacingBars - numSpacingBars * 0.75
                    xMax = xMin + numSpacingBars / 2
                Else
                    x3 = leftMargin + (t + 1) * numSpacingBars - numSpacingBars / 2
                    xMin = x3 - 50
                    xMax = xMin + 100
                End If

                ' Values are floored at 0.0001 so Log10 stays defined for zero or negative
                ' percentiles.
                If valuesMat(t, 1) < 0.0001 Then
                    valuesMat(t, 1) = 0.0001
                End If
                If valuesMat(t, 3) < 0.0001 Then
                    valuesMat(t, 3) = 0.0001
                End If
                ' Maps a value to pixels as the fraction of the log range times barHeight,
                ' measured up from the panel bottom. y0 is the 5th-percentile edge and y1 the
                ' 95th, so y0 - y1 is the box height.
                y0 = yPercent - (log10(valuesMat(t, 1)) - yMin) / yAxisRange * barHeight
                y1 = yPercent - (log10(valuesMat(t, 3)) - yMin) / yAxisRange * barHeight

                ' Plot base bars
                gr.FillRectangle(brushTan, xMin, y1, (xMax - xMin), (y0 - y1))
                gr.DrawRectangle(Drawing.Pens.Brown, xMin, y1, (xMax - xMin), (y0 - y1))
            Next t

            ' Species whose run value equals -999 get no marker.
            For t = 0 To numModSpecies - 1
                ' Now plot fpeak or constrained (base solid) run bar
                If valuesVec(t) <> -999 Then
                    ' Markers sit at the centre of each species slot, which is also the centre of
                    ' the tan box.
                    centerX = leftMargin + (t + 1) * numSpacingBars - numSpacingBars / 2
                    If valuesVec(t) < 0.0001 Then
                        valuesVec(t) = 0.0001
                    End If

                    y1 = yPercent - (log10(valuesVec(t)) - yMin) / yAxisRange * barHeight

                    ' Titles beginning with "Fpeak" or "Constrained" get tan markers. All other
                    ' titles get the blue brush.
                    If (titleNames(0).StartsWith("Fpeak") Or titleNames(0).StartsWith("Constrained")) Then
                        gr.FillRectangle(brushTan, centerX - halfWidth + rectInset, y1 - halfWidth + rectInset, axisHalfWidth - rectInset * 2, axisHalfWidth - rectInset * 2)
                    Else
                        gr.FillRectangle(brush, centerX - halfWidth + rectInset, y1 - halfWidth + rectInset, axisHalfWidth - rectInset * 2, axisHalfWidth - rectInset * 2)
                    End If
                End If
            Next t

            ' y2 serves here as an x position, 4 px from the left edge of the bitmap.
            y2 = leftMargin - 56

            stringSize = gr.MeasureString(dtFactorNames.Rows(currentRun - 1)(groupNum), font)
            ' Text rotated by -90 degrees runs upward from its origin. Starting half the text
            ' width below the panel midpoint therefore centres the factor name vertically.
            y1 = yPercent - (yPercent - yOffset) / 2 + (stringSize.Width / 2)
            gr.TranslateTransform(y2, y1)
            'Then, use the ResetTransform method to restore the transformed (translated, rotated, scaled, or sheared) coordinate system to its default, untransformed state.  It does NOT restore any graphics state that was previously saved using the Save or BeginContainer method.
            gr.RotateTransform(-90.0)
            gr.DrawString(dtFactorNames.Rows(currentRun - 1)(groupNum), font, Brushes.Black, 0, 0)
            gr.ResetTransform()

            ' On the right side the text is rotated +90 degrees and runs downward, so it starts
            ' half its width above the midpoint.
            y2 = rightMargin + 54
            stringSize = gr.MeasureString(dtFactorNames.Rows(currentRun - 1)(groupNum), font)
            y1 = yPercent - (yPercent - yOffset) / 2 - (stringSize.Width / 2)
            gr.TranslateTransform(y2, y1)
            gr.RotateTransform(90.0)
            gr.DrawString(dtFactorNames.Rows(currentRun - 1)(groupNum), font, Brushes.Black, 0, 0)
            gr.ResetTransform()

            ' The log10 bounds are passed, not the raw concentrations, together with the panel's
            ' bottom and top edges.
            YAxis(gr, leftMargin, yPercent, yOffset, yMin, yMax, Color.Black, "Concentration", True, True, False, True, 4, 8, False)

            ' The border is drawn after the boxes and markers, so it sits on top of them.
            gr.DrawRectangle(pen, leftMargin, yOffset, lenX, barHeight)
        Next groupNum

        ' The last panel's bottom edge is topMargin + lenY - 12, which equals bottomMargin - 12.
        ' The ticks and species names therefore attach to that edge.
        bottomMargin = bottomMargin - 12
        For t = 1 To numGroups
            x0 = leftMargin + t * numSpacingBars - numSpacingBars / 2
            ' The tick is axisHalfWidth long and is centred on the panel edge at each slot centre.
            gr.DrawLine(pen, x0, bottomMargin - halfWidth, x0, bottomMargin + halfWidth)
            xOffset = x0
            stringSize = gr.MeasureString("X", bsFont)
            x0 = xOffset - (stringSize.Height / 2)
            y2 = bottomMargin - 16
            gr.TranslateTransform(x0 + 10, y2 + 20)
            ' Species names are turned 45 degrees so long names in narrow slots do not run into
            ' each other.
            gr.RotateTransform(45.0)
            gr.DrawString(groupNames(t - 1), bsFont, Brushes.Black, 0, 0)
            gr.ResetTransform()
        Next t

        y3 = 9
        x0 = leftMargin + lenX / 2
        stringSize = gr.MeasureString(titleNames(0), font)
        ' The title is centred over the plot and then shifted 50 px left.
        xOffset = x0 - (stringSize.Width / 2) - 50
        gr.DrawString(titleNames(0), font, Brushes.Black, xOffset, y3)

        'Write out an error message if data are missing
        If titleNames.Length > 3 Then
            errorFont = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            gr.DrawString(titleNames(3), errorFont, Brushes.Red, 5, 5)
            errorFont.Dispose()
            errorFont = Nothing
        End If

        ' Create legend
        y3 = 4
        x0 = rightMargin - 59
        ' The legend label comes from the module-level currentSubTab, not from the title. The
        ' legend square below is always blue, whatever colour the markers used.
        If currentSubTab = "tpgFpeakBootstrapBoxPlots" Then
            gr.DrawString("Fpeak Run", bsFont, Brushes.Black, x0, y3)
        ElseIf currentSubTab = "tpgConstrainedBootstrapBoxPlots" Then
            gr.DrawString("Const. Run", bsFont, Brushes.Black, x0, y3)
        Else
            gr.DrawString("Base Run", bsFont, Brushes.Black, x0, y3)
        End If

        y3 = 10
        x0 = rightMargin - 66
        gr.FillRectangle(Brushes.Blue, x0 - halfWidth, y3 - halfWidth, axisHalfWidth, axisHalfWidth)

        ' The result is assigned before cleanup; the Graphics is disposed but the bitmap is handed
        ' to the caller.
        DrawStackedBaseDispConcGraph = bm

        ' Only the pens, brushes and fonts created here are disposed. The shared Brushes and Pens
        ' instances used above are left alone.
        brushForeground.Dispose()
        brushTan.Dispose()
        brushGreen.Dispose()
        penGreen.Dispose()
        underlineFont.Dispose()
        gr.Dispose()
        pen.Dispose()
        gr = Nothing
        pen = Nothing
        font.Dispose()
        font = Nothing
        bsFont.Dispose()
        bsFont = Nothing
        titleFont.Dispose()
        titleFont = Nothing
        brushRed.Dispose()
        brushRed = Nothing
        penBlue.Dispose()
        penBlue = Nothing
        brush.Dispose()
        brush = Nothing
    End Function

    ''' <summary>
    ''' Builds the percentage version of the chart. Markers show each species' share of its total
    ''' across all factors in the run, and tan boxes show the bsDisp percent percentiles scaled by
    ''' 100. Every panel uses the same fixed 0–100 scale. It returns Nothing under the same size
    ''' limits as the concentration chart.
    ''' </summary>
    Function DrawStackedBaseBSDispPercentGraph(ByRef base() As baseResultsType, ByVal currentRun As Integer, ByVal title0 As String, ByVal bmWidth As Integer, ByVal bmHeight As Integer) As System.Drawing.Bitmap

        Dim bm As Drawing.Bitmap
        Dim gr As Drawing.Graphics

        Dim leftMargin As Single = 60
        Dim rightMargin As Single = bmWidth - 60
        Dim topMargin, bottomMargin As Single
        Dim lenX, lenY, beginY, numSpacingBars, charHeight, indexCount As Single
        Dim numGroups As Short
        Dim i As Integer
        Dim brush, brushBlack, brushForeground, brushRed, brushGreen, brushLightGrey, brushTan As Drawing.SolidBrush
        Dim pen, penBlue, penGreen As Drawing.Pen
        Dim font, bsFont, titleFont, errorFont, underlineFont As Drawing.Font
        Dim stringSize As Drawing.SizeF
        Dim yMin, yMax, yMinP, yMaxP As Double
        Dim yAxisRange, yAxisRangeP As Single
        Dim xPercent, yPercent As Single
        Dim k, j As Integer
        Dim original As Double
        Dim numBaseFactors As Byte
        Dim xMin, xMax As Single
        Dim valuesMat(,) As Double
        Dim factorScale As Single
        Dim valuesVec() As Double
        Dim halfWidth As Short
        Dim axisHalfWidth As Short
        Dim barHeight As Single
        Dim centerX As Single
        Dim numGroup As Integer
        Dim t, numBars As Short
        Dim numSba, numBarsWithinGroup As Integer
        Dim tint As Short
        Dim x0, x3, y0, y2, y3, yAxisMin, yAxisMax, y1 As Single
        Dim xOffset, yOffset As Single
        Dim fontSize As SizeF
        Dim numSes As Integer
        Dim groupNames() As String
        Dim titleNames() As String
        Dim rectInset As Object

        If rightMargin <= leftMargin Then
            DrawStackedBaseBSDispPercentGraph = Nothing
            Exit Function
        End If
        topMargin = 40
        bottomMargin = bmHeight - 80
        If bottomMargin <= topMargin Then
            DrawStackedBaseBSDispPercentGraph = Nothing
            Exit Function
        End If
        lenX = rightMargin - leftMargin
        lenY = bottomMargin - topMargin

        bm = New Drawing.Bitmap(bmWidth, bmHeight, Drawing.Imaging.PixelFormat.Format32bppArgb)
        gr = Drawing.Graphics.FromImage(bm) '; // creates a new graphics object tied to the bitmap. 

        gr.Clear(Color.White) '; // clears the bitmap
        brushForeground = New Drawing.SolidBrush(Color.WhiteSmoke)
        gr.SmoothingMode = SmoothingMode.Default
        font = New Drawing.Font("Arial", 12, GraphicsUnit.Pixel)
        bsFont = New Drawing.Font("Arial", 11, GraphicsUnit.Pixel)
        underlineFont = New Drawing.Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        titleFont = New Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        pen = New Drawing.Pen(Color.Black)
        brush = New Drawing.SolidBrush(Color.Blue)
        penBlue = New Drawing.Pen(Color.Blue)
        brushRed = New Drawing.SolidBrush(Color.Red)
        brushGreen = New Drawing.SolidBrush(Color.LightGreen)
        penGreen = New Drawing.Pen(Color.Green)
        brushTan = New Drawing.SolidBrush(Color.Wheat)

        j = currentRun - 1

        ' The slot width and marker size are derived exactly as in the concentration chart.
        groupNames = modSpeciesNames
        numGroups = groupNames.Length
        numSpacingBars = lenX / numGroups
        axisHalfWidth = numSpacingBars / 4
        If axisHalfWidth < 4 Then
            axisHalfWidth = 4
        End If
        halfWidth = axisHalfWidth \ 2
        numBaseFactors = cfg("numBaseFactors").Value
        barHeight = (bottomMargin - topMargin) / numBaseFactors - 12

        titleNames = New String() {title0}

        ' yMax starts at 100 and grows to the largest raw speciesFactors value over every factor
        ' and species. The tan boxes and the markers both use the fixed 0–100
        ' range of yMinP and yMaxP.
        yMax = 100

        For numSes = 0 To CInt(cfg("numBaseFactors").Value - 1)
            ' set pixel coordinates of bar
            For i = 0 To numModSpecies - 1
                If base(j).speciesFactors(i, numSes) > yMax Then yMax = base(j).speciesFactors(i, numSes)
            Next i
        Next numSes

        ' Unlike the concentration chart, the range is set once before the panel loop and not per
        ' factor.
        yMin = 0
        yMinP = 0
        yMaxP = 100
        yAxisRange = yMax - yMin
        yAxisRangeP = yMaxP - yMinP

        If yAxisRange = 0 OrElse yAxisRangeP = 0 Then
            DrawStackedBaseBSDispPercentGraph = Nothing
            Exit Function
        End If

        rectInset = 3

        For groupNum As Integer = 0 To CInt(cfg("numBaseFactors").Value - 1)
            ' set pixel coordinates of bar
            yOffset = topMargin + groupNum * barHeight + groupNum * 12
            yPercent = yOffset + barHeight

            gr.FillRectangle(brushForeground, leftMargin, yOffset, lenX, barHeight)

            ' Percentile fractions are multiplied by 100 so they share the 0–100 scale with the
            ' markers.
            ReDim valuesMat(numModSpecies - 1, 4)
            ReDim valuesVec(numModSpecies - 1)

            For i = 0 To numModSpecies - 1
                original = 0
                valuesMat(i, 0) = missingValue
                valuesMat(i, 1) = bsDisp(0).fifthPercentilePercent(i, groupNum) * 100
                valuesMat(i, 2) = missingValue
                valuesMat(i, 3) = bsDisp(0).ninetyfifthPercentilePercent(i, groupNum) * 100
                valuesMat(i, 4) = missingValue

                If groupNum >= 0 Then
                    original = 0
                    ' original sums the species over every factor. For example, factors of 2, 6
                    ' and 2 give a total of 10, so the panel for the second factor plots 60%.
                    For k = 0 To CInt(cfg("numBaseFactors").Value - 1)
                        original = original + base(j).speciesFactors(i, k)
                    Next k

                    ' A total of zero or less would make the division invalid, so such species are
                    ' plotted at 0%.
                    If original > 0 Then
                        valuesVec(i) = base(j).speciesFactors(i, groupNum) / original * 100
                    Else
                        valuesVec(i) = 0
                    End If
                Else
                    valuesVec(i) = missingValue
                End If
            Next i

            For t = 0 To numGroups - 1
                ' set pixel coordinates of bars and check for min and max

                If numSpacingBars <= 200 Then
                    xMin = leftMargin + (t + 1) * numSpacingBars - numSpacingBars * 0.75
                    xMax = xMin + numSpacingBars / 2
                Else
                    x3 = leftMargin + (t + 1) * numSpacingBars - numSpacingBars / 2
                    xMin = x3 - 50
                    xMax = xMin + 100
                End If

                ' This is a linear mapping, not log10. For example, 25% with barHeight = 108 lands
                ' 27 px above the panel bottom.
                y0 = yPercent - (valuesMat(t, 1) - yMinP) / yAxisRangeP * barHeight
                y1 = yPercent - (valuesMat(t, 3) - yMinP) / yAxisRangeP * barHeight

                ' Plot base bars
                gr.FillRectangle(brushTan, xMin, y1, (xMax - xMin), (y0 - y1))
                gr.DrawRectangle(Drawing.Pens.Brown, xMin, y1, (xMax - xMin), (y0 - y1))
            Next t

            ' There is no -999 check here, so every species slot gets a marker, including those at
            ' 0%.
            For t = 1 To numGroups
                ' Now plot fpeak or constrained (base solid) run bar
                centerX = leftMargin + t * numSpacingBars - numSpacingBars / 2

                ' valuesVec is indexed by t - 1 because this loop counts slots from 1.
                y1 = yPercent - (valuesVec(t - 1) - yMinP) / yAxisRangeP * barHeight

                If (titleNames(0).StartsWith("Fpeak") Or titleNames(0).StartsWith("Constrained")) Then
                    gr.FillRectangle(brushTan, centerX - halfWidth, y1 - halfWidth, axisHalfWidth, axisHalfWidth)
                Else
                    gr.FillRectangle(brush, centerX - halfWidth, y1 - halfWidth, axisHalfWidth, axisHalfWidth)
                End If
            Next t

            ' Factor names are drawn rotated on both sides with the same centring arithmetic as
            ' the concentration chart.
            y2 = leftMargin - 56
            stringSize = gr.MeasureString(dtFactorNames.Rows(currentRun - 1)(groupNum), font)
            y1 = yPercent - (yPercent - yOffset) / 2 + (stringSize.Width / 2)
            gr.TranslateTransform(y2, y1)
            'Then, use the ResetTransform method to restore the transformed (translated, rotated, scaled, or sheared) coordinate system to its default, untransformed state.  It does NOT restore any graphics state that was previously saved using the Save or BeginContainer method.
            gr.RotateTransform(-90.0)
            gr.DrawString(dtFactorNames.Rows(currentRun - 1)(groupNum), font, Brushes.Black, 0, 0)
            gr.ResetTransform()

            y2 = rightMargin + 54
            stringSize = gr.MeasureString(dtFactorNames.Rows(currentRun - 1)(groupNum), font)
            y1 = yPercent - (yPercent - yOffset) / 2 - (stringSize.Width / 2)
            gr.TranslateTransform(y2, y1)
            gr.RotateTransform(90.0)
            gr.DrawString(dtFactorNames.Rows(currentRun - 1)(groupNum), font, Brushes.Black, 0, 0)
            gr.ResetTransform()

            ' The axis receives the fixed 0 and 100 bounds, matching the mapping used for the
            ' boxes and markers.
            YAxis(gr, leftMargin, yPercent, yOffset, yMinP, yMaxP, Color.Black, "Percentage", True, True, False, False, 4, 8, True)

            gr.DrawRectangle(pen, leftMargin, yOffset, lenX, barHeight)
        Next groupNum

        ' As before, this moves the tick row onto the bottom edge of the last panel.
        bottomMargin = bottomMargin - 12

        For t = 1 To numGroups
            x0 = leftMargin + t * numSpacingBars - numSpacingBars / 2
            gr.DrawLine(pen, x0, bottomMargin - halfWidth, x0, bottomMargin + halfWidth)
            xOffset = x0
            stringSize = gr.MeasureString("X", bsFont)
            x0 = xOffset - (stringSize.Height / 2)
            y2 = bottomMargin - 16
            gr.TranslateTransform(x0 + 10, y2 + 20)
            gr.RotateTransform(45.0)
            gr.DrawString(groupNames(t - 1), bsFont, Brushes.Black, 0, 0)
            gr.ResetTransform()
        Next t

        y3 = 9
        x0 = leftMargin + lenX / 2
        stringSize = gr.MeasureString(titleNames(0), font)
        xOffset = x0 - (stringSize.Width / 2) - 50
        ' The title is placed 50 px left of centre, as in the concentration chart.
        gr.DrawString(titleNames(0), font, Brushes.Black, xOffset, y3)

        'Write out an error message if data are missing
        If titleNames.Length > 3 Then
            errorFont = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            gr.DrawString(titleNames(3), errorFont, Brushes.Red, 5, 5)
            errorFont.Dispose()
            errorFont = Nothing
        End If

        ' Create legend
        y3 = 4
        x0 = rightMargin - 59
        ' The legend label again depends on currentSubTab rather than on the title text.
        If currentSubTab = "tpgFpeakBootstrapBoxPlots" Then
            gr.DrawString("Fpeak Run", bsFont, Brushes.Black, x0, y3)
        ElseIf currentSubTab = "tpgConstrainedBootstrapBoxPlots" Then
            gr.DrawString("Const. Run", bsFont, Brushes.Black, x0, y3)
        Else
            gr.DrawString("Base Run", bsFont, Brushes.Black, x0, y3)
        End If


        y3 = 10
        x0 = rightMargin - 66
        gr.FillRectangle(Brushes.Blue, x0 - halfWidth, y3 - halfWidth, axisHalfWidth, axisHalfWidth)

        ' The bitmap is returned undisposed; cleanup below releases only the drawing objects
        ' created in this function.
        DrawStackedBaseBSDispPercentGraph = bm

        brushForeground.Dispose()
        brushTan.Dispose()
        brushGreen.Dispose()
        penGreen.Dispose()
        underlineFont.Dispose()
        gr.Dispose()
        pen.Dispose()
        gr = Nothing
        pen = Nothing
        font.Dispose()
        font = Nothing
        bsFont.Dispose()
        bsFont = Nothing
        titleFont.Dispose()
        titleFont = Nothing
        brushRed.Dispose()
        brushRed = Nothing
        penBlue.Dispose()
        penBlue = Nothing
        brush.Dispose()
        brush = Nothing
    End Function


End Module
