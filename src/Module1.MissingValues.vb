' Handles missing concentration values and refreshes several result views (run predictions, factor
' scatter plot, factor pie chart, fingerprints), all through module-level state such as con, mv,
' mvSample, species, base and cfg. ApplyMissingValues first flags missing cells, then either
' excludes whole samples or replaces each missing value with the species median and a larger
' uncertainty. The plotting routines read base(run - 1) for a 1-based run number and hand prepared
' arrays to the shared drawing helpers. Each Update...Tab routine refills its run list, selects
' currentRun - 1 and then redraws, so currentRun and the base results must be set before they are
' called.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Data.OleDb

Partial Module Module1
	
    Public Sub ApplyMissingValues()

        ' sc counts samples that are flagged or not modeled; pc is a percentage derived from it.
        Dim i, j, sc, pc, m As Integer

        sc = 0
        pc = 0
        i = sc
        Do While i <= allTimes.Length - 1

            j = 0
            Do While j <= species.Length - 1

                ' Species in category 2, which the messages call BAD, are skipped in this pass, so
                ' their cells never flag a sample.
                If species(j).category <> 2 Then

                    If con(i, j) = missingValue Then

                        ' With exclusion on, the first missing value found in an included species
                        ' marks the whole sample and leaves the species loop. Species after it in
                        ' that sample are not visited.
                        If excludeMVSamples = True Then 'exclude sample
                            pc = CInt(sc / allTimes.Length * 100)
                            mvSample(i) = True
                            GoTo exitForSample
                        Else
                            mv(i, j) = True
                        End If

                    Else
                        ' A present value clears the sample flag. A missing value in a later
                        ' species can still set it again, so with exclusion on the flag ends True
                        ' if any included species is missing.
                        mvSample(i) = False

                        If excludeMVSamples = True Then
                            mv(i, j) = False
                        End If

                    End If

                End If

                j = j + 1
            Loop
exitForSample:
            ' The exit label sits here so that both a full scan and an early exit reach the sample
            ' count.
            If mvSample(i) Or Not modSample(i) Then
                sc = sc + 1
            End If

            i = i + 1

        Loop

        ' The median pass runs only when samples are kept. It visits every species, including
        ' those already in category 2.
        If Not excludeMVSamples Then

            For j = 0 To species.Length - 1

                Dim numMV As Boolean = True
                ' numMV stays True only if every sample of this species is flagged missing in mv.
                ' It stops at the first unflagged one.
                For m = 0 To allTimes.Length - 1

                    If mv(m, j) = False Then
                        numMV = False
                        Exit For

                    End If
                Next

                If numMV = True Then

                    If species(j).category <> 2 Then
                        species(j).category = 2
                        MsgBox("All samples for species " & species(j).name & " are missing.  This species will be marked as BAD.")
                    End If

                Else

                    ' numArray is sized for every sample and then trimmed. It collects only values
                    ' that are both in a modeled sample and not flagged missing.
                    Dim numArray() As Double
                    ReDim numArray(allTimes.Length - 1)
                    Dim zcount As Integer = 0
                    For i = 0 To allTimes.Length - 1

                        If modSample(i) Then

                            If mv(i, j) = False Then
                                numArray(zcount) = con(i, j)
                                zcount += 1
                            End If

                        End If

                    Next

                    ' If all present values fall in samples that are not modeled, the species is
                    ' moved to category 2 without a message.
                    If zcount = 0 Then
                        species(j).category = 2
                    Else
                        ' Example: present values 2, 10 and 4 give a median of 4 and a max of 10.
                        ' Each missing modeled cell then gets a concentration of 4 and an
                        ' uncertainty of 16.
                        ReDim Preserve numArray(zcount - 1)
                        Dim sNV As New Extreme.Statistics.NumericalVariable(numArray)
                        Dim median As Double = Extreme.Statistics.Stats.Percentile(sNV, 50)
                        Dim maxx As Double = Extreme.Statistics.Stats.Max(sNV)

                        For i = 0 To allTimes.Length - 1

                            If modSample(i) Then

                                If mv(i, j) Then
                                    ' The concentration is replaced before the uncertainty is
                                    ' chosen. This happens even on the zero path, so the cell is
                                    ' set to 0 before the species is marked.
                                    con(i, j) = median

                                    If median = 0 Then

                                        ' When the median is 0, four times the max is used
                                        ' instead. For example, values 0, 0 and 5 give a
                                        ' concentration of 0 and an uncertainty of 20. If the max
                                        ' is also 0, every present value is 0.
                                        If maxx = 0 Then

                                            If species(j).category <> 2 Then
                                                MsgBox("All samples for species " & species(j).name & " are 0.  This species will be marked as BAD.")
                                                species(j).category = 2

                                            End If
                                            ' Leaving here skips the remaining samples of this
                                            ' species, so their mv cells keep their original con
                                            ' and unc values.
                                            GoTo exitCalc
                                        Else
                                            unc(i, j) = maxx * 4
                                        End If
                                    Else
                                        unc(i, j) = median * 4

                                    End If

                                End If
                            End If

                        Next
