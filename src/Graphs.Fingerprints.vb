' Draws two kinds of per-species fingerprint bar chart onto new 32-bit ARGB bitmaps of the
' caller's size. The first stacks one coloured rectangle per factor in each slot. The second draws
' one bar series per species, with an optional comparison series, square markers for a second
' scale and a legend. Both map a value to (value - min) / (max - min) of the plot height, measured
' up from the plot bottom. Both return Nothing before allocating if the plot area or value range
' would be empty. Both read module-level state: the factor count in cfg, the zoom offset, the
' selected species, the sub-tab, the run and the constraints table.
Partial Module Graphs

    Public Function DrawFactorFingerprintGraph(ByVal titles() As String, ByVal xLabel As String, ByVal xData() As String, ByVal yLabel As String, ByVal yData(,) As Single, ByVal yMin As Single, ByVal yMax As Single, ByVal yNames() As String, ByVal yColor() As Color, ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap
        'returns a bitmap containing a line graph
        'based on the provided data and style argument
        Dim graphLeft As Single = 60
        ' The plot leaves 60 px on the left for the axis and 220 px on the right for the right
        ' axis and the legend drawn from graphRight + 60, so any bmWidth of 280 or less yields
        ' Nothing.
        Dim graphRight As Single = bmWidth - 220
        If graphRight <= graphLeft Then Return Nothing

        Dim graphTop As Single = 40
        ' A 100 px bottom margin holds the rotated species labels; a bmHeight of 140 or less
        ' yields Nothing.
        Dim graphBottom As Single = bmHeight - 100
        If graphBottom <= graphTop Then Return Nothing

        Dim graphHorzRange As Single = graphRight - graphLeft
        Dim graphVertRange As Single = graphBottom - graphTop

        Dim yDelta As Single = yMax - yMin
        ' Equal yMin and yMax would divide by zero in every segment height, so the function stops
        ' before creating the bitmap.
        If yDelta = 0 Then Return Nothing

        Dim oBM As New Bitmap(bmWidth, bmHeight, Imaging.PixelFormat.Format32bppArgb)
        Dim oGr As Graphics = Graphics.FromImage(oBM)
        ' From here on a failure is caught so the graphics and bitmap created above are disposed
        ' before the exception propagates.
        Try
        oGr.Clear(Color.White)

        Dim oBrushWhiteSmoke As New SolidBrush(Color.WhiteSmoke)
        oGr.FillRectangle(oBrushWhiteSmoke, graphLeft, graphTop, graphHorzRange, graphVertRange)

        oGr.SmoothingMode = Drawing2D.SmoothingMode.Default

        Dim fontDefault As New Font("Arial", 12, GraphicsUnit.Pixel)
        Dim fontDefaultSmall As New Font("Arial", 11, GraphicsUnit.Pixel)
        Dim fontUnderline As New Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        Dim fontBold As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        Dim pen As New Pen(Color.Black)
        Dim brushDefault As New SolidBrush(Color.PowderBlue)
        Dim oPenBlue As New Pen(Color.Blue)
        Dim oPenHotPink As New Pen(Color.HotPink)
        Dim oBrushPink As New SolidBrush(Color.Pink)
        Dim oBrushRed As New SolidBrush(Color.Red)

        Dim oPenRed2 As New Pen(Color.Red, 2)

        Dim oSBrushLightGreen As New SolidBrush(Color.LightGreen)
        Dim oPenGreen As New Pen(Color.Green)
        Dim oBrushDarkOrange As New SolidBrush(Color.DarkOrange)
        Dim oSBrushLightGray As New SolidBrush(Color.LightGray)
        Dim oPenDarkGray As New Pen(Color.DarkGray)

        Dim oBrushDarkGray As New SolidBrush(Color.DarkGray)

        Dim numXs As Int16 = xData.Length
        Dim x2 As Single
        ' Each species gets an equal slot of the plot width, e.g. a 400 px plot with 10 species
        ' gives 40 px slots; an empty xData gives an infinite slot and no bars.
        Dim xDelta As Single = graphHorzRange / numXs
        Dim speciesNumber As Int16 = 0

        For xIndex As Int16 = 1 To numXs
            ' Each bar fills the middle half of its slot. For example, with xDelta 40 the first
            ' bar runs from graphLeft+10 to graphLeft+30.
            Dim x1 As Single = graphLeft + xIndex * xDelta - (xDelta * 0.75)
            x2 = x1 + (xDelta / 2)
            Dim y2 As Single = graphBottom
            ' Factors are stacked from the last index down to 0, so yData needs a row per entry of
            ' xData and at least numBaseFactors columns.
            For curFactor As Integer = cfg("numBaseFactors").value - 1 To 0 Step -1
                'graph axis is "backwards" -- data for "highest" factor is at lowest point of absolute value range
                Dim y1 As Single = y2 ' rememeber bottom of last rectangle, draw to
                ' Each factor raises the stack by a height proportional to its value above yMin,
                ' e.g. with yMin 0, yMax 1 and a 400 px plot, a value of 0.25 moves y2 up 100 px.
                y2 -= ((yData(xIndex - 1, curFactor) - yMin) / yDelta) * graphVertRange 'set bottom of next rectangle
                ' Colours repeat after 20 factors, so the bars read at most the first 20 entries
                ' of yColor.
                Using oBrushFactor As New SolidBrush(yColor(curFactor Mod 20))
                    oGr.FillRectangle(oBrushFactor, x1, y2, x2 - x1, y1 - y2)
                End Using
            Next

            Dim currY1 As Single = graphBottom
            Dim currY2 As Single = graphTop
            ' The dark gray frame spans the full plot height for every slot, whatever the stack
            ' height.
            oGr.DrawRectangle(oPenDarkGray, x1, currY2, x2 - x1, currY1 - currY2)
            ' Slot numbers are 1-based; in zoom mode they are shifted to match the full species
            ' list, e.g. zoomMinSpecies 11 makes slot 1 species 11.
            speciesNumber = xIndex
            If zoomModeProfiles Then speciesNumber += (zoomMinSpecies - 1)
            ' Selected species get a hot pink frame drawn over the gray one.
            If selectedSpeciesIndex.Contains(speciesNumber) Then
                oGr.DrawRectangle(oPenHotPink, x1, currY2, x2 - x1, currY1 - currY2)
            End If
        Next

        ' Draw tick marks on the x-axis
        For xIndex As Int16 = 1 To numXs
            ' Ticks sit at slot centres, e.g. 20 px into a 40 px slot.
            x2 = graphLeft + (xIndex * xDelta) - (xDelta / 2)
            oGr.DrawLine(pen, x2, graphBottom - 4, x2, graphBottom + 4)
            Dim stringSize As Single = oGr.MeasureString("X", fontDefaultSmall).Height / 2
            Dim stringPosX As Single = (x2 - stringSize)
            Dim stringPosY As Single = (graphBottom - 6)
            ' The label drop grows with plot height: graphVertRange / 250 is rounded to a whole
            ' number with a minimum of 1, so a 400 px plot gives 2 and shifts labels 20 px down.
            Dim dy As Int16 = graphVertRange / 250
            If dy < 1 Then dy = 1
            ' The origin moves to the label anchor before rotating so the 45 degree turn pivots on
            ' the label start and the text runs down and to the right; ResetTransform restores
            ' plain coordinates for later drawing.
            oGr.TranslateTransform(stringPosX + 10, stringPosY + (10 * dy))
            oGr.RotateTransform(45)
            oGr.DrawString(xData(xIndex - 1), fontDefaultSmall, Brushes.Black, 0, 0)
            oGr.ResetTransform()
        Next

        ' Both axes use the same yMin to yMax range, the left labelled titles(1) and the right
        ' titles(2), so titles needs at least three entries.
        YAxis(oGr, graphLeft, graphBottom, graphTop, yMin, yMax, Color.Black, titles(1), True, True, False, False, 4, 8, False)
        YAxis(oGr, graphRight, graphBottom, graphTop, yMin, yMax, Color.Black, titles(2), False, True, False, False, 4, 8, False)
        Dim stringPosY4 As Single = 9
        ' The main title is centred by subtracting half its measured width from the plot midpoint.
        Dim stringPosX4 As Single = (graphLeft + (graphHorzRange / 2)) - oGr.MeasureString(titles(0), fontDefault).Width / 2
        oGr.DrawString(titles(0), fontDefault, Brushes.Black, stringPosX4, stringPosY4)
        ' An optional fourth title is drawn small and red in the top left corner.
        If titles.Length > 3 Then
            Dim oSmallBoldFont As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            oGr.DrawString(titles(3), oSmallBoldFont, Brushes.Red, 5, 5)
            oSmallBoldFont.Dispose()
            oSmallBoldFont = Nothing
        End If

        'legend
        stringPosY4 = graphTop + 20
        ' The legend starts 60 px right of the plot, with one 20 px row per factor.
        stringPosX4 = graphRight + 60
        Dim stringOffsetX As Single = stringPosX4 + 14
        oGr.DrawString("Factor Legend", fontUnderline, Brushes.Black, stringPosX4, stringPosY4)
        stringPosY4 += 20
        For fct As Integer = 0 To cfg("numBaseFactors").value - 1
            ' Unlike the bars, the legend indexes yColor without Mod 20, so yColor and yNames both
            ' need an entry per factor; names are cut to 20 characters.
            Using oBrushLegend As New SolidBrush(yColor(fct))
                oGr.FillRectangle(oBrushLegend, stringPosX4, stringPosY4, 12, 12)
            End Using
            oGr.DrawRectangle(oPenDarkGray, stringPosX4, stringPosY4, 12, 12)
            oGr.DrawString(" - " & yNames(fct).Substring(0, Math.Min(20, yNames(fct).Length)), fontDefaultSmall, Brushes.Black, stringOffsetX, stringPosY4)
            stringPosY4 += 20
        Next

        oGr.DrawRectangle(pen, graphLeft, graphTop, graphHorzRange, graphVertRange)
        ' Assigning the function name sets the return value while the cleanup below still runs;
        ' the bitmap is left for the caller to dispose.
        DrawFactorFingerprintGraph = oBM
        oGr.Dispose()
        pen.Dispose()
        oGr = Nothing
        pen = Nothing
        fontDefault.Dispose()
        fontDefault = Nothing
        fontDefaultSmall.Dispose()
        fontDefaultSmall = Nothing
        fontBold.Dispose()
        fontBold = Nothing

        oBrushRed.Dispose()
        oBrushRed = Nothing
        oPenBlue.Dispose()
        oPenBlue = Nothing
        brushDefault.Dispose()
        brushDefault = Nothing
        oBrushWhiteSmoke.Dispose()
        fontUnderline.Dispose()
        oPenHotPink.Dispose()
        oBrushPink.Dispose()
        oPenRed2.Dispose()
        oSBrushLightGreen.Dispose()
        oPenGreen.Dispose()
        oBrushDarkOrange.Dispose()
        oSBrushLightGray.Dispose()
        oPenDarkGray.Dispose()
        oBrushDarkGray.Dispose()
        Catch
            oGr.Dispose()
            oBM.Dispose()
            Throw
        End Try
    End Function
    Public Function DrawFingerprintGraph(ByVal title() As String, ByVal xLabel As String, ByVal xData() As String, ByVal yLabel As String, ByVal yData() As Double, ByVal yMin As Single, ByVal yMax As Single, ByVal zLabel As String, ByVal zData() As Double, ByVal zMin As Single, ByVal zMax As Single, ByVal bmWidth As Integer, ByVal bmHeight As Integer, Optional ByVal y0Data() As Double = Nothing, Optional ByVal z0Data() As Double = Nothing) As Bitmap
        'returns a bitmap containing a line graph
        'based on the provided data and style argument
        Dim graphLeft As Single = 65
        ' Equal 65 px margins leave room for an axis on each side; widths of 130 or less, or
        ' heights of 120 or less, give Nothing.
        Dim graphRight As Single = bmWidth - 65
        If graphRight <= graphLeft Then Return Nothing
        Dim graphTop As Single = 40
        Dim graphBottom As Single = bmHeight - 80
        If graphBottom <= graphTop Then Return Nothing
        Dim graphHorzRange As Single = graphRight - graphLeft
        Dim graphVertRange As Single = graphBottom - graphTop
        ' True when showQQexp is set on the tpgProfilesContributions sub-tab or
        ' showConstrainedQQexp on tpgConstrainedProfilesContributions; then y values are plotted
        ' as given and no markers are drawn, otherwise y is plotted on a Log10 scale.
        Dim doLog As Boolean = (showQQexp And currentSubTab = "tpgProfilesContributions") Or (showConstrainedQQexp And currentSubTab = "tpgConstrainedProfilesContributions")
        If Not doLog Then
            ' The lower bound is floored at 0.0001 so Log10 stays finite, e.g. yMin 0.00001 and
            ' yMax 100 become -4 and 2, a six-decade range.
            If yMin < 0.0001 Then yMin = 0.0001
            yMin = Math.Log10(yMin)
            yMax = Math.Log10(yMax)
        End If
        Dim yDelta As Single = yMax - yMin
        Dim zDelta As Single = zMax - zMin
        ' Both ranges are checked even when markers will not be drawn, so either zero range stops
        ' the function before the bitmap is made.
        If yDelta = 0 OrElse zDelta = 0 Then Return Nothing

        Dim oBM As New Bitmap(bmWidth, bmHeight, Imaging.PixelFormat.Format32bppArgb)
        Dim oGr As Graphics = Graphics.FromImage(oBM)
        Try
        oGr.Clear(Color.White)

        Dim oBrushWhiteSmoke As New SolidBrush(Color.WhiteSmoke)
        oGr.FillRectangle(oBrushWhiteSmoke, graphLeft, graphTop, graphHorzRange, graphVertRange)

        oGr.SmoothingMode = Drawing2D.SmoothingMode.Default

        Dim fontDefault As New Font("Arial", 12, GraphicsUnit.Pixel)
        Dim fontDefaultSmall As New Font("Arial", 10, GraphicsUnit.Pixel)
        Dim fontUnderline As New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        Dim fontBold As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        Dim pen As New Pen(Color.Black)
        Dim brushDefault As New SolidBrush(Color.PowderBlue)
        Dim oPenBlue As New Pen(Color.Blue)
        Dim oPenHotPink As New Pen(Color.HotPink)
        Dim oBrushPink As New SolidBrush(Color.Pink)
        Dim oBrushRed As New SolidBrush(Color.Red)

        Dim oPenRed2 As New Pen(Color.Red, 2)

        Dim oSBrushLightGreen As New SolidBrush(Color.LightGreen)
        Dim oPenGreen As New Pen(Color.Green)
        Dim oBrushDarkOrange As New SolidBrush(Color.DarkOrange)
        Dim oSBrushLightGray As New SolidBrush(Color.LightGray)
        Dim oPenDarkGray As New Pen(Color.DarkGray)
        Dim oBrushDarkGray As New SolidBrush(Color.DarkGray)
        Dim numXs As Int16 = xData.Length
        Dim xDelta As Single = graphHorzRange / numXs
        Dim x2 As Single
        Dim speciesNumber As Int16 = 0
        'size of zee column
        Dim zColWidth As Int16 = xDelta / 4
        If zColWidth < 4 Then zColWidth = 4
        Dim zOff As Int16 = zColWidth \ 2
        ' With a comparison marker series two markers share the slot, so both sizes are halved,
        ' e.g. 8 and 4 become 4 and 2.
        If Not IsNothing(z0Data) Then
            zColWidth *= 0.5
            zOff *= 0.5
        End If

        'draw the rectangles for first set of data
        For xIndex As Int16 = 1 To numXs
            ' The comparison bar takes the first quarter of the slot; values under 0.0001 are
            ' skipped so Log10 never sees zero or a negative.
            If Not IsNothing(y0Data) AndAlso y0Data(xIndex - 1) >= 0.0001 Then
                Dim x1 As Single = graphLeft + xIndex * xDelta - (xDelta * 0.75)
                x2 = x1 + (xDelta / 4)
                Dim y2 As Single = graphBottom
                Dim y1 As Single = graphBottom - (((If(doLog, y0Data(xIndex - 1), Math.Log10(y0Data(xIndex - 1))) - yMin) / yDelta) * graphVertRange)
                oGr.FillRectangle(oSBrushLightGray, x1, y1, x2 - x1, y2 - y1)
                oGr.DrawRectangle(oPenDarkGray, x1, y1, x2 - x1, y2 - y1)
            End If
            If yData(xIndex - 1) >= 0.0001 Then
                Dim x1 As Single
                ' With a comparison series the main bar takes the second quarter beside it;
                ' without one it fills the middle half of the slot.
                If Not IsNothing(y0Data) Then
                    x1 = graphLeft + xIndex * xDelta - (xDelta / 2)
                    x2 = x1 + (xDelta / 4)
                Else
                    x1 = graphLeft + xIndex * xDelta - (xDelta * 0.75)
                    x2 = x1 + (xDelta / 2)
                End If
                Dim y2 As Single = graphBottom
                Dim y1 As Single
                If doLog Then
                    y1 = graphBottom - (((yData(xIndex - 1) - yMin) / yDelta) * graphVertRange)
                Else
                    ' On the -4 to 2 range above, a value of 1 has Log10 0 and reaches two thirds
                    ' of the plot height.
                    y1 = graphBottom - (((Math.Log10(yData(xIndex - 1)) - yMin) / yDelta) * graphVertRange)
                End If
                ' Titles starting with Fpeak or Constrained make the bars green and the markers
                ' and key orange; other titles use powder blue and red.
                If title(0).StartsWith("Fpeak") Or title(0).StartsWith("Constrained") Then
                    oGr.FillRectangle(oSBrushLightGreen, x1, y1, x2 - x1, y2 - y1)
                    oGr.DrawRectangle(oPenGreen, x1, y1, x2 - x1, y2 - y1)
                Else
                    oGr.FillRectangle(brushDefault, x1, y1, x2 - x1, y2 - y1)
                    oGr.DrawRectangle(oPenBlue, x1, y1, x2 - x1, y2 - y1)
                End If
                speciesNumber = xIndex
                If zoomModeProfiles Then speciesNumber += (zoomMinSpecies - 1)
                If selectedSpeciesIndex.Contains(speciesNumber) Then
                    oGr.DrawRectangle(oPenHotPink, x1, y1, x2 - x1, y2 - y1)
                End If
                ' For the constrained base run, a bar whose zero-based species and current factor
                ' appear in the constraints table gets a thicker red frame.
                If currentRun = constrainedBaseRun Then
                    Dim drs As DataRow() = constraints.Select("SpeciesIndex = " & speciesNumber - 1 & "AND FactorIndex = " & currentFactor - 1)
                    If drs.Length > 0 Then
                        oGr.DrawRectangle(oPenRed2, x1, y1, x2 - x1, y2 - y1)
                    End If
                End If
            End If

        Next

        ' Markers appear only on the log-y layout, placed on the right-hand zMin to zMax scale,
        ' which is not logged.
        If Not doLog Then
            For xIndex As Int16 = 1 To numXs
                If Not IsNothing(z0Data) Then
                    ' Comparison markers centre on the first quarter of the slot, over the
                    ' comparison bar.
                    x2 = graphLeft + xIndex * xDelta - (xDelta * 0.625)
                    Dim y1 As Single = graphBottom - (((z0Data(xIndex - 1) - zMin) / zDelta) * graphVertRange)
                    oGr.FillRectangle(oBrushDarkGray, x2 - zOff, y1 - zOff, zColWidth, zColWidth)
                End If

                If Not IsNothing(y0Data) Then
                    ' Main markers centre on the second quarter beside the comparison bar, or on
                    ' the slot centre when there is no comparison series.
                    x2 = graphLeft + xIndex * xDelta - (xDelta * 0.375)
                Else
                    x2 = graphLeft + xIndex * xDelta - (xDelta / 2)
                End If
                Dim y2 As Single = graphBottom - (((zData(xIndex - 1) - zMin) / zDelta) * graphVertRange)
                If title(0).StartsWith("Fpeak") Or title(0).StartsWith("Constrained") Then
                    oGr.FillRectangle(oBrushDarkOrange, x2 - zOff, y2 - zOff, zColWidth, zColWidth)
                Else
                    oGr.FillRectangle(oBrushRed, x2 - zOff, y2 - zOff, zColWidth, zColWidth)
                End If
                speciesNumber = xIndex
                If zoomModeProfiles Then speciesNumber += (zoomMinSpecies - 1)
                ' A selected species' marker is repainted pink over its normal colour.
                If selectedSpeciesIndex.Contains(speciesNumber) Then
                    oGr.FillRectangle(oBrushPink, x2 - zOff, y2 - zOff, zColWidth, zColWidth)
                End If
            Next
        End If
        For xIndex As Int16 = 1 To numXs
            x2 = graphLeft + xIndex * xDelta - (xDelta / 2)
            oGr.DrawLine(pen, x2, graphBottom - 4, x2, graphBottom + 4)
            Dim stringSize As Single = oGr.MeasureString("X", fontDefaultSmall).Height / 2
            Dim stringPosX As Single = (x2 - stringSize)
            Dim stringPosY As Single = (graphBottom - 6)
            Dim dy As Int16 = graphVertRange / 250
            If dy < 1 Then dy = 1
            oGr.TranslateTransform(stringPosX + 10, stringPosY + (10 * dy))
            oGr.RotateTransform(45)
            oGr.DrawString(xData(xIndex - 1), fontDefaultSmall, Brushes.Black, 0, 0)
            oGr.ResetTransform()
        Next
        If doLog Then
            ' Without logging both axes show the y range, with yLabel on the left and zLabel on
            ' the right.
            YAxis(oGr, graphLeft, graphBottom, graphTop, yMin, yMax, Color.Black, yLabel, True, True, False, False, 4, 8, False)
            YAxis(oGr, graphRight, graphBottom, graphTop, yMin, yMax, Color.Black, zLabel, False, True, False, False, 4, 8, False)
        Else
            ' yMin already holds Log10 of the floored lower bound from above.
            YAxis(oGr, graphLeft, graphBottom, graphTop, yMin, yMax, Color.Black, yLabel, True, True, False, True, 4, 8, False)
            ' The right axis shows the z range as given, while the left one uses the logged y
            ' bounds.
            YAxis(oGr, graphRight, graphBottom, graphTop, zMin, zMax, Color.Black, zLabel, False, True, False, False, 4, 8, False)
        End If

        Dim stringPosY4 As Single = 9
        Dim stringPosX4 As Single
        If doLog Then
            stringPosX4 = (graphLeft + (graphHorzRange / 2)) - oGr.MeasureString(title(0), fontDefault).Width / 2
            oGr.DrawString(title(0), fontDefault, Brushes.Black, stringPosX4, stringPosY4)
        Else
            ' On the log-y layout the heading joins title(0) and title(4), so title needs five
            ' entries there.
            stringPosX4 = (graphLeft + (graphHorzRange / 2)) - oGr.MeasureString(title(0) & " - " & title(4), fontDefault).Width / 2
            oGr.DrawString(title(0) & " - " & title(4), fontDefault, Brushes.Black, stringPosX4, stringPosY4)
        End If
        If title.Length > 3 Then
            Dim oSmallBoldFont As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            oGr.DrawString(title(3), oSmallBoldFont, Brushes.Red, 5, 5)
            oSmallBoldFont.Dispose()
            oSmallBoldFont = Nothing
        End If
        'legend
        If Not IsNothing(y0Data) Then
            ' With a comparison series, a base-run key goes top left: a dark gray square beside
            ' title(1) for markers and a light gray swatch beside title(2) for bars.
            stringPosY4 = 10
            stringPosX4 = graphLeft
            oGr.DrawString("Base Run:", fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            stringPosX4 = graphLeft + 80
            oGr.DrawString(title(1), fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            oGr.FillRectangle(oBrushDarkGray, stringPosX4 - 12, stringPosY4 + 3, 6, 6)
            stringPosY4 += 12
            oGr.DrawString(title(2), fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            oGr.FillRectangle(oSBrushLightGray, stringPosX4 - 18, stringPosY4 + 3, 16, 6)
            oGr.DrawRectangle(oPenDarkGray, stringPosX4 - 18, stringPosY4 + 3, 16, 6)
            stringPosY4 = 10
            ' The run heading sits at a fixed offset left of the current-run key, 162 or 190 px
            ' from graphRight depending on its text.
            If title(0).StartsWith("Fpeak") Then
                stringPosX4 = graphRight - 162
                oGr.DrawString("Fpeak Run:", fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            Else
                stringPosX4 = graphRight - 190
                oGr.DrawString("Constrained Run:", fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            End If
        End If
        stringPosY4 = 10
        ' The current-run key shows a marker square for title(1) and a bar swatch for title(2) on
        ' the log-y layout, but only a bar swatch beside title(1) otherwise, since no markers are
        ' drawn then.
        stringPosX4 = graphRight - 80
        oGr.DrawString(title(1), fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
        If title(0).StartsWith("Fpeak") Or title(0).StartsWith("Constrained") Then
            If Not doLog Then
                oGr.FillRectangle(oBrushDarkOrange, stringPosX4 - 12, stringPosY4 + 3, 6, 6)
                stringPosY4 += 12
                oGr.DrawString(title(2), fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            End If
            oGr.FillRectangle(oSBrushLightGreen, stringPosX4 - 18, stringPosY4 + 3, 16, 6)
            oGr.DrawRectangle(oPenGreen, stringPosX4 - 18, stringPosY4 + 3, 16, 6)
        Else
            If Not doLog Then
                oGr.FillRectangle(oBrushRed, stringPosX4 - 12, stringPosY4 + 3, 6, 6)
                stringPosY4 += 12
                oGr.DrawString(title(2), fontDefaultSmall, Brushes.Black, stringPosX4, stringPosY4)
            End If
            oGr.FillRectangle(brushDefault, stringPosX4 - 18, stringPosY4 + 3, 16, 6)
            oGr.DrawRectangle(oPenBlue, stringPosX4 - 18, stringPosY4 + 3, 16, 6)
        End If

        oGr.DrawRectangle(pen, graphLeft, graphTop, graphHorzRange, graphVertRange)
        ' The bitmap goes back to the caller, who must dispose it; only the drawing objects are
        ' released below.
        DrawFingerprintGraph = oBM
        oGr.Dispose()
        pen.Dispose()
        oGr = Nothing
        pen = Nothing
        fontDefault.Dispose()
        fontDefault = Nothing
        fontDefaultSmall.Dispose()
        fontDefaultSmall = Nothing
        fontBold.Dispose()
        fontBold = Nothing

        oBrushRed.Dispose()
        oBrushRed = Nothing
        oPenBlue.Dispose()
        oPenBlue = Nothing
        brushDefault.Dispose()
        brushDefault = Nothing
        oBrushWhiteSmoke.Dispose()
        fontUnderline.Dispose()
        oPenHotPink.Dispose()
        oBrushPink.Dispose()
        oPenRed2.Dispose()
        oSBrushLightGreen.Dispose()
        oPenGreen.Dispose()
        oBrushDarkOrange.Dispose()
        oSBrushLightGray.Dispose()
        oPenDarkGray.Dispose()
        oBrushDarkGray.Dispose()
        Catch
            oGr.Dispose()
            oBM.Dispose()
            Throw
        End Try
    End Function
End Module
