' Builds box-and-whisker images of factor contributions for the main form. The first routine
' groups one base run's time factors by year, by season and by weekday or weekend. The second
' shows bootstrap spread of species percentages and concentrations for one factor. Each graph
' routine takes a 1-based run and factor and makes them 0-based. It then reduces each group to
' percentile statistics with Extreme.Statistics, tracks an axis range and hands everything to
' Graphs for drawing. When saveGraph is True, a graph is drawn into bm only if its name matches
' lastRightClick, and no picture box is updated; the two tab routines only refill the run and
' factor combo boxes from selectedBootBaseRun and currentFactor.
Option Explicit On

Imports System.Drawing.Bitmap
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports Extreme.Statistics
Imports Extreme.Statistics.Tests

Partial Module Module1

    'time series graph

    Public Sub UpdateAggregateContribGraph(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        'when called from main form, need max values across the entire 
        'graph, call outside this subroutine

        Dim dailyContrib() As Double
        ' Per-group medians, passed to the drawing routine as a separate series next to plotData.
        Dim dC() As Double
        Dim graphBankSpeciesNames() As String
        Dim graphSeriesNames() As String
        Dim graphTitles() As String
        Dim kid As Integer

        Dim plotData(,) As Double

        Dim sN() As String

        Dim supMin As Double
        Dim suppMax As Double
        Dim sameYearMFcount As Integer
        Dim y As Short
        Dim baY As Integer
        Dim baM As Byte
        Dim baS As Byte
        Dim s As String
        Dim sD As Byte
        Dim dl, el As Integer

        ' Run index 0 means no run is selected; without base results or dates there is nothing to
        ' group, so all three aggregate boxes are emptied.
        If haveBaseResults = False OrElse haveDates = False OrElse i = 0 Then
            'when called from main form, need max values across the entire
            'graph, call from seperate code
            My.Forms.Main.pbxBP0.Image = Nothing
            My.Forms.Main.pbxBP1.Image = Nothing
            My.Forms.Main.pbxBP2.Image = Nothing
            Return
        End If
        ' Factor index 0 gives no column to plot, so the boxes are cleared the same way.
        If j = 0 Then
            My.Forms.Main.pbxBP0.Image = Nothing
            My.Forms.Main.pbxBP1.Image = Nothing
            My.Forms.Main.pbxBP2.Image = Nothing
            Return
        End If

        ' Both indexes arrive 1-based and are used 0-based into base() and the timeFactors columns
        ' from here on.
        i = i - 1
        j = j - 1

        ReDim dailyContrib(0 To numModeledTimes - 1)

        'Yearly Aggregate Contributions

        ReDim sN(0 To 1)
        sN(0) = "Yearly Contributions"
        ' The second title line is blank for a converged run and flags a non-convergent one
        ' otherwise.
        sN(1) = IIf(currentRunConverged, "", "Non-Convergent Run")
        graphTitles = sN

        ' One row per calendar year from the first to the last modeled time inclusive, so 2010 to
        ' 2012 gives rows 0 to 2; columns hold the 5th, 25th, 50th, 75th and 95th percentiles in
        ' that order.
        ReDim plotData(0 To modTimes(numModeledTimes - 1).Year - modTimes(0).Year, 0 To 4)
        ReDim graphBankSpeciesNames(0 To modTimes(numModeledTimes - 1).Year - modTimes(0).Year)

        ' Sentinels that the first real 5th or 95th percentile replaces; they survive only if
        ' every value lies outside them.
        supMin = 99999.0
        suppMax = -99999.0

        ReDim dC(0 To modTimes(numModeledTimes - 1).Year - modTimes(0).Year)

        ' Each year rescans every modeled time, so the work grows as years times samples.
        For y = modTimes(0).Year To modTimes(numModeledTimes - 1).Year

            sameYearMFcount = 0
            ' Reallocated for each year so values from the previous year are not left in the
            ' buffer.
            ReDim dailyContrib(0 To numModeledTimes - 1)

            For kid = 0 To (numModeledTimes - 1)

                If modTimes(kid).Year = y Then
                    sameYearMFcount = sameYearMFcount + 1
                    ' Same-year values are packed from index 0, and sameYearMFcount ends as the
                    ' number of samples in year y.
                    dailyContrib(sameYearMFcount - 1) = base(i).timeFactors(kid, j)
                End If

            Next kid
            If sameYearMFcount > 0 Then
                ' Trimming to the filled length keeps the unused zero slots out of the
                ' percentiles.
                ReDim Preserve dailyContrib(0 To sameYearMFcount - 1)

                plotData(y - modTimes(0).Year, 0) = Extreme.Statistics.Stats.Percentile(dailyContrib, 5)
                plotData(y - modTimes(0).Year, 1) = Extreme.Statistics.Stats.Percentile(dailyContrib, 25)
                plotData(y - modTimes(0).Year, 2) = Extreme.Statistics.Stats.Median(dailyContrib)
                plotData(y - modTimes(0).Year, 3) = Extreme.Statistics.Stats.Percentile(dailyContrib, 75)
                plotData(y - modTimes(0).Year, 4) = Extreme.Statistics.Stats.Percentile(dailyContrib, 95)

                dC(y - modTimes(0).Year) = plotData(y - modTimes(0).Year, 2)

            End If
            ' The axis label shows the year and its sample count, e.g. "2011 (120)"; a year with
            ' no samples is still labelled, with (0), and its row stays all zero.
            graphBankSpeciesNames(y - modTimes(0).Year) = y.ToString & " (" & sameYearMFcount & ")"

            ' A zero-sample year's zero row is also compared here, so the range then spans 0.
            If plotData(y - modTimes(0).Year, 0) < supMin Then supMin = plotData(y - modTimes(0).Year, 0)
            If plotData(y - modTimes(0).Year, 4) > suppMax Then suppMax = plotData(y - modTimes(0).Year, 4)

        Next y
        ' With saveGraph set, the bitmap is built only if the last right-click named this graph,
        ' sized from the on-screen box so the saved image matches the display; otherwise bm is
        ' left as passed.
        If saveGraph = True Then
            If lastRightClick = "YearlyContributions_Factor" Then
                bm = Graphs.DrawBoxAndWhiskerGraph(graphTitles, graphBankSpeciesNames, _
                                      graphTitles(0), plotData, supMin, suppMax, _
                                            "Rel. Cont.", dC, My.Forms.Main.pbxBP0.Width, My.Forms.Main.pbxBP0.Height, False, True)
            End If
        Else
            My.Forms.Main.pbxBP0.Image = Graphs.DrawBoxAndWhiskerGraph(graphTitles, graphBankSpeciesNames, _
                                 graphTitles(0), plotData, supMin, suppMax, _
                                       "Rel. Cont.", dC, My.Forms.Main.pbxBP0.Width, My.Forms.Main.pbxBP0.Height, False, True)
        End If
        'seasonal aggregate contributions

        graphTitles(0) = "Seasonal Contributions"

        ' Four fixed rows in the order Winter, Spring, Summer, Fall, indexed by baS.
        ReDim plotData(0 To 3, 0 To 4)
        ReDim graphBankSpeciesNames(0 To 3)
        supMin = 99999.0
        suppMax = -99999.0
        ReDim dC(0 To 3)

        ReDim sN(0 To 3)
        sN(0) = "Winter" : sN(1) = "Spring" : sN(2) = "Summer" : sN(3) = "Fall"

        graphSeriesNames = sN
        For Each s In sN
            ' baY counts samples for the current season; baS is the row index, set inside the Case
            ' for season s.
            baY = 0
            baS = 0
            ReDim dailyContrib(0 To numModeledTimes - 1)

            For dl = 0 To (numModeledTimes - 1)

                Select Case s

                    ' Winter takes December, January and February of every year together, so
                    ' December of one year is pooled with January of the same year, not the next.
                    Case "Winter"
                        baS = 0
                        Select Case modTimes(dl).Month
                            Case 12, 1, 2
                                baY = baY + 1
                                dailyContrib(baY - 1) = base(i).timeFactors(dl, j)
                        End Select
                    Case "Spring"
                        baS = 1
                        Select Case modTimes(dl).Month
                            Case 3 To 5
                                baY = baY + 1
                                dailyContrib(baY - 1) = base(i).timeFactors(dl, j)
                        End Select
                    Case "Summer"
                        baS = 2
                        Select Case modTimes(dl).Month
                            Case 6 To 8
                                baY = baY + 1
                                dailyContrib(baY - 1) = base(i).timeFactors(dl, j)
                        End Select
                    Case "Fall"
                        baS = 3
                        Select Case modTimes(dl).Month
                            Case 9 To 11
                                baY = baY + 1
                                dailyContrib(baY - 1) = base(i).timeFactors(dl, j)
                        End Select
                End Select

            Next dl
            ' A season with no samples keeps a zero row but is still labelled and still compared
            ' in the range below.
            If baY > 0 Then
                ReDim Preserve dailyContrib(0 To baY - 1)

                plotData(baS, 0) = Extreme.Statistics.Stats.Percentile(dailyContrib, 5)
                plotData(baS, 1) = Extreme.Statistics.Stats.Percentile(dailyContrib, 25)
                plotData(baS, 2) = Extreme.Statistics.Stats.Median(dailyContrib)
                plotData(baS, 3) = Extreme.Statistics.Stats.Percentile(dailyContrib, 75)
                plotData(baS, 4) = Extreme.Statistics.Stats.Percentile(dailyContrib, 95)
                dC(baS) = plotData(baS, 2)
            End If
            graphBankSpeciesNames(baS) = s & " (" & baY & ")"
            If plotData(baS, 0) < supMin Then supMin = plotData(baS, 0)
            If plotData(baS, 4) > suppMax Then suppMax = plotData(baS, 4)
        Next

        If saveGraph = True Then
            If lastRightClick = "SeasonalContributions_Factor" Then
                bm = Graphs.DrawBoxAndWhiskerGraph(graphTitles, graphBankSpeciesNames, _
                                            graphTitles(0), plotData, supMin, suppMax, _
                                            "Rel. Cont.", dC, My.Forms.Main.pbxBP1.Width, My.Forms.Main.pbxBP1.Height, False, True)
            End If
        Else
            My.Forms.Main.pbxBP1.Image = Graphs.DrawBoxAndWhiskerGraph(graphTitles, graphBankSpeciesNames, _
                                                          graphTitles(0), plotData, supMin, suppMax, _
                                                          "Rel. Cont.", dC, My.Forms.Main.pbxBP1.Width, My.Forms.Main.pbxBP1.Height, False, True)
        End If

        'weekday/weekend aggregate contributions

        graphTitles(0) = "Weekday/Weekend Contributions"

        ' Row 0 is weekdays, row 1 weekends.
        ReDim plotData(0 To 1, 0 To 4)
        ReDim graphBankSpeciesNames(0 To 1)
        supMin = 99999
        suppMax = -99999
        ReDim dC(0 To 1)
        For sD = 0 To 1
            baY = 0
            ReDim dailyContrib(0 To numModeledTimes - 1)
            For el = 0 To (numModeledTimes - 1)
                Select Case sD
                    Case 0
                        ' DayOfWeek runs from Sunday = 0 to Saturday = 6, so 1 to 5 is Monday to
                        ' Friday.
                        If modTimes(el).DayOfWeek >= 1 And modTimes(el).DayOfWeek <= 5 Then
                            baY = baY + 1
                            dailyContrib(baY - 1) = base(i).timeFactors(el, j)
                        End If
                    Case 1
                        ' Saturday and Sunday are the two values the weekday test leaves out, so
                        ' each time lands in exactly one row.
                        If modTimes(el).DayOfWeek = DayOfWeek.Saturday Or modTimes(el).DayOfWeek = DayOfWeek.Sunday Then
                            baY = baY + 1
                            dailyContrib(baY - 1) = base(i).timeFactors(el, j)
                        End If
                End Select
            Next el
            If baY > 0 Then
                ReDim Preserve dailyContrib(0 To baY - 1)

                plotData(sD, 0) = Extreme.Statistics.Stats.Percentile(dailyContrib, 5)
                plotData(sD, 1) = Extreme.Statistics.Stats.Percentile(dailyContrib, 25)
                plotData(sD, 2) = Extreme.Statistics.Stats.Median(dailyContrib)
                plotData(sD, 3) = Extreme.Statistics.Stats.Percentile(dailyContrib, 75)
                plotData(sD, 4) = Extreme.Statistics.Stats.Percentile(dailyContrib, 95)
                dC(sD) = plotData(sD, 2)

            End If
            ' sD 0 gives "Weekday (n)" and sD 1 "Weekend (n)"; IIf returns Object, so the label is
            ' joined by late-bound concatenation.
            graphBankSpeciesNames(sD) = IIf(sD <> 0, "Weekend", "Weekday") & " (" & baY & ")"
            If plotData(sD, 0) < supMin Then supMin = plotData(sD, 0)
            If plotData(sD, 4) > suppMax Then suppMax = plotData(sD, 4)
        Next sD

        If saveGraph = True Then
            If lastRightClick = "WDWEContributions_Factor" Then
                bm = Graphs.DrawBoxAndWhiskerGraph(graphTitles, _
                                        graphBankSpeciesNames, _
                                        graphTitles(0), _
                                        plotData, _
                                        supMin, _
                                        suppMax, _
                                        "Rel. Cont.", dC, My.Forms.Main.pbxBP2.Width, My.Forms.Main.pbxBP2.Height, False, True)
            End If
        Else
            My.Forms.Main.pbxBP2.Image = Graphs.DrawBoxAndWhiskerGraph(graphTitles, _
                            graphBankSpeciesNames, _
                            graphTitles(0), _
                            plotData, _
                            supMin, _
                            suppMax, _
                            "Rel. Cont.", dC, My.Forms.Main.pbxBP2.Width, My.Forms.Main.pbxBP2.Height, False, True)

        End If
    End Sub

    ''' <summary>
    ''' Refills the bootstrap box plot toolbar; only selectedBootBaseRun is offered, so the run
    ''' combo is filled once and disabled.
    ''' </summary>
    Public Sub UpdateBootBoxPlotTab()

        'does not update graphs, just combo box

        If haveBootResults = False Then Exit Sub

        My.Forms.Main.tspBootBoxPlots.BringToFront()
        My.Forms.Main.tscbBBSRuns.Items.Clear()
        My.Forms.Main.tscbBBSRuns.Items.Add("Run " & selectedBootBaseRun.ToString)
        ' neverMind is True only during this index assignment, so anything reacting to that
        ' selection change sees the flag raised.
        neverMind = True
        My.Forms.Main.tscbBBSRuns.SelectedIndex = 0
        neverMind = False
        My.Forms.Main.tscbBBSRuns.Enabled = False


        My.Forms.Main.tscbBBSFactors.Items.Clear()
        ' The loop starts at 0 but adds nothing there, so items 0 to numBaseFactors-1 hold name
        ' columns 0 to numBaseFactors-1 of the selected run's row.
        For i As Integer = 0 To CInt(cfg.Item("numBaseFactors").Value)
            If i = 0 Then
            Else
                My.Forms.Main.tscbBBSFactors.Items.Add(dtFactorNames.Rows(selectedBootBaseRun - 1).Item(i - 1))
            End If
        Next i
        ' SelectedIndex is zero-based, so currentFactor 1 selects the first factor name.
        My.Forms.Main.tscbBBSFactors.SelectedIndex = currentFactor - 1

    End Sub

    ''' <summary>
    ''' Draws two bootstrap graphs for base run i and factor j: each species' percentage of its
    ''' total, then its raw concentration. Both pool, over converged bootstrap runs, the bootstrap
    ''' factors matched to base factor j.
    ''' </summary>
    Public Sub UpdateBootBoxPlotGraphs(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        'i = base run to show (first run is i=1)
        'j = factor to show (first factor is j=1)

        If i = 0 Or haveBootResults = False Then
            My.Forms.Main.pbxBootBoxPlot0.Image = Nothing
            My.Forms.Main.pbxBootBoxPlot1.Image = Nothing
            Exit Sub
        End If

        i = i - 1
        j = j - 1

        Dim colContrib As Double

        Dim tempStack As Stack
        Dim rC As Integer

        Dim rn As Integer
        Dim fn As Integer
        Dim sampleData(,) As Double

        'tempStack is a stack used to remove non-convergent runs from the population    
        'sampleData (concentrations, percentages) is the output population for this base factor and bootstrap combination
        'minData and maxData are the Min and Max values for this population, used in graph Scaling

        Dim numDP() As Double
        Dim speciesNames As String
        Dim graphBankSpeciesNames() As String
        Dim graphTitles() As String

        Dim plotData2(,) As Double

        Dim outlierDoubles() As Double

        Dim nwv As Extreme.Statistics.NumericalVariable

        Dim mP As Extreme.Statistics.NumericalVariable

        Dim minData As Double
        Dim maxData As Double

        graphBankSpeciesNames = modSpeciesNames
        ReDim plotData2(0 To numModSpecies - 1, 0 To 4)
        ReDim outlierDoubles(0 To numModSpecies - 1)

        speciesNames = ""

        ' After the decrement, factor 0 gives j = -1, which is titled "Unmapped" and collects
        ' bootstrap factors whose match value is -1; any other j must be a valid column of
        ' dtFactorNames.
        If j >= 0 Then
            speciesNames = dtFactorNames.Rows(i).Item(j)
        Else
            speciesNames = "Unmapped"
        End If
        graphTitles = New String() {"Variability in Percentage of Species - Run " & (i + 1).ToString & " - " & speciesNames}
        ' The percentage axis starts at 0 to 100 and only widens if a sample falls outside it.
        minData = 0.0 : maxData = 100.0
        ' Both buffers are sized to numBootRuns squared slots and trimmed once the real count is
        ' known.
        ReDim sampleData(0 To numModSpecies - 1, 0 To (cfg("numBootRuns").Value ^ 2 - 1))
        ReDim numDP(0 To cfg("numBootRuns").Value ^ 2 - 1)
        For rn = 0 To (numModSpecies - 1)
            ' 100 is only the initial capacity; the stack grows as values are pushed.
            tempStack = New Stack(100)

            colContrib = 0.0
            'factor loops
            For rC = 0 To cfg("numBootRuns").Value - 1
                ' Non-convergent bootstrap runs add nothing to either graph.
                If boot(rC).converged = True Then

                    'only want to include rows in this population if boot() row has convergement
                    For fn = 0 To cfg("numBaseFactors").Value - 1
                        If boot(rC).baseFactorMatch(fn) = j Then
                            'only want to include factors in this population if boot() col matches this base result col
                            'base result col = j

                            colContrib = 0.0

                            ' Total of species rn over all factors of this bootstrap run, used as
                            ' the 100% base.
                            For f As Integer = 0 To (cfg("numBaseFactors").Value - 1)
                                colContrib = colContrib + boot(rC).speciesFactors(rn, f)

                            Next f

                            If colContrib > 0 Then

                                ' e.g. factor values 2, 3 and 5 give a total of 10, so a matched
                                ' factor holding 5 pushes 50; a zero or negative total pushes 0
                                ' instead of dividing.
                                tempStack.Push(boot(rC).speciesFactors(rn, fn) / colContrib * 100.0)
                            Else
                                tempStack.Push(0.0)
                            End If

                        End If

                    Next fn
                End If

            Next rC

            rC = 0
            ' Popping reverses push order, which does not change the percentiles.
            Do Until tempStack.Count = 0
                sampleData(rn, rC) = tempStack.Pop()
                numDP(rC) = sampleData(rn, rC)
                rC = rC + 1
            Loop

            ' Preserve can resize only the last dimension, so the species dimension stays and the
            ' sample dimension shrinks to rC; with rC = 0 it becomes empty.
            ReDim Preserve sampleData(0 To numModSpecies - 1, 0 To rC - 1)
            ReDim Preserve numDP(0 To rC - 1)

            If rC > 0 Then
                nwv = New Extreme.Statistics.NumericalVariable(numDP)
                ' Columns 0 and 4 of plotData2 are not filled here; the drawing call also receives
                ' the raw samples in sampleData.
                plotData2(rn, 1) = Extreme.Statistics.Stats.Percentile(nwv, 25)
                plotData2(rn, 2) = nwv.Median
                plotData2(rn, 3) = Extreme.Statistics.Stats.Percentile(nwv, 75)
                If nwv.Minimum < minData Then minData = nwv.Minimum
                If nwv.Maximum > maxData Then maxData = nwv.Maximum

            Else
                ' missingValue stands in for the statistics of a species that has no bootstrap
                ' samples.
                plotData2(rn, 1) = missingValue
                plotData2(rn, 2) = missingValue
                plotData2(rn, 3) = missingValue
            End If

            ' The base run's own percentage for this species and factor is computed the same way
            ' as the samples and passed as a single point to set against the bootstrap spread.
            If j >= 0 Then
                colContrib = 0.0
                For f As Integer = 0 To (cfg("numBaseFactors").Value - 1)
                    colContrib = colContrib + base(i).speciesFactors(rn, f)
                Next f

                If colContrib > 0 Then

                    outlierDoubles(rn) = base(i).speciesFactors(rn, j) / colContrib * 100.0
                Else
                    outlierDoubles(rn) = 0.0
                End If
            Else
                outlierDoubles(rn) = missingValue
            End If

        Next rn
        If saveGraph = True Then
            If lastRightClick = "BSPercentage_Factor" Then
                bm = Graphs.DrawBoxAndOutlierGraph(graphTitles, graphBankSpeciesNames, _
                                         graphTitles(0), sampleData, plotData2, minData, maxData, _
                                            "Percentage", outlierDoubles, My.Forms.Main.pbxBootBoxPlot0.Width, My.Forms.Main.pbxBootBoxPlot0.Height, True, False, False)
            End If
        Else
            My.Forms.Main.pbxBootBoxPlot0.Image = Graphs.DrawBoxAndOutlierGraph(graphTitles, graphBankSpeciesNames, _
                                         graphTitles(0), sampleData, plotData2, minData, maxData, _
                                            "Percentage", outlierDoubles, My.Forms.Main.pbxBootBoxPlot0.Width, My.Forms.Main.pbxBootBoxPlot0.Height, True, False, False)
        End If



        'Bootstrapping Concentration

        graphTitles(0) = "Variability in Concentration of Species - Run " & (i + 1).ToString & " - " & speciesNames

        ' Concentrations have no fixed scale, so the range starts from sentinels and comes only
        ' from the data.
        minData = 99999.0 : maxData = -99999.0
        ReDim sampleData(0 To numModSpecies - 1, 0 To (cfg("numBootRuns").Value ^ 2 - 1))
        ReDim numDP(0 To cfg("numBootRuns").Value ^ 2 - 1)

        For rn = 0 To (numModSpecies - 1)

            tempStack = New Stack(100)

            For rC = 0 To cfg.Item("numBootRuns").Value - 1
                If boot(rC).converged = True Then

                    'only want to include rows in this population if boot() row has convergement

                    For fn = 0 To cfg.Item("numBaseFactors").Value - 1

                        ' Same matching rule as the percentage pass, but the raw species value is
                        ' pushed with no normalising.
                        If boot(rC).baseFactorMatch(fn) = j Then
                            'only want to include factors in this population if boot() col matches this base result col
                            'base result col = j
                            tempStack.Push(boot(rC).speciesFactors(rn, fn))

                        End If

                    Next fn
                End If
            Next rC

            rC = 0
            Do Until tempStack.Count = 0
                sampleData(rn, rC) = tempStack.Pop()
                numDP(rC) = sampleData(rn, rC)
                rC = rC + 1
            Loop
            ReDim Preserve sampleData(0 To numModSpecies - 1, 0 To rC - 1)
            ReDim Preserve numDP(0 To rC - 1)
            If rC > 0 Then
                mP = New Extreme.Statistics.NumericalVariable(numDP)
                plotData2(rn, 1) = Extreme.Statistics.Stats.Percentile(mP, 25)
                plotData2(rn, 2) = mP.Median
                plotData2(rn, 3) = Extreme.Statistics.Stats.Percentile(mP, 75)
                If mP.Minimum < minData Then minData = mP.Minimum
                If mP.Maximum > maxData Then maxData = mP.Maximum
            Else
                plotData2(rn, 1) = missingValue
                plotData2(rn, 2) = missingValue
                plotData2(rn, 3) = missingValue
            End If

            If j >= 0 Then
                'the outlierDouble only depends on the base result
                outlierDoubles(rn) = base(i).speciesFactors(rn, j)
                ' The base value is included in the range so its point falls inside the axis.
                If outlierDoubles(rn) < minData Then minData = outlierDoubles(rn)
                If outlierDoubles(rn) > maxData Then maxData = outlierDoubles(rn)
            Else
                outlierDoubles(rn) = missingValue
            End If
        Next rn

        ' Pads the range by 10% on each side; minData changes first, so the upper pad uses the
        ' widened span, and 0 to 10 becomes -1 to 11.1.
        minData = minData - (maxData - minData) * 0.1
        maxData = maxData + (maxData - minData) * 0.1

        If saveGraph = True Then
            If lastRightClick = "BSConcentration_Factor" Then
                bm = Graphs.DrawBoxAndOutlierGraph(graphTitles, graphBankSpeciesNames, _
                                         graphTitles(0), sampleData, plotData2, minData, maxData, _
                                            "Concentration", outlierDoubles, My.Forms.Main.pbxBootBoxPlot1.Width, My.Forms.Main.pbxBootBoxPlot1.Height, True, False, True)
            End If
        Else
            My.Forms.Main.pbxBootBoxPlot1.Image = Graphs.DrawBoxAndOutlierGraph(graphTitles, graphBankSpeciesNames, _
                                         graphTitles(0), sampleData, plotData2, minData, maxData, _
                                            "Concentration", outlierDoubles, My.Forms.Main.pbxBootBoxPlot1.Width, My.Forms.Main.pbxBootBoxPlot1.Height, True, False, True)
        End If
    End Sub



    ''' <summary>
    ''' Only the early return runs; nothing is changed whether or not results exist.
    ''' </summary>
    Public Sub UpdateBaseBSDISPSummaryTab()
        If haveBaseBSDISPResults = False Then Return

    End Sub

    Public Sub UpdateBaseBSDISPBoxPlotTab()

        If haveBaseBSDISPResults = False Then Exit Sub

        My.Forms.Main.tspBaseBSDISPBoxPlots.BringToFront()
        My.Forms.Main.tscbBaseBSDISPRuns.Items.Clear()
        My.Forms.Main.tscbBaseBSDISPRuns.Items.Add("Run " & selectedBootBaseRun.ToString)
        ' Unlike the bootstrap tab, this index is set without raising neverMind.
        My.Forms.Main.tscbBaseBSDISPRuns.SelectedIndex = 0
        My.Forms.Main.tscbBaseBSDISPRuns.Enabled = False


        My.Forms.Main.tscbBaseBSDISPFactors.Items.Clear()
        ' Loops 1 to numBaseFactors, so item k-1 holds name column k-1, the same layout as the
        ' bootstrap factor combo.
        For i As Integer = 1 To CInt(cfg.Item("numBaseFactors").Value)
            My.Forms.Main.tscbBaseBSDISPFactors.Items.Add(dtFactorNames.Rows(selectedBootBaseRun - 1).Item(i - 1))
        Next i
        ' currentFactor 0 gives index -1, which leaves no factor selected; larger values must not
        ' exceed numBaseFactors.
        My.Forms.Main.tscbBaseBSDISPFactors.SelectedIndex = currentFactor - 1

    End Sub

End Module