exitCalc:
                    End If

                End If

            Next

        End If

        ' Refreshes the time series, the input grid and the current tab. The ...WithoutUpdate
        ' variant below refreshes only the grid.
        UpdateConcentrationTimeSeries(False, Nothing)
        UpdateInputDataGrid()
        Main.UpdateCurrentTab()

    End Sub

    ''' <summary>
    ''' Runs the same flagging and median replacement as ApplyMissingValues. Afterwards it refreshes
    ''' only the input data grid, for callers that redraw the other views themselves.
    ''' </summary>
    Public Sub ApplyMissingValuesWithoutUpdate()

        Dim i, j, sc, pc, m As Integer

        sc = 0
        pc = 0
        i = sc
        Do While i <= allTimes.Length - 1

            j = 0
            Do While j <= species.Length - 1

                If species(j).category <> 2 Then

                    If con(i, j) = missingValue Then

                        If excludeMVSamples = True Then 'exclude sample
                            pc = CInt(sc / allTimes.Length * 100)
                            mvSample(i) = True
                            GoTo exitForSample
                        Else
                            mv(i, j) = True
                        End If

                    Else
                        mvSample(i) = False

                        If excludeMVSamples = True Then mv(i, j) = False

                    End If

                End If

                j = j + 1
            Loop
exitForSample:
            If mvSample(i) Or Not modSample(i) Then
                sc = sc + 1
            End If

            i = i + 1

        Loop

        If Not excludeMVSamples Then

            For j = 0 To species.Length - 1

                Dim numMV As Boolean = True
                For m = 0 To allTimes.Length - 1

                    If mv(m, j) = False Then
                        numMV = False
                        Exit For

                    End If
                Next

                If numMV = True Then

                    If species(j).category <> 2 Then
                        species(j).category = 2
                        MsgBox("All samples for species " & species(j).name & " are missing.  This species will be marked as BAD.")
                    End If

                Else

                    Dim numArray() As Double
                    ReDim numArray(allTimes.Length - 1)
                    Dim zcount As Integer = 0
                    For i = 0 To allTimes.Length - 1

                        If modSample(i) Then

                            If mv(i, j) = False Then
                                numArray(zcount) = con(i, j)
                                zcount += 1
                            End If

                        End If

                    Next

                    If zcount = 0 Then
                        species(j).category = 2
                    Else
                        ReDim Preserve numArray(zcount - 1)
                        Dim sNV As New Extreme.Statistics.NumericalVariable(numArray)
                        Dim median As Double = Extreme.Statistics.Stats.Percentile(sNV, 50)
                        Dim maxx As Double = Extreme.Statistics.Stats.Max(sNV)

                        For i = 0 To allTimes.Length - 1

                            If modSample(i) Then

                                If mv(i, j) Then
                                    con(i, j) = median

                                    If median = 0 Then

                                        If maxx = 0 Then

                                            If species(j).category <> 2 Then
                                                MsgBox("All samples for species " & species(j).name & " are 0.  This species will be marked as BAD.")
                                                species(j).category = 2

                                            End If
                                            GoTo exitCalc
                                        Else
                                            unc(i, j) = maxx * 4
                                        End If
                                    Else
                                        unc(i, j) = median * 4

                                    End If

                                End If
                            End If

                        Next
