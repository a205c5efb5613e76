' Computes per-species regression and normality statistics for model runs and Q/Qexp ratios from
' scaled residuals, then shows them in the Main form's histogram, residual grid, statistics grid
' and observed/predicted scatter plot. CalcBaseStats fills each run's slope, intercept, error,
' normality and predicted-range arrays, plus the shared obsMin/obsMax arrays, so it has to run
' before UpdateBaseStatsGrid and UpdateOPScatterPlot read them. The display routines choose a run
' through currentRun, which is 1-based and indexed as currentRun - 1 into base. Every routine
' reads scaledResiduals as a matrix of modeled times by modeled species.
Imports System
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Configuration
Imports Microsoft.VisualBasic.FileIO
Imports Extreme.Mathematics
Imports Extreme.Mathematics.Curves
Imports Extreme.Statistics
Imports Extreme.Statistics.Distributions
Imports Extreme.Statistics.Tests
Imports Bytescout.Spreadsheet

Partial Module Module1

    ''' <summary>
    ''' Builds a histogram of one run's scaled residuals in half-unit bins and draws it into
    ''' pbxHistogram with bars given as percentages of all tabulated values.
    ''' </summary>
    Public Sub UpdateScaledResidualsHistogram()

        Dim i, j As Integer
        Dim numBins, maxPct As Double
        Dim data As String()
        Dim histData(,) As Double
        ' Sized to the modeled times, so the histogram has one value per sample, not one per
        ' residual cell.
        Dim tot(numModeledTimes - 1) As Double

        ' A currentModSpecies of -1 means every species. Each sample then contributes the sum of
        ' its residuals across species rather than pooling every individual residual.
        If currentModSpecies = -1 Then
            For j = 0 To numModSpecies - 1
                For i = 0 To numModeledTimes - 1
                    tot(i) += base(currentRun - 1).scaledResiduals(i, j)
                Next
            Next
        Else
            For j = 0 To numModeledTimes - 1
                tot(j) = base(currentRun - 1).scaledResiduals(j, currentModSpecies)
            Next
        End If

        Dim v As New Extreme.Statistics.NumericalVariable("r", tot)
        Dim nvz1, nvz2 As Double
        nvz1 = Stats.Min(v)
        nvz2 = Stats.Max(v)
        ' Pushing the edges out by 0.25 from whole numbers puts bin centres on multiples of 0.5.
        ' For example, a minimum of -1.3 becomes -2.25 and a maximum of 2.7 becomes 3.25.
        nvz1 = Floor(nvz1) - 0.25
        nvz2 = Ceiling(nvz2) + 0.25
        ' Forces the axis to span at least -3.25 to 3.25. The example above widens to -3.25,
        ' giving (3.25 - -3.25) * 2 = 13 bins.
        If nvz1 > -3.25 Then nvz1 = -3.25
        If nvz2 < 3.25 Then nvz2 = 3.25
        ' The width is a whole number plus 0.5, so doubling it always gives a whole bin count, and
        ' the ReDim below can use it as an array bound.
        numBins = (nvz2 - nvz1) * 2  '0.5 intervals

        Dim hist As New Histogram(nvz1, nvz2, numBins)
        hist.Tabulate(v)

        j = 0
        maxPct = 0
        ' The second caption entry stays blank for converged runs and carries a warning otherwise.
        data = {currentSpeciesName, IIf(currentRunConverged, "", "Non-Convergent Run")}
        ReDim histData(numBins - 1, 2)  'reset the array
        For Each b As HistogramBin In hist.Bins
            histData(j, 0) = b.LowerBound
            histData(j, 1) = b.UpperBound
            histData(j, 2) = _
                (b.Value / hist.TotalValue) * 100
            If histData(j, 2) > maxPct Then maxPct = histData(j, 2)
            j += 1
        Next

        If Main.chkAutoscaleHistogram.Checked Then
            ' With autoscaling on, a tallest bar of 40% gives a 44% axis top, and the top is never
            ' above 100%.
            maxPct = maxPct * 1.1  'just adds a bit to the top of the y axis
            If maxPct > 100 Then maxPct = 100
        Else
            maxPct = 100
        End If

        Main.pbxHistogram.Image = DrawHistogram(data, "Scaled Residuals", "Percent", _
                                                histData, nvz1, nvz2, 0, maxPct, _
                                                Main.pbxHistogram.Width, Main.pbxHistogram.Height)
    End Sub

    ''' <summary>
    ''' Lists every cell of the current run whose absolute scaled residual exceeds the threshold
    ''' typed in txtASRGT, as rows of label, label and value.
    ''' </summary>
    Public Sub UpdateScaledResidualsGrid()

        Dim row, col, tempRow As Integer
        Dim s() As String

        ' Without base results there is no base(currentRun - 1) to read, so the grid is left as it
        ' is.
        If Not haveBaseResults Then Exit Sub

        Main.dgvResiduals.Rows.Clear()

        tempRow = currentRun - 1

        ' The option only changes column order and loop nesting. Species come first and are the
        ' outer loop when checked, and samples come first otherwise.
        If Main.optDatesBySpecies.Checked Then

            Main.dgvResiduals.Columns.Item(0).HeaderText = "Species"
            ' Samples are labelled by ID whenever IDs exist or no dates exist. Otherwise they are
            ' labelled by date and time formatted with dateFormat and timeFormat.
            If haveIDs Or Not haveDates Then
                Main.dgvResiduals.Columns.Item(1).HeaderText = "Sample IDs"
            Else
                Main.dgvResiduals.Columns.Item(1).HeaderText = "Date/Time"
            End If

            For col = 0 To numModSpecies - 1
                For row = 0 To numModeledTimes - 1
                    'if > asr limit
                    If Abs(base(tempRow).scaledResiduals(row, col)) > _
                        Val(Main.txtASRGT.Text) Then
                        If haveIDs Or Not haveDates Then
                            s = {modSpeciesNames(col), _
                                 modSampleID(row), _
                                 String.Format("{0,8:F5}", base(tempRow).scaledResiduals(row, col))}
                            Main.dgvResiduals.Rows.Add(s)
                        Else
                            s = {modSpeciesNames(col), _
                                 Format(modTimes(row), dateFormat & " " & timeFormat), _
                                 String.Format("{0,8:F5}", base(tempRow).scaledResiduals(row, col))}
                            Main.dgvResiduals.Rows.Add(s)
                        End If
                    End If
                Next
            Next

        Else

            If haveIDs Or Not haveDates Then
                Main.dgvResiduals.Columns.Item(0).HeaderText = "Sample IDs"
            Else
                Main.dgvResiduals.Columns.Item(0).HeaderText = "Date/Time"
            End If

            Main.dgvResiduals.Columns.Item(1).HeaderText = "Species"

            For row = 0 To numModeledTimes - 1
                For col = 0 To numModSpecies - 1
                    'if > asr limit
                    If Abs(base(tempRow).scaledResiduals(row, col)) > _
                        Val(Main.txtASRGT.Text) Then
                        If haveIDs Or Not haveDates Then
                            s = {modSampleID(row), _
                                 modSpeciesNames(col), _
                                 String.Format("{0,8:F5}", base(tempRow).scaledResiduals(row, col))}
                            Main.dgvResiduals.Rows.Add(s)
                        Else
                            s = {Format(modTimes(row), dateFormat & " " & timeFormat), _
                                 modSpeciesNames(col), _
                                 String.Format("{0,8:F5}", base(tempRow).scaledResiduals(row, col))}
                            Main.dgvResiduals.Rows.Add(s)
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills each run in results with per-species fit statistics. Observed concentrations are
    ''' regressed against predicted ones, and the scaled residuals are tested for normality.
    ''' </summary>
    Public Sub CalcBaseStats(ByRef results() As baseResultsType)
        Dim run, z, i As Integer
        Dim slope As Parameter
        Dim slopeLine As Line
        Dim intercept As Parameter
        Dim regressionModel As SimpleRegressionModel
        Dim nvz As NumericalVariable
        Dim nvy As NumericalVariable
        Dim nvx As NumericalVariable

        For run = 0 To results.Count - 1
            ' Each per-species array is resized before it is filled, so results only needs
            ' predicted and scaledResiduals on entry.
            ReDim results(run).slope(numModSpecies - 1)
            ReDim results(run).slopeSE(numModSpecies - 1)
            ReDim results(run).intercept(numModSpecies - 1)
            ReDim results(run).interceptSE(numModSpecies - 1)
            ReDim results(run).rmse(numModSpecies - 1)
            ReDim results(run).r2(numModSpecies - 1)
            ReDim results(run).ks(numModSpecies - 1)
            ReDim results(run).p(numModSpecies - 1)
            ReDim results(run).normal(numModSpecies - 1)
            ReDim results(run).predMin(numModSpecies - 1)
            ReDim results(run).predMax(numModSpecies - 1)
            ' obsMin and obsMax are module-level and are rebuilt for every run. Because they come
            ' only from modCon, the last run's values equal those of any other run.
            ReDim obsMin(numModSpecies - 1)
            ReDim obsMax(numModSpecies - 1)

            For z = 0 To numModSpecies - 1
                Dim x(numModeledTimes - 1), y(numModeledTimes - 1), r(numModeledTimes - 1) As Double
                For i = 0 To numModeledTimes - 1
                    x(i) = modCon(i, z)
                    y(i) = results(run).predicted(i, z)
                    r(i) = results(run).scaledResiduals(i, z)
                Next

                'Get x observed and predicted
                nvx = New NumericalVariable("x", x)
                nvy = New NumericalVariable("y", y)
                nvz = New NumericalVariable("r", r)

                obsMin(z) = Extreme.Statistics.Stats.Min(nvx)
                obsMax(z) = Extreme.Statistics.Stats.Max(nvx)

                results(run).predMin(z) = Extreme.Statistics.Stats.Min(nvy)
                results(run).predMax(z) = Extreme.Statistics.Stats.Max(nvy)

                ' Predicted is the dependent variable and observed the independent one, so slope
                ' and intercept describe predicted = slope * observed + intercept.
                regressionModel = New SimpleRegressionModel(nvy, nvx)
                regressionModel.Compute()
                slopeLine = regressionModel.GetRegressionLine()

                ' Parameters index 1 holds the slope and index 0 holds the intercept.
                slope = regressionModel.Parameters.Item(1)
                results(run).slope(z) = slope.Value
                results(run).slopeSE(z) = slope.StandardError

                intercept = regressionModel.Parameters.Item(0)
                results(run).intercept(z) = intercept.Value
                results(run).interceptSE(z) = intercept.StandardError

                ' The regression's standard error is stored as the RMSE shown in the statistics
                ' grid.
                results(run).rmse(z) = regressionModel.StandardError
                results(run).r2(z) = regressionModel.RSquared
                ' A normal distribution needs a positive standard deviation. With constant
                ' residuals the test is skipped, ks and p are set to missingValue, and the species
                ' is marked not normal.
                If nvz.StandardDeviation <> 0 Then
                    Dim dist As New NormalDistribution(nvz.Mean, nvz.StandardDeviation)
                    Dim ksTest As New Extreme.Statistics.Tests.OneSampleKolmogorovSmirnovTest(nvz, dist)
                    results(run).ks(z) = ksTest.Statistic
                    results(run).p(z) = ksTest.PValue
                    ' Residuals count as normal when the Kolmogorov-Smirnov test, run against a
                    ' normal with the sample's own mean and SD, does not reject at the 5% level.
                    results(run).normal(z) = Not ksTest.Reject(0.05)
                Else
                    results(run).ks(z) = missingValue
                    results(run).p(z) = missingValue
                    results(run).normal(z) = False
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Computes Q/Qexp ratios for each base run, summing squared scaled residuals per sample and
    ''' per species and scaling by a degrees-of-freedom count.
    ''' </summary>
    Public Sub CalcBaseQQexp()
        Dim activeSpecies As Short = 0
        Dim s, i, j As Integer
        Dim fSamples As Object, denom As Single, qTrueValue As Object

        For i = 0 To species.Length - 1
            ' Only category 0 species, shown as "Strong" in the statistics grid, count toward the
            ' degrees of freedom.
            If species(i).category = 0 Then activeSpecies += 1
        Next

        For s = 0 To CDbl(cfg("numBaseRuns").Value) - 1

            qTrueValue = base(s).qTrue
            ' denom is qTrue divided by D = activeSpecies * times - factors * modeled species -
            ' factors * times. For 20 active species, 100 times, 22 modeled species and 5 factors,
            ' D = 2000 - 110 - 500 = 1390.
            denom = base(s).qTrue / _
                    (activeSpecies * numModeledTimes - CDbl(cfg("numBaseFactors").Value) * numModSpecies _
                     - CDbl(cfg("numBaseFactors").Value) * numModeledTimes)

            ' qTrue / (qTrue / D) reduces to D itself whenever qTrue is nonzero, so fSamples holds
            ' the degrees-of-freedom count.
            fSamples = qTrueValue / denom
            ReDim base(s).qQexpSamples(numModeledTimes - 1)

            For i = 0 To numModeledTimes - 1
                Dim total As Double = 0
                For j = 0 To numModSpecies - 1
                    total += base(s).scaledResiduals(i, j) * base(s).scaledResiduals(i, j)
                Next
                ' The sum covers all modeled species. It is divided by fSamples / numModTimes, the
                ' expected share of D for one sample.
                base(s).qQexpSamples(i) = total / (fSamples / numModTimes)
            Next

            ReDim base(s).qQexpSpecies(numModSpecies - 1)
            For j = 0 To numModSpecies - 1
                Dim total As Double = 0
                For i = 0 To numModeledTimes - 1
                    total += base(s).scaledResiduals(i, j) * base(s).scaledResiduals(i, j)
                Next
                ' Each species' sum over all times is divided by its expected share of D, namely
                ' fSamples / activeSpecies.
                base(s).qQexpSpecies(j) = total / (fSamples / activeSpecies)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Computes Q/Qexp ratios for the single constrained run, stored at index 0, as plain means of
    ''' squared scaled residuals with no degrees-of-freedom adjustment.
    ''' </summary>
    Public Sub CalcConstrainedQQexp()

        Dim s As Byte = 0
        Dim i, j As Integer

        ReDim constrained(s).qQexpSamples(numModeledTimes - 1)
        For i = 0 To numModeledTimes - 1
            Dim total As Double = 0
            For j = 0 To numModSpecies - 1
                total += constrained(s).scaledResiduals(i, j) * constrained(s).scaledResiduals(i, j)
            Next
            ' The mean across species for one sample, e.g. squared residuals summing to 44 over 22
            ' species give 2.
            constrained(s).qQexpSamples(i) = total / numModSpecies
        Next

        ReDim constrained(s).qQexpSpecies(numModSpecies - 1)
        For j = 0 To numModSpecies - 1
            Dim total As Double = 0
            For i = 0 To numModeledTimes - 1
                total += constrained(s).scaledResiduals(i, j) * constrained(s).scaledResiduals(i, j)
            Next
            constrained(s).qQexpSpecies(j) = total / numModeledTimes
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds dgvBaseStats with one row of regression and normality statistics per modeled
    ''' species for the current run.
    ''' </summary>
    Public Sub UpdateBaseStatsGrid()

        ' neverMind stays True while rows are cleared and added and is reset before
        ' UpdateCurrentSpecies runs.
        neverMind = True
        Dim i, j As Integer
        Dim s() As String
        Dim category As String
        Dim rnum As Integer

        Main.dgvBaseStats.Rows.Clear()
        category = ""
        rnum = currentRun - 1
        j = 0

        For i = 0 To species.Length - 1
            ' Category 2 species are left out, and j advances only for the rest. This requires
            ' modSpeciesNames to list the non-category-2 species in the same order as species.
            If Not species(i).category = 2 Then

                Select Case species(i).category
                    Case 0
                        category = "Strong"
                    Case 1
                        category = "Weak"
                End Select

                s = {species(i).name, category, _
                     String.Format("{0,8:F5}", base(rnum).r2(j)), _
                     String.Format("{0,8:F5}", base(rnum).intercept(j)), _
                     String.Format("{0,8:F5}", base(rnum).interceptSE(j)), _
                     String.Format("{0,8:F5}", base(rnum).slope(j)), _
                     String.Format("{0,8:F5}", base(rnum).slopeSE(j)), _
                     String.Format("{0,8:F5}", base(rnum).rmse(j)), _
                     IIf(base(rnum).normal(j), "Yes", "No")}
                Main.dgvBaseStats.Rows.Add(s)
                j += 1
            End If
        Next
        neverMind = False
        UpdateCurrentSpecies()
    End Sub

    ''' <summary>
    ''' Returns the index of the first species whose name equals speciesName, or -1 when nothing
    ''' matches. A blank or whitespace-only name also returns -1 without searching. Trimming is used
    ''' only for that check, so the comparison uses the name as given.
    ''' </summary>
    Public Function LookupSpeciesName(ByVal speciesName As String) As Integer

        If Trim(speciesName).Length > 0 Then
            For sp As Integer = 0 To species.Length - 1
                If speciesName = species(sp).name Then
                    Return sp
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Searches only the modeled species and returns -1 when no name matches.
    ''' </summary>
    Public Function LookupModSpeciesName(ByVal speciesName As String) As Integer
        For sp As Integer = 0 To numModSpecies - 1
            If speciesName = modSpeciesNames(sp) Then
                Return sp
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Draws predicted against observed concentrations for modeled species j of run i. The result
    ''' goes into pbxOPScatterPlot, or into bm when saveGraph is set, and the status strip shows the
    ''' fitted line.
    ''' </summary>
    Public Sub UpdateOPScatterPlot(ByVal i As Integer, ByVal j As Integer, _
                                   Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        'observed predicted graph for the current species
        Dim data() As String
        Dim oString, pString As String, observed(), predicted(), type() As Single
        Dim [oN], oX, pN, PX, xInt, yInt As Double
        Dim k, sp As Integer

        ' Nothing is drawn unless the observed/predicted tab is the one showing.
        If currentSubTab <> "tpgObservedPredictedSP" Then Exit Sub
        'skip constrained run
        If (Not haveBaseResults) OrElse (i = 0) OrElse (j < 0) OrElse (j > modSpeciesNames.Length - 1) Then
            Main.pbxOPScatterPlot.Image = Nothing
            Exit Sub
        End If

        data = {modSpeciesNames(j), IIf(currentRunConverged, "", "Non-Convergent Run")}

        ReDim observed(numModeledTimes - 1)
        ReDim predicted(numModeledTimes - 1)
        ReDim type(numModeledTimes - 1)
        ' Each axis starts at 0 unless the data go negative, and its top is padded by 2%, e.g. an
        ' observed maximum of 50 gives an axis top of 51.
        [oN] = IIf(obsMin(j) > 0, 0, obsMin(j))
        oX = obsMax(j) + (0.02 * obsMax(j))
        pN = IIf(base(i - 1).predMin(j) > 0, 0, base(i - 1).predMin(j))
        PX = base(i - 1).predMax(j) + (0.02 * base(i - 1).predMax(j))
        xInt = 0
        yInt = 0
        ' currentGraphData holds one entry per plotted point with its values, date and sample ID,
        ' so other code can identify a point by position.
        ReDim currentGraphData(observed.Length - 1)

        ' An axis whose top is not positive cannot be drawn, so the picture is cleared instead.
        If oX <= 0 Or PX <= 0 Then
            Main.pbxOPScatterPlot.Image = Nothing
            Exit Sub
        End If

        sp = LookupSpeciesName(modSpeciesNames(j))
        'want to build a conc, predicted, type, string for the graph.
        For k = 0 To numModeledTimes - 1
            observed(k) = modCon(k, j)
            predicted(k) = base(i - 1).predicted(k, j)
            ' The point type follows the species category, 0 for strong and 1 for weak, and this
            ' sets how each point is drawn.
            If species(sp).category = 0 Then
                type(k) = 0
            ElseIf species(sp).category = 1 Then
                type(k) = 1
            End If
            currentGraphData(k).xSpecies = j
            currentGraphData(k).ySpecies = j
            currentGraphData(k).xValue = observed(k)
            currentGraphData(k).yValue = predicted(k)
            currentGraphData(k).dateTime = modTimes(k)
            currentGraphData(k).sampleID = modSampleID(k)
        Next

        oString = ""
        pString = ""

        If haveUnits Then
            oString = "Observed Concentrations (" & species(sp).units & ")"
            pString = "Predicted Concentrations (" & species(sp).units & ")"
        Else
            oString = "Observed Concentrations"
            pString = "Predicted Concentrations"
        End If

        ' Reuses the coefficients from CalcBaseStats, so y is predicted and x is observed.
        currentRegressionLine = "y = " & String.Format("{0:F5}", base(i - 1).slope(j)) & "x + " & _
            String.Format("{0:F5}", base(i - 1).intercept(j))

        Main.tssl1.ForeColor = Color.Black
        Main.tssl1.Text = ""
        Main.tssl1.Visible = True
        Main.tssl2.ForeColor = Color.Black
        Main.tssl2.Text = ""
        Main.tssl2.Visible = True
        Main.tssl3.ForeColor = Color.Black
        Main.tssl3.Text = ""
        Main.tssl3.Visible = True
        Main.tssl4.ForeColor = Color.Black
        Main.tssl4.Text = currentRegressionLine
        Main.tssl4.Visible = True
        ' Labels 1 to 3 are cleared and label 4 shows the regression line. Labels 5 and 6 are
        ' hidden because this plot uses no fields beyond these.
        Main.tssl5.Visible = False
        Main.tssl6.Visible = False

        ' When saving, the image is returned through the ByRef bitmap and the on-screen picture
        ' box and pointBox are left unchanged.
        If saveGraph Then
            bm = DrawScatterPlotGraph(data, oString, observed, CSng([oN]), CSng(oX), pString, predicted, CSng(pN), CSng(PX), _
                                                       "sLabel", type, xInt, yInt, _
                                                       Main.pbxOPScatterPlot.Width, _
                                                       Main.pbxOPScatterPlot.Height, True, _
                                                       CSng(base(i - 1).slope(j)), CSng(base(i - 1).intercept(j)))
        Else
            Main.pbxOPScatterPlot.Image = DrawScatterPlotGraph(data, oString, observed, CSng([oN]), CSng(oX), pString, predicted, CSng(pN), CSng(PX), _
                                                       "sLabel", type, xInt, yInt, _
                                                       Main.pbxOPScatterPlot.Width, _
                                                       Main.pbxOPScatterPlot.Height, True, _
                                                       CSng(base(i - 1).slope(j)), CSng(base(i - 1).intercept(j)))

            pointBox = False
        End If

    End Sub

End Module
