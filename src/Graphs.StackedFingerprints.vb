' Draws two kinds of chart bitmaps with GDI+. One is a color grid with one cell per data value,
' species names along the top and times down the left. The other is a stack of per-factor panels
' for one run: log-scaled concentration bars and percent-of-total dots for each species. Both
' functions read module-level lists such as modSpeciesNames; the stacked chart also reads cfg,
' numModSpecies, dtFactorNames and currentRunConverged. Each function draws on a new Bitmap
' through a Graphics it disposes, then returns the bitmap undisposed, so the caller takes it over.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Extreme.Statistics

Partial Module Graphs

#Region " DrawColorContourGraph "
    ''' <summary>
    ''' Cell (i, j) is column i and row j, and the same indexes also read modSpeciesNames(i) and
    ''' modTimes(j), so xMin..xMax and yMin..yMax must be valid for data and for both lists.
    ''' </summary>
    Public Function DrawColorContourGraph(ByVal data(,) As Single, ByVal title() As String, _
              ByVal xLabel As String, ByVal xMin As Integer, ByVal xMax As Integer, ByVal yLabel As String, _
              ByVal yMin As Integer, ByVal yMax As Integer, ByVal zLabel As String, _
              ByVal zMin As Single, ByVal zMax As Single, ByVal bmWidth As Integer, _
              ByVal bmHeight As Integer) As Bitmap

        ' The left margin holds the right-aligned time labels, the top margin holds the rotated
        ' species names, and the right margin holds the color key drawn at fullBitmapWidth.
        Const fullLeftOffset = 100
        Const fullRightOffset = 110
        Const fullTopOffset = 100
        Const fullBottomOffset = 10

        ' For example, bmWidth 800 gives fullBitmapWidth 690, so the plot spans x = 100 to 690 and
        ' bitmapWidth is 590.
        Dim fullBitmapWidth As Single = bmWidth - fullRightOffset
        Dim fullBitmapHeight As Single = bmHeight - fullBottomOffset
        Dim bitmapWidth As Single = fullBitmapWidth - fullLeftOffset
        Dim bitmapHeight As Single = fullBitmapHeight - fullTopOffset

        ' The cell counts are inclusive: xMin 0 and xMax 9 give 10 columns, so each slot is 59 px
        ' and cellWidth is 57; with the 2 px inset and the width cellWidth - 2, neighbouring cells
        ' are 4 px apart.
        Dim numXCells As Double = xMax - xMin + 1
        Dim x As Single
        Dim cellWidth As Single = (1 / numXCells) * bitmapWidth - 2
        Dim numYCells As Single = yMax - yMin + 1
        Dim y As Single
        Dim cellHeight As Single = (1 / numYCells) * bitmapHeight - 2

        Dim cellColor As Color = Color.DarkSlateGray

        Dim BorderPen As New Pen(Color.Black)
        Dim UnratedBrush As New SolidBrush(Color.LightSlateGray)
        Dim lightSteelBrush As New SolidBrush(Color.LightSteelBlue)

        Dim notSampledBrush As SolidBrush

        Dim thisBitmap As New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        Dim thisGraphicsObj As Graphics = Graphics.FromImage(thisBitmap)
        thisGraphicsObj.SmoothingMode = SmoothingMode.AntiAlias
        thisGraphicsObj.Clear(Color.White)

        notSampledBrush = New SolidBrush(Color.White)
        ' The color key is placed at the plot's right edge, level with the top of the plot.
        thisGraphicsObj.FillRectangle(notSampledBrush, fullLeftOffset, fullTopOffset, bitmapWidth, bitmapHeight)
        Call Graphs.DrawColorKey(thisGraphicsObj, CInt(fullBitmapWidth), fullTopOffset, zLabel, zMin, zMax)

        Dim fnt As New Font("Arial", 8)
        For i As Integer = xMin To xMax
            x = CSng(fullLeftOffset + ((i - xMin) / numXCells) * bitmapWidth)
            For j As Integer = yMin To yMax
                y = CSng(fullTopOffset + ((j - yMin) / numYCells) * bitmapHeight)

                ' Values below zMin come back black and values above zMax white; negative values
                ' also get a "-" drawn at the cell's top-left corner.
                cellColor = ColorSpectrum2(data(i, j), zMin, zMax)
                ' A brush is created per cell and disposed at once, so no brush outlives its cell.
                Dim cellBrush As New SolidBrush(cellColor)
                thisGraphicsObj.FillRectangle(cellBrush, x + 2, y + 2, cellWidth - 2, cellHeight - 2)
                cellBrush.Dispose()
                If data(i, j) < 0 Then
                    thisGraphicsObj.DrawString("-", fnt, Brushes.Black, x + 2, y - 1)
                End If
            Next j
        Next i

        ' The loop counter is Short, so xMin and xMax must fit in a Short or CShort overflows. xx
        ' is the column centre; the measured height is subtracted because the text runs vertically
        ' after the -90 degree turn.
        For i As Short = CShort(xMin) To CShort(xMax)
            Dim xx As Double = fullLeftOffset + (((i - xMin) / numXCells) * bitmapWidth) + (cellWidth / 2)
            Dim size As SizeF = thisGraphicsObj.MeasureString(modSpeciesNames(i), fnt)
            x = CSng(xx - size.Height / 2 + 2)
            y = fullTopOffset - 4
            thisGraphicsObj.TranslateTransform(x, y)
            thisGraphicsObj.RotateTransform(-90)
            thisGraphicsObj.DrawString(modSpeciesNames(i), fnt, Brushes.Black, 0, 0)
            ' The transform is reset so that the next label's translate and rotate do not stack on
            ' this one.
            thisGraphicsObj.ResetTransform()
        Next i

        Dim ts As String = ""
        For j As Integer = yMin To yMax
            y = CSng(fullTopOffset + ((j - yMin) / numYCells) * bitmapHeight)
            ts = Format(modTimes(j), "MM/dd/yyyy HH:mm")
            ' Subtracting the measured width right-aligns each time against the plot's left edge,
            ' level with the top of its row.
            thisGraphicsObj.DrawString(ts, fnt, Brushes.Black, fullLeftOffset - thisGraphicsObj.MeasureString(ts, fnt).Width, y)
        Next j

        thisGraphicsObj.DrawRectangle(BorderPen, fullLeftOffset, fullTopOffset, bitmapWidth, bitmapHeight)

        ' The bitmap is assigned before the Graphics is disposed; disposing the Graphics leaves
        ' the bitmap's pixels in place.
        DrawColorContourGraph = thisBitmap
        thisGraphicsObj.Dispose()
        UnratedBrush.Dispose()
        lightSteelBrush.Dispose()
        BorderPen.Dispose()
        notSampledBrush.Dispose()
        fnt.Dispose()
    End Function

    ''' <summary>
    ''' Maps a value to a color by its fraction of the way from DataMin to DataMax. The arguments
    ''' are late-bound Objects, so dates and numbers take the same path.
    ''' </summary>
    Public Function ColorSpectrum2(ByVal DataValue As Object, ByVal DataMin As Object, _
            ByVal DataMax As Object) As Color

        Dim fraction As Single
        Dim testValue As Single

        If IsDate(DataValue) Then
            ' DateDiff returns second date minus first, so this is (min - value) / (min - max),
            ' which equals (value - min) / (max - min). For example, min 0:00, max 10:00 and value
            ' 2:30 give -150 / -600 = 0.25.
            fraction = CSng(DateDiff(DateInterval.Minute, CDate(DataValue), CDate(DataMin)) / _
                 DateDiff(DateInterval.Minute, CDate(DataMax), CDate(DataMin)))
        Else
            fraction = CSng(((DataValue - DataMin) / (DataMax - DataMin)))
        End If

        testValue = fraction
        ' Fractions below 0 return black and above 1 return white, so out-of-range values stand
        ' apart from the spectrum.
        If testValue < 0 Then   'missing is black
            ColorSpectrum2 = Color.FromArgb(0, 0, 0)
            Exit Function
        ElseIf testValue > 1 Then
            ColorSpectrum2 = Color.FromArgb(255, 255, 255)
            Exit Function
        End If
        ' The first FromHSB argument falls linearly from 0.85 at fraction 0 to 0 at fraction 1, so
        ' fraction 0.5 gives 0.425.
        ColorSpectrum2 = FromHSB(CSng(0.85 - (fraction * 0.85)), 0.9, 0.6)
    End Function
