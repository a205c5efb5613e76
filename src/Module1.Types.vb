Imports System.Math
Imports System.IO
Imports System.Web
Imports Extreme.Statistics
Imports Extreme.Statistics.Tests
Imports Extreme.Mathematics
Imports Extreme.Mathematics.Optimization
Imports Extreme.Mathematics.Curves
Imports System.Configuration
Imports DORRINIX.PMF.SharedMethods
Imports Pmf.frmProcessConcFile
Imports Bytescout.Spreadsheet.Constants

Imports DORRINIX.PMF
Partial Module Module1
    Public Enum rnType As Integer
        Base
        Boot
        BSDISP
        DISP
        Fpeak
        FpeakBoot
        Constrained
        ConstrainedBoot
        ConstrainedBSDISP
        ConstrainedDISP
        constrainedBase = Constrained
        bootstrapRun = Boot
    End Enum
    Public Enum FileType As Integer
        TXT = 0
        CSV = 1
        XLS = 2
        XLSX = 3
    End Enum
    Public Enum speciesCategory As Byte
        Strong = 0
        Weak = 1
        Bad = 2
    End Enum
    Public Structure speciesType
        Public name As String
        Public category As Byte
        Public units As String
        Public nm As Integer
        Public n As Integer
        Public snRatio As Double
        Public conMin, conMax As Double
        Public con25th, con50th, con75th As Double
        Public uncMin, uncMax As Double
        Public ddp90th() As Double
        Public ddp95th() As Double
        Public baseDisplacement As Boolean
        Public constrainedDisplacement As Boolean
    End Structure
    Public Structure structCurrentGraph
        Public x, y As Single
        Public xValue, yValue As Double
        Public dateTime As Date
        Public sampleID As String
        Public sampleDT As Date
        Public dataIndex As Integer
        Public xSpecies, ySpecies As Integer
    End Structure
    Public Structure baseResultsType
        'Mass concentration of the j-th species
        'for the i-th sample.
        Public predicted(,) As Double

        Public predMin() As Double
        Public predMax() As Double

        'Residual for concentration of j-th species in the i-th sample
        Public residuals(,) As Double
        'Residual for concentration of j-th species in the i-th sample,
        'scaled by the estimated uncertainty, as in Equation 5 of Paatero 1997
        'Can be interpreted as a z-score, in that assuming the uncertainty is Gaussian
        'distributed, then the scaled residual indicates how different the observation is
        'from the mean in # of standard deviations.
        Public scaledResiduals(,) As Double
        'Quantiles corresponding to the sampleResiduals, in sorted order.
        'Used to analyze how close to standard normal the residuals are,
        'and to look for deviations, e.g. fat tails / tendency toward outliers,
        'overall bias, or deviations in various parts of the residuals dataset.
        'This is a qqplot.
        Public qQexpSamples() As Double
        'Quantiles corresponding to a standard normal curve with the same number of points
        'as the number of values in the dataset qQexpSamples.
        Public qQexpSpecies() As Double

        'Time profile (ie contribution) for the j-th factor
        'for the i-th sample.
        Public timeFactors(,) As Double
        'Concentration of the j-th species
        'derived from the k-th factor.
        Public speciesFactors(,) As Double

        'Computed sum of all species masses attributed to a factors
        'on an individual sample basis.  Used for computing ratio
        'ratio of predicted factor sums to measured sample total.
        Public sumOfAllSpeciesMass() As Double
        Public factorStrength() As Double

        'Regression results: Linear regression of Observed (Y) as
        'functions of Predicted. Slope should be close to 1 and
        'indicates how close regression line is to 1:1 line.
        'Intercept should be close to 0 and indicates the offset.
        Public slope() As Double
        Public slopeSE() As Double
        Public intercept() As Double
        Public interceptSE() As Double
        Public rmse() As Double
        Public r2() As Double

        'Kolmogorov-Smirnov metrics.  Need p>= 0.05 for most, if not all factors
        'to conclude that data are normally distributed, at the 95th percent
        'confidence level.
        Public ks() As Double
        Public p() As Double
        Public normal() As Boolean
        '
        Public dqRobust As Double  'from most robust bootstrap run
        Public qRobust As Double
        '
        'Value of the objective function Qaux (Eq 3, Paatero 1997)
        'i.e., sum of squares of all scaled residuals, based on weekly
        'uncertainty estimates.  As PMF converges, the difference between
        'Qaux and Qtrue decreases.  Small deviations between Qaux and
        'Qtrue commonly are result of extreme residuals due to outliers,
        'combined with the effect of using weak species (or weak sample-
        'species combinations).
        '
        Public qAux As Double
        '
        'Value of the objective function Qtrue (Eq 3, Paatero 1997)
        'i.e., sum of squares of (normal) scaled residuals, based on
        'EF-calculated uncertainty estimates.  Normal scaled residuals are
        'smaller for a given species *concentration than a weak scaled
        'residual, so Qtrue <= Qaux.  The objective of the optimization
        'is to minimize value of Qtrue. Thus the more variables that are
        'held fixed, the more likely the model can achieve a lower Qtrue
        'value.  For this reasons, Qtrue from constrained model is less than
        'Qtrue from unconstained model.
        '
        Public qTrue As Double
        Public converged As Boolean
        Public numSteps As Integer

    End Structure
    Public Structure bootResultsType
        '
        'Estimated value of j-th species from i-th sample
        'for the Bootstrap error-estimation and displacement method.
        '
        Public predicted(,) As Double
        '
        'Estimated scaled model residual for the i-th sample and j-th species
        'for the Bootstrap error-estimation and displacement method. Results are
        'summarized as percentiles.  The estimated scaled model residual
        'indicates how close the model-predicted value is in # of standard
        'deviations to the "true" value.  Model residuals are scaled
        'using an estimated standard deviation for each value derives from the
        'BS-DISP error-estimation results.
        '
        Public residuals(,) As Double
        Public scaledResiduals(,) As Double
        Public timeFactors(,) As Double
        Public BSCounts() As Integer
        Public speciesFactors(,) As Double
        Public factorStrength() As Double
        Public qRobust As Double
        Public qTrue As Double
        Public converged As Boolean
        Public numSteps As Integer
        Public baseFactorMatch() As Integer
    End Structure
    Public Structure ErrEstResultsType
        Public fifthPercentile(,) As Double
        Public twentyfifthPercentile(,) As Double
        Public fiftiethPercentile(,) As Double
        Public seventyfifthPercentile(,) As Double
        Public ninetyfifthPercentile(,) As Double
        Public fifthPercentilePercent(,) As Double
        Public twentyfifthPercentilePercent(,) As Double
        Public fiftiethPercentilePercent(,) As Double
        Public seventyfifthPercentilePercent(,) As Double
        Public ninetyfifthPercentilePercent(,) As Double

        Public baseFactorMatch() As Integer
        Public baseConcentration(,) As Single
        Public intervalRatio(,) As Single

    End Structure
    ''' <summary>
    ''' This is one summary of a value across base runs. lowestQ is that value in run minQrobustRun.
    ''' rsdPctMean and rsdPctLowestQ are the standard deviation divided by the mean and by lowestQ.
    ''' </summary>
    Public Structure runStatsType
        Public lowestQ As Double
        Public min As Double
        Public p25th As Double
        Public p50th As Double
        Public p75th As Double
        Public max As Double
        Public mean As Double
        Public stdDev As Double
        Public rsdPctMean As Double
        Public rsdPctLowestQ As Double

    End Structure
    ''' <summary>
    ''' This fills the three stats tables for every (species, factor) pair across all base runs.
    ''' Each table holds min, quartiles, max, mean, standard deviation and the value from run
    ''' minQrobustRun. It expects base to hold numBaseRuns entries, each with speciesFactors sized
    ''' numModSpecies by numBaseFactors.
    ''' </summary>
    Public Sub CalcBaseRunStats()

        Dim i As NumericalVariable
        Dim j As NumericalVariable
        Dim k As NumericalVariable
        Dim pssSum As Double
        Dim sumOverSpecies() As Double
        Dim specData() As Double
        Dim sumOverFactors() As Double

        ' ReDim without Preserve rebuilds the tables, so each call starts from zeroed records.
        ' Values from an earlier call with other sizes cannot remain.
        ReDim baseRunStatsConc(numModSpecies - 1, cfg("numBaseFactors").Value - 1)
        ReDim baseRunStatsPSS(numModSpecies - 1, cfg("numBaseFactors").Value - 1)
        ReDim baseRunStatsPTV(numModSpecies - 1, cfg("numBaseFactors").Value - 1)

        For f As Integer = 0 To cfg("numBaseFactors").Value - 1
            For spec As Integer = 0 To numModSpecies - 1

                ' A fresh array per pair holds this species and factor across all runs, one value
                ' per run.
                ReDim specData(cfg("numBaseRuns").Value - 1)
                For runIx As Integer = 0 To cfg("numBaseRuns").Value - 1
                    specData(runIx) = base(runIx).speciesFactors(spec, f)
                Next
                ' Each NumericalVariable wraps one per-run series, so every statistic below is
                ' computed over numBaseRuns values.
                k = New NumericalVariable("x", specData)
                ' minQrobustRun is 1-based, so it must be between 1 and numBaseRuns. A value of 0
                ' would index base(-1).
                baseRunStatsConc(spec, f).lowestQ = base(minQrobustRun - 1).speciesFactors(spec, f)
                baseRunStatsConc(spec, f).min = Stats.Min(k)
                baseRunStatsConc(spec, f).p25th = Stats.Percentile(k, 25)
                baseRunStatsConc(spec, f).p50th = Stats.Percentile(k, 50)
                baseRunStatsConc(spec, f).p75th = Stats.Percentile(k, 75)
                baseRunStatsConc(spec, f).max = Stats.Max(k)
                baseRunStatsConc(spec, f).mean = Stats.Mean(k)
                baseRunStatsConc(spec, f).stdDev = Stats.StandardDeviation(k)
                ' The rsd fields hold a plain ratio, not multiplied by 100. For example, stdDev
                ' 0.5 and mean 2 give 0.25. When the divisor is 0, the field keeps the 0 it got
                ' from the ReDim.
                If baseRunStatsConc(spec, f).mean <> 0 Then baseRunStatsConc(spec, f).rsdPctMean = baseRunStatsConc(spec, f).stdDev / baseRunStatsConc(spec, f).mean
                If baseRunStatsConc(spec, f).lowestQ <> 0 Then baseRunStatsConc(spec, f).rsdPctLowestQ = baseRunStatsConc(spec, f).stdDev / baseRunStatsConc(spec, f).lowestQ

                ReDim sumOverSpecies(cfg("numBaseRuns").Value - 1)
                pssSum = 0
                Dim PSSLowestQ As Double = 0
                For runIx As Integer = 0 To cfg("numBaseRuns").Value - 1
                    ' The species sum restarts for each run, because each run has its own profile.
                    pssSum = 0
                    For k2 As Integer = 0 To cfg("numBaseFactors").Value - 1
                        pssSum += base(runIx).speciesFactors(spec, k2)
                    Next
                    If runIx = minQrobustRun - 1 Then PSSLowestQ = pssSum
                    ' When a species sums to 0 or less across factors in a run, that run's entry
                    ' stays 0 from the ReDim. It still counts toward min, percentiles, mean and
                    ' standard deviation.
                    If pssSum > 0 Then
                        ' This is the percent of species sum. For factor values 2, 6 and 2 for one
                        ' species, the sum is 10, so factor f = 1 gives 6 / 10 * 100 = 60.
                        sumOverSpecies(runIx) = base(runIx).speciesFactors(spec, f) / pssSum * 100
                    End If
                Next
                j = New NumericalVariable("y", sumOverSpecies)
                If PSSLowestQ > 0 Then baseRunStatsPSS(spec, f).lowestQ = base(minQrobustRun - 1).speciesFactors(spec, f) / PSSLowestQ * 100
                baseRunStatsPSS(spec, f).min = Stats.Min(j)
                baseRunStatsPSS(spec, f).p25th = Stats.Percentile(j, 25)
                baseRunStatsPSS(spec, f).p50th = Stats.Percentile(j, 50)
                baseRunStatsPSS(spec, f).p75th = Stats.Percentile(j, 75)
                baseRunStatsPSS(spec, f).max = Stats.Max(j)
                baseRunStatsPSS(spec, f).mean = Stats.Mean(j)
                baseRunStatsPSS(spec, f).stdDev = Stats.StandardDeviation(j)
                If baseRunStatsPSS(spec, f).mean <> 0 Then baseRunStatsPSS(spec, f).rsdPctMean = baseRunStatsPSS(spec, f).stdDev / baseRunStatsPSS(spec, f).mean
                If baseRunStatsPSS(spec, f).lowestQ <> 0 Then baseRunStatsPSS(spec, f).rsdPctLowestQ = baseRunStatsPSS(spec, f).stdDev / baseRunStatsPSS(spec, f).lowestQ

                'For percent total variable
                ReDim sumOverSpecies(cfg("numBaseRuns").Value - 1)
                Dim lowestQTV As Double = 0
                ReDim sumOverFactors(cfg("numBaseFactors").Value - 1)
                Dim totVarIndex As Integer
                For runIx As Integer = 0 To cfg("numBaseRuns").Value - 1
                    ' The lookup does not depend on runIx. It gives a species index, or a negative
                    ' value when totalVar is not a modeled species.
                    totVarIndex = LookupModSpeciesName(cfg("totalVar").Value)
                    For factorIx As Integer = 0 To cfg("numBaseFactors").Value - 1
                        ' If totalVar names a modeled species, the denominator is that species'
                        ' concentration in each factor. Otherwise it is the sum of all modeled
                        ' species in that factor.
                        If totVarIndex >= 0 Then
                            sumOverFactors(factorIx) = base(runIx).speciesFactors(totVarIndex, factorIx)
                        Else
                            sumOverFactors(factorIx) = 0
                            For spec2 As Integer = 0 To numModSpecies - 1
                                sumOverFactors(factorIx) += base(runIx).speciesFactors(spec2, factorIx)
                            Next
                        End If
                    Next
                    ' The denominator is captured for the lowest-Q run before the guard below.
                    ' That means it can also be 0 or negative.
                    If runIx = minQrobustRun - 1 Then lowestQTV = sumOverFactors(f)
                    If sumOverFactors(f) > 0 Then
                        ' This is the percent of total variable. If factor f holds 20 of the total
                        ' variable and 5 of this species, the value is 5 / 20 * 100 = 25.
                        sumOverSpecies(runIx) = base(runIx).speciesFactors(spec, f) / sumOverFactors(f) * 100
                    End If
                Next
                i = New NumericalVariable("z", sumOverSpecies)
                ' The lowest-Q value uses the denominator captured for run minQrobustRun. When that
                ' denominator is 0 or less, the value keeps the 0 it got from the ReDim.
                If lowestQTV > 0 Then baseRunStatsPTV(spec, f).lowestQ = base(minQrobustRun - 1).speciesFactors(spec, f) / lowestQTV * 100
                baseRunStatsPTV(spec, f).min = Stats.Min(i)
                baseRunStatsPTV(spec, f).p25th = Stats.Percentile(i, 25)
                baseRunStatsPTV(spec, f).p50th = Stats.Percentile(i, 50)
                baseRunStatsPTV(spec, f).p75th = Stats.Percentile(i, 75)
                baseRunStatsPTV(spec, f).max = Stats.Max(i)
                baseRunStatsPTV(spec, f).mean = Stats.Mean(i)
                baseRunStatsPTV(spec, f).stdDev = Stats.StandardDeviation(i)
                If baseRunStatsPTV(spec, f).mean <> 0 Then baseRunStatsPTV(spec, f).rsdPctMean = baseRunStatsPTV(spec, f).stdDev / baseRunStatsPTV(spec, f).mean
                If baseRunStatsPTV(spec, f).lowestQ <> 0 Then baseRunStatsPTV(spec, f).rsdPctLowestQ = baseRunStatsPTV(spec, f).stdDev / baseRunStatsPTV(spec, f).lowestQ

            Next

        Next

    End Sub

    ''' <summary>
    ''' This returns True only when the overwrite warning is enabled, at least one output file for
    ''' the current run type exists, and the user picks Cancel. True means the caller should not
    ''' write. In every other case it returns False.
    ''' </summary>
    Public Function OverwriteCheckFail() As Boolean

        ' Every FileType member is matched below. The "txt" default applies only to a value
        ' outside the enum.
        Dim outFileExtension As String = "txt"
        Select Case outputFileType
            Case FileType.CSV : outFileExtension = "csv"
            Case FileType.TXT : outFileExtension = "txt"
            Case FileType.XLS : outFileExtension = "xls"
            Case FileType.XLSX : outFileExtension = "xlsx"
        End Select
        ' The setting is a string converted to Boolean, so it must read as a Boolean value such as
        ' True or False.
        If cfg("chkOverwriteWarning").Value Then

            Select Case runType
                Case rnType.Base


                    ' Text and CSV outputs check the separate per-table file names with a
                    ' lower-case extension. XLS and XLSX check workbook names whose extension is
                    ' the enum name, "XLS" or "XLSX".
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        ' Paths are outFolder, a backslash, the outFileQual prefix and a run-type
                        ' suffix. The prompt shows once even if several of these files exist.
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics." & outFileExtension))) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_run_comparison." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_profiles." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_contributions." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_residuals." & outFileExtension)) Then
                            ' OK means proceed, so it returns False. Cancel or closing the box
                            ' returns True.
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_base." & outputFileType.ToString))) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If

                Case rnType.Boot
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_profile_boot." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_boot." & outputFileType.ToString))) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If

                Case rnType.BSDISP
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & outputFileType.ToString))) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
                Case rnType.DISP
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & outputFileType.ToString))) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
                ' Both constrained error-estimation types write to the same summary file, so they
                ' share one check.
                Case rnType.ConstrainedBSDISP, rnType.ConstrainedDISP

                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_ConstrainedErrorEstimationSummary." & outFileExtension) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_ConstrainedErrorEstimationSummary." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If


                Case rnType.ConstrainedBoot
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Gcon_profile_boot." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_ConstrainedErrorEstimationSummary." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then


                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Gcon_profile_boot." & outputFileType.ToString))) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_ConstrainedErrorEstimationSummary." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
                Case rnType.Constrained
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        ' For text and CSV, a constrained run also checks the _Gcon_profile_boot
                        ' file. For spreadsheets it checks _Constrained instead.
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Gcon_profile_boot." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Constrained_diagnostics." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_ConstrainedErrorEstimationSummary." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Constrained." & outputFileType.ToString))) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_ConstrainedErrorEstimationSummary." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
                Case rnType.Fpeak
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Fpeak_diagnostics." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_fpeak." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
                Case rnType.FpeakBoot
                    If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                        If (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Fpeak_profile_boot." & outFileExtension)) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_FpeakErrorEstimationSummary." & outFileExtension)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        If ((File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Fpeak_profile_boot." & outputFileType.ToString))) _
                            Or (File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_FpeakErrorEstimationSummary." & outputFileType.ToString)) Then
                            If MsgBox("Output file(s) will be overwritten.  Continue?", MsgBoxStyle.OkCancel, "Overwrite Warning") = MsgBoxResult.Ok Then

                                Return False
                            Else
                                Return True
                            End If
                        End If
                    End If
            End Select

        End If
        ' This is reached when warnings are off or none of the checked files exist.
        Return False
    End Function

End Module
