' Draws one bitmap for the selected run, with one horizontal panel per base factor stacked top to
' bottom. All panels share a time axis that runs from the first to the last modeled time. For each
' panel the function builds the factor's series from the run's time factors, scaled to mass when
' mass units are on. It then draws year markers, the trace and dots, sample-ID breaks, rotated
' factor names, both y-axes and a border. After the loop it draws the centered title and the
' convergence note. The caller owns the returned bitmap, and the drawing objects created here are
' disposed before returning.
Imports System.Drawing.Drawing2D

Partial Module Graphs

    ''' <summary>
    ''' Returns Nothing when the bitmap cannot fit the fixed margins (65 px at each side, 40 px at
    ''' top and bottom). Otherwise it returns a new bitmap that the caller must dispose.
    ''' </summary>
    Function DrawStackedTimeSeriesGraphs(ByRef base() As baseResultsType, ByVal currentRun As Integer, ByVal title0 As String, ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap

        Dim bm As Bitmap
        Dim wTicks, yZeroTickLen As Single
        Dim xAxisTop, hTicks As Single
        ' Top margin above the first panel, in pixels.
        Dim xTickLen As Single = 40
        Dim xAxisLeft As Single = 65
        Dim xAxisRight As Single = bmWidth - 65
        Dim yAxisBottom As Single = bmHeight - 40
        Dim wGraphArea As Single = xAxisRight - xAxisLeft
        Dim hGraphArea As Single = yAxisBottom - xTickLen
        ' The width must exceed 130 px and the height must exceed 80 px, or there is no plot area.
        If (xAxisRight <= xAxisLeft) Then Return Nothing
        If (yAxisBottom <= xTickLen) Then Return Nothing

        bm = New Bitmap(bmWidth, bmHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim bmg As Graphics = Graphics.FromImage(bm)

        bmg.Clear(Color.White)
        Dim gd1 As New SolidBrush(Color.WhiteSmoke)

        bmg.SmoothingMode = SmoothingMode.HighQuality

        Dim tf As New Font("Arial", 12, GraphicsUnit.Pixel)
        Dim ttf As New Font("Arial", 10, GraphicsUnit.Pixel)
        Dim ttfu As New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)

        Dim tfb As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        Dim p1 As New Pen(Color.Black)
        Dim p1d As New Pen(Color.Orange)
        Dim b1 As New SolidBrush(Color.PowderBlue)

        Dim p2 As New Pen(Color.Blue)
        Dim b2 As New SolidBrush(Color.Red)
        Dim b3 As New SolidBrush(Color.LightGreen)
        Dim p3 As New Pen(Color.Green)
        Dim b4 As New SolidBrush(Color.DarkOrange)

        ' currentRun counts from 1, while base and the rows of dtFactorNames are indexed from 0.
        Dim runIdx As Integer = currentRun - 1
        Dim dotSize As Short = 4
        Dim dotSize2 As Short = dotSize \ 2

        Dim i As Integer = 0

        Dim numFactors As Byte = CType(cfg("numBaseFactors").Value, Byte)
        ' Each panel gets an equal share of the height, less a 12 px gap. For example, with a
        ' height of 600 (plot area 520) and 5 factors, each panel is 92 px tall.
        Dim hStackedBar As Single = (yAxisBottom - xTickLen) / numFactors - 12

        Dim tl(4) As String
        tl(0) = title0
        tl(1) = "Contributions (Average = 1)"
        tl(2) = IIf(currentRunConverged, "", "Non-Convergent Run")
        tl(3) = ""
        tl(4) = ""

        ' tl1 refers to the same array as tl, so tl1(0) keeps title0 as passed in; later
        ' reassignments of title0 do not reach it.
        Dim tl1() As String = tl

        Dim inc As Double
        Dim t1, t2 As DateTime
        t1 = modTimes(0)
        t2 = modTimes(numModeledTimes - 1)
        ' The time span in OLE Automation days. Each x position is the time's offset divided by
        ' this span, times the plot width.
        inc = t2.ToOADate - t1.ToOADate
        Dim dText As String = ""
        ' One column is reused for every panel and refilled with that factor's values on each
        ' pass.
        Dim dy(numModeledTimes - 1, 0) As Double ' Assume 1 group of data
        Dim totalMax As Double = -99999
        Dim ls(0) As String
        Dim lineColors As Color() = {Color.Blue}
        Dim dpct(0) As Boolean
        dpct(0) = True
        Dim dgrp(0) As Boolean
        dgrp(0) = True
        Dim dsdl(0) As Boolean
        dsdl(0) = True

        Dim prevX, currX As Single
        Dim prevY, currY As Single
        Dim minXValue As DateTime

        Dim wrapTicks As Integer
        ' 1440 minutes per day times 6 gives 8640 minutes, so a gap longer than 1.2 × 8640 minutes
        ' (7.2 days) breaks the trace.
        wrapTicks = 1440
        wrapTicks = wrapTicks * 6

        ReDim currentGraphData(modTimes.Length - 1)
        Dim specIdx As Integer = 0
        ' Picks the y-axis label. Only mass units with known units add the unit string of the
        ' species named by totalVar.
        If useMassUnits Then
            If haveUnits Then
                specIdx = LookupSpeciesName(cfg("totalVar").Value)
                ls(0) = "Concentrations (" & species(specIdx).units & ")"
                title0 = title0.Replace("Contributions", "Concentrations")
            Else
                ls(0) = "Concentrations"
                title0 = title0.Replace("Contributions", "Concentrations")
            End If
        Else
            ls(0) = "Contributions"
            title0 = title0.Replace("Concentrations", "Contributions")
        End If
        For factorNum As Integer = 0 To cfg("numBaseFactors").Value - 1
            ' yb is the panel's top edge and yt is its bottom edge, in screen pixels. For
            ' factorNum 2 in the example above, yb = 40 + 184 + 24 = 248 and yt = 340.
            Dim yb As Single = xTickLen + (factorNum * hStackedBar) + (factorNum * 12)
            Dim yt As Single = yb + hStackedBar
            bmg.FillRectangle(gd1, xAxisLeft, yb, wGraphArea, hStackedBar)

            totalMax = -99999
            For t As Integer = 0 To numModeledTimes - 1
                ' With mass units, the time factor is multiplied by the named species' factor, or
                ' by the summed species mass when totalVar is empty. For example, 1.5 × 0.4 = 0.6.
                ' Otherwise the raw time factor is plotted.
                If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                    specIdx = LookupModSpeciesName(cfg("totalVar").Value)
                    dy(t, 0) = base(runIdx).timeFactors(t, factorNum) * base(runIdx).speciesFactors(specIdx, factorNum)
                ElseIf useMassUnits AndAlso cfg("totalVar").Value = "" Then
                    dy(t, 0) = base(runIdx).timeFactors(t, factorNum) * base(runIdx).sumOfAllSpeciesMass(factorNum)
                Else
                    dy(t, 0) = base(runIdx).timeFactors(t, factorNum)
                End If
                If (dy(t, 0) > totalMax) Then totalMax = dy(t, 0)
            Next t

            ' Leaves 10% headroom above the maximum. A maximum of 10 gives a top of 11, so a value
            ' of 5.5 sits halfway up the panel.
            totalMax = totalMax * 1.1
            Dim minYValue As Single = CSng(totalMax)
            Dim maxYValue As Single = CSng(totalMax)

            If (useMassUnits AndAlso minYValue = 0) Then
                ' This smoothing change stays in effect for every later panel and for the title.
                bmg.SmoothingMode = SmoothingMode.Default
                bmg.DrawString("Total Variable conc. is 0 for this Run/Factor", tf, Brushes.Black, 5.0F, 5.0F)
            End If
            ' Skipping this panel avoids dividing by zero; its trace, labels and axes stay
            ' undrawn, while later panels and the title are still drawn.
            If minYValue = 0 OrElse maxYValue = 0 OrElse inc = 0 Then Continue For

            p1d.DashStyle = DashStyle.Dash
            ' Draws a dashed line at each 1 January inside the time range. For example, a range
            ' from March of one year to June two years later gets two lines.
            For yr As Integer = t1.Year To t2.Year
                Dim yearStart As DateTime = DateSerial(yr, 1, 1)
                If yearStart >= t1 And yearStart <= t2 Then
                    prevX = xAxisLeft + ((yearStart.ToOADate - t1.ToOADate) / inc * wGraphArea)
                    bmg.DrawLine(p1d, prevX, yb, prevX, yt)
                End If
            Next yr

            Dim p4 As New Pen(Color.Blue)
            Dim solidBrush1 As New SolidBrush(Color.Blue)

            ' The trace turns green when the incoming title starts with "Fpeak" or "Constrained".
            If tl1(0).StartsWith("Fpeak") Or tl1(0).StartsWith("Constrained") Then
                p4.Color = Color.Green
                solidBrush1.Color = Color.Green
            End If

            ' -9999 means no point has been placed yet. The first non-missing sample only gets a
            ' dot, and later samples connect back to the previous one.
            prevX = -9999
            Dim g As Object = 0
            For t As Integer = 0 To dy.GetLength(0) - 1
                If prevX = -9999 Then
                    If (dy(t, 0) <> missingValue) Then
                        prevX = xAxisLeft + ((modTimes(t).ToOADate - t1.ToOADate) / inc * wGraphArea)
                        prevY = yt - ((dy(t, 0) / minYValue) * hStackedBar)
                        ' Dots are drawn only for values from 0 to the panel top, so negative
                        ' values get no dot.
                        If dy(t, 0) >= 0 And dy(t, 0) <= totalMax Then
                            bmg.FillEllipse(solidBrush1, prevX - dotSize2, prevY - dotSize2, dotSize, dotSize)
                        End If

                        minXValue = modTimes(t)
                    End If
                Else
                    If dy(t, 0) <> missingValue Then
                        currX = xAxisLeft + ((modTimes(t).ToOADate - t1.ToOADate) / inc * wGraphArea)
                        currY = yt - ((dy(t, 0) / minYValue) * hStackedBar)

                        ' These are copies taken before TrimLine sees the coordinates, and they
                        ' are what the next segment starts from.
                        Dim currXa As Single = currX
                        Dim currYa As Single = currY
                        ' A segment is drawn only when this sample lies within 7.2 days of the
                        ' last plotted sample. After TrimLine, a prevX of -999 suppresses the
                        ' segment.
                        If modTimes(t) < minXValue.AddMinutes(1.2 * wrapTicks) Then
                            TrimLine(prevX, prevY, currX, currY, xAxisLeft, yb, xAxisRight, yt)
                            If prevX <> -999.0 Then bmg.DrawLine(p4, prevX, prevY, currX, currY)
                        End If
                        If dy(t, 0) >= 0 And dy(t, 0) <= totalMax Then bmg.FillEllipse(solidBrush1, currX - dotSize2, currY - dotSize2, dotSize, dotSize)
                        If t > 0 Then
                            ' When sample IDs are available, a light gray vertical line marks each
                            ' sample whose ID differs from the previous one.
                            If haveIDs And modSampleID(t) <> modSampleID(t - 1) Then
                                bmg.DrawLine(Pens.LightGray, currX, yb, currX, yt)
                                g += 1
                            End If
                        End If
                        prevX = currXa : prevY = currYa
                        minXValue = modTimes(t)
                    End If
                End If
            Next t

            p4.Dispose() : p4 = Nothing
            solidBrush1.Dispose() : solidBrush1 = Nothing

            currX = xAxisLeft - 56

            Dim y0 As Single = yt - (yt - yb) / 2
            Dim s As SizeF = bmg.MeasureString(dtFactorNames.Rows(currentRun - 1).Item(factorNum), tf)
            ' Text rotated by -90 runs upward from its origin, so the origin sits half the text
            ' width below the panel's middle to center the left label.
            currY = y0 + s.Width / 2

            bmg.TranslateTransform(currX, currY)
            bmg.RotateTransform(-90)
            bmg.DrawString(dtFactorNames.Rows(currentRun - 1).Item(factorNum), tf, Brushes.Black, 0, 0)
            ' The transform must be reset, or the axes and later panels would be drawn rotated.
            bmg.ResetTransform()

            currX = xAxisRight + 54

            y0 = yt - (yt - yb) / 2
            s = bmg.MeasureString(dtFactorNames.Rows(currentRun - 1).Item(factorNum), tf)
            ' Text rotated by +90 runs downward, so the right label starts half its width above
            ' the middle.
            currY = y0 - s.Width / 2

            bmg.TranslateTransform(currX, currY)
            bmg.RotateTransform(90)
            bmg.DrawString(dtFactorNames.Rows(currentRun - 1).Item(factorNum), tf, Brushes.Black, 0, 0)
            bmg.ResetTransform()
            ' Both axes span 0 to the padded maximum, so the ticks match the trace scaling.
            YAxis(bmg, xAxisLeft, yt, yb, 0, totalMax, Color.Black, ls(0), True, True, False, False, 4, 8, True)
            YAxis(bmg, xAxisRight, yt, yb, 0, totalMax, Color.Black, ls(0), False, True, False, False, 4, 8, True)
            bmg.DrawRectangle(p1, xAxisLeft, yb, wGraphArea, hStackedBar)

        Next factorNum
        yAxisBottom -= 12

        ' The same word swap is applied to tl1(0), because the earlier replacements only changed
        ' title0.
        If useMassUnits Then
            If haveUnits Then
                tl1(0) = tl1(0).Replace("Contributions", "Concentrations")
            Else
                tl1(0) = tl1(0).Replace("Contributions", "Concentrations")
            End If
        Else
            tl1(0) = tl1(0).Replace("Concentrations", "Contributions")
        End If

        hTicks = 9
        ' Centers the title over the plot area, 9 px from the top.
        wTicks = xAxisLeft + wGraphArea / 2
        Dim s1 As SizeF = bmg.MeasureString(tl1(0), tf)
        wTicks = wTicks - (s1.Width / 2)
        bmg.DrawString(tl1(0), tf, Brushes.Black, wTicks, hTicks)

        ' tl holds five entries, so this note is always drawn. It is empty for a converged run.
        If tl1.Length > 3 Then
            Dim tfsmall As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            bmg.DrawString(tl1(2), tfsmall, Brushes.Red, 5.0F, 5.0F)
            tfsmall.Dispose() : tfsmall = Nothing
        End If

        ' The result is assigned before cleanup. The bitmap itself is not disposed, because the
        ' caller uses it.
        DrawStackedTimeSeriesGraphs = bm

        bmg.Dispose() : bmg = Nothing
        p1.Dispose() : p1 = Nothing
        tf.Dispose() : tf = Nothing
        ttf.Dispose() : ttf = Nothing
        tfb.Dispose() : tfb = Nothing
        b2.Dispose() : b2 = Nothing
        p2.Dispose() : p2 = Nothing
        b1.Dispose() : b1 = Nothing
        gd1.Dispose() : gd1 = Nothing
        ttfu.Dispose() : ttfu = Nothing
        p1d.Dispose() : p1d = Nothing
        b3.Dispose() : b3 = Nothing
        p3.Dispose() : p3 = Nothing
        b4.Dispose() : b4 = Nothing

    End Function


End Module
