' Renders a scatter plot of paired x/y values into a new bitmap, with a z code per point choosing
' the symbol shape and color. It can also draw an optional second "base" point set with delta
' lines to the main points, one-to-one and regression lines, a key and a title. The main function
' reads module-level show flags, selectedPointIndex and constraint data, and writes each plotted
' point's pixel position into the shared currentGraphData array, which must be at least as long as
' the data arrays. DrawColorKey draws a vertical gradient legend using ColorSpectrum, which maps a
' value's fraction of a range to a color through FromHSB.
Option Explicit On 
Imports System.Math
Imports Bytescout.Spreadsheet

Partial Module Graphs

  'Make a correlation scatter plot. Data sets are limited by xMin, xMax, yMin, yMax.
  Public Function DrawScatterPlotGraph(ByVal title() As String, ByVal xLabel As String, ByVal xData() As Single, ByVal xMin As Single, ByVal xMax As Single, ByVal yLabel As String, ByVal yData() As Single, ByVal yMin As Single, ByVal yMax As Single, ByVal zLabel As String, ByVal zData() As Single, ByVal zMin As Single, ByVal zMax As Single, ByVal bmWidth As Integer, ByVal bmHeight As Integer, ByVal showOneToOneLine As Boolean, Optional ByVal slope As Single = -999, Optional ByVal intercept As Single = -999, Optional ByVal x0Data() As Single = Nothing, Optional ByVal y0Data() As Single = Nothing, Optional ByVal z0Data() As Single = Nothing) As Bitmap

    'Graph variables
    Dim xOff As Single = (60 + If(yMax > 0, Int(Math.Log10(yMax)), 0.0) * 2) 'x pixel offset where graph should start
    Dim xRight As Single = bmWidth - 40
    Dim xDim, yDim, xPix, yPix As Single

    ' The function returns Nothing instead of a bitmap when the size leaves no room for a plot
    ' area, so callers must check the result.
    If xRight <= xOff Then Return Nothing
    Dim yOff As Single = 40
    Dim yBottom As Single = bmHeight - 50 : If yBottom <= yOff Then Return Nothing
    xDim = xRight - xOff
    yDim = yBottom - yOff
    Dim xScale, yScale, Xspan As Single
    xScale = xMax - xMin
    yScale = yMax - yMin
    ' This is the far endpoint, in data units, for the one-to-one and regression lines; it lies
    ' past both axis maxima when those are positive, and TrimLine later clips the lines to the
    ' box.
    Xspan = xMax + yMax
    ' A zero span would divide by zero in every data-to-pixel conversion below.
    If xScale = 0 OrElse yScale = 0 Then Return Nothing

    'Draw the symbols
    Dim pDiam As Short = 4
    Dim pRad As Short = pDiam \ 2
    Dim defaultColor As Color = Color.DarkSlateGray
    Dim blackPen As Pen = New Pen(Color.Black)
    ' Alpha 140 makes the dotted arrow lines for constrained pulling translucent, so symbols stay
    ' visible under them.
    Dim redPen As New Pen(Color.FromArgb(140, 255, 0, 0))
    Dim bluePen As New Pen(Color.FromArgb(140, 0, 0, 255))
    redPen.EndCap = Drawing2D.LineCap.ArrowAnchor
    bluePen.EndCap = Drawing2D.LineCap.ArrowAnchor
    redPen.DashStyle = Drawing2D.DashStyle.Dot
    bluePen.DashStyle = Drawing2D.DashStyle.Dot
    Dim brush As New SolidBrush(Color.LightSlateGray)

    'Define graph Bitmap
    Dim gmap As New Bitmap(bmWidth, bmHeight, Imaging.PixelFormat.Format32bppArgb)

    'Define graphics object
    Dim g As Graphics = System.Drawing.Graphics.FromImage(gmap)
    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
    g.Clear(Color.White)
    Dim hBrush As SolidBrush = New SolidBrush(Color.WhiteSmoke)
    g.FillRectangle(hBrush, xOff, yOff, xDim, yDim)

    Dim labfont As New Font("Arial", 9, GraphicsUnit.Pixel)

    'Draw box around plot region
    g.DrawRectangle(blackPen, xOff, yOff, xDim, yDim)

    'Draw axes
    XAxis(g, xOff, xRight, yBottom, xMin, xMax, Color.Black, xLabel, True, True, False)
    YAxis(g, xOff, yBottom, yOff, yMin, yMax, Color.Black, yLabel, True, True, False, False, 4, 8, False)

    'Plot Y vs. X
    Dim xOrigin As Single = xOff - xMin / xScale * xDim
    ' These are the pixel positions of data value zero on each axis, the targets of the pull
    ' arrows. With xMin=-10, xMax=30 and xDim=400, xOrigin = xOff + 100.
    Dim yOrigin As Single = yBottom + yMin / yScale * yDim
    ' Base points are drawn before the main points, so main symbols sit on top. title must have at
    ' least one element, since title(0) is read in every branch of this condition.
    If (showFpeakBasePoints And title(0).StartsWith("Fpeak")) Or (showConstrainedBasePoints And title(0).StartsWith("Constrained")) Then
      If Not IsNothing(x0Data) Then
        ' y0Data and z0Data are indexed by the same i0, so they must be at least as long as
        ' x0Data.
        For i0 As Integer = 0 To x0Data.Length - 1
          xPix = xOff + (x0Data(i0) - xMin) / xScale * xDim
          yPix = yBottom - ((y0Data(i0)) - yMin) / yScale * yDim
          ' A point outside the limits is not drawn, and its currentGraphData entry is left
          ' unchanged.
          If xPix >= xOff And xPix <= xRight And yPix >= yOff And yPix <= yBottom Then
            ' Codes -1, 0, 1, 3, 4 and 5 each choose a symbol; any other code, such as 2, draws
            ' nothing but still records the position.
            If z0Data(i0) = -1 Then
              g.DrawEllipse(Pens.Blue, xPix - pRad, yPix - pRad, pDiam, pDiam)
            ElseIf z0Data(i0) = 0 Then
              g.DrawRectangle(blackPen, xPix - pRad, yPix - pRad, pDiam, pDiam)
            ElseIf z0Data(i0) = 1 Then
              g.DrawRectangle(Pens.DarkOrange, xPix - pRad, yPix - pRad, pDiam, pDiam)

            ElseIf z0Data(i0) = 3 Then
              g.FillRectangle(Brushes.Red, xPix - pRad, yPix - pRad, pDiam + 1, pDiam + 1)
            ElseIf z0Data(i0) = 4 Then
              g.FillRectangle(Brushes.Green, xPix - pRad, yPix - pRad, pDiam + 1, pDiam + 1)
            ElseIf z0Data(i0) = 5 Then
              g.FillRectangle(Brushes.Green, xPix - pRad, yPix - pRad, pDiam, pDiam)
              g.DrawRectangle(Pens.Red, xPix - pRad, yPix - pRad, pDiam, pDiam)
            End If
            If selectedPointIndex.Contains(i0) Then
              g.DrawEllipse(Pens.Red, xPix - pRad * 2, yPix - pRad * 2, pDiam * 2, pDiam * 2)
            End If

            ' The base and main points share an index in currentGraphData, so when both sets are
            ' drawn, the later main loop overwrites these positions.
            currentGraphData(i0).x = xPix 'save pixel location of point into currentGraphData (for pointmap)
            currentGraphData(i0).y = yPix 'save pixel location of point into currentGraphData (for pointmap)
          End If
        Next
      End If
    End If

    ' Main points are drawn whenever there is no base set, or when the show flag matching the
    ' title prefix is on.
    If IsNothing(x0Data) OrElse (showFpeakPoints And title(0).StartsWith("Fpeak")) Or (showConstrainedPoints And title(0).StartsWith("Constrained")) Then
      Dim dataRows As DataRow()
      For i As Integer = 0 To xData.Length - 1
        xPix = xOff + (xData(i) - xMin) / xScale * xDim
        yPix = yBottom - ((yData(i)) - yMin) / yScale * yDim
        If xPix >= xOff And xPix <= xRight And yPix >= yOff And yPix <= yBottom Then
          If zData(i) = -1 Then
            g.DrawEllipse(Pens.Blue, xPix - pRad, yPix - pRad, pDiam, pDiam)
          ElseIf zData(i) = 0 Then
            g.DrawEllipse(Pens.Green, xPix - pRad, yPix - pRad, pDiam, pDiam)
          ElseIf zData(i) = 1 Then
            g.DrawRectangle(Pens.DarkOrange, xPix - pRad, yPix - pRad, pDiam, pDiam)

          ElseIf zData(i) = 3 Then '3
            g.FillRectangle(Brushes.Red, xPix - pRad, yPix - pRad, pDiam + 1, pDiam + 1)
            ' For titles starting "Constrained Pulling", code 3 with positive y gets a red arrow
            ' down to the y=0 line. Code 4 with positive x gets a blue arrow across to the x=0
            ' line, and code 5 can get both.
            If title(0).StartsWith("Constrained Pulling") AndAlso yData(i) > 0 Then g.DrawLine(redPen, xPix, yPix, xPix, yOrigin)
          ElseIf zData(i) = 4 Then '4
            g.FillRectangle(Brushes.Green, xPix - pRad, yPix - pRad, pDiam + 1, pDiam + 1)
            If title(0).StartsWith("Constrained Pulling") AndAlso xData(i) > 0 Then g.DrawLine(bluePen, xPix, yPix, xOrigin, yPix)

          ElseIf zData(i) = 5 Then
            g.FillRectangle(Brushes.Green, xPix - pRad, yPix - pRad, pDiam, pDiam)
            If title(0).StartsWith("Constrained Pulling") AndAlso xData(i) > 0 Then g.DrawLine(bluePen, xPix, yPix, xOrigin, yPix)
            g.DrawRectangle(Pens.Red, xPix - pRad, yPix - pRad, pDiam, pDiam)
            If title(0).StartsWith("Constrained Pulling") AndAlso yData(i) > 0 Then g.DrawLine(redPen, xPix, yPix, xPix, yOrigin)
          End If


          ' The selection marker is filled after the symbol, so it covers it.
          If selectedPointIndex.Contains(i) Then g.FillEllipse(Brushes.HotPink, xPix - 3, yPix - 3, 6, 6)

          If currentRun = constrainedBaseRun Then
            ' The filter string combines the point index with the selected indexes of the two axis
            ' list boxes. Any matching constraint row circles the point in red.
            dataRows = constraints.Select("ModTimeIndex = " & i & "AND (FactorIndex = " & Main.lstGSSPYAxis.SelectedIndex & " OR FactorIndex = " & Main.lstGSSPXAxis.SelectedIndex & ")")
            If dataRows.Length > 0 Then g.DrawEllipse(Pens.Red, xPix - pRad * 2, yPix - pRad * 2, pDiam * 2, pDiam * 2)
          End If

          currentGraphData(i).x = xPix 'save pixel location of point into currentGraphData (for pointmap)
          currentGraphData(i).y = yPix 'save pixel location of point into currentGraphData (for pointmap)
          ' The caller sets sampleID. When neither branch applies, sampleDT keeps its earlier
          ' value for this index.
          If currentSubTab = "tpgConcentrationUncertainty" Or currentSubTab = "tpgInputData" Then
            currentGraphData(i).sampleDT = sampleDT(i)
          ElseIf haveBaseResults Then
            currentGraphData(i).sampleDT = sampleDT(i)
          End If
        End If
      Next
    End If

    'Draw delta lines from Fpeak or Base point to constrained point
    If ((showFpeakDeltaLines And title(0).StartsWith("Fpeak")) Or (showConstrainedDeltaLines And title(0).StartsWith("Constrained"))) AndAlso Not IsNothing(x0Data) Then
      For i As Integer = 0 To xData.Length - 1
        xPix = xOff + (xData(i) - xMin) / xScale * xDim
        yPix = yBottom - ((yData(i)) - yMin) / yScale * yDim
        Dim xPix0 As Single = xOff + (x0Data(i) - xMin) / xScale * xDim
        Dim yPix0 As Single = yBottom - ((y0Data(i)) - yMin) / yScale * yDim
        If xPix >= xOff And xPix <= xRight And yPix >= yOff And yPix <= yBottom Then
          g.DrawLine(blackPen, xPix, yPix, xPix0, yPix0)
        End If
      Next
    End If

    'Draw One-to-one and regression line
    If showOneToOneLine And slope <> -999 And intercept <> -999 Then
      Dim lP1 As New Pen(Color.Blue)
      lP1.DashStyle = Drawing2D.DashStyle.Solid
      ' The one-to-one line runs from (-100,-100) to (Xspan,Xspan) in data units, and is converted
      ' to pixels and clipped before drawing.
      Dim xx As Single = -100
      Dim yy As Single = -100
      Dim xx2 As Single = Xspan
      Dim yy2 As Single = Xspan
      xx = xOff + (xx - xMin) / xScale * xDim
      yy = yBottom - (yy - yMin) / yScale * yDim
      xx2 = xOff + (xx2 - xMin) / xScale * xDim
      yy2 = yBottom - (yy2 - yMin) / yScale * yDim
      TrimLine(xx, yy, xx2, yy2, xOff, yOff, xRight, yBottom)

      g.DrawLine(lP1, xx, yy, xx2, yy2)

      'Draw regression line
      Dim lP As New Pen(Color.Red)
      lP.DashStyle = Drawing2D.DashStyle.Custom
      lP.DashPattern = New Single() {4, 2, 1, 3}
      ' The regression line is evaluated at x=-99999 and x=Xspan before clipping. For example,
      ' slope 0.5, intercept 2 and Xspan 20 give y=12 at the right end.
      xx = -99999 : yy = (slope * xx + intercept)
      Dim xx3 As Single = Xspan : Dim yy3 As Single = slope * xx3 + intercept
      xx = xOff + (xx - xMin) / xScale * xDim
      yy = yBottom - (yy - yMin) / yScale * yDim
      xx3 = xOff + (xx3 - xMin) / xScale * xDim
      yy3 = yBottom - (yy3 - yMin) / yScale * yDim
      TrimLine(xx, yy, xx3, yy3, xOff, yOff, xRight, yBottom)
      ' Only the regression line is skipped when the trimmed start x equals -999; the one-to-one
      ' line is drawn without this test.
      If xx <> -999 Then g.DrawLine(lP, xx, yy, xx3, yy3)

      ' The line legend sits in the top margin near the right edge, with each label followed by a
      ' short sample stroke 5 px lower.
      yPix = 8
      xPix = xRight - 42
      g.DrawString("One-to-One", labfont, Brushes.Black, xPix, yPix)
      yPix = yPix + 5
      xPix = xPix - 1.0
      g.DrawLine(lP1, xPix - 19, yPix, xPix, yPix)
      yPix = yPix + 9
      g.DrawString("Regression", labfont, Brushes.Black, xPix, yPix)
      yPix = yPix + 5
      g.DrawLine(lP, xPix - 19, yPix, xPix, yPix)

      lP1.Dispose()
      lP.Dispose()

    End If

    'Indicate size of symbols - Draw key in upper right corner
    Dim yC As Single = 25
    Dim rY As Single = 30
    Dim rX As Single = xRight - 28
    If ((showFpeakDeltaLines And title(0).StartsWith("Fpeak")) Or (showConstrainedDeltaLines And title(0).StartsWith("Constrained"))) AndAlso Not IsNothing(x0Data) Then
      g.DrawString("Delta", labfont, Brushes.Black, rX, yC)
      Dim cX As Single = rX - 6
      g.DrawLine(blackPen, cX - 15, rY, cX, rY)
      rX = cX - 40
    End If
    If showFpeakPoints And title(0).StartsWith("Fpeak") Or (showConstrainedPoints And title(0).StartsWith("Constrained")) Then
      If title(0).StartsWith("Fpeak") Then
        rX = rX - 20
        g.DrawString("Fpeak", labfont, Brushes.Black, rX, yC)
      Else
        rX = rX - 40
        g.DrawString("Constrained", labfont, Brushes.Black, rX, yC)
      End If
      Dim cX As Single = rX - 6
      ' The points key always shows a green circle, the symbol that code 0 gets in the main loop.
      g.DrawEllipse(Pens.Green, cX - pRad, rY - pRad, pDiam, pDiam)
      rX = cX - 20
    End If
    If ((showFpeakBasePoints And title(0).StartsWith("Fpeak")) Or (showConstrainedBasePoints And title(0).StartsWith("Constrained"))) AndAlso Not IsNothing(x0Data) Then
      rX = rX - 20
      g.DrawString("Base", labfont, Brushes.Black, rX, yC)
      Dim cX As Single = rX - 6
      g.DrawRectangle(blackPen, cX - pRad, rY - pRad, pDiam, pDiam)
    End If

    Dim yTitle As Short = 15
    Dim tfont As Font = New Font("Arial", 14, FontStyle.Regular, GraphicsUnit.Pixel)

    ' The title is centered over the plot area using its measured width.
    g.DrawString(title(0), tfont, Brushes.Black, xOff + xDim / 2 - g.MeasureString(title(0), tfont).Width / 2, yTitle)

    'If more than one line in title then include 2nd line - color red in smaller font
    If title.Length > 1 Then
      Dim smallFont = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
      ' A second title line, if present, is drawn small and red in the top-left corner.
      g.DrawString(title(1), smallFont, Brushes.Red, 5, 5)
      smallFont.Dispose()
      smallFont = Nothing
    End If

    ' Assigning to the function name sets the return value, so the cleanup below still runs. The
    ' bitmap itself is not disposed and belongs to the caller.
    DrawScatterPlotGraph = gmap

    g.Dispose()

    brush.Dispose()
    blackPen.Dispose()
    redPen.Dispose()
    bluePen.Dispose()
    labfont.Dispose()
    hBrush.Dispose()
    tfont.Dispose()

  End Function

  'Draw key in the corner explaining the color points are colored with
  Public Sub DrawColorKey(ByRef gr As Graphics, ByVal originX As Integer, ByVal originY As Integer, ByVal strTitle As String, ByVal zMin As Single, ByVal zMax As Single)

    Static colorOffset As Single = 0.6
    Static textOrigX As Integer
    Static textOrigY As Integer

    Dim myPen As Pen = New Pen(Color.Black)
    Dim numlabelfont = New Font("Arial", 10, GraphicsUnit.Pixel)

    ' The static text origin is recomputed on every call, so nothing carries over between calls.
    textOrigX = originX + 10
    textOrigY = originY + 10
    gr.DrawString(strTitle, numlabelfont, Brushes.Black, textOrigX, textOrigY)

    gr.DrawLine(myPen, originX + 10, originY + 25, originX + 95, originY + 25)

    Dim fillBrush As SolidBrush = New SolidBrush(Color.WhiteSmoke)
    gr.FillRectangle(fillBrush, originX + 10, originY + 30, 30, 20)
    Dim i As Short = 0
    ' 201 one-pixel lines fill rows originY+50 to originY+250 with ColorSpectrum(200-i, 0, 200).
    ' The top row uses fraction 1 (zMax end) and the bottom row fraction 0.
    For i = 0 To 200
      myPen.Color = ColorSpectrum(200 - i, 0, 200)
      gr.DrawLine(myPen, originX + 10, originY + 50 + i, originX + 40, originY + 50 + i)
    Next

    fillBrush.Color = Color.Black
    ' The black "Under" box below the gradient matches ColorSpectrum's black for values under the
    ' range. The WhiteSmoke "Over" box above it approximates the white for values over the range.
    gr.FillRectangle(fillBrush, originX + 10, originY + 250, 30, 20)
    myPen.Color = Color.Black
    ' One outline encloses the Over box, the gradient and the Under box, a 240 px column.
    gr.DrawRectangle(myPen, originX + 10, originY + 30, 30, 240)
    gr.DrawString("Over", numlabelfont, Brushes.Black, originX + 45, originY + 33)
    gr.DrawString("Under", numlabelfont, Brushes.Black, originX + 45, originY + 257)

    ' The axis runs along the gradient's right edge, from zMin at the bottom (originY+250) to zMax
    ' at the top (originY+50), matching the gradient's direction.
    YAxis(gr, originX + 40, originY + 250, originY + 50, zMin, zMax, Color.Black, "", False, True, False, False, -4, -8, False)

    myPen.Dispose()
    numlabelfont.Dispose()
    fillBrush.Dispose()

  End Sub

  Public Function ColorSpectrum(ByVal DataValue As Single, ByVal DataMin As Single, ByVal DataMax As Single) As Color
    ' pdv is the value's fraction of the range: below it gives black, above it gives white, and
    ' otherwise 0.85 - pdv*0.85 goes to FromHSB. For example, 50 in 0..200 gives pdv=0.25 and a
    ' first argument of 0.6375.
    Dim pdv = (DataValue - DataMin) / (DataMax - DataMin)
    Select Case pdv
      Case Is < 0 : Return Color.FromArgb(0, 0, 0)
      Case Is > 1 : Return Color.FromArgb(255, 255, 255)
      Case Else
        Return FromHSB(0.85 - pdv * 0.85, 0.9, 0.6)
    End Select
  End Function

End Module
