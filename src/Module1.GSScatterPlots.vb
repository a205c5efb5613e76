' Draws the constrained-run and Fpeak result graphs and fills the toolstrip drop-downs and list
' boxes that choose what those graphs show. All routines work on shared module state: the base,
' constrained and fpeak run arrays, factor names in dtFactorNames, modTimes, modSampleID and the
' cfg settings. The plot routines either put an image in one of Main's picture boxes or hand back
' a bitmap, and the scatter plots also rebuild currentGraphData so each plotted point maps back to
' a time and sample ID. The tab routines bring their toolstrip to the front and refill their
' selection lists, and when results exist they call the factor-list routines, which select the
' first factor on both axes. Run and factor arguments are 1-based in the contributions graph and
' for the Fpeak run, while scatter-plot factor columns fy and fx are 0-based.
Option Explicit On
Imports Extreme
Imports Extreme.Statistics
Imports Extreme.Statistics.Tests
Imports Extreme.Mathematics
Imports Extreme.DataAnalysis
Imports System.Math
Imports System.Drawing
Imports Bytescout.Spreadsheet

Partial Module Module1

    'Data Stes Tab

    'Single Runs Tab


    Public Sub UpdateConstrainedFactorContributionsGraph(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        'The Constrained Run Tab was selected, the Constrained factor contributions graph needs to be 
        'updated.  If saveGraph is true, then only save the graph and do not display
        Dim r As Integer
        Dim sessionsToGraph() As Boolean
        Dim plotTitles() As String

        Dim displayGridLines() As Boolean
        Dim displayZeroLines() As Boolean
        Dim displayPoints() As Boolean
        Dim numberOfPoints As Integer

        Dim mdTitle As String
        Dim xAxisMinBoundary As Date
        Dim xAxisMaxBoundary As Date
        Dim modT() As Date
        Dim yAxisLabels() As String

        Dim timeSeriesData(,) As Double
        Dim yMaxValue As Double
        Dim specInd As Integer
        Dim colorSeries() As System.Drawing.Color


        ' i and j are 1-based here: zero means nothing is selected, and only the picture box is
        ' blanked, so a saveGraph caller gets bm back unchanged on this path.
        If Not haveConstrainedResults OrElse i = 0 OrElse j = 0 Then
            Main.pbxConstrainedFactorContributions.Image = Nothing
        Else


            ' Q/Qexp display takes precedence over mass units. Each branch builds five titles:
            ' index 2 carries a warning only for a non-convergent run, and index 4 names factor j
            ' from the constrained base run's row of dtFactorNames, which is why j - 1 is used
            ' before j is rebased.
            If showConstrainedQQexp Then
                ReDim plotTitles(4)
                plotTitles(0) = "Constrained Q/Qexp"
                plotTitles(1) = "Q/Qexp"
                plotTitles(2) = IIf(currentRunConverged, "", "Non-Convergent Run")
                plotTitles(3) = ""
                plotTitles(4) = dtFactorNames.Rows(constrainedBaseRun - 1).Item(j - 1)
            ElseIf useMassUnits Then

                ReDim plotTitles(4)
                plotTitles(0) = "Constrained Factor Concentrations"
                plotTitles(1) = "Concentrations"
                plotTitles(2) = IIf(currentRunConverged, "", "Non-Convergent Run")
                plotTitles(3) = ""
                plotTitles(4) = dtFactorNames.Rows(constrainedBaseRun - 1).Item(j - 1)


            Else

                ReDim plotTitles(4)
                plotTitles(0) = "Constrained Factor Contributions"
                plotTitles(1) = "Contributions (Average = 1)"
                plotTitles(2) = IIf(currentRunConverged, "", "Non-Convergent Run")
                plotTitles(3) = ""
                plotTitles(4) = dtFactorNames.Rows(constrainedBaseRun - 1).Item(j - 1)
            End If

            ' Arrays are reference types, so modT is the shared modTimes array rather than a copy.
            ' The x range runs from the first to the last modeled time unless zoom mode replaces
            ' both ends.
            modT = modTimes

            mdTitle = ""
            xAxisMinBoundary = modT(0)
            xAxisMaxBoundary = modT(numModeledTimes - 1)

            If zoomMode = True Then
                xAxisMinBoundary = zoomMinTime
                xAxisMaxBoundary = zoomMaxTime
            End If

            ' Column 0 holds the base-run series and column 1 the constrained series. yMaxValue
            ' starts at -99999 so the first sample replaces it.
            ReDim timeSeriesData(numModeledTimes - 1, 1)
            yMaxValue = -99999

            ReDim yAxisLabels(1)
            ReDim colorSeries(1)
            colorSeries(0) = Color.Gray
            colorSeries(1) = Color.Green

            ReDim displayGridLines(1)
            displayGridLines(0) = True
            displayGridLines(1) = True

            ReDim displayZeroLines(1)
            displayZeroLines(0) = True
            displayZeroLines(1) = True

            ReDim displayPoints(1)
            displayPoints(0) = True
            displayPoints(1) = True

            ' Evaluates to 6 * 240 * 6 = 8640, which is passed straight to DrawTimeSeriesGraph.
            numberOfPoints = 6 * 240
            numberOfPoints *= 6

            ' ReDim without Preserve discards any point data left by a scatter plot.
            ReDim currentGraphData(modT.Length - 1)
            specInd = 0
            ' The incoming i only gates the early exit, so constrained(0) is always read. j
            ' becomes 0-based to index the factor columns of timeFactors, speciesFactors and
            ' sumOfAllSpeciesMass.
            i = 0
            j = j - 1
            ReDim sessionsToGraph(numModeledTimes - 1)

            ' Units are appended only when a totalVar species is set and haveUnits is true. The
            ' label takes its index from LookupSpeciesName into species, whereas the data loop
            ' indexes speciesFactors through LookupModSpeciesName.
            If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                If haveUnits Then
                    specInd = LookupSpeciesName(cfg("totalVar").Value)
                    yAxisLabels(0) = "Base Run Factor Concentrations (" & species(specInd).units & ")"
                    yAxisLabels(1) = "Constrained Factor Concentrations (" & species(specInd).units & ")"
                Else
                    yAxisLabels(0) = "Base Run Factor Concentrations"
                    yAxisLabels(1) = "Constrained Factor Concentrations"
                End If
            Else
                If useMassUnits Then
                    yAxisLabels(0) = "Base Run Factor Concentrations"
                    yAxisLabels(1) = "Constrained Factor Concentrations"
                Else
                    yAxisLabels(0) = "Base Run Factor Contributions"
                    yAxisLabels(1) = "Constrained Factor Contributions"
                End If
            End If

            ' Q/Qexp mode overrides whichever unit labels were chosen above.
            If showConstrainedQQexp Then
                yAxisLabels(0) = "Q/Qexp"
                yAxisLabels(1) = "Q/Qexp"
            End If

            ' In Q/Qexp mode only column 0 is filled, from constrained(0).qQexpSamples, and column
            ' 1 keeps the zero it got from ReDim. Otherwise each column is a contribution, scaled
            ' by the totalVar species profile (for example 1.5 × 2.0 = 3.0), by the factor's total
            ' species mass, or left raw. Every modeled time is flagged for drawing.
            For r = 0 To numModeledTimes - 1
                If showConstrainedQQexp Then
                    timeSeriesData(r, 0) = constrained(i).qQexpSamples(r)

                Else
                    If useMassUnits AndAlso cfg("totalVar").Value <> "" Then

                        ' The lookup is repeated on every row but returns the same index each
                        ' time, because cfg("totalVar") does not change inside the loop.
                        specInd = LookupModSpeciesName(cfg("totalVar").Value)
                        timeSeriesData(r, 1) = constrained(i).timeFactors(r, j) * constrained(i).speciesFactors(specInd, j)
                    Else
                        If useMassUnits AndAlso cfg("totalVar").Value = "" Then
                            timeSeriesData(r, 1) = constrained(i).timeFactors(r, j) * constrained(i).sumOfAllSpeciesMass(j)

                        Else
                            timeSeriesData(r, 1) = constrained(i).timeFactors(r, j)
                        End If
                    End If
                    If timeSeriesData(r, 1) > yMaxValue Then yMaxValue = timeSeriesData(r, 1)
                    If useMassUnits AndAlso cfg("totalVar").Value <> "" Then

                        specInd = LookupModSpeciesName(cfg("totalVar").Value)
                        timeSeriesData(r, 0) = base(constrainedBaseRun - 1).timeFactors(r, j) * base(constrainedBaseRun - 1).speciesFactors(specInd, j)
                    Else
                        If useMassUnits AndAlso cfg("totalVar").Value = "" Then
                            timeSeriesData(r, 0) = base(constrainedBaseRun - 1).timeFactors(r, j) * base(constrainedBaseRun - 1).sumOfAllSpeciesMass(j)
                        Else
                            timeSeriesData(r, 0) = base(constrainedBaseRun - 1).timeFactors(r, j)
                        End If

                    End If
                End If
                ' This check runs in both modes, so in Q/Qexp mode the y range comes from column 0
                ' alone.
                If timeSeriesData(r, 0) > yMaxValue Then yMaxValue = timeSeriesData(r, 0)

                sessionsToGraph(r) = True
            Next

            ' Adds 10% headroom, so a peak of 4.0 gives an axis from 0 to 4.4. Both series share
            ' this single range, which lets the base and constrained lines be compared directly.
            yMaxValue *= 1.1

            ' When saving, the bitmap goes back through ByRef bm, and the picture box and pointBox
            ' are left as they were. Either way the image is sized to the picture box.
            If (saveGraph) Then
                bm = Graphs.DrawTimeSeriesGraph(plotTitles, modT, mdTitle, xAxisMinBoundary, xAxisMaxBoundary, sessionsToGraph, selSample, numberOfPoints, timeSeriesData, yAxisLabels, colorSeries, yAxisLabels(0), 0, yMaxValue, yAxisLabels(1), 0, yMaxValue, displayGridLines, displayZeroLines, displayPoints, Main.pbxConstrainedFactorContributions.Width, Main.pbxConstrainedFactorContributions.Height, False)
            Else
                Main.pbxConstrainedFactorContributions.Image = Graphs.DrawTimeSeriesGraph(plotTitles, modT, mdTitle, xAxisMinBoundary, xAxisMaxBoundary, sessionsToGraph, selSample, numberOfPoints, timeSeriesData, yAxisLabels, colorSeries, yAxisLabels(0), 0, yMaxValue, yAxisLabels(1), 0, yMaxValue, displayGridLines, displayZeroLines, displayPoints, Main.pbxConstrainedFactorContributions.Width, Main.pbxConstrainedFactorContributions.Height, False)
                pointBox = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' i is the 1-based Fpeak run (valFpeak(i), fpeak(i - 1)), and fy and fx are 0-based factor
    ''' columns. The xVal, yVal and zVal arrays hold the base run, and xValues, yValues and zValues
    ''' hold Fpeak run i.
    ''' </summary>
    Public Sub UpdateFpGSScatterPlot(ByVal i As Integer, ByVal fy As Integer, ByVal fx As Integer)
        'The Fpeak GS Scatter Plot needs to be updated
        Dim j As Integer
        Dim plotTitles() As String

        Dim yAxisTitle As String
        Dim xAxisTitle As String
        Dim xValues() As Single
        Dim yValues() As Single

        Dim xMin As Double
        Dim xMax As Double
        Dim yMin As Double
        Dim yMax As Double
        Dim zMin As Double
        Dim zMax As Double
        Dim zValues() As Single

        Dim xVal() As Single
        Dim yVal() As Single
        Dim zVal() As Single

        ' Clears the plot when there are no Fpeak results, no run is selected, or either factor
        ' index is negative.
        If Not haveFpeakResults OrElse i = 0 OrElse fy < 0 OrElse fx < 0 Then
            Main.pbxFpeakGSScatterPlot.Image = Nothing
            Exit Sub
        End If

        'reset the coordinate system
        ReDim plotTitles(0)
        plotTitles(0) = "Fpeak G-Space Plot - Fpeak = " & valFpeak(i).ToString

        ReDim xVal(numModeledTimes - 1)
        ReDim yVal(numModeledTimes - 1)
        ReDim zVal(numModeledTimes - 1)
        ReDim xValues(numModeledTimes - 1)
        ReDim yValues(numModeledTimes - 1)
        ReDim zValues(numModeledTimes - 1)

        ' Minimums start at 0 and move only for negative values, so both axes always include the
        ' origin. Maximums start at -99999 so the first value replaces them.
        xMin = 0
        yMin = 0
        zMin = 0
        xMax = -99999
        yMax = -99999
        zMax = 0

        ReDim currentGraphData(xValues.Length - 1)
        For j = 0 To numModeledTimes - 1
            ' The fy series is named x and the fx series y, but currentGraphData stores them
            ' swapped, with xValue holding the fx value. This matches the draw call, where the fx
            ' data travels with yAxisTitle.
            xVal(j) = base(selectedFpeakBaseRun - 1).timeFactors(j, fy)
            If xVal(j) < 0 AndAlso xVal(j) < xMin Then xMin = xVal(j)
            If xVal(j) > xMax Then xMax = xVal(j)

            yVal(j) = base(selectedFpeakBaseRun - 1).timeFactors(j, fx)
            If yVal(j) < 0 AndAlso yVal(j) < yMin Then yMin = yVal(j)
            If yVal(j) > yMax Then yMax = yVal(j)
            ' Abs(CInt(...)) keeps z non-negative; a VB True converts to -1 and therefore becomes
            ' 1.
            zVal(j) = Abs(CInt(selFpeak(j)))

            ' The currently selected Fpeak run also widens the maxima, even when i names a
            ' different run. It does not affect the minima.
            If fpeak(currentFpeak - 1).timeFactors(j, fy) > xMax Then xMax = fpeak(currentFpeak - 1).timeFactors(j, fy)
            If fpeak(currentFpeak - 1).timeFactors(j, fx) > yMax Then yMax = fpeak(currentFpeak - 1).timeFactors(j, fx)

            currentGraphData(j).xValue = yVal(j)
            currentGraphData(j).yValue = xVal(j)
            currentGraphData(j).dateTime = modTimes(j)
            currentGraphData(j).sampleID = modSampleID(j)
        Next


        ' This second pass overwrites the xValue, yValue and dateTime of each currentGraphData
        ' entry with Fpeak run values. It keeps the sampleID set by the base-run pass.
        For j = 0 To numModeledTimes - 1
            xValues(j) = fpeak(i - 1).timeFactors(j, fy)
            If xValues(j) < 0 AndAlso xValues(j) < xMin Then xMin = xValues(j)
            If xValues(j) > xMax Then xMax = xValues(j)

            yValues(j) = fpeak(i - 1).timeFactors(j, fx)
            If yValues(j) < 0 AndAlso yValues(j) < yMin Then yMin = yValues(j)
            If yValues(j) > yMax Then yMax = yValues(j)
            zValues(j) = Abs(CInt(selFpeak(j)))

            If (base(selectedFpeakBaseRun - 1).timeFactors(j, fy) > xMax) Then xMax = base(selectedFpeakBaseRun - 1).timeFactors(j, fy)
            If (base(selectedFpeakBaseRun - 1).timeFactors(j, fx) > yMax) Then yMax = base(selectedFpeakBaseRun - 1).timeFactors(j, fx)
            currentGraphData(j).xValue = yValues(j)
            currentGraphData(j).yValue = xValues(j)
            currentGraphData(j).dateTime = modTimes(j)

        Next


        ' Only the maxima get 10% headroom, for example 2.0 becomes 2.2; the minima stay at 0 or
        ' at the lowest negative value.
        xMax *= 1.1
        yMax *= 1.1

        xAxisTitle = dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(fy) & " Contributions (avg=1)"
        yAxisTitle = dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(fx) & " Contributions (avg=1)"

        ' The base-run arrays go last as a second point set. zMin and zMax are both 0, and the two
        ' -999 arguments are passed as literals.
        Main.pbxFpeakGSScatterPlot.Image = Graphs.DrawScatterPlotGraph(plotTitles, yAxisTitle, yValues, yMin, yMax, xAxisTitle, xValues, xMin, xMax, "zLabel", zValues, zMin, zMax, Main.pbxFpeakGSScatterPlot.Width, Main.pbxFpeakGSScatterPlot.Height, False, -999, -999, yVal, xVal, zVal)
        pointBox = False
    End Sub

    ''' <summary>
    ''' Follows the same steps as the Fpeak scatter plot, but always reads constrained(0) against
    ''' constrainedBaseRun. It takes no run index and does not widen the axes for currentFpeak. The
    ''' z values still come from selFpeak.
    ''' </summary>
    Public Sub UpdateConstrainedGSScatterPlot(ByVal fy As Integer, ByVal fx As Integer)
        'The Constrained GS Scatter Plot needs to be updated

        Dim j As Integer
        Dim plotTitles() As String

        Dim yAxisTitle As String
        Dim xAxisTitle As String
        Dim xValues() As Single
        Dim yValues() As Single

        Dim xMin As Double
        Dim xMax As Double
        Dim yMin As Double
        Dim yMax As Double
        Dim zMin As Double
        Dim zMax As Double
        Dim zValues() As Single

        Dim xVal() As Single
        Dim yVal() As Single
        Dim zVal() As Single


        ' Unlike the Fpeak plot there is no run argument, so only the results flag and the factor
        ' indices are checked.
        If Not haveConstrainedResults OrElse fy < 0 OrElse fx < 0 Then
            Main.pbxConstrainedGSScatterPlot.Image = Nothing
            Exit Sub
        End If

        'reset the coordinate system
        ReDim plotTitles(0)
        plotTitles(0) = "Constrained G-Space Plot"

        ReDim xVal(numModeledTimes - 1)
        ReDim yVal(numModeledTimes - 1)
        ReDim zVal(numModeledTimes - 1)
        ReDim xValues(numModeledTimes - 1)
        ReDim yValues(numModeledTimes - 1)
        ReDim zValues(numModeledTimes - 1)

        xMin = 0
        yMin = 0
        zMin = 0
        xMax = -99999
        yMax = -99999
        zMax = 0

        ReDim currentGraphData(xValues.Length - 1)
        For j = 0 To numModeledTimes - 1
            xVal(j) = base(constrainedBaseRun - 1).timeFactors(j, fy)
            If xVal(j) < 0 AndAlso xVal(j) < xMin Then xMin = xVal(j)
            If xVal(j) > xMax Then xMax = xVal(j)

            yVal(j) = base(constrainedBaseRun - 1).timeFactors(j, fx)
            If yVal(j) < 0 AndAlso yVal(j) < yMin Then yMin = yVal(j)
            If yVal(j) > yMax Then yMax = yVal(j)
            zVal(j) = Abs(CInt(selFpeak(j)))

            currentGraphData(j).xValue = yVal(j)
            currentGraphData(j).yValue = xVal(j)
            currentGraphData(j).dateTime = modTimes(j)
            currentGraphData(j).sampleID = modSampleID(j)
        Next


        ' As in the Fpeak plot, this pass overwrites currentGraphData with the constrained values
        ' and keeps the sample IDs from the base-run pass.
        For j = 0 To numModeledTimes - 1
            xValues(j) = constrained(0).timeFactors(j, fy)
            If xValues(j) < 0 AndAlso xValues(j) < xMin Then xMin = xValues(j)
            If xValues(j) > xMax Then xMax = xValues(j)

            yValues(j) = constrained(0).timeFactors(j, fx)
            If yValues(j) < 0 AndAlso yValues(j) < yMin Then yMin = yValues(j)
            If yValues(j) > yMax Then yMax = yValues(j)
            zValues(j) = Abs(CInt(selFpeak(j)))

            currentGraphData(j).xValue = yValues(j)
            currentGraphData(j).yValue = xValues(j)
            currentGraphData(j).dateTime = modTimes(j)

        Next

        ' Gives the maxima 10% headroom, and the minima stay anchored at 0 or at the lowest
        ' negative value.
        xMax *= 1.1
        yMax *= 1.1

        xAxisTitle = dtFactorNames.Rows(constrainedBaseRun - 1).Item(fy) & " Contributions (avg=1)"
        yAxisTitle = dtFactorNames.Rows(constrainedBaseRun - 1).Item(fx) & " Contributions (avg=1)"

        Main.pbxConstrainedGSScatterPlot.Image = Graphs.DrawScatterPlotGraph(plotTitles, yAxisTitle, yValues, yMin, yMax, xAxisTitle, xValues, xMin, xMax, "zLabel", zValues, zMin, zMax, Main.pbxConstrainedGSScatterPlot.Width, Main.pbxConstrainedGSScatterPlot.Height, False, -999, -999, yVal, xVal, zVal)
        pointBox = False
    End Sub

    ''' <summary>
    ''' The toolstrip comes to the front even without results, so the tab never shows a stale strip.
    ''' Both run combos are filled in the same order from valFpeak(1) to valFpeak(numFpeakRuns), so
    ''' index currentFpeak - 1 points to the same run in each.
    ''' </summary>
    Public Sub UpdateFpeakProfileContributionsTab()
        'The Fpeak Profile Contributions tab was selected.  
        Dim i As Integer

        Main.tspFpeakProfileContrib.BringToFront()
        If Not haveFpeakResults Then Exit Sub

        'load the Fpeak ts drop downbox
        Main.tscbFP.Items.Clear()
        Main.tscbFFFRuns.Items.Clear()

        For i = 1 To numFpeakRuns
            Main.tscbFP.Items.Add("Fpeak = " & valFpeak(i).ToString)
            Main.tscbFFFRuns.Items.Add("Fpeak = " & valFpeak(i).ToString)
        Next
        'load the Fpeak factor drop down box
        Main.tscbFP.SelectedIndex = currentFpeak - 1
        Main.tscbFFFRuns.SelectedIndex = currentFpeak - 1

        Main.tscbFPFactors.Items.Clear()
        ' cfg("numBaseFactors").Value is converted implicitly to the loop bound. Names come from
        ' the Fpeak base run's row of dtFactorNames, and currentFactor must then lie between 1 and
        ' that count.
        For i = 1 To cfg("numBaseFactors").Value
            Main.tscbFPFactors.Items.Add(dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(i - 1))
        Next
        Main.tscbFPFactors.SelectedIndex = currentFactor - 1
    End Sub

    ''' <summary>
    ''' Refills only the factor combo, using names from the constrained base run's row, and selects
    ''' currentFactor - 1.
    ''' </summary>
    Public Sub UpdateConstrainedProfileContributionsTab()
        'The Constrained Profile Contributions tab was selected.  
        Dim i As Integer

        Main.tspConstrainedProfileContrib.BringToFront()
        If Not haveConstrainedResults Then Exit Sub

        Main.tscbCPCFactors.Items.Clear()
        For i = 1 To cfg("numBaseFactors").Value
            Main.tscbCPCFactors.Items.Add(dtFactorNames.Rows(constrainedBaseRun - 1).Item(i - 1))
        Next
        Main.tscbCPCFactors.SelectedIndex = currentFactor - 1
    End Sub

    ''' <summary>
    ''' The run combo is filled even without results. The Count guard skips the selection when
    ''' currentFpeak is beyond the loaded runs.
    ''' </summary>
    Public Sub UpdateFpeakGSScatterPlotTab()
        'The Fpeak GS Scatter Plot  needs to be updated
        Dim i As Integer

        Main.tspFpeakGSScatterPlot.BringToFront()

        'load the Fpeak ts drop downbox
        Main.tscbFPGS.Items.Clear()
        For i = 1 To numFpeakRuns
            Main.tscbFPGS.Items.Add("Fpeak = " & valFpeak(i).ToString)
        Next
        If currentFpeak <= Main.tscbFPGS.Items.Count Then Main.tscbFPGS.SelectedIndex = currentFpeak - 1

        ' The buttons are found by Name on the existing toolstrip. The flags can only check them,
        ' never uncheck them, so a button already checked stays checked.
        If showFpeakBasePoints Then
            Dim showBase As ToolStripButton = CType(Main.tspFpeakGSScatterPlot.Items("BaseRun"), ToolStripButton)
            showBase.Checked = True
        End If
        If showFpeakDeltaLines Then
            Dim showDelta As ToolStripButton = CType(Main.tspFpeakGSScatterPlot.Items("Delta"), ToolStripButton)
            showDelta.Checked = True
        End If

        If haveFpeakResults Then UpdateFpeakGSScatterPlotFactorLists()
    End Sub

    ''' <summary>
    ''' Clears the strip and re-creates both buttons on each call. A new button starts unchecked, so
    ''' only a true flag needs to be applied, and the lookups by Name below find these fresh
    ''' instances.
    ''' </summary>
    Public Sub UpdateConstrainedGSScatterPlotTab()
        Main.tspConstrainedGSScatterPlot.Items.Clear()
        Main.tspConstrainedGSScatterPlot.BringToFront()

        Dim showBase As New Windows.Forms.ToolStripButton
        showBase.Name = "BaseRun"
        showBase.Text = "Show Base"
        Main.tspConstrainedGSScatterPlot.Items.Add(showBase)

        Dim showDelta As New Windows.Forms.ToolStripButton
        showDelta.Name = "Delta"
        showDelta.Text = "Show Delta"
        Main.tspConstrainedGSScatterPlot.Items.Add(showDelta)

        If showConstrainedBasePoints Then
            Dim cb As ToolStripButton = CType(Main.tspConstrainedGSScatterPlot.Items("BaseRun"), ToolStripButton)
            cb.Checked = True
        End If
        If showConstrainedDeltaLines Then
            Dim db As ToolStripButton = CType(Main.tspConstrainedGSScatterPlot.Items("Delta"), ToolStripButton)
            db.Checked = True
        End If

        If haveConstrainedResults Then UpdateConstrainedGSScatterPlotFactorLists()

    End Sub

    ''' <summary>
    ''' Both axis lists get identical names from the Fpeak base run, and index 0 is selected in
    ''' each, so both axes start on the first factor. SelectedIndex = 0 throws if numBaseFactors is
    ''' 0 and the lists stay empty.
    ''' </summary>
    Public Sub UpdateFpeakGSScatterPlotFactorLists()
        'The Fpeak GS scatter plot factor list needs to be updated
        Dim i As Integer

        Main.lstFpGSSPYAxis.Items.Clear()
        Main.lstFpGSSPXAxis.Items.Clear()
        For i = 1 To cfg("numBaseFactors").Value
            Main.lstFpGSSPYAxis.Items.Add(dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(i - 1))
            Main.lstFpGSSPXAxis.Items.Add(dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(i - 1))
        Next
        Main.lstFpGSSPYAxis.SelectedIndex = 0
        Main.lstFpGSSPXAxis.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Works the same way as the Fpeak factor lists, but takes its names from the constrained base
    ''' run's row of dtFactorNames.
    ''' </summary>
    Public Sub UpdateConstrainedGSScatterPlotFactorLists()
        'The Constrained GS scatter plot factor list needs to be updated
        Dim i As Integer

        Main.lstConstrainedGSSPYAxis.Items.Clear()
        Main.lstConstrainedGSSPXAxis.Items.Clear()
        For i = 1 To cfg("numBaseFactors").Value
            Main.lstConstrainedGSSPYAxis.Items.Add(dtFactorNames.Rows(constrainedBaseRun - 1).Item(i - 1))
            Main.lstConstrainedGSSPXAxis.Items.Add(dtFactorNames.Rows(constrainedBaseRun - 1).Item(i - 1))
        Next
        Main.lstConstrainedGSSPYAxis.SelectedIndex = 0
        Main.lstConstrainedGSSPXAxis.SelectedIndex = 0
    End Sub

End Module
