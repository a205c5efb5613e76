Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports System.IO

Imports Extreme.Mathematics
Imports Extreme.Mathematics.LinearAlgebra
Imports Extreme.Mathematics.Curves
Imports Extreme.Statistics
Imports Extreme.Statistics.Distributions
Imports Extreme.Statistics.Tests


Partial Module Module1




    ''' <summary>
    ''' Read bootstrap runs and base runs and create matrix of bootstrap factors paired with base factors
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PairBaseBootFactors()

        'create matrix that lists how each bootstrap factor got paired with a base factor
        ReDim bootBaseFactorMatrix(0 To cfg("numBaseFactors").Value - 1, 0 To cfg("numBaseFactors").Value - 1)
        ' Reset so the count covers only this call. Non-converged runs are skipped and their
        ' baseFactorMatch is left as it was.
        numBootRunsConverged = 0

        'loop through all bootstrap runs
        For b As Integer = 0 To cfg("numBootRuns").Value - 1

            'if this bootstrap run converged
            If boot(b).converged = True Then

                'increment number of converged bootstrap runs
                numBootRunsConverged += 1

                'create a list to hold which boot factor matched each base run factor
                ReDim boot(b).baseFactorMatch(0 To cfg("numBaseFactors").Value - 1)

                'loop through each bootstrap factor
                For k As Integer = 0 To cfg("numBaseFactors").Value - 1

                    'get one boot run factor
                    Dim bootSpeciesFactors(0 To numModeledTimes - 1) As Double
                    'get all the bootstrap time factors on days modeled in the bootstrap run and push into a stack
                    Dim bootStack As New System.Collections.Stack(100)

                    For j As Integer = 0 To numModeledTimes - 1
                        ' Only samples drawn into this resample (count above zero) are used. Each
                        ' counts once however many times it was drawn, because BSCounts gates
                        ' inclusion but is never used as a weight.
                        If boot(b).BSCounts(j) > 0 Then
                            bootStack.Push(boot(b).timeFactors(j, k))
                        End If
                    Next

                    'now pop stack into speciesFactors array
                    Dim m As Integer = 0
                    ' Popping reverses the push order, but the base vector below is built the same
                    ' way from the same BSCounts test. So element i of both vectors still refers
                    ' to the same sample, and the dot product stays aligned.
                    Do While bootStack.Count <> 0
                        bootSpeciesFactors(m) = bootStack.Pop()
                        m += 1
                    Loop

                    ' Trims to the number of drawn samples so this vector has the same length as
                    ' the base vector built with the same test. When nothing was drawn, m is 0 and
                    ' the array becomes empty.
                    ReDim Preserve bootSpeciesFactors(0 To m - 1)
                    Dim bFactor As Vector = New GeneralVector(bootSpeciesFactors)

                    Dim maxBaseFactor As Integer = -1
                    ' Starting at zero means only a strictly positive value can select a base
                    ' factor; when none is positive, maxBaseFactor stays -1.
                    Dim maxCorr As Double = 0
                    Dim corr As Double = 0

                    'go through each base factor and find the correlation between each base factor and the bootstrap factor and choose the largest correlation
                    For j As Integer = 0 To cfg("numBaseFactors").Value - 1

                        'create arrays to hold all time factors in the base run from which the bootstrap run came
                        Dim baseSpeciesFactors(0 To numModeledTimes - 1) As Double

                        'get all the base run time factors that were from modeled dates in the bootstrap run for this factor and push into a stack
                        For i As Integer = 0 To numModeledTimes - 1
                            If boot(b).BSCounts(i) > 0 Then
                                ' bootStack is empty again after the pop loop above, so it is
                                ' reused here; anything left in it would shift the alignment of
                                ' the two vectors. currentRun is 1-based, hence the -1.
                                bootStack.Push(base(currentRun - 1).timeFactors(i, j))
                            End If
                        Next

                        'now pop stack into speciesFactors array
                        m = 0
                        Do While bootStack.Count <> 0
                            baseSpeciesFactors(m) = bootStack.Pop()
                            m += 1
                        Loop
                        ReDim Preserve baseSpeciesFactors(0 To m - 1)
                        Dim baseFactor As Vector = New GeneralVector(baseSpeciesFactors)

                        ' This is the cosine of the angle between the two vectors, not a
                        ' mean-centred correlation. For example [1, 2] and [2, 4] give 10 / (2.236
                        ' × 4.472) = 1. If no sample was drawn or a factor is all zeros, both
                        ' sides are zero and the result is NaN, which never beats maxCorr.
                        corr = Vector.DotProduct(bFactor, baseFactor) / (bFactor.Norm() * baseFactor.Norm())

                        'if the next correlation is larger
                        If corr > maxCorr Then

                            'remember which it is
                            maxBaseFactor = j
                            ' Because the comparison above is strict, on a tie the lower-numbered
                            ' base factor is kept.
                            maxCorr = corr
                        End If

                    Next j

                    'if the correlation is acceptable
                    If maxCorr >= cfg("minCorr").Value Then

                        'increment the matrix that shows how many times each bootstrap factor got mapped to each base factor
                        bootBaseFactorMatrix(k, maxBaseFactor) += 1

                        'add the base factor to which this factor matched in this bootstrap run to an array that remembers it
                        boot(b).baseFactorMatch(k) = maxBaseFactor

                    Else
                        'Bootstrap factor is not matched with any  factor in the base run
                        boot(b).baseFactorMatch(k) = -1 'unmapped
                    End If

                Next k
            Else

                'Do not pair factors for non-converged bootstrap runs

            End If

        Next b
    End Sub

    ''' <summary>
    ''' Read constrained bootstrap runs and base runs and create matrix of constrained bootstrap factors paired with base factors
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PairConstrainedBaseBootFactors()

        'create matrix that lists how each bootstrap factor got paired with a base factor
        ReDim ConstrainedBootBaseFactorMatrix(0 To cfg("numBaseFactors").Value - 1, 0 To cfg("numBaseFactors").Value - 1)
        ' Reset so the count covers only this call; the run count and minimum correlation come
        ' from the constrained settings, not the ordinary bootstrap ones.
        numConstrainedBootRunsConverged = 0

        'loop through all bootstrap runs
        For b As Integer = 0 To cfg("txtNumConstrainedBootRuns").Value - 1

            'if this bootstrap run converged
            If constrainedBoot(b).converged = True Then

                'increment number of converged bootstrap runs
                numConstrainedBootRunsConverged += 1

                'create a list to hold which boot factor matched each base run factor
                ReDim constrainedBoot(b).baseFactorMatch(0 To cfg("numBaseFactors").Value - 1)

                'loop through each bootstrap factor
                For k As Integer = 0 To cfg("numBaseFactors").Value - 1

                    'get one boot run factor
                    Dim bootSpeciesFactors(0 To numModeledTimes - 1) As Double
                    'get all the bootstrap time factors on days modeled in the bootstrap run and push into a stack
                    Dim bootStack As New System.Collections.Stack(100)

                    For j As Integer = 0 To numModeledTimes - 1
                        If constrainedBoot(b).BSCounts(j) > 0 Then
                            bootStack.Push(constrainedBoot(b).timeFactors(j, k))
                        End If
                    Next

                    'now pop stack into speciesFactors array
                    Dim m As Integer = 0
                    Do While bootStack.Count <> 0
                        bootSpeciesFactors(m) = bootStack.Pop()
                        m += 1
                    Loop

                    ReDim Preserve bootSpeciesFactors(0 To m - 1)
                    Dim bFactor As Vector = New GeneralVector(bootSpeciesFactors)

                    Dim maxBaseFactor As Integer = -1
                    Dim maxCorr As Double = 0
                    Dim corr As Double = 0

                    'go through each base factor and find the correlation between each base factor and the bootstrap factor and choose the largest correlation
                    For j As Integer = 0 To cfg("numBaseFactors").Value - 1

                        'create arrays to hold all time factors in the base run from which the bootstrap run came
                        Dim baseSpeciesFactors(0 To numModeledTimes - 1) As Double

                        'get all the base run time factors that were from modeled dates in the bootstrap run for this factor and push into a stack
                        For i As Integer = 0 To numModeledTimes - 1
                            If constrainedBoot(b).BSCounts(i) > 0 Then
                                ' Constrained runs are compared with the base run they were
                                ' constrained to, not with the current run used by the other two
                                ' pairings.
                                bootStack.Push(base(constrainedBaseRun - 1).timeFactors(i, j))
                            End If
                        Next

                        'now pop stack into speciesFactors array
                        m = 0
                        Do While bootStack.Count <> 0
                            baseSpeciesFactors(m) = bootStack.Pop()
                            m += 1
                        Loop
                        ReDim Preserve baseSpeciesFactors(0 To m - 1)
                        Dim baseFactor As Vector = New GeneralVector(baseSpeciesFactors)

                        corr = Vector.DotProduct(bFactor, baseFactor) / (bFactor.Norm() * baseFactor.Norm())

                        'if the next correlation is larger
                        If corr > maxCorr Then

                            'remember which it is
                            maxBaseFactor = j
                            maxCorr = corr
                        End If

                    Next j

                    'if the correlation is acceptable
                    If maxCorr >= cfg("txtConstrainedMinCorr").Value Then

                        'increment the matrix that shows how many times each bootstrap factor got mapped to each base factor
                        ConstrainedBootBaseFactorMatrix(k, maxBaseFactor) += 1

                        'add the base factor to which this factor matched in this bootstrap run to an array that remembers it
                        constrainedBoot(b).baseFactorMatch(k) = maxBaseFactor

                    Else
                        'Bootstrap factor is not matched with any  factor in the base run
                        constrainedBoot(b).baseFactorMatch(k) = -1 'unmapped
                    End If

                Next k
            Else

                'Do not pair factors for non-converged bootstrap runs

            End If

        Next b
    End Sub

    ''' <summary>
    ''' Same matching as PairBaseBootFactors for Fpeak bootstrap runs, compared with the current
    ''' base run and accepted against txtFpeakMinCorr.
    ''' </summary>
    Public Sub PairFpeakBaseBootFactors()

        'create matrix that lists how each bootstrap factor got paired with a base factor
        ReDim FpeakBootBaseFactorMatrix(0 To cfg("numBaseFactors").Value - 1, 0 To cfg("numBaseFactors").Value - 1)
        ' Reset so the count covers only this call; non-converged Fpeak runs keep whatever
        ' baseFactorMatch they already had.
        numFpeakBootRunsConverged = 0

        'loop through all bootstrap runs
        For b As Integer = 0 To cfg("txtNumFpeakBootRuns").Value - 1

            'if this bootstrap run converged
            If fpeakBoot(b).converged = True Then

                'increment number of converged bootstrap runs
                numFpeakBootRunsConverged += 1

                'create a list to hold which boot factor matched each base run factor
                ReDim fpeakBoot(b).baseFactorMatch(0 To cfg("numBaseFactors").Value - 1)

                'loop through each bootstrap factor
                For k As Integer = 0 To cfg("numBaseFactors").Value - 1

                    'get one boot run factor
                    Dim bootSpeciesFactors(0 To numModeledTimes - 1) As Double
                    'get all the bootstrap time factors on days modeled in the bootstrap run and push into a stack
                    Dim bootStack As New System.Collections.Stack(100)

                    For j As Integer = 0 To numModeledTimes - 1
                        If fpeakBoot(b).BSCounts(j) > 0 Then
                            bootStack.Push(fpeakBoot(b).timeFactors(j, k))
                        End If
                    Next

                    'now pop stack into speciesFactors array
                    Dim m As Integer = 0
                    Do While bootStack.Count <> 0
                        bootSpeciesFactors(m) = bootStack.Pop()
                        m += 1
                    Loop

                    ReDim Preserve bootSpeciesFactors(0 To m - 1)
                    Dim bFactor As Vector = New GeneralVector(bootSpeciesFactors)

                    Dim maxBaseFactor As Integer = -1
                    Dim maxCorr As Double = 0
                    Dim corr As Double = 0

                    'go through each base factor and find the correlation between each base factor and the bootstrap factor and choose the largest correlation
                    For j As Integer = 0 To cfg("numBaseFactors").Value - 1

                        'create arrays to hold all time factors in the base run from which the bootstrap run came
                        Dim baseSpeciesFactors(0 To numModeledTimes - 1) As Double

                        'get all the base run time factors that were from modeled dates in the bootstrap run for this factor and push into a stack
                        For i As Integer = 0 To numModeledTimes - 1
                            If fpeakBoot(b).BSCounts(i) > 0 Then
                                bootStack.Push(base(currentRun - 1).timeFactors(i, j))
                            End If
                        Next

                        'now pop stack into speciesFactors array
                        m = 0
                        Do While bootStack.Count <> 0
                            baseSpeciesFactors(m) = bootStack.Pop()
                            m += 1
                        Loop
                        ReDim Preserve baseSpeciesFactors(0 To m - 1)
                        Dim baseFactor As Vector = New GeneralVector(baseSpeciesFactors)

                        corr = Vector.DotProduct(bFactor, baseFactor) / (bFactor.Norm() * baseFactor.Norm())

                        'if the next correlation is larger
                        If corr > maxCorr Then

                            'remember which it is
                            maxBaseFactor = j
                            maxCorr = corr
                        End If

                    Next j

                    'if the correlation is acceptable
                    If maxCorr >= cfg("txtFpeakMinCorr").Value Then

                        'increment the matrix that shows how many times each bootstrap factor got mapped to each base factor
                        FpeakBootBaseFactorMatrix(k, maxBaseFactor) += 1

                        'add the base factor to which this factor matched in this bootstrap run to an array that remembers it
                        fpeakBoot(b).baseFactorMatch(k) = maxBaseFactor

                    Else
                        'Bootstrap factor is not matched with any  factor in the base run
                        fpeakBoot(b).baseFactorMatch(k) = -1 'unmapped
                    End If

                Next k
            Else

                'Do not pair factors for non-converged bootstrap runs

            End If

        Next b
    End Sub

    ''' <summary>
    ''' Write the factor contributions to a file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteContribTxt()
        Dim delimiter As String = vbTab
        Dim extension As String = "txt"

        ' XLS and XLSX only set an extension. The block below skips both, so this routine writes
        ' nothing for those types.
        Select Case outputFileType
            Case FileType.CSV
                delimiter = ","
                extension = "csv"

            Case FileType.TXT
                delimiter = vbTab
                extension = "txt"

            Case FileType.XLS
                extension = "xls"

            Case FileType.XLSX
                extension = "xlsx"
        End Select

        'perform actions associated with saving in spreadsheet form (only for CSV and TXT)
        If (outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX) Then

            ' On any error the user can retry, which reopens and rewrites the whole file from the
            ' start; Cancel leaves the loop without finishing the file.
            Do While True
                'create output stream
                Dim outFile As StreamWriter = Nothing
                Try
                    ' The file name is the output folder, the user's qualifier and a fixed
                    ' "_contributions" suffix, so an existing report with the same qualifier is
                    ' overwritten.
                    outFile = New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_contributions." & extension)

                    'these report the normalized contributions (avg = 1) of each factor
                    For K As Integer = 0 To cfg("numBaseRuns").Value - 1

                        ' With the lowest-Q option set, or once bootstrap results exist, only the
                        ' current base run is reported.
                        If cfg("chkOutputLowestQ").Value OrElse haveBootResults Then
                            If K <> currentRun - 1 Then GoTo CONTINUE_NEXT_RUN
                        End If

                        outFile.WriteLine()
                        outFile.Write("Factor Contributions (avg = 1) from Base Run #" & K + 1)
                        If base(K).converged Then
                            outFile.Write(" (Convergent Run)")
                        Else
                            outFile.Write(" (Non-Convergent Run)")
                        End If

                        outFile.WriteLine()
                        outFile.WriteLine()

                        ' These blanks pad the header over the run-number column and the sample
                        ' label columns so the factor names line up with the values. That gives
                        ' two leading columns with a single label, and three when ID and date are
                        ' split out.
                        If haveIDs Or (Not haveDates) Then
                            outFile.Write(delimiter)
                        End If
                        If haveDates Then
                            outFile.Write(delimiter)
                        End If
                        If userFactorNames Then
                            'there are user-defined factors in a file - read these
                            For j As Integer = 0 To cfg("numBaseFactors").Value - 1
                                ' Row K of the names table holds the factor names for base run
                                ' K+1.
                                outFile.Write(delimiter & dtFactorNames.Rows(K).Item(j))
                            Next
                        Else
                            For j As Integer = 0 To cfg("numBaseFactors").Value - 1
                                outFile.Write(delimiter & "Factor " & j + 1)
                            Next
                        End If
                        outFile.WriteLine()

                        For time As Integer = 0 To allTimes.Length - 1

                            If haveIDs Or (Not haveDates) Then
                                If haveDates Then
                                    ' sampleIDDT holds the ID and the date joined by " - ". The
                                    ' text before the separator is the ID and the text after the
                                    ' three-character separator is the date, so "S1 - T" gives
                                    ' "S1" and "T". Without " - ", IndexOf returns -1 and Left
                                    ' throws.
                                    outFile.Write(K + 1 & delimiter & Left(sampleIDDT(time), sampleIDDT(time).IndexOf(" - ")) & delimiter & Right(sampleIDDT(time), sampleIDDT(time).Length - sampleIDDT(time).IndexOf(" - ") - 3))
                                Else
                                    outFile.Write(K + 1 & delimiter & sampleID(time))
                                End If
                            Else
                                If haveTimes Then
                                    outFile.Write(K + 1 & delimiter & Format(allTimes(time), dateFormat & " " & timeFormat))
                                Else
                                    outFile.Write(K + 1 & delimiter & Format(allTimes(time), dateFormat))
                                End If
                            End If

                            ' Rows of timeFactors follow positions in modTimes, not allTimes.
                            ' Samples with no modeled result get missingValue in every factor
                            ' column, and if a time appears twice in modTimes the first match is
                            ' used.
                            If modTimes.Contains(allTimes(time)) Then
                                Dim dayNum As Integer = Array.IndexOf(modTimes, allTimes(time))
                                For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                                    ' The "E" format writes scientific notation with six digits
                                    ' after the decimal point.
                                    outFile.Write(delimiter & Format(base(K).timeFactors(dayNum, i), "E"))
                                Next
                            Else
                                For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                                    outFile.Write(delimiter & Format(missingValue, "E"))
                                Next
                            End If
                            outFile.WriteLine()
                        Next