exitCalc:
                    End If

                End If

            Next

        End If

        UpdateInputDataGrid()

    End Sub

    Public Sub UpdateOPTimeSeriesTab()

        Dim i As Integer

        Main.tscbOPTimeSeriesRuns.Items.Clear()
        Main.tspOPTimeSeries.BringToFront()

        ' The run list holds one entry per base run from the configuration, so list index k
        ' corresponds to run k + 1.
        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)

            Main.tscbOPTimeSeriesRuns.Items.Add("Run " & i.ToString)

        Next

        ' currentRun is 1-based, so its list index is one less.
        Main.tscbOPTimeSeriesRuns.SelectedIndex = currentRun - 1

        UpdateOPTimeSeriesSpeciesList()
        UpdateOPTimeSeries(currentRun, currentModSpecies)

    End Sub

    Public Sub UpdateOPTimeSeriesSpeciesList()

        Dim j As Integer

        Main.lbSpecies.Items.Clear()

        For j = 0 To numModSpecies - 1
            Main.lbSpecies.Items.Add(modSpeciesNames(j))
        Next

        ' Selects the first modeled species. This throws if numModSpecies is 0, because index 0
        ' does not exist then.
        Main.lbSpecies.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' i is a 1-based run number, and 0 means no run is selected. j indexes the modeled species.
    ''' With saveGraph set, the bitmap is returned through bm and the picture box is left unchanged.
    ''' </summary>
    Public Sub UpdateOPTimeSeries(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        Dim ii As Integer
        Dim timeRange As Integer
        Dim title() As String
        Dim xt As String
        Dim yax As String
        Dim startTime, endTime As Date
        Dim colors() As Color
        Dim plotArray(,) As Double
        Dim seriesName() As String
        Dim minY As Double
        Dim timesToPlot() As Boolean
        Dim maxy As Double
        Dim yAxisCol() As Boolean
        Dim yAxisCol2() As Boolean
        Dim yAxisCol3() As Boolean

        ' Any invalid selection clears the picture instead of drawing.
        If Not haveBaseResults OrElse i = 0 OrElse j < 0 OrElse j > modSpeciesNames.Length - 1 Then

            Main.pbxOPTimeSeries.Image = Nothing
            Exit Sub

        End If

        ' The third title line is filled only for a run that did not converge.
        title = New String() {modSpeciesNames(j) & " - Run " & i, "", IIf(currentRunConverged, "", "Non-Convergent Run")}
        yax = ""
        startTime = modTimes(0)
        endTime = modTimes(numModeledTimes - 1)
        ' Zoom limits replace the full modeled time span when zoom mode is on.
        If zoomMode Then
            startTime = zoomMinTime
            endTime = zoomMaxTime
        End If

        ReDim plotArray(numModeledTimes - 1, 1)
        ' minY starts at 0 so the axis always includes zero. maxy starts far below any real value,
        ' so the first point sets it.
        minY = 0
        maxy = -99999
        xt = ""
        ' The units are appended directly to the first series name, with no separator.
        If species(CInt(modSpecies(j))).units <> "" Then xt = species(CInt(modSpecies(j))).units

        seriesName = New String() {"Concentration" & xt, "Observed Concentration", "Predicted Concentration"}
        colors = New Color() {Color.Blue, Color.Red}

        yAxisCol = New Boolean() {True, True}
        yAxisCol2 = New Boolean() {True, True}
        yAxisCol3 = New Boolean() {True, True}

        ' The value passed as timeRange is 1440 × 6 = 8640.
        timeRange = 1440
        timeRange = timeRange * 6

        ' currentGraphData is resized to one slot per modeled time but is not filled in this
        ' routine.
        ReDim currentGraphData(modTimes.Length - 1)

        ReDim timesToPlot(numModeledTimes - 1)

        For ii = 0 To numModeledTimes - 1

            ' Column 0 holds the observed modeled concentration and column 1 holds the run's
            ' prediction. Both are rounded through Single before being stored as Double.
            plotArray(ii, 0) = CSng(modCon(ii, j))
            plotArray(ii, 1) = CSng(base(i - 1).predicted(ii, j))

            If plotArray(ii, 0) < minY Then
                minY = plotArray(ii, 0)
            End If

            If plotArray(ii, 1) < minY Then
                minY = plotArray(ii, 1)
            End If

            If plotArray(ii, 0) > maxy Then
                maxy = plotArray(ii, 0)
            End If

            If plotArray(ii, 1) > maxy Then
                maxy = plotArray(ii, 1)
            End If

            timesToPlot(ii) = True

        Next

        ' Adds 10% headroom; for example, a peak of 50 gives an axis maximum of 55.
        maxy = maxy * 1.1

        If Not saveGraph Then
            Main.pbxOPTimeSeries.Image = DrawTimeSeriesGraph(title, modTimes, yax, startTime, endTime, timesToPlot, selSample, timeRange, plotArray, seriesName, colors, seriesName(0), minY, maxy, seriesName(0), minY, maxy, yAxisCol, yAxisCol2, yAxisCol3, Main.pbxOPTimeSeries.Width, Main.pbxOPTimeSeries.Height, False)
            ' pointBox is reset only when the graph is shown, not when it is saved.
            pointBox = False
            Exit Sub
        Else
            bm = DrawTimeSeriesGraph(title, modTimes, yax, startTime, endTime, timesToPlot, selSample, timeRange, plotArray, seriesName, colors, seriesName(0), minY, maxy, seriesName(0), minY, maxy, yAxisCol, yAxisCol2, yAxisCol3, Main.pbxOPTimeSeries.Width, Main.pbxOPTimeSeries.Height, False)
        End If

    End Sub

    Public Sub UpdateGSScatterPlotTab()

        Dim i As Integer

        Main.tspGSScatterPlot.BringToFront()

        Main.tscbBGSRuns.Items.Clear()
        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)
            Main.tscbBGSRuns.Items.Add("Run " & i.ToString)
        Next

        Main.tscbBGSRuns.SelectedIndex = currentRun - 1
        UpdateGSScatterPlotFactorLists()
        ' Draws with whatever factors the list rebuild left selected.
        UpdateGSScatterPlot(currentRun, Main.lstGSSPYAxis.SelectedIndex, Main.lstGSSPXAxis.SelectedIndex)

    End Sub

    Public Sub UpdateGSScatterPlotFactorLists()

        Dim i As Integer
        ' The previous selections are saved so that the rebuild can restore them.
        Dim selYIndex, selXIndex As Short

        selYIndex = CShort(Main.lstGSSPYAxis.SelectedIndex)
        selXIndex = CShort(Main.lstGSSPXAxis.SelectedIndex)

        Main.lstGSSPYAxis.Items.Clear()
        Main.lstGSSPXAxis.Items.Clear()

        For i = 1 To CInt(cfg.Item("numBaseFactors").Value)

            Main.lstGSSPYAxis.Items.Add(dtFactorNames.Rows(currentRun - 1).Item(i - 1))
            Main.lstGSSPXAxis.Items.Add(dtFactorNames.Rows(currentRun - 1).Item(i - 1))

        Next

        ' A saved index is restored only if it still fits the new list; otherwise the first factor
        ' is selected. IIf evaluates both branches, and that is harmless here.
        Main.lstGSSPYAxis.SelectedIndex = CInt(IIf((selYIndex > -1) And (selYIndex < Main.lstGSSPYAxis.Items.Count), selYIndex, 0))
        Main.lstGSSPXAxis.SelectedIndex = CInt(IIf((selXIndex > -1) And (selXIndex < Main.lstGSSPXAxis.Items.Count), selXIndex, 0))

    End Sub

    ''' <summary>
    ''' Plots factor fx against factor fy for 1-based run i, with one point per modeled time.
    ''' </summary>
    Public Sub UpdateGSScatterPlot(ByVal i As Integer, ByVal fy As Integer, ByVal fx As Integer)

        Dim title() As String
        Dim xName, yName As String
        Dim xData, yData, zData As Single()
        Dim xMin, xMax, yMin, yMax, zMax, zMin As Double
        Dim j As Integer

        If Not haveBaseResults OrElse i = 0 OrElse fy < 0 OrElse fx < 0 Then
            Main.pbxGSScatterPlot.Image = Nothing
            Exit Sub
        End If

        ReDim xData(numModeledTimes - 1), yData(numModeledTimes - 1), zData(numModeledTimes - 1)
        ' Minimums start at 0 and move only for negative contributions, so the origin stays on
        ' both axes.
        xMin = 0
        xMax = -99999
        yMin = 0
        yMax = -99999
        zMax = 0
        zMin = 0

        ReDim currentGraphData(xData.Length - 1)

        For j = 0 To numModeledTimes - 1

            yData(j) = base(i - 1).timeFactors(j, fy)
            If yData(j) < 0 AndAlso yData(j) < yMin Then yMin = yData(j)
            If yData(j) > yMax Then yMax = yData(j)
            xData(j) = base(i - 1).timeFactors(j, fx)
            If xData(j) < 0 AndAlso xData(j) < xMin Then xMin = xData(j)
            If xData(j) > xMax Then xMax = xData(j)

            ' The z value marks each point as a selected sample (1) or an unselected one (-1).
            If selSample(j) Then
                zData(j) = 1
            Else
                zData(j) = -1
            End If

            ' When Fpeak results exist for this same base run, their contributions also widen the
            ' maxima. This lets both sets share one scale, although only the base values are
            ' plotted here.
            If haveFpeakResults AndAlso (i - 1) < fpeak.Length AndAlso i = selectedFpeakBaseRun Then
                If fpeak(i - 1).timeFactors(j, fy) > yMax Then yMax = fpeak(i - 1).timeFactors(j, fy)
                If fpeak(i - 1).timeFactors(j, fx) > xMax Then xMax = fpeak(i - 1).timeFactors(j, fx)
            End If

            ' currentGraphData keeps each plotted point with its time and sample ID, in the same
            ' order as xData.
            currentGraphData(j).xValue = xData(j)
            currentGraphData(j).yValue = yData(j)
            currentGraphData(j).dateTime = modTimes(j)
            currentGraphData(j).sampleID = modSampleID(j)

        Next

        yMax = yMax * 1.1
        xMax = xMax * 1.1
        ' The axis labels take factor names from currentRun's row, not from run i.
        yName = dtFactorNames.Rows(currentRun - 1).Item(fy) & " Contributions (avg=1)"
        xName = dtFactorNames.Rows(currentRun - 1).Item(fx) & " Contributions (avg=1)"
        title = New String() {"G-Space Plot - Run " & i.ToString}
        Main.pbxGSScatterPlot.Image = DrawScatterPlotGraph(title, xName, xData, CSng(xMin), CSng(xMax), yName, yData, CSng(yMin), CSng(yMax), "zLabel", zData, CSng(zMin), CSng(zMax), Main.pbxGSScatterPlot.Width, Main.pbxGSScatterPlot.Height, False, -999, -999, Nothing, Nothing, Nothing)
        pointBox = False

    End Sub

    Public Sub UpdateFPieChartDataGrid()

        Dim i As Integer
        Dim numRows As Integer
        Dim dgvRow() As String
        Dim cat As String

        ' neverMind is held True while the rows are rebuilt and is cleared before the current
        ' species is reselected.
        neverMind = True

        Main.dgvFPieChart.Rows.Clear()

        cat = ""
        For i = 0 To numModSpecies - 1

            ' Only categories 0 and 1 set cat. For any other category, the row reuses the label of
            ' the species before it, or is blank for the first row.
            Select Case species(CInt(modSpecies(i))).category
                Case 0
                    cat = "Strong"
                Case 1
                    cat = "Weak"
            End Select

            ' Late binding adds 1 to the configured factor count. dgvRow gets numRows + 1 cells,
            ' of which only the first two are filled here.
            numRows = CInt(cfg.Item("numBaseFactors").Value + 1)
            ReDim dgvRow(numRows)
            dgvRow(0) = species(CInt(modSpecies(i))).name
            dgvRow(1) = cat
            Main.dgvFPieChart.Rows.Add(dgvRow)

        Next

        neverMind = False
        UpdateCurrentSpecies()

    End Sub

    Public Sub UpdateFPieChart(ByVal i As Integer, ByVal j As Integer)

        Dim k, f As Integer
        Dim title() As String
        Dim name() As String
        Dim value() As Single

        If Not haveBaseResults OrElse i = 0 OrElse j < 0 Then
            Main.pbxFPieChart.Image = Nothing
            Exit Sub
        End If

        title = New String() {currentSpeciesName & " - Run " & i}

        ' CByte throws an OverflowException if the factor count is above 255. The chart is limited
        ' to the first 24 factors.
        f = CByte(cfg.Item("numBaseFactors").Value)
        If f > 24 Then
            f = 24

        End If

        ReDim name(f - 1), value(f - 1)
        For k = 0 To f - 1
            ' Slice names come from currentRun's row of factor names. The values are run i's
            ' species profile for species j.
            name(k) = dtFactorNames.Rows(currentRun - 1)(k)
            value(k) = base(i - 1).speciesFactors(j, k)
        Next

        Main.pbxFPieChart.Image = DrawPieChart(title, name, value, Main.pbxFPieChart.Width, Main.pbxFPieChart.Height)

    End Sub

    Public Sub UpdateFPieChartTab()

        Dim i As Integer

        Main.tspFPieChart.BringToFront()

        Main.tscbFPCRuns.Items.Clear()
        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)
            Main.tscbFPCRuns.Items.Add("Run " & i.ToString)
        Next

        Main.tscbFPCRuns.SelectedIndex = currentRun - 1
        UpdateFPieChartDataGrid()
        ' The pie chart tab also refreshes the factor time series, which is drawn for display
        ' rather than saved.
        UpdateFactorTimeSeries(False, Nothing)

    End Sub

    Public Sub UpdateFactorFingerprintsTab()

        Dim i As Integer

        ' Only the run list is rebuilt here; nothing is drawn.
        Main.tspBFF.BringToFront()

        Main.tscbBFFRuns.Items.Clear()
        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)
            Main.tscbBFFRuns.Items.Add("Run " & i.ToString)
        Next

        Main.tscbBFFRuns.SelectedIndex = currentRun - 1

    End Sub

    ''' <summary>
    ''' Compares every pair of base runs by their scaled residuals. For each pair it stores a
    ''' per-species sum of squared differences and the total across species.
    ''' </summary>
    Public Sub AnalyzeScaledResiduals()

        Dim sum As Double
        Dim i, j, k, m As Integer

        sum = 0

        ' Both arrays are sized runs × runs. ReDim zeroes them, so the sums below can accumulate
        ' from 0.
        ReDim scaledResidSumSqrs(CInt(cfg.Item("numBaseRuns").Value - 1), CInt(cfg.Item("numBaseRuns").Value - 1), numModSpecies - 1)
        ReDim scaledResidSumSumSqrs(CInt(cfg.Item("numBaseRuns").Value - 1), CInt(cfg.Item("numBaseRuns").Value - 1))

        For i = 1 To CInt(cfg.Item("numBaseRuns").Value - 1)

            For j = 0 To CInt(cfg.Item("numBaseRuns").Value - 2)

                ' Only pairs with i > j are filled, which is the lower triangle, and each pair is
                ' compared once. With a single run the loops do not execute.
                If i > j Then

                    For k = 0 To numModSpecies - 1

                        For m = 0 To numModeledTimes - 1

                            ' sum holds a difference here, not a sum. For example, differences of
                            ' 0.5 and -1 at two times add 0.25 + 1 = 1.25 for that species.
                            sum = (base(i).scaledResiduals(m, k) - base(j).scaledResiduals(m, k))
                            scaledResidSumSqrs(i, j, k) = scaledResidSumSqrs(i, j, k) + (sum * sum)

                        Next

                        ' Each species total is added after its time loop finishes, so the pair
                        ' total equals the sum over all species.
                        scaledResidSumSumSqrs(i, j) = scaledResidSumSumSqrs(i, j) + scaledResidSumSqrs(i, j, k)

                    Next

                End If

            Next

        Next

    End Sub


End Module
