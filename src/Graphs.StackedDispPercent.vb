' Draws charts with GDI+: a date-scaled horizontal axis onto a caller's Graphics, a
' box-and-whisker chart with optional overlaid points, and a stack of per-factor panels that
' compare each species' percent of total against a 5th to 95th percentile band. Both bitmap
' builders map data to pixels in the same way: bottom edge minus (value − min) / range × height.
' Both hand the vertical scale to YAxis. The stacked chart also reads values it does not receive
' as parameters: species names and count, cfg settings, disp percentiles, factor names and
' currentSubTab. These must be filled before it is called.
Option Strict Off

Imports System.Math
Imports System.Drawing.Drawing2D
Partial Module Graphs

    ''' <summary>
    ''' Working values for XAxisDate, which sets each of them before reading it on every call.
    ''' </summary>
    Private tickLable As String
    Private ts As Double
    Private ValueRange As Double
    Private MinV As Double
    Private MaxV As Double
    Private NumValuePerPixel As Double
    Private kx As Single
    Private YValueInt As Single
    Private x As Double
    Private XValueInt As Single
    Private StartX As Double
    Private YValueInt2 As Single
    Private MaxNumberLables As Double
    Private Incr As Double
    Private LabelW As Single
    Private sName As String

    ''' <summary>
    ''' Draws a horizontal date axis from LeftX to RightX at height AxisY, with tick spacing chosen
    ''' by how much time each inch of axis covers. Reverse mirrors the axis so Min sits at the
    ''' right, BottomAxis puts labels below the line (otherwise above), and TicksOut points ticks
    ''' down instead of up.
    ''' </summary>
    Public Sub XAxisDate(ByRef gr As Graphics, ByVal LeftX As Integer, ByVal RightX As Integer, ByVal AxisY As Integer, ByVal Min As Date, ByVal Max As Date, ByVal AColor As System.Drawing.Color, Optional ByVal AxisTitle As String = "", Optional ByVal BottomAxis As Boolean = True, Optional ByVal LableAxis As Boolean = True, Optional ByVal Reverse As Boolean = False, Optional ByVal TicksOut As Boolean = False)

        ' Equal ends would make the pixel span or ValueRange zero, and ValueRange divides every
        ' tick position below.
        If LeftX = RightX Then Exit Sub
        If Min = Max Then Exit Sub

        Dim AxisBrush As Pen
        Dim AxisBrush2 As Pen

        Dim StepType As Double
        Dim dtm As Date

        Dim Y2 As Double
        Dim LastX As Single

        Dim sizeF As SizeF
        Dim AxisTextFont As Font
        Dim AxisTextFontBold As Font

        ' OLE Automation dates count days as a Double, so every spacing value below is in days or
        ' fractions of a day.
        MinV = Min.ToOADate
        MaxV = Max.ToOADate
        AxisTextFont = New Font("Arial", 12, GraphicsUnit.Pixel)
        AxisTextFontBold = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        'Getting the range for the value represented from left x value to the right x value
        ValueRange = MaxV - MinV
        ' Days covered per inch of axis, since the pixel length divided by DpiX gives inches.
        ' Example: 30 days over 600 px at 96 DPI is 6.25 inches, so 4.8 days per inch.
        NumValuePerPixel = Abs(ValueRange) / (Abs(RightX - LeftX) / gr.DpiX)
        StepType = NumValuePerPixel
        ' The bands choose Incr, the tick step in days, and MaxNumberLables, which below only
        ' turns on month snapping when above 7. Tracing 4.8: it is at least 3, so Incr = CInt(4.8)
        ' = 5 and ticks fall every 5 days.
        If StepType >= 365 Then
            Incr = CInt(NumValuePerPixel)
            MaxNumberLables = 185
        ElseIf StepType >= 100 Then
            Incr = CInt(NumValuePerPixel)
            MaxNumberLables = 31
        ElseIf StepType >= 20 Then
            Incr = CInt(NumValuePerPixel)
            MaxNumberLables = 7
        ElseIf StepType >= 3 Then
            Incr = CInt(NumValuePerPixel)
            MaxNumberLables = 1
        ElseIf StepType >= 2 Then
            Incr = 2
            MaxNumberLables = 1
        ElseIf StepType >= 1 Then
            Incr = 1
            MaxNumberLables = 0.5
        ElseIf StepType >= 0.5 Then ''Shows every date but not all labeled
            Incr = 1
            MaxNumberLables = 0.08333333333333333
        ElseIf StepType >= 0.375 Then ''Shows every date but not all labeled
            Incr = 1
            MaxNumberLables = 0.041666666666666664
        ElseIf StepType >= 0.041666666666666664 Then 'The axis will show hours, every hour
            Incr = 0.041666666666666664
            MaxNumberLables = 0.020833333333333332
        ElseIf StepType >= 0.020833333333333332 Then
            Incr = 0.006944444444444444
            MaxNumberLables = 0.003472222222222222
        Else
            Incr = 0.003472222222222222
            MaxNumberLables = 0.0006944444444444444
        End If

        AxisBrush = New Pen(AColor)
        AxisBrush2 = New Pen(AColor, 2)

        gr.DrawLine(AxisBrush, LeftX, AxisY, RightX, AxisY)

        ' Ticks start at the whole day of Min because Int drops the time fraction, so they land on
        ' day boundaries and multiples of Incr from there, not on Min itself.
        StartX = Int(MinV)
        ' LastX is the right edge of the last drawn label. A reversed axis places labels right to
        ' left, so LastX starts high enough that the first label always passes the spacing test;
        ' forward it starts at 0.
        If Reverse = True Then LastX = 99999
        For x = StartX To MaxV Step Incr
            ' Only the 185 and 31 bands (at least 100 days per inch) snap. Each tick moves to the
            ' 1st of its month, and because x is the loop counter, the next Incr is added from
            ' that snapped date.
            If MaxNumberLables > 7 Then 'Adjust the date to the first day of the month since calendar months differ in days
                dtm = Date.FromOADate(x)
                dtm = DateSerial(dtm.Year, dtm.Month, 1)
                x = dtm.ToOADate
            End If
            ' Skips ticks that fall before Min from the whole-day start; the 0.0001-day slack
            ' keeps a tick landing on Min despite rounding.
            If x >= MinV - 0.0001 Then

                ' Linear map from days to pixels. Example: with LeftX 100 and RightX 700, an x a
                ' quarter of the way past MinV gives kx = 250, and Reverse mirrors it to 700 − 150
                ' = 550.
                kx = CSng(LeftX + ((x - MinV) / ValueRange) * (RightX - LeftX))

                If Reverse = True Then
                    kx = RightX - (kx - LeftX)
                End If
                XValueInt = kx
                YValueInt = AxisY
                ' Screen y grows downward, so TicksOut draws the 8 px tick below the axis line;
                ' otherwise the tick goes above it.
                If TicksOut = True Then
                    YValueInt2 = YValueInt + 8
                Else
                    YValueInt2 = YValueInt - 8
                End If
                gr.DrawLine(AxisBrush, XValueInt, YValueInt2, kx, YValueInt)
                Y2 = Incr
                If LableAxis = True Then
                    ' The label form follows the step: steps of a day or more show the date, an
                    ' exactly one-hour step shows the two-digit hour, and smaller steps use
                    ' timeFormat.
                    Select Case Y2
                        Case Is = 7 'Average Week
                            sName = Format(Date.FromOADate(x), dateFormat)
                        Case Is >= 1
                            sName = Format(Date.FromOADate(x), dateFormat)
                        Case Is = 0.041666666666666664 'Days and hours
                            sName = Format(Date.FromOADate(x), "HH")
                            ' At midnight the hour alone would not show the day change, so the
                            ' date is added as a second row, centred on the tick, 1.4 label
                            ' heights plus 3 px below the axis.
                            If sName = "00" Then ''MIDNIGHT
                                tickLable = Format(Date.FromOADate(x), dateFormat)
                                XValueInt = kx
                                sizeF = gr.MeasureString(tickLable, AxisTextFont)
                                XValueInt -= sizeF.Width / 2
                                YValueInt2 = AxisY + (sizeF.Height * 1.4) + 3
                                gr.DrawString(tickLable, AxisTextFont, Brushes.Black, XValueInt, YValueInt2)
                            End If
                        Case Else 'Less than a day: hours only
                            sName = Format(Date.FromOADate(x), timeFormat)
                            ' Adds the same second-row date as the hourly case, triggered when the
                            ' timeFormat text is "0000".
                            If sName = "0000" Then
                                tickLable = Format(Date.FromOADate(x), dateFormat)
                                XValueInt = kx
                                sizeF = gr.MeasureString(tickLable, AxisTextFont)
                                XValueInt -= sizeF.Width / 2
                                YValueInt2 = AxisY + (sizeF.Height * 1.4) + 3
                                gr.DrawString(tickLable, AxisTextFont, Brushes.Black, XValueInt, YValueInt2)
                            End If
                    End Select
                    ' The label is centred on its tick using its width in the bold font.
                    sizeF = gr.MeasureString(sName, AxisTextFontBold)
                    LabelW = sizeF.Width
                    XValueInt = kx - (LabelW / 2)
                    ' A label is drawn only if it clears the previous one. Forward, its left edge
                    ' must be more than 10 px past the last right edge; reversed, its right edge
                    ' must sit 12 px left of LastX − LabelW. Skipped labels still keep their tick.
                    If IIf(Reverse, XValueInt + LabelW < LastX - LabelW - 12, XValueInt > LastX + 10) Then
                        If BottomAxis = True Then
                            ' CInt(True) is -1 in VB, so TicksOut adds 2 px and moves labels
                            ' further below the outward ticks.
                            YValueInt2 = YValueInt + 7 + (CInt(TicksOut) * -2)
                        Else
                            sizeF = gr.MeasureString(sName, AxisTextFont)
                            YValueInt2 = (YValueInt - 10) - sizeF.Height
                        End If
                        ' Midnight hour labels ("00" or "0000") are bold to mark the day boundary.
                        If (sName = "00") Or (sName = "0000") Then
                            gr.DrawString(sName, AxisTextFontBold, Brushes.Black, XValueInt, YValueInt2)
                        Else
                            gr.DrawString(sName, AxisTextFont, Brushes.Black, XValueInt, YValueInt2)
                        End If
                        LastX = XValueInt + LabelW
                    End If
                End If
            End If
        Next
        ' The title is centred under the axis, or above it for a top axis.
        If (LableAxis = True) And (AxisTitle <> "") Then
            sizeF = gr.MeasureString(AxisTitle, AxisTextFont)
            LabelW = sizeF.Width
            XValueInt = LeftX + ((RightX - LeftX) / 2) - (LabelW / 2)
            If BottomAxis = True Then
                ' Hour-or-finer steps can add the midnight date row, so the title drops to 2.6
                ' label heights below the axis instead of 1.5.
                If ((Incr) <= 0.041666666666666664) Then
                    YValueInt2 = AxisY + (sizeF.Height * 2.6)
                Else
                    YValueInt2 = AxisY + (sizeF.Height * 1.5)
                End If
                YValueInt2 += (CInt(TicksOut) * -2)
            Else
                YValueInt2 = (AxisY - 15) - (sizeF.Height * 1.4) + 3
            End If
            gr.DrawString(AxisTitle, AxisTextFont, Brushes.Black, XValueInt, YValueInt2)
        End If

        AxisTextFont.Dispose()
        AxisTextFontBold.Dispose()
        AxisBrush.Dispose()
        AxisBrush2.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a bitmap with one column per xLabels entry. Each column gets a filled box from yData
    ''' column 1 to column 3, a red line at column 2, and whiskers out to columns 0 and 4. zData
    ''' values appear as optional red dots joined by optional dashed lines. yData needs rows 0 to
    ''' xLabels.Length − 1 with columns 0 to 4, zData needs as many entries, and graphTitles needs
    ''' at least one. Returns Nothing when the plot area or the y range would be empty.
    ''' </summary>
    Public Function DrawBoxAndWhiskerGraph(ByVal graphTitles() As String, ByVal xLabels() As String, ByVal xAxisLabel As String, ByVal yData(,) As Double, ByVal yMin As Double, ByVal yMax As Double, ByVal yAxisLabel As String, ByVal zData() As Double, ByVal bmWidth As Integer, ByVal bmHeight As Integer, Optional ByVal drawPoints As Boolean = False, Optional ByVal drawLines As Boolean = False) As Bitmap

        Dim bm As Bitmap
        Dim gr As Graphics

        Dim fw As Single
        Dim minX As Single = 45
        Dim maxX As Single = bmWidth - 25
        Dim minY As Single
        Dim maxY As Single
        Dim usableWidth As Single
        Dim usableHeight As Single

        Dim cX As Single
        Dim i As Short
        Dim numDisplayed As Short
        Dim k As Single
        Dim sf As StringFormat
        Dim yRange As Single

        Dim lastPos As Point
        Dim pos As Point
        Dim AxisTextBoldFont As Font
        Dim AxisTextFont As Font
        Dim AxisTextFontUnderline As Font

        Dim bgBrush As SolidBrush
        Dim axisPen As Pen

        Dim rcBrush As SolidBrush 'rectangle color

        Dim fontH15 As Font
        Dim lblX As Single
        Dim lblY As Single

        Dim thickness As Short
        Dim halfThickness As Short

        Dim minPercentile5 As Single
        Dim yOnePercentile25 As Single
        Dim yOneMedian As Single
        Dim yOnePercentile75 As Single
        Dim yOnePercentile95 As Single
        Dim xMin As Single
        Dim xMax As Single
        Dim sizeF As SizeF

        ' The plot area leaves 45 px on the left for the y axis, 25 px on the right, 20 px at the
        ' top and 30 px at the bottom; bitmaps too small for that return Nothing.
        If maxX <= minX Then Return Nothing
        minY = 20
        maxY = bmHeight - 30
        If maxY <= minY Then Return Nothing
        usableWidth = maxX - minX
        usableHeight = maxY - minY
        yRange = yMax - yMin

        ' A zero range would divide every y mapping by zero. The range is then widened by 5% on
        ' each side so extreme values do not sit on the frame; for example, 0 to 100 becomes -5 to
        ' 105, a range of 110.
        If yRange = 0 Then Return Nothing
        yMin = yMin - (0.05 * yRange)
        yMax = yMax + (0.05 * yRange)
        yRange = yMax - yMin
        bm = New Bitmap(bmWidth, bmHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        gr = Graphics.FromImage(bm)
        gr.Clear(Color.White)
        bgBrush = New SolidBrush(Color.WhiteSmoke)
        gr.FillRectangle(bgBrush, minX, minY, usableWidth, usableHeight)

        gr.SmoothingMode = Drawing2D.SmoothingMode.Default

        ''Normal font for X axis data
        AxisTextFont = New Font("Arial", 12, GraphicsUnit.Pixel)
        ''Normal font for Y axis data
        fontH15 = New Font("Arial", 10, GraphicsUnit.Pixel)
        ''Underlined font for Y axis data
        AxisTextFontUnderline = New Font("Arial", 10, FontStyle.Underline, GraphicsUnit.Pixel)

        AxisTextBoldFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        rcBrush = New SolidBrush(Color.PowderBlue) 'Color for percentile box

        axisPen = New Pen(Color.Blue) 'Color with which to draw dashed lines
        axisPen.DashStyle = Drawing2D.DashStyle.Dash

        lastPos = New Point

        numDisplayed = xLabels.Length
        ' Each label gets an equal-width column fw.
        fw = usableWidth / numDisplayed

        ' Dots are an eighth of a column across; assigning to Short rounds the size to whole
        ' pixels.
        thickness = fw / 8
        halfThickness = thickness / 2

        For i = 0 To numDisplayed - 1
            ''<----- Box Plot Box  ------>
            ''Get X
            cX = minX + ((i + 1) * fw) - (fw / 2)
            ' Zero in both outer columns marks missing data: no box or whiskers are drawn, but the
            ' z point, tick and label still are.
            If yData(i, 0) = 0 And yData(i, 4) = 0 Then
                'Don't draw a box and whisker plot since it was missing values = 0
            Else
                ' Value-to-pixel map used throughout. Example: with maxY 250, usableHeight 200 and
                ' range -5 to 105, a value of 50 gives 250 − 55/110 × 200 = 150.
                yOneMedian = maxY - ((yData(i, 2) - yMin) / yRange * usableHeight)

                ' Narrow columns get a box half a column wide that starts fw/4 into the column,
                ' centred on cX (65 to 105 for fw 80). Above 200 px the box is fixed at 100 px.
                If fw <= 200 Then
                    xMin = minX + ((i + 1) * fw) - (fw * 0.75)
                    xMax = xMin + (fw / 2)
                Else 'wide columns use a fixed box width
                    xMin = cX - (50)
                    xMax = xMin + (100)
                End If

                yOnePercentile25 = maxY - ((yData(i, 1) - yMin) / yRange * usableHeight)
                yOnePercentile75 = maxY - ((yData(i, 3) - yMin) / yRange * usableHeight)
                ' Higher values map to smaller y, so column 3's pixel y is the rectangle top and
                ' the height runs down to column 1's y.
                gr.FillRectangle(rcBrush, xMin, yOnePercentile75, xMax - xMin, yOnePercentile25 - yOnePercentile75)
                gr.DrawRectangle(Pens.Blue, xMin, yOnePercentile75, xMax - xMin, yOnePercentile25 - yOnePercentile75)
                gr.DrawLine(Pens.Red, xMin, yOneMedian, xMax, yOneMedian)

                ' Whisker caps are a quarter of a column wide, fixed at 50 px for wide columns.
                If fw <= 200 Then
                    xMin = cX - ((fw / 8))
                    xMax = cX + ((fw / 8))
                Else 'wide columns use a fixed whisker width
                    xMin = cX - (25)
                    xMax = cX + (25)
                End If
                minPercentile5 = maxY - ((yData(i, 0) - yMin) / yRange * usableHeight)
                yOnePercentile95 = maxY - ((yData(i, 4) - yMin) / yRange * usableHeight)

                ''Draw Percentile 5 and Percentile 95 - THIN BLACK LINES
                gr.DrawLine(Pens.Black, xMin, minPercentile5, xMax, minPercentile5)
                gr.DrawLine(Pens.Black, xMin, yOnePercentile95, xMax, yOnePercentile95)

                ''Connect Percentile 5 to the box bottom and Percentile 95 to the box top - THIN BLACK LINES
                gr.DrawLine(Pens.Black, cX, minPercentile5, cX, yOnePercentile25)
                gr.DrawLine(Pens.Black, cX, yOnePercentile95, cX, yOnePercentile75)
            End If
            ''<---- Z value points on whisker plots ------>
            lblX = cX
            ' The z point uses the same mapping and is computed even when the box was skipped.
            lblY = maxY - ((zData(i) - yMin) / yRange * usableHeight)

            If drawPoints = True Then gr.FillEllipse(Brushes.Red, lblX - (halfThickness), lblY - (halfThickness), thickness, thickness)

            pos = New Point(CInt(lblX), CInt(lblY))

            ''Draw a line from the previous point when both Z values are present.
            If drawLines AndAlso i > 0 AndAlso zData(i) <> 0 AndAlso zData(i - 1) <> 0 Then
                gr.DrawLine(axisPen, lastPos, pos)
            End If
            ' lastPos is updated in every column, including those whose connecting line was
            ' skipped.
            lastPos = pos
            ''<---- End Z value points ------>
            ''Draw X axis tick below box
            gr.DrawLine(Pens.Black, lblX, maxY, lblX, maxY + 5)
            ''<---- Box Plot X axis labels ----->
            lblY = maxY + 8
            sf = New StringFormat
            sizeF = gr.MeasureString(xLabels(i), AxisTextFont)
            lblX = lblX - (sizeF.Width / 2)
            gr.DrawString(xLabels(i), AxisTextFont, Brushes.Black, lblX, lblY, sf)
            sf.Dispose()

        Next i
        ' YAxis draws the vertical scale along the plot's left edge, using the padded yMin and
        ' yMax so labels match the mapped positions.
        YAxis(gr, minX, maxY, minY, yMin, yMax, Color.Black, yAxisLabel, True, True, False, False, 4, 8, False)

        '<------- Graph Title ------->
        Dim XaxisPosforTitle As Integer
        ' The title is centred over the plot, 4 px from the top; a second graphTitles entry is
        ' drawn small and red in the top-left corner.
        XaxisPosforTitle = 4
        k = minX + usableWidth / 2
        sizeF = gr.MeasureString(graphTitles(0), AxisTextFont)
        lblX = k - (sizeF.Width / 2)
        gr.DrawString(graphTitles(0), AxisTextFont, Brushes.Black, lblX, XaxisPosforTitle)

        ''<------- Additional info at top left --->
        If graphTitles.Length > 1 Then
            Dim TinyFont As Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
            gr.DrawString(graphTitles(1), TinyFont, Brushes.Red, 5, 5)
            TinyFont.Dispose()
            TinyFont = Nothing
        End If

        ' The frame is drawn last so it lies over any box or whisker edges that reach the border.
        gr.DrawRectangle(Pens.Black, minX, minY, usableWidth, usableHeight)

        gr.Dispose()
        bgBrush.Dispose()
        AxisTextFont.Dispose()
        fontH15.Dispose()
        AxisTextFontUnderline.Dispose()
        AxisTextBoldFont.Dispose()
        rcBrush.Dispose()
        axisPen.Dispose()
        Return bm

    End Function

    ''' <summary>
    ''' Builds a bitmap with one horizontal panel per base factor, stacked top to bottom. In each
    ''' panel, every species gets a wheat box spanning its disp(0) 5th to 95th percentile, plus a
    ''' square marking that species' share of its total across all factors in run currentRun. Both
    ''' use a fixed 0 to 100 percent scale. base(currentRun − 1) must exist, and numModSpecies must
    ''' match the length of modSpeciesNames, since one sizes the arrays and the other drives the
    ''' drawing loops. Returns Nothing when the plot area is too small.
    ''' </summary>
    Public Function DrawStackedBaseDispPercentGraph(ByRef base() As baseResultsType, ByVal currentRun As Integer, ByVal title0 As String, ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap

        Dim bm As Bitmap
        Dim gr As Graphics
        Dim bgBrush As SolidBrush
        Dim wheatBrush As SolidBrush
        Dim redB As SolidBrush
        Dim lightGreenBrush As SolidBrush
        Dim AxisTextFont As Font
        Dim AxisTextFont2 As Font
        Dim AxisTextFontUnderline As Font
        Dim AxisTitleFont As Font
        Dim axisPen As Pen
        Dim greenPen As Pen
        Dim bluePen As Pen
        Dim boxBrush As SolidBrush

        Dim minX As Single = 60
        Dim maxX As Single = bmWidth - 60
        Dim minY As Single
        Dim maxY As Single
        Dim usableWidth As Single
        Dim usableHeight As Single
        Dim numD As Short
        Dim numDisplayed As Byte
        Dim spot As Single
        Dim spotT As Single
        Dim spotB As Single
        Dim bandTop As Single
        Dim bandBottom As Single
        Dim baseMax As Double
        Dim baseMin As Double
        Dim metricMax As Single
        Dim metricRange As Single
        Dim metric As Single
        Dim i1 As Integer
        Dim titles() As String
        Dim speciesLables() As String
        Dim fSpot As Single
        Dim ph As Single
        Dim cX As Single
        Dim cY As Single

        Dim s As Short

        Dim rectSize As Short
        Dim halfRectSize As Short
        Dim xLable1 As Short
        Dim xMin As Single
        Dim xMax As Single
        Dim percentTotal() As Double
        Dim pTiles(,) As Double
        Dim position As Object
        Dim total2Plot As Double
        Dim sizeF As SizeF

        '------------Set up boundary values--------------
        If maxX <= minX Then Return Nothing
        ' Margins are 60 px on each side, 40 px at the top and 80 px at the bottom, leaving room
        ' for the slanted species labels.
        minY = 40
        maxY = bmHeight - 80
        If maxY <= minY Then Return Nothing
        usableWidth = maxX - minX
        usableHeight = maxY - minY

        ''Create background
        bm = New Bitmap(bmWidth, bmHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        gr = Graphics.FromImage(bm)
        gr.Clear(Color.White)
        bgBrush = New SolidBrush(Color.WhiteSmoke)
        gr.SmoothingMode = Drawing2D.SmoothingMode.Default

        ''Fonts
        AxisTextFont = New Font("Arial", 12, GraphicsUnit.Pixel)
        AxisTextFont2 = New Font("Arial", 11, GraphicsUnit.Pixel)
        AxisTextFontUnderline = New Font("Arial", 11, FontStyle.Underline, GraphicsUnit.Pixel)
        AxisTitleFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        ''Brushes and Pens
        axisPen = New Pen(Color.Black)
        boxBrush = New SolidBrush(Color.Blue)
        bluePen = New Pen(Color.Blue)
        redB = New SolidBrush(Color.Red)
        lightGreenBrush = New SolidBrush(Color.LightGreen)
        greenPen = New Pen(Color.Green)
        wheatBrush = New SolidBrush(Color.Wheat) 'Box color

        ' Runs are numbered from 1, so currentRun − 1 indexes both base and the dtFactorNames
        ' rows.
        i1 = currentRun - 1
        speciesLables = modSpeciesNames
        numD = speciesLables.Length
        ' metric is the column width per species. Markers are a quarter of it, with a floor of 4
        ' px so narrow columns still show a square.
        metric = usableWidth / numD

        rectSize = metric / 4
        If rectSize < 4 Then rectSize = 4
        halfRectSize = rectSize \ 2

        ''Height of each factor panel
        numDisplayed = cfg("numBaseFactors").Value
        ' Each factor panel gets an equal share of the height minus a 12 px gap. Example: bmHeight
        ' 600 leaves 480 px; with 4 factors, ph = 120 − 12 = 108 and panel k starts at 40 + 120k.
        ph = ((maxY - minY) / numDisplayed) - 12

        titles = {title0}
        '--------------Find max value of the base factor profiles ------
        baseMax = 100
        For factorIndex As Integer = 0 To cfg("numBaseFactors").Value - 1
            For modSpeciesIndex As Integer = 0 To numModSpecies - 1
                If base(i1).speciesFactors(modSpeciesIndex, factorIndex) > baseMax Then
                    baseMax = base(i1).speciesFactors(modSpeciesIndex, factorIndex)
                End If
            Next modSpeciesIndex
        Next factorIndex
        baseMin = 0.0
        Dim baseMaxPercent As Double = 100.0
        Dim baseMinPercent As Double = 0.0
        metricMax = CSng(baseMax - baseMin)
        metricRange = CSng(baseMaxPercent - baseMinPercent)

        ' metricRange divides every y mapping. With the fixed 0 and 100 percent bounds, both
        ' values are nonzero and drawing proceeds.
        If metricMax = 0 OrElse metricRange = 0 Then
            Return Nothing
        Else
            position = 0
            For factorIndex As Integer = 0 To cfg("numBaseFactors").Value - 1

                bandTop = minY + (factorIndex * ph) + (factorIndex * 12)
                bandBottom = bandTop + ph
                gr.FillRectangle(bgBrush, minX, bandTop, usableWidth, ph)
                ' The arrays are resized for each factor and hold one row per species for the
                ' current panel.
                ReDim pTiles(numModSpecies - 1, 4)
                ReDim percentTotal(numModSpecies - 1)

                '--------------Fill array pTiles ----------
                For modSpeciesIndex As Integer = 0 To numModSpecies - 1
                    ' Only columns 1 and 3 are drawn: fractions scaled by 100 into percent. The
                    ' other columns hold missingValue.
                    pTiles(modSpeciesIndex, 0) = missingValue
                    pTiles(modSpeciesIndex, 1) = disp(0).fifthPercentilePercent(modSpeciesIndex, factorIndex) * 100
                    pTiles(modSpeciesIndex, 2) = missingValue
                    pTiles(modSpeciesIndex, 3) = disp(0).ninetyfifthPercentilePercent(modSpeciesIndex, factorIndex) * 100
                    pTiles(modSpeciesIndex, 4) = missingValue

                    If factorIndex >= 0 Then
                        total2Plot = 0.0
                        'Use the total over all factors to get the % of total for this factor value.
                        For factorIndex2 As Integer = 0 To cfg("numBaseFactors").Value - 1
                            total2Plot += base(i1).speciesFactors(modSpeciesIndex, factorIndex2)
                        Next factorIndex2

                        If total2Plot > 0.0 Then
                            percentTotal(modSpeciesIndex) = (base(i1).speciesFactors(modSpeciesIndex, factorIndex) / total2Plot) * 100
                        Else
                            percentTotal(modSpeciesIndex) = 0.0
                        End If
                    Else
                        percentTotal(modSpeciesIndex) = missingValue
                    End If
                Next modSpeciesIndex

                '---Draw the 5th to 95th percentile box for each species
                For s = 0 To numD - 1
                    ' Box placement matches the box-and-whisker chart: half a column wide and
                    ' centred when columns are 200 px or narrower, otherwise fixed at 100 px.
                    If metric <= 200 Then
                        xMin = minX + ((s + 1) * metric) - (metric * 0.75)
                        xMax = xMin + (metric / 2)
                    Else
                        xMin = minX + ((s + 1) * metric) - (metric / 2) - (50)
                        xMax = xMin + (100)
                    End If

                    ' Panel-local map: a percent p sits at bandBottom − p/100 × ph, so 50% on a
                    ' 108 px panel lands 54 px above the panel's bottom.
                    spotT = bandBottom - ((pTiles(s, 3) - baseMinPercent) / metricRange * ph) 'Top is 95th percentile and bottom is 5th percentile
                    spotB = bandBottom - ((pTiles(s, 1) - baseMinPercent) / metricRange * ph)
                    gr.FillRectangle(wheatBrush, xMin, spotT, xMax - xMin, spotB - spotT)
                    gr.DrawRectangle(Pens.Brown, xMin, spotT, xMax - xMin, spotB - spotT)

                Next s

                '--------Draw the percent of total marker for each species
                For s = 1 To numD

                    ' This loop is 1-based, so s − 1 indexes the arrays and cX is the centre of
                    ' column s.
                    cX = (minX + (s * metric)) - (metric / 2)

                    spotT = bandBottom - ((percentTotal(s - 1) - baseMinPercent) / metricRange * ph)

                    'If it's constrained Fpeak or Base Run, we'll use another color
                    If titles(0).StartsWith("Fpeak") Or titles(0).StartsWith("Constrained") Then
                        gr.FillRectangle(wheatBrush, cX - halfRectSize + position, spotT - halfRectSize + position, rectSize - (position * 2), rectSize - (position * 2))

                    Else
                        gr.FillRectangle(boxBrush, cX - halfRectSize + position, spotT - halfRectSize + position, rectSize - (position * 2), rectSize - (position * 2))

                    End If
                Next s
                ''Factor name on the left side
                cX = minX - 56
                sizeF = gr.MeasureString(dtFactorNames.Rows(currentRun - 1)(factorIndex), AxisTextFont)
                cY = bandBottom - ((bandBottom - bandTop) / 2) + (sizeF.Width / 2)
                gr.TranslateTransform(cX, cY)
                gr.RotateTransform(-90.0)
                gr.DrawString(dtFactorNames.Rows(currentRun - 1)(factorIndex), AxisTextFont, Brushes.Black, 0.0, 0.0)
                ' The transform is reset so later drawing uses page coordinates again.
                gr.ResetTransform()

                ''Factor name on the right side
                cX = maxX + 54
                sizeF = gr.MeasureString(dtFactorNames.Rows(currentRun - 1)(factorIndex), AxisTextFont)
                ' On the right the name is rotated 90 degrees to read downward, so its origin
                ' starts half the text width above the panel centre.
                cY = bandBottom - ((bandBottom - bandTop) / 2) - (sizeF.Width / 2)
                gr.TranslateTransform(cX, cY)
                gr.RotateTransform(90.0)
                gr.DrawString(dtFactorNames.Rows(currentRun - 1)(factorIndex), AxisTextFont, Brushes.Black, 0.0, 0.0)
                gr.ResetTransform()

                ' YAxis labels each panel from 0 to 100 percent between the panel's own bottom and
                ' top.
                YAxis(gr, minX, bandBottom, bandTop, baseMinPercent, baseMaxPercent, Color.Black, "Percentage", True, True, False, False, 4, 8, True)

                gr.DrawRectangle(axisPen, minX, bandTop, usableWidth, ph)

            Next factorIndex

            ''Species axis labels
            maxY = maxY - 12

            For xLable1 = 1 To numD

                cX = minX + (xLable1 * metric) - (metric / 2)
                gr.DrawLine(axisPen, cX, maxY - halfRectSize, cX, maxY + halfRectSize)

                cY = maxY - 16
                sizeF = gr.MeasureString("X", AxisTextFont2)
                ' Labels start just right of the tick and are rotated 45 degrees, so species names
                ' slant down to the right below the panels.
                spot = cX - (sizeF.Height * 0.5)
                ''Labels are drawn rotated 45 degrees
                gr.TranslateTransform(spot + 10, cY + 20) ''translate to a point that later will be (0,0)
                gr.RotateTransform(45)
                gr.DrawString(speciesLables(xLable1 - 1), AxisTextFont2, Brushes.Black, 0, 0)
                gr.ResetTransform()

            Next xLable1

            ''Graph title
            spotT = 9
            ' The title is centred over the plot width and then shifted 50 px left.
            cY = minX + (usableWidth / 2)
            sizeF = gr.MeasureString(titles(0), AxisTextFont)
            fSpot = cY - (sizeF.Width / 2) - 50
            gr.DrawString(titles(0), AxisTextFont, Brushes.Black, fSpot, spotT)

            ''<------- Additional info at top left --->
            If titles.Length > 3 Then
                Dim TinyFont As Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
                gr.DrawString(titles(3), TinyFont, Brushes.Red, 5, 5)
                TinyFont.Dispose()
                TinyFont = Nothing
            End If
            spotT = 4
            cY = maxX - 59

            ' The legend text at the top right depends on currentSubTab, and a blue square is
            ' drawn just to its left.
            Select Case currentSubTab
                Case "tpgFpeakBootstrapBoxPlots"
                    gr.DrawString("Fpeak Run", AxisTextFont2, Brushes.Black, cY, spotT)
                Case "tpgConstrainedBootstrapBoxPlots"
                    gr.DrawString("Const. Run", AxisTextFont2, Brushes.Black, cY, spotT)
                Case Else
                    gr.DrawString("Base Run", AxisTextFont2, Brushes.Black, cY, spotT)
            End Select

            spotT = 10
            cY = maxX - 66
            gr.FillRectangle(Brushes.Blue, cY - (halfRectSize), spotT - (halfRectSize), rectSize, rectSize)

            gr.Dispose()
            axisPen.Dispose()
            gr = Nothing
            axisPen = Nothing
            AxisTextFont.Dispose()
            AxisTextFont = Nothing
            AxisTextFont2.Dispose()
            AxisTextFont2 = Nothing
            AxisTitleFont.Dispose()
            AxisTitleFont = Nothing
            redB.Dispose()
            redB = Nothing
            bluePen.Dispose()
            bluePen = Nothing
            boxBrush.Dispose()
            boxBrush = Nothing
            bgBrush.Dispose()
            wheatBrush.Dispose()
            lightGreenBrush.Dispose()
            greenPen.Dispose()
            AxisTextFontUnderline.Dispose()
            Return bm
        End If
    End Function

End Module