' Runs filtered out above jump here, so nothing at all is written for them.
CONTINUE_NEXT_RUN:
                    Next K

                    'added for versions 3.1 or later
                    'report factor contributions of user-specified compound

                    'if user has specified a compound
                    If cfg("totalVar").Value <> "" Then

                        'these report totals of compound concentrations contributed by each factor
                        For K As Integer = 0 To cfg("numBaseRuns").Value - 1

                            If cfg("chkOutputLowestQ").Value OrElse haveBootResults Then
                                If K <> currentRun - 1 Then GoTo CONTINUE_NEXT_RUN_2
                            End If
                            outFile.WriteLine()
                            If haveUnits Then
                                outFile.Write("Factor Contributions (" & species(LookupSpeciesName(cfg("totalVar").Value)).units & ") from Base Run #" & K + 1)
                            Else
                                outFile.Write("Factor Contributions (conc. units) from Base Run #" & K + 1)
                            End If
                            If base(K).converged Then
                                outFile.Write(" (Convergent Run)")
                            Else
                                outFile.Write(" (Non-Convergent Run)")
                            End If
                            outFile.WriteLine()
                            ' The species name and units both come from looking up the configured
                            ' total variable, so it must exist in species.
                            outFile.WriteLine("(Total Variable = " & species(LookupSpeciesName(cfg("totalVar").Value)).name & ")")
                            outFile.WriteLine()

                            If haveIDs Or (Not haveDates) Then
                                outFile.Write(delimiter)
                            End If
                            If haveDates Then
                                outFile.Write(delimiter)
                            End If

                            If userFactorNames Then
                                'there are user-defined factors in a file - read these
                                For j As Integer = 0 To cfg("numBaseFactors").Value - 1
                                    outFile.Write(delimiter & dtFactorNames.Rows(K).Item(j))
                                Next
                            Else
                                For j As Integer = 0 To cfg("numBaseFactors").Value - 1
                                    outFile.Write(delimiter & "Factor " & j + 1)
                                Next
                            End If

                            outFile.WriteLine()

                            For time As Integer = 0 To allTimes.Length - 1

                                If haveIDs Or (Not haveDates) Then
                                    If haveDates Then
                                        outFile.Write(K + 1 & delimiter & Left(sampleIDDT(time), sampleIDDT(time).IndexOf(" - ")) & delimiter & Right(sampleIDDT(time), sampleIDDT(time).Length - sampleIDDT(time).IndexOf(" - ") - 3))
                                    Else
                                        outFile.Write(K + 1 & delimiter & sampleID(time))
                                    End If
                                Else
                                    If haveTimes Then
                                        outFile.Write(K + 1 & delimiter & Format(allTimes(time), dateFormat & " " & timeFormat))
                                    Else
                                        outFile.Write(K + 1 & delimiter & Format(allTimes(time), dateFormat))
                                    End If
                                End If

                                If modTimes.Contains(allTimes(time)) AndAlso LookupModSpeciesName(cfg("totalVar").Value) >= 0 Then
                                    Dim dayNum As Integer = Array.IndexOf(modTimes, allTimes(time))

                                    For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        'factor contribution is tcon * spcon
                                        outFile.Write(delimiter & Format(base(K).timeFactors(dayNum, i) * base(K).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), i), "E"))
                                    Next
                                Else
                                    For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        outFile.Write(delimiter & Format(missingValue, "E"))
                                    Next
                                End If
                                outFile.WriteLine()
                            Next
CONTINUE_NEXT_RUN_2:
                        Next K
                    End If
                    ' Closing flushes the buffered text, and the retry loop ends only after the
                    ' whole file has been written.
                    outFile.Close()
                    Exit Do
                Catch ex As Exception
                    If outFile IsNot Nothing Then
                        Try
                            outFile.Close()
                        Catch
                        End Try
                    End If
                    Select Case MsgBox(ex.Message & vbCrLf & vbCrLf & "Please close all output files.", MsgBoxStyle.RetryCancel, Application.ProductName)
                        Case MsgBoxResult.Retry
                        Case MsgBoxResult.Cancel
                            Exit Do
                    End Select
                End Try
            Loop

        End If

    End Sub


End Module
