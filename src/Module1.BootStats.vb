' Bootstrap runs are summarized into percentile bands of each species' factor profile for three
' families of runs: plain bootstrap, Fpeak bootstrap and constrained bootstrap. Each function
' walks the matching module-level run array and keeps only converged runs. For every (base factor,
' species) cell it gathers the run values whose factor column was matched to that base factor,
' both as raw values and as a percent of the species' total across that run's factors. Percentiles
' of those samples go into element 0 of the matching result array, which the function re-creates
' on each call. The run arrays and the cfg counts must be filled before any of these is called.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient
Imports Bytescout.Spreadsheet
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports Extreme.Statistics
Imports System.Configuration

Partial Module Module1


    ''' <summary>
    ''' Fills fpeakBS(0) with 5th, 50th and 95th percentiles from the converged entries among the
    ''' first txtNumFpeakBootRuns of fpeakBoot. It has no Return, so the results are only visible
    ''' through fpeakBS.
    ''' </summary>
    Public Function CalcFpeakBSStats()
        Dim bs_fp_samp_vals() As Double
        Dim bs_fp_samp_percent_vals() As Double
        Dim numNonConvergedModels As Integer

        ' Re-creating fpeakBS discards earlier results, and cells that get no samples keep the
        ' Double default of 0. Arrays are indexed (species, base factor).
        ReDim fpeakBS(0)
        ReDim fpeakBS(0).fifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim fpeakBS(0).fiftiethPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim fpeakBS(0).ninetyfifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim fpeakBS(0).fifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim fpeakBS(0).fiftiethPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim fpeakBS(0).ninetyfifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)

        ' The outer loop runs over base factors i and the inner loop over species j, and each cell
        ' gathers its own samples from every run.
        For i As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
            For j As Integer = 0 To numModSpecies - 1
                ' The two stacks are filled in lockstep, so the Nth raw value and the Nth percent
                ' value come from the same run and factor column. Popping them together keeps the
                ' pairs aligned.
                Dim tmp_values As New Stack(100)
                Dim tmp_percent_values As New Stack(100)
                Dim model_sum As Double = 0
                ' Scratch buffers are sized to the square of the run count, then trimmed below to
                ' the number of values actually gathered.
                ReDim bs_fp_samp_vals((cfg.Item("txtNumFpeakBootRuns").Value ^ 2) - 1)
                ReDim bs_fp_samp_percent_vals((cfg.Item("txtNumFpeakBootRuns").Value ^ 2) - 1)

                For k As Integer = 0 To cfg.Item("txtNumFpeakBootRuns").Value - 1
                    ' Non-converged runs contribute nothing, so the sample size for a cell can be
                    ' smaller than the run count.
                    If (fpeakBoot(k).converged = True) Then
                        model_sum = 0
                        ' This is the total of species j over all factor columns of this run, and
                        ' it is the denominator for the percent share.
                        For x As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
                            model_sum += fpeakBoot(k).speciesFactors(j, x)
                        Next

                        For x As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
                            ' baseFactorMatch maps a run's factor column x to a base factor. A run
                            ' adds one sample per column mapped to i, so a run with two columns
                            ' mapped to i adds two.
                            If (fpeakBoot(k).baseFactorMatch(x) = i) Then
                                tmp_values.Push(fpeakBoot(k).speciesFactors(j, x))

                                ' For example, species j values 2, 3 and 5 across the run's
                                ' factors sum to 10, so the column matched to i with value 3 gives
                                ' 30. A non-positive total records 0 instead of dividing.
                                If (model_sum > 0) Then
                                    tmp_percent_values.Push(fpeakBoot(k).speciesFactors(j, x) / model_sum * 100)
                                Else
                                    tmp_percent_values.Push(0.0)
                                End If
                            End If
                        Next
                    End If
                Next

                Dim numVals As Integer = 0
                While tmp_values.Count <> 0
                    ' Popping reverses the push order, but percentile results do not depend on
                    ' order.
                    bs_fp_samp_vals(numVals) = tmp_values.Pop
                    bs_fp_samp_percent_vals(numVals) = tmp_percent_values.Pop
                    numVals += 1
                End While

                ' With no samples this leaves empty arrays, and the numVals check below skips the
                ' percentile step.
                ReDim Preserve bs_fp_samp_vals(numVals - 1)
                ReDim Preserve bs_fp_samp_percent_vals(numVals - 1)

                If (numVals > 0) Then
                    Dim dist As New NumericalVariable(bs_fp_samp_vals)
                    Dim percent_dist As New NumericalVariable(bs_fp_samp_percent_vals)

                    ' Percentile comes from the Extreme.Statistics library, and results are stored
                    ' at (species j, base factor i), the transpose of the loop order.
                    fpeakBS(0).fifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 5)
                    fpeakBS(0).fiftiethPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 50)
                    fpeakBS(0).ninetyfifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 95)

                    fpeakBS(0).fifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 5)
                    fpeakBS(0).fiftiethPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 50)
                    fpeakBS(0).ninetyfifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 95)
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Follows the same procedure as CalcFpeakBSStats, applied to constrainedBoot with
    ''' txtNumConstrainedBootRuns entries and writing to constrainedBS(0). A change to one usually
    ''' belongs in the other as well.
    ''' </summary>
    Public Function CalcConstrainedBSStats()
        Dim bs_fp_samp_vals() As Double
        Dim bs_fp_samp_percent_vals() As Double
        Dim numNonConvergedModels As Integer

        ReDim constrainedBS(0)
        ReDim constrainedBS(0).fifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim constrainedBS(0).fiftiethPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim constrainedBS(0).ninetyfifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim constrainedBS(0).fifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim constrainedBS(0).fiftiethPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim constrainedBS(0).ninetyfifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)

        For i As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
            For j As Integer = 0 To numModSpecies - 1
                Dim tmp_values As New Stack(100)
                Dim tmp_percent_values As New Stack(100)
                Dim model_sum As Double = 0
                ' The buffer size follows the constrained run count, matching the k loop below.
                ReDim bs_fp_samp_vals((cfg.Item("txtNumConstrainedBootRuns").Value ^ 2) - 1)
                ReDim bs_fp_samp_percent_vals((cfg.Item("txtNumConstrainedBootRuns").Value ^ 2) - 1)

                For k As Integer = 0 To cfg.Item("txtNumConstrainedBootRuns").Value - 1
                    If (constrainedBoot(k).converged = True) Then
                        model_sum = 0
                        For x As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
                            model_sum += constrainedBoot(k).speciesFactors(j, x)
                        Next

                        For x As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
                            If (constrainedBoot(k).baseFactorMatch(x) = i) Then
                                tmp_values.Push(constrainedBoot(k).speciesFactors(j, x))

                                If (model_sum > 0) Then
                                    tmp_percent_values.Push(constrainedBoot(k).speciesFactors(j, x) / model_sum * 100)
                                Else
                                    tmp_percent_values.Push(0.0)
                                End If
                            End If
                        Next
                    End If
                Next

                Dim numVals As Integer = 0
                While tmp_values.Count <> 0
                    bs_fp_samp_vals(numVals) = tmp_values.Pop
                    bs_fp_samp_percent_vals(numVals) = tmp_percent_values.Pop
                    numVals += 1
                End While

                ReDim Preserve bs_fp_samp_vals(numVals - 1)
                ReDim Preserve bs_fp_samp_percent_vals(numVals - 1)

                If (numVals > 0) Then
                    Dim dist As New NumericalVariable(bs_fp_samp_vals)
                    Dim percent_dist As New NumericalVariable(bs_fp_samp_percent_vals)

                    constrainedBS(0).fifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 5)
                    constrainedBS(0).fiftiethPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 50)
                    constrainedBS(0).ninetyfifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 95)

                    constrainedBS(0).fifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 5)
                    constrainedBS(0).fiftiethPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 50)
                    constrainedBS(0).ninetyfifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 95)
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Fills bs(0) from the converged entries among the first numBootRuns of boot. It adds 25th and
    ''' 75th percentiles and an interval ratio to the bands the other two functions compute, and
    ''' copies each cell's concentration from the selected base run for comparison.
    ''' </summary>
    Public Function CalcBSStats()
        Dim bs_samp_vals() As Double
        Dim bs_samp_percent_vals() As Double
        Dim numNonConvergedModels As Integer

        ReDim bs(0)
        ' baseConcentration is written for every cell, including cells with no converged samples,
        ' because that assignment sits outside the numVals check.
        ReDim bs(0).baseConcentration(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).fifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).twentyfifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).fiftiethPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).seventyfifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).ninetyfifthPercentile(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).intervalRatio(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)

        ReDim bs(0).fifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).twentyfifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).fiftiethPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).seventyfifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)
        ReDim bs(0).ninetyfifthPercentilePercent(numModSpecies - 1, cfg.Item("numBaseFactors").Value - 1)

        For i As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
            For j As Integer = 0 To numModSpecies - 1
                Dim tmp_values As New Stack(100)
                Dim tmp_percent_values As New Stack(100)
                Dim model_sum As Double = 0
                ReDim bs_samp_vals((cfg.Item("numBootRuns").Value ^ 2) - 1)
                ReDim bs_samp_percent_vals((cfg.Item("numBootRuns").Value ^ 2) - 1)

                For k As Integer = 0 To cfg.Item("numBootRuns").Value - 1
                    If (boot(k).converged = True) Then
                        model_sum = 0
                        For x As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
                            model_sum += boot(k).speciesFactors(j, x)
                        Next

                        For x As Integer = 0 To cfg.Item("numBaseFactors").Value - 1
                            If (boot(k).baseFactorMatch(x) = i) Then
                                tmp_values.Push(boot(k).speciesFactors(j, x))

                                If (model_sum > 0) Then
                                 tmp_percent_values.Push(boot(k).speciesFactors(j, x) / model_sum * 100)
                                Else
                                 tmp_percent_values.Push(0.0)
                                End If
                            End If
                        Next
                    End If
                Next

                Dim numVals As Integer = 0
                While tmp_values.Count <> 0
                    bs_samp_vals(numVals) = tmp_values.Pop
                    bs_samp_percent_vals(numVals) = tmp_percent_values.Pop
                    numVals += 1
                End While

                ReDim Preserve bs_samp_vals(numVals - 1)
                ReDim Preserve bs_samp_percent_vals(numVals - 1)

                ' intervalRatio is only set inside this block, so a cell with no samples keeps 0
                ' there, unlike the -999 set for a zero spread.
                If (numVals > 0) Then
                    Dim dist As New NumericalVariable(bs_samp_vals)
                    Dim percent_dist As New NumericalVariable(bs_samp_percent_vals)

                    bs(0).fifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 5)
                    ' The 25th and 75th percentiles feed the interval ratio below as well as being
                    ' stored.
                    bs(0).twentyfifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 25)
                    bs(0).fiftiethPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 50)
                    bs(0).seventyfifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 75)
                    bs(0).ninetyfifthPercentile(j, i) = Extreme.Statistics.Stats.Percentile(dist, 95)

                    bs(0).fifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 5)
                    bs(0).twentyfifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 25)
                    bs(0).fiftiethPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 50)
                    bs(0).seventyfifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 75)
                    bs(0).ninetyfifthPercentilePercent(j, i) = Extreme.Statistics.Stats.Percentile(percent_dist, 95)

                    ' This is the ratio of the 5-95 spread to the 25-75 spread. For example,
                    ' percentiles 1, 2, 4 and 9 give |9 - 1| / |4 - 2| = 4.
                    If ((bs(0).seventyfifthPercentile(j, i) - bs(0).twentyfifthPercentile(j, i)) <> 0) Then
                        bs(0).intervalRatio(j, i) = Abs((bs(0).ninetyfifthPercentile(j, i) - bs(0).fifthPercentile(j, i)) / (bs(0).seventyfifthPercentile(j, i) - bs(0).twentyfifthPercentile(j, i)))
                    Else
                        ' -999 is stored when the 25-75 spread is zero, where the ratio would
                        ' divide by zero.
                        bs(0).intervalRatio(j, i) = -999
                    End If
                End If

                'Have to subtract 1 from the selectedBootBaseRun var because we are using the value 
                'to index into an array [boot()] whose indexing starts at 0, not 1.
                bs(0).baseConcentration(j, i) = base(selectedBootBaseRun - 1).speciesFactors(j, i)
            Next
        Next
    End Function
End Module
