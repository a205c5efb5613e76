' Renders a bitmap of stacked horizontal panels, one per factor, with the factor count taken from
' cfg("numBaseFactors"). In each panel, every species gets a box spanning the bsDisp(0) fifth to
' ninety-fifth percentile values and a square marker for that species' factor value in the
' selected run, all on a log10 vertical scale. Factor names are drawn rotated on both sides of
' each panel, species names are drawn slanted along the bottom, and a title and run legend go at
' the top. The function reads module-level state (modSpeciesNames, numModSpecies, bsDisp,
' dtFactorNames, currentSubTab, cfg). It returns Nothing when the plot area or a panel's value
' range collapses.
Imports System.Math

Partial Module Graphs

    Public Function DrawStackedBaseBSDispConcGraph(ByRef base() As baseResultsType, ByVal currentRun As Integer, title0 As String, bmWidth As Integer, _
                                     bmHeight As Integer) As Bitmap
        Dim LeftBuffer As Single = 60
        Dim RightBuffer As Single = bmWidth - 60
        Dim g As Graphics
        Dim bm As Bitmap
        Dim myPen, bsPen, linePen As Pen
        Dim turqBrush, whiteBrush, greyBrush, redBrush, brownBrush As SolidBrush
        Dim FRfont, smallFont, boldFont, FRboldSmallFont As Font
        Dim x1, x2, y1, y2, y3, y4, xAxisLabel_X, yAxisLabel_Y As Single
        Dim xRange, yRange As Single
        Dim TopBuffer, BottomBuffer, barSpace, boxWidth As Single
        Dim barWidth, capHalfWidth As Short
        Dim numBars As Byte
        Dim numSpecies As Short
        Dim row, n, col As Short
        Dim legendStrings() As String
        Dim speciesList() As String
        Dim j As Integer
        Dim base1col As Integer
        Dim strSize As SizeF
        Dim xBarCenter, xTextCenter As Single
        Dim baseFV(,) As Double
        Dim currFV() As Double
        Dim minValue, maxValue, minValueSum, maxValueSum As Double

        ' The plot area keeps 60 pixels on each side. A bitmap 120 pixels wide or narrower leaves
        ' no width, so no image is produced.
        If RightBuffer <= LeftBuffer Then Return Nothing
        TopBuffer = 40
        ' 80 pixels are kept at the bottom for the slanted species labels. For example, bmHeight
        ' 600 gives BottomBuffer 520 and yRange 480.
        BottomBuffer = bmHeight - 80
        If BottomBuffer <= TopBuffer Then Return Nothing
        xRange = RightBuffer - LeftBuffer
        yRange = BottomBuffer - TopBuffer

        bm = New Bitmap(bmWidth, bmHeight, Drawing.Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(bm)
        g.Clear(Color.White)
        whiteBrush = New SolidBrush(Color.WhiteSmoke)
        g.SmoothingMode = Drawing2D.SmoothingMode.Default

        FRfont = New Font("Arial", 12, GraphicsUnit.Pixel)
        smallFont = New Font("Arial", 11, GraphicsUnit.Pixel)
        FRboldSmallFont = New Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        boldFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        myPen = New Pen(Color.Black)
        redBrush = New SolidBrush(Color.Blue)
        linePen = New Pen(Color.Blue)
        turqBrush = New SolidBrush(Color.Red)
        greyBrush = New SolidBrush(Color.LightGreen)
        bsPen = New Pen(Color.Green)
        brownBrush = New SolidBrush(Color.Wheat)
        ' currentRun is 1-based, while the base array and dtFactorNames rows are indexed from 0.
        Dim currentRunIndex As Integer = currentRun - 1

        speciesList = modSpeciesNames
        numSpecies = speciesList.Length
        barSpace = xRange / numSpecies
        ' Each species owns a slot of barSpace pixels, and markers are a quarter slot wide but at
        ' least 4 pixels. For example, xRange 680 with 10 species gives barSpace 68, barWidth 17
        ' and capHalfWidth 8.
        barWidth = barSpace / 4
        If barWidth < 4 Then barWidth = 4
        capHalfWidth = barWidth \ 2
        numBars = cfg("numBaseFactors").Value
        ' Panels share the height equally, with a 12 pixel gap below each one. For example, yRange
        ' 480 with 4 factors gives boxWidth 108, and the second panel starts at 40 + 108 + 12 =
        ' 160.
        boxWidth = ((BottomBuffer - TopBuffer) / numBars) - 12

        'legend text
        legendStrings = New String() {title0}

        minValueSum = 0
        maxValueSum = 100 'set at the beginning in case all values are missing.

        For base1col = 0 To cfg("numBaseFactors").Value - 1   ' determines the number of boxes

            y1 = TopBuffer + base1col * boxWidth + base1col * 12
            y2 = y1 + boxWidth
            g.FillRectangle(whiteBrush, LeftBuffer, y1, xRange, boxWidth)
            ' Arrays are rebuilt for each panel. Only columns 1 and 3 carry data, the two
            ' percentiles; the other columns are set to missingValue.
            baseFV = New Double(numModSpecies - 1, 4) {}
            currFV = New Double(numModSpecies - 1) {}
            ' These sentinels are replaced by the first real values as the loop scans percentiles
            ' and run values together.
            minValue = 99999
            maxValue = -99999

            For j = 0 To numModSpecies - 1
                baseFV(j, 0) = missingValue
                baseFV(j, 1) = bsDisp(0).fifthPercentile(j, base1col)
                baseFV(j, 2) = missingValue
                baseFV(j, 3) = bsDisp(0).ninetyfifthPercentile(j, base1col)
                baseFV(j, 4) = missingValue

                If baseFV(j, 1) < minValue Then minValue = baseFV(j, 1)
                If baseFV(j, 3) > maxValue Then maxValue = baseFV(j, 3)
                If base1col >= 0 Then
                    currFV(j) = base(currentRunIndex).speciesFactors(j, base1col)
                    If currFV(j) < minValue Then minValue = currFV(j)
                    If currFV(j) > maxValue Then maxValue = currFV(j)
                Else
                    currFV(j) = missingValue
                End If
            Next j

            ' Pads the range by 10 percent at each end. The upper pad uses the already lowered
            ' minimum: for values 1 to 11, the minimum becomes 0 and the maximum becomes 11 + 1.1
            ' = 12.1.
            minValue -= (maxValue - minValue) * 0.1
            maxValue += (maxValue - minValue) * 0.1
            ' Clamps the minimum before Log10 so it stays finite. A minimum of 0 becomes
            ' log10(0.00005), about -4.3.
            If minValue < 0.00005 Then minValue = 0.00005
            minValue = Log10(minValue)
            maxValue = Log10(maxValue)

            x1 = maxValue - minValue
            x2 = maxValueSum - minValueSum
            ' If every value in a panel is equal, padding adds nothing and the log span is zero.
            ' That would divide by zero in the scaling below, so the whole graph is abandoned.
            If x1 = 0 OrElse x2 = 0 Then
                Return Nothing
            End If

            For row = 0 To numSpecies - 1

                If baseFV(row, 2) < 0.0001 Then baseFV(row, 2) = 0.0001

                ' Narrow slots get a box half a slot wide, centred in the slot; wider slots get a
                ' fixed 100 pixel box. With barSpace 68 and row 0, the box runs from 77 to 111,
                ' centred on 94 = 60 + 34.
                If barSpace <= 200 Then
                    xTextCenter = LeftBuffer + ((row + 1) * barSpace) - (barSpace * 0.75)
                    xBarCenter = xTextCenter + (barSpace / 2)
                Else
                    xTextCenter = LeftBuffer + ((row + 1) * barSpace) - (barSpace / 2) - 50
                    xBarCenter = xTextCenter + 100
                End If

                ' Values are floored at 0.0001 so Log10 never receives zero or a negative number.
                If baseFV(row, 1) < 0.0001 Then baseFV(row, 1) = 0.0001

                If baseFV(row, 3) < 0.0001 Then baseFV(row, 3) = 0.0001

                ' Maps a log value linearly into the panel: minValue lands on the bottom edge y2
                ' and maxValue on y2 - boxWidth, which equals y1. y3 is the lower edge of the box
                ' and y4 the upper edge.
                y3 = y2 - (((Log10(baseFV(row, 1))) - minValue) / x1 * boxWidth)
                y4 = y2 - (((Log10(baseFV(row, 3))) - minValue) / x1 * boxWidth)

                g.FillRectangle(brownBrush, xTextCenter, y4, xBarCenter - xTextCenter, y3 - y4)
                g.DrawRectangle(Pens.Brown, xTextCenter, y4, xBarCenter - xTextCenter, y3 - y4)

            Next row

            For n = 0 To numModSpecies - 1
                ' Entries holding -999 get no marker.
                If currFV(n) <> -999 Then

                    xBarCenter = LeftBuffer + ((n + 1) * barSpace) - (barSpace / 2)
                    If currFV(n) < 0.0001 Then currFV(n) = 0.0001
                    y4 = y2 - (((Log10(currFV(n))) - minValue) / x1 * boxWidth)
                    ' The marker colour depends on the title prefix, so Fpeak and Constrained
                    ' titles get markers in the box colour.
                    If legendStrings(0).StartsWith("Fpeak") Or legendStrings(0).StartsWith("Constrained") Then
                        g.FillRectangle(brownBrush, xBarCenter - capHalfWidth, y4 - capHalfWidth, barWidth, barWidth)
                    Else
                        g.FillRectangle(redBrush, xBarCenter - capHalfWidth, y4 - capHalfWidth, barWidth, barWidth)
                    End If

                End If
            Next n

            xBarCenter = LeftBuffer - 56
            strSize = g.MeasureString(dtFactorNames.Rows(currentRun - 1).Item(base1col), FRfont)
            ' After a -90 degree rotation the text runs upward from its origin. Starting half the
            ' string width below the panel's middle centres the name vertically.
            y4 = y2 - ((y2 - y1) / 2) + (strSize.Width / 2)
            g.TranslateTransform(xBarCenter, y4)
            g.RotateTransform(-90)
            g.DrawString(dtFactorNames.Rows(currentRun - 1).Item(base1col), FRfont, Brushes.Black, 0, 0)
            g.ResetTransform()

            xBarCenter = RightBuffer + 54
            strSize = g.MeasureString(dtFactorNames.Rows(currentRun - 1).Item(base1col), FRfont)
            ' A +90 degree rotation makes the text run downward, so on the right side the origin
            ' sits half the string width above the middle.
            y4 = y2 - ((y2 - y1) / 2) - (strSize.Width / 2)
            g.TranslateTransform(xBarCenter, y4)
            g.RotateTransform(90)
            g.DrawString(dtFactorNames.Rows(currentRun - 1).Item(base1col), FRfont, Brushes.Black, 0, 0)
            g.ResetTransform()
            ' Passes this panel's bottom and top and its log10 bounds, so the axis matches the
            ' scaling used for the boxes and markers.
            YAxis(g, CInt(LeftBuffer), CInt(y2), CInt(y1), CSng(minValue), CSng(maxValue), _
                  Color.Black, "Concentration", True, True, False, True, 4, 8, False)
            g.DrawRectangle(myPen, LeftBuffer, y1, xRange, boxWidth)
        Next base1col
        ' The last panel ends at 40 + yRange - 12, which is the old BottomBuffer minus 12. Species
        ' ticks therefore straddle the bottom edge of the last panel.
        BottomBuffer = BottomBuffer - 12

        'draw lines for bars
        For col = 1 To numSpecies
            ' Ticks sit at slot centres, which are the same x positions used for the markers.
            xBarCenter = LeftBuffer + (col * barSpace) - (barSpace / 2)
            g.DrawLine(myPen, xBarCenter, BottomBuffer - capHalfWidth, xBarCenter, BottomBuffer + capHalfWidth)

            strSize = g.MeasureString("X", smallFont)
            xAxisLabel_X = xBarCenter - strSize.Height / 2
            yAxisLabel_Y = BottomBuffer - 16
            ' Each species name is drawn from a shifted origin and rotated 45 degrees so long
            ' names slope down and to the right without overlapping.
            g.TranslateTransform(xAxisLabel_X + 10, yAxisLabel_Y + 20)
            g.RotateTransform(45)
            g.DrawString(speciesList(col - 1), smallFont, Brushes.Black, 0, 0)
            g.ResetTransform()
        Next col

        y3 = 9

        strSize = g.MeasureString(legendStrings(0), FRfont)
        xTextCenter = LeftBuffer + (xRange / 2) - (strSize.Width / 2) - 50
        g.DrawString(legendStrings(0), FRfont, Brushes.Black, xTextCenter, y3)

        If legendStrings.Length > 3 Then
            'sets the font display size to 8 for the assumptions and notes section
            Dim asFont As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            g.DrawString(legendStrings(3), asFont, Brushes.Red, 5, 5)
            asFont.Dispose()
            asFont = Nothing
        End If

        y3 = 4
        xTextCenter = RightBuffer - 59
        ' The legend label follows the active sub-tab, and any other tab is labelled as the base
        ' run.
        If currentSubTab = "tpgFpeakBootstrapBoxPlots" Then
            g.DrawString("Fpeak Run", smallFont, Brushes.Black, xTextCenter, y3)
        ElseIf currentSubTab = "tpgConstrainedBootstrapBoxPlots" Then
            g.DrawString("Const. Run", smallFont, Brushes.Black, xTextCenter, y3)
        Else
            g.DrawString("Base Run", smallFont, Brushes.Black, xTextCenter, y3)
        End If

        y3 = 10
        xTextCenter = RightBuffer - 66
        ' Draws a blue sample square beside the legend label, matching the marker fill of
        ' redBrush, whose colour is Blue.
        g.FillRectangle(Brushes.Blue, xTextCenter - capHalfWidth, y3 - capHalfWidth, barWidth, barWidth)

        ' The bitmap is handed to the caller undisposed. Only the Graphics object and the drawing
        ' tools created here are released afterwards.
        DrawStackedBaseBSDispConcGraph = bm
        g.Dispose()

        myPen.Dispose()
        g = Nothing
        myPen = Nothing
        FRfont.Dispose()
        FRfont = Nothing
        smallFont.Dispose()
        smallFont = Nothing
        boldFont.Dispose()
        boldFont = Nothing
        turqBrush.Dispose()
        turqBrush = Nothing
        linePen.Dispose()
        linePen = Nothing
        redBrush.Dispose()
        redBrush = Nothing
        whiteBrush.Dispose()
        greyBrush.Dispose()
        brownBrush.Dispose()
        bsPen.Dispose()
        FRboldSmallFont.Dispose()
    End Function
End Module