#End Region

#Region " DrawStackedFingerprintGraphs "
    ''' <summary>
    ''' Draws one panel per base factor for run currentRun, which is 1-based and read through
    ''' base(currentRun - 1). Species run along x in every panel; bars use a log10 concentration
    ''' axis whose top is shared by all panels, and dots show percent of the species' total over all
    ''' factors. Returns Nothing when the size is too small or a panel's scale collapses.
    ''' </summary>
    Public Function DrawStackedFingerprintGraphs(ByRef base() As baseResultsType, _
            ByVal currentRun As Integer, ByVal title0 As String, _
            ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap

        Const fullLeftOffset = 60
        Const fullRightOffset = 60

        Const fullTopOffset = 60
        Const fullBottomOffset = 20

        ' topOffset is the band above the first panel that holds the title (y = 9) and the legend
        ' (y = 10 and 22).
        Const topOffset = 40

        'Horizontal Axis = Species
        'Vertical Axis #1 = % of Total Species
        'Vertical Axis #2 = Conc (ug/m^3)

        Dim fullBitmapWidth As Single = bmWidth - fullRightOffset
        ' Both size checks return before anything is allocated; for example, bmWidth 120 gives
        ' fullBitmapWidth 60, which is not more than 60, so the result is Nothing.
        If fullBitmapWidth <= fullLeftOffset Then
            DrawStackedFingerprintGraphs = Nothing
            Exit Function
        End If

        Dim bitmapHeight As Single = bmHeight - (fullTopOffset + fullBottomOffset)
        If bitmapHeight <= topOffset Then
            DrawStackedFingerprintGraphs = Nothing
            Exit Function
        End If

        Dim bitmapWidth As Single = fullBitmapWidth - fullLeftOffset
        Dim bitmapHeight2 As Single = bitmapHeight - topOffset

        Dim thisBitmap As New Bitmap(bmWidth, bmHeight, PixelFormat.Format32bppArgb)
        Dim thisGraphicsObj As Graphics = Graphics.FromImage(thisBitmap)
        thisGraphicsObj.Clear(Color.White)
        Dim grayBrush As New SolidBrush(Color.WhiteSmoke)
        thisGraphicsObj.SmoothingMode = SmoothingMode.Default

        Dim fntsmall As New Font("Arial", 12, GraphicsUnit.Pixel)
        Dim fntmedium As New Font("Arial", 11, GraphicsUnit.Pixel)
        Dim fntunderline As New Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        Dim fntlarge As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        Dim BorderPen As New Pen(Color.Black)
        Dim UnratedBrush As New SolidBrush(Color.PowderBlue)
        Dim barPen As New Pen(Color.Blue)
        Dim dotBrush As New SolidBrush(Color.Red)
        Dim peakBrush As New SolidBrush(Color.LightGreen)
        Dim peakPen As New Pen(Color.Green)
        Dim peakDotBrush As New SolidBrush(Color.DarkOrange)

        Dim currentStep As Integer = currentRun - 1
        Dim numSpecies As Short = CShort(modSpeciesNames.Length)
        ' With bmWidth 800 and 20 species, bitmapWidth is 680 and xStep is 34; CShort(8.5) rounds
        ' to even, so dotLength is 8 and halfDotLength is 4. The floor of 4 px keeps the dots
        ' visible when there are many species.
        Dim xStep As Single = bitmapWidth / numSpecies

        Dim dotLength As Short = CShort(xStep / 4)
        If dotLength < 4 Then dotLength = 4
        Dim halfDotLength As Short = CShort(dotLength \ 2)

        Dim numBaseFactors As Byte = CByte(cfg("numBaseFactors").Value)
        ' The space below topOffset is split evenly among the factors, less a 12 px gap each;
        ' bitmapHeight 520 with 4 factors gives (480 / 4) - 12 = 108.
        Dim factorHeight As Single = ((bitmapHeight - topOffset) / numBaseFactors) - 12
        ' The array always has five entries: title(1) and title(2) become legend text, and
        ' title(3) is the non-convergence note, which is empty when the run converged.
        Dim title() As String = New String() {title0, _
                "% of Species", "Conc. of Species", _
                CStr(IIf(currentRunConverged, "", "Non-Convergent Run")), ""}

        'first need to find maximum concentration for any factor for scaling
        Dim maxConc As Double = -99999
        ' The largest value across all species and factors sets one upper bound, so bar heights
        ' can be compared between panels.
        For jFactor As Integer = 0 To cfg("numBaseFactors").Value - 1
            For iSpecies As Integer = 0 To numModSpecies - 1
                If base(currentStep).speciesFactors(iSpecies, jFactor) > maxConc Then
                    maxConc = base(currentStep).speciesFactors(iSpecies, jFactor)
                End If
            Next
        Next
        ' The 1.5 factor leaves headroom above the tallest bar before converting to log10; a
        ' maximum of 20 becomes log10(30), about 1.477.
        maxConc *= 1.5
        maxConc = Math.Log10(maxConc)

        For factor As Integer = 0 To cfg("numBaseFactors").Value - 1
            ' Panels stack at a pitch of factorHeight + 12, so with factorHeight 108, factor 2
            ' starts at 40 + 216 + 24 = 280.
            Dim top As Single = topOffset + (factor * factorHeight) + (factor * 12)
            Dim bottom As Single = top + factorHeight
            thisGraphicsObj.FillRectangle(grayBrush, fullLeftOffset, top, bitmapWidth, factorHeight)

            '-----------------------------------------------------------------------------------------
            'need to determine min and max concentrations for all species for current factor and store
            'these as the limits for the y axes
            '-----------------------------------------------------------------------------------------
            Dim sc(numModSpecies - 1) As Double
            ' sc and sp have numModSpecies entries but are read up to modSpeciesNames.Length - 1,
            ' so the species list must not be longer than numModSpecies.
            Dim sp(numModSpecies - 1) As Double
            For iSpecies As Integer = 0 To numModSpecies - 1
                sc(iSpecies) = base(currentStep).speciesFactors(iSpecies, factor)
                Dim ttl As Double = 0
                For jFactor As Integer = 0 To cfg("numBaseFactors").Value - 1
                    ttl += base(currentStep).speciesFactors(iSpecies, jFactor)
                Next
                ' A species whose total across factors is zero or negative gets 0% instead of a
                ' division by zero; values 2, 6 and 2 give the second factor 60%.
                If ttl > 0 Then
                    sp(iSpecies) = (base(currentStep).speciesFactors(iSpecies, factor) / ttl) * 100
                Else
                    sp(iSpecies) = 0
                End If
            Next

            Dim v As Extreme.Statistics.NumericalVariable = New Extreme.Statistics.NumericalVariable("y", sc)
            ' The lower concentration bound is per panel and is clamped to 0.0001 so that its
            ' log10 is defined; a minimum of 0 becomes -4.
            Dim minConc As Double = Extreme.Statistics.Stats.Min(v)
            Dim minPerc As Double = 0
            Dim maxPerc As Double = 100
            If minConc < 0.0001 Then minConc = 0.0001

            minConc = Math.Log10(minConc)
            Dim concDelta As Single = CSng(maxConc - minConc)
            Dim percDelta As Single = CSng(maxPerc - minPerc)
            ' Equal bounds would divide by zero when scaling, so the whole chart returns Nothing,
            ' not just this panel.
            If concDelta = 0 OrElse percDelta = 0 Then
                DrawStackedFingerprintGraphs = Nothing
                Exit Function
            End If

            '-----------------------------------------------------------------------------------------`
            'Conc
            '-----------------------------------------------------------------------------------------`
            For aSpecies As Short = 1 To numSpecies
                ' Concentrations below 0.0001 get no bar, since their log would lie below the axis
                ' floor.
                If sc(aSpecies - 1) < 0.0001 Then Continue For

                ' The bar covers the middle half of the species slot; with xStep 34, species 1
                ' spans x = 68.5 to 85.5.
                Dim sx As Single = CSng(fullLeftOffset + (aSpecies * xStep) - (0.75 * xStep))
                Dim ex As Single = sx + (xStep / 2)

                Dim barLength As Single = bottom
                ' Height is the value's share of the log range times factorHeight. With bounds -4
                ' and 1.477, a value of 3 has log 0.477, giving 4.477 / 5.477 of 108, about 88 px
                ' above bottom.
                Dim univariatePlotTop As Single = CSng(bottom - (((Math.Log10(sc(aSpecies - 1)) - minConc) / concDelta) * factorHeight))
                ' Titles starting "Fpeak" or "Constrained" switch to the green and orange styles;
                ' the legend below makes the same test, so the two always match.
                If title(0).StartsWith("Fpeak") Or title(0).StartsWith("Constrained") Then
                    thisGraphicsObj.FillRectangle(peakBrush, sx, univariatePlotTop, ex - sx, barLength - univariatePlotTop)
                    thisGraphicsObj.DrawRectangle(peakPen, sx, univariatePlotTop, ex - sx, barLength - univariatePlotTop)
                Else
                    thisGraphicsObj.FillRectangle(UnratedBrush, sx, univariatePlotTop, ex - sx, barLength - univariatePlotTop)
                    thisGraphicsObj.DrawRectangle(barPen, sx, univariatePlotTop, ex - sx, barLength - univariatePlotTop)
                End If
            Next aSpecies

            '---------------------------------------------------------------------------------------
            'Percent
            '---------------------------------------------------------------------------------------
            For aSpecies As Short = 1 To numSpecies
                Dim ex As Single = CSng(fullLeftOffset + (aSpecies * xStep) - (xStep / 2))
                ' Percent scales linearly from 0 to 100, so 60% sits 64.8 px above the bottom of a
                ' 108 px panel; the dot square is centred on the slot midpoint.
                Dim univariatePlotTop2 As Single = CSng(bottom - ((sp(aSpecies - 1) - minPerc) / percDelta) * factorHeight)
                If title(0).StartsWith("Fpeak") Or title(0).StartsWith("Constrained") Then
                    thisGraphicsObj.FillRectangle(peakDotBrush, ex - halfDotLength, univariatePlotTop2 - halfDotLength, CSng(dotLength), CSng(dotLength))
                Else
                    thisGraphicsObj.FillRectangle(dotBrush, ex - halfDotLength, univariatePlotTop2 - halfDotLength, CSng(dotLength), CSng(dotLength))
                End If
            Next aSpecies

            Dim x1 As Single = fullLeftOffset - 56
            Dim y1 As Single = bottom - (bottom - top) / 2
            ' The factor name comes from dtFactorNames row currentRun - 1, column factor. On the
            ' left it is rotated -90 degrees and shifted down half its width so it reads upward,
            ' centred on the panel.
            Dim size As SizeF = thisGraphicsObj.MeasureString(CStr(dtFactorNames.Rows(currentRun - 1)(factor)), fntsmall)
            y1 += size.Width / 2
            thisGraphicsObj.TranslateTransform(x1, y1)
            thisGraphicsObj.RotateTransform(-90)
            thisGraphicsObj.DrawString(CStr(dtFactorNames.Rows(currentRun - 1)(factor)), fntsmall, Brushes.Black, 0, 0)
            thisGraphicsObj.ResetTransform()

            x1 = fullBitmapWidth + 54
            y1 = bottom - (bottom - top) / 2
            size = thisGraphicsObj.MeasureString(CStr(dtFactorNames.Rows(currentRun - 1)(factor)), fntsmall)
            ' On the right the rotation is +90 degrees, so the text runs downward and is shifted
            ' up half its width to stay centred.
            y1 -= size.Width / 2
            thisGraphicsObj.TranslateTransform(x1, y1)
            thisGraphicsObj.RotateTransform(90)
            thisGraphicsObj.DrawString(CStr(dtFactorNames.Rows(currentRun - 1)(factor)), fntsmall, Brushes.Black, 0, 0)
            thisGraphicsObj.ResetTransform()

            '-----------------------------------------------------------------------------------------------
            'draws axis
            '-----------------------------------------------------------------------------------------------
            Call Graphs.YAxis(thisGraphicsObj, CInt(fullLeftOffset), CInt(bottom), CInt(top), CType(minConc, Single), CType(maxConc, Single), Color.Black, "Conc.", True, True, False, True, 4, 8, True)
            Call Graphs.YAxis(thisGraphicsObj, CInt(fullBitmapWidth), CInt(bottom), CInt(top), CType(minPerc, Single), CType(maxPerc, Single), Color.Black, "%", False, True, False, False, 4, 8, True)

            thisGraphicsObj.DrawRectangle(BorderPen, fullLeftOffset, top, bitmapWidth, factorHeight)
        Next factor

        ' The last panel ends at topOffset + (bitmapHeight - topOffset) - 12, so after this step
        ' the ticks land on its bottom edge; 520 becomes 508.
        bitmapHeight -= 12
        '-----------------------------------------------------------------------------------------------
        'draws X-axis labels and tic marks
        '-----------------------------------------------------------------------------------------------
        For aSpecies As Short = 1 To numSpecies
            Dim xx As Single = fullLeftOffset + (aSpecies * xStep) - (xStep / 2)
            ' Each tick is centred on its slot midpoint and is one dotLength long, straddling the
            ' bottom border.
            thisGraphicsObj.DrawLine(BorderPen, xx, bitmapHeight - halfDotLength, xx, bitmapHeight + halfDotLength)

            Dim size As SizeF = thisGraphicsObj.MeasureString("X", fntmedium)
            Dim x As Single = xx - (size.Height / 2)
            Dim y As Single = bitmapHeight - 16
            thisGraphicsObj.TranslateTransform(x + 10, y + 20)
            thisGraphicsObj.RotateTransform(45)
            ' Names are turned 45 degrees about a point just below and right of the tick, so long
            ' names slant away from the plot.
            thisGraphicsObj.DrawString(modSpeciesNames(aSpecies - 1), fntmedium, Brushes.Black, 0, 0)
            thisGraphicsObj.ResetTransform()
        Next aSpecies

        '-------------------------------------------------------------------------------------
        'Places text at top of graph
        '-------------------------------------------------------------------------------------
        Dim GraphTitleSize As SizeF
        Dim fontHeight As Single = 9
        Dim x3 As Single = fullLeftOffset + (bitmapWidth / 2)
        GraphTitleSize = thisGraphicsObj.MeasureString(title(0), fntsmall)
        ' With bitmapWidth 680 the title is centred on x = 400, then moved 50 px further left.
        Dim xc As Single = x3 - (GraphTitleSize.Width / 2) - 50
        thisGraphicsObj.DrawString(title(0), fntsmall, Brushes.Black, xc, fontHeight)
        ' title always has five entries, so this branch always runs and draws title(3) in red at
        ' the top-left corner; it is blank when the run converged.
        If title.Length > 3 Then
            Dim smallFont As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            thisGraphicsObj.DrawString(title(3), smallFont, Brushes.Red, 5, 5)
            smallFont.Dispose()
            smallFont = Nothing
        End If

        Dim y2 As Single = 10
        Dim sLegend As Single
        ' The entries start 80 px left of the plot's right edge, each with its swatch to the left:
        ' a 6 px square for percent and a 16 by 6 box for concentration, in the panels' colors.
        Dim x2 As Single = fullBitmapWidth - 147
        thisGraphicsObj.DrawString("Legend:", fntmedium, Brushes.Black, x2, y2)

        '% legend
        sLegend = fullBitmapWidth - 80
        thisGraphicsObj.DrawString(title(1), fntmedium, Brushes.Black, sLegend, y2)
        If title(0).StartsWith("Fpeak") Or title(0).StartsWith("Constrained") Then
            thisGraphicsObj.FillRectangle(peakDotBrush, sLegend - 12, y2 + 3, 6, 6)

            'conc legend
            y2 = y2 + 12
            thisGraphicsObj.DrawString(title(2), fntmedium, Brushes.Black, sLegend, y2)
            thisGraphicsObj.FillRectangle(peakBrush, sLegend - 18, y2 + 3, 16, 6)
            thisGraphicsObj.DrawRectangle(peakPen, sLegend - 18, y2 + 3, 16, 6)
        Else
            thisGraphicsObj.FillRectangle(dotBrush, sLegend - 12, y2 + 3, 6, 6)

            'conc legend
            y2 = y2 + 12
            thisGraphicsObj.DrawString(title(2), fntmedium, Brushes.Black, sLegend, y2)
            thisGraphicsObj.FillRectangle(UnratedBrush, sLegend - 18, y2 + 3, 16, 6)
            thisGraphicsObj.DrawRectangle(barPen, sLegend - 18, y2 + 3, 16, 6)
        End If

        ' Only the finished bitmap leaves the function; every pen, brush, font and the Graphics
        ' created here are disposed below.
        DrawStackedFingerprintGraphs = thisBitmap

        thisGraphicsObj.Dispose()
        BorderPen.Dispose()
        thisGraphicsObj = Nothing
        BorderPen = Nothing

        fntsmall.Dispose()
        fntsmall = Nothing
        fntmedium.Dispose()
        fntmedium = Nothing
        fntlarge.Dispose()
        fntlarge = Nothing

        dotBrush.Dispose()
        dotBrush = Nothing
        barPen.Dispose()
        barPen = Nothing
        UnratedBrush.Dispose()
        UnratedBrush = Nothing
        peakBrush.Dispose()
        peakPen.Dispose()
        peakDotBrush.Dispose()
        grayBrush.Dispose()
        fntunderline.Dispose()
    End Function
#End Region

End Module
