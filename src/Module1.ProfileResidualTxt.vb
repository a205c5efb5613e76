' Writes per-run profile, residual and factor-strength reports as delimited text, reads run
' results from a report file into the bootstrap run records, and creates the output folder.
' Everything works on shared module state: cfg settings, the base run array, modSpeciesNames, the
' sample time arrays and the output file type. Each writer picks its delimiter and extension from
' outputFileType and writes nothing when that type is XLS or XLSX. The profile and residual
' writers write every base run or only the run at index currentRun - 1. The writers open files
' under outFolder, and a StreamWriter cannot open a file in a folder that does not exist;
' CheckForOutputFolder creates that folder.
Imports System.Configuration
Imports System.IO

Partial Module Module1
#Region " Variable Declarations "
#End Region


#Region " Methods and Procedures "
    ''' <summary>
    ''' Writes three blocks for each selected run: raw factor concentrations, each species split as
    ''' a percent of its sum across factors, and each species as a percent of the factor total or of
    ''' a chosen total variable. Data rows start with the 1-based run number and the species name.
    ''' Factors are columns.
    ''' </summary>
    Sub WriteProfileTxt()
        Dim CurrentBaseRun, CurrentSpecies, CurrentBaseFactor As Integer 'placeholders for looping with unique indexing variables (deals with QB errors)
        Dim CurrentBootFactor, CurrentBootSpecies As Integer 'placeholder for bootstrap indexing variables
        Dim outFile_Profile As StreamWriter                 'StreamWriting Profile output file
        Dim d As String = vbTab                             'the deliminator characters (comma for csv and xls, vbTab for txt)
        Dim fileExt As String = "txt"                       'file extension for output file type, csv for spreadsheets, txt for text files
        Dim speciesSum As Double            'sum of factor values for each species
        Dim pctBootSpecies As Single        'species percent of factor total

        ' CSV switches to a comma delimiter and TXT keeps the tab. The spreadsheet types only
        ' change the extension.
        Select Case outputFileType
            Case FileType.CSV
                d = ","
                fileExt = "csv"
            Case FileType.TXT
                d = vbTab
                fileExt = "txt"
            Case FileType.XLS
                fileExt = "xls"
            Case FileType.XLSX
                fileExt = "xlsx"
        End Select
        ' For XLS and XLSX no text file is opened and the method does nothing.
        If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
            ' Path is outFolder\outFileQual_profiles.ext; a qualifier of "run1" with CSV gives
            ' run1_profiles.csv. This StreamWriter constructor overwrites any existing file. It is
            ' opened before the Try, so a failure to open propagates without reaching the Finally.
            outFile_Profile = New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_profiles" & "." & fileExt)
            Try
            For CurrentBaseRun = 0 To cfg("numBaseRuns").Value - 1
                ' All runs are written only when chkOutputLowestQ is False and there are no
                ' bootstrap results. Otherwise only the run whose index is currentRun - 1 is
                ' written. For example, currentRun = 3 selects index 2, which is titled "Base Run
                ' #3".
                If (cfg("chkOutputLowestQ").Value = False AndAlso haveBootResults = False) OrElse CurrentBaseRun = currentRun - 1 Then
                    outFile_Profile.WriteLine()
                    outFile_Profile.Write("Factor Profiles (conc. of species) from Base Run #" & CurrentBaseRun + 1)
                    If base(CurrentBaseRun).converged = True Then
                        outFile_Profile.Write(" (Convergent Run)")
                    Else
                        outFile_Profile.Write(" (Non-Convergent Run)")
                    End If
                    outFile_Profile.WriteLine()
                    outFile_Profile.WriteLine()
                    ' This lone delimiter and the one written before each factor name leave two
                    ' empty header cells. These sit over the run-number and species-name columns
                    ' of the data rows.
                    outFile_Profile.Write(d)
                    If userFactorNames = True Then
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            ' User factor names are read from the dtFactorNames row for this run,
                            ' one column per factor.
                            outFile_Profile.Write(d & dtFactorNames.Rows(CurrentBaseRun).Item(CurrentBaseFactor))
                        Next
                    Else
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            outFile_Profile.Write(d & "Factor " & CurrentBaseFactor + 1)
                        Next
                    End If
                    outFile_Profile.WriteLine()
                    For CurrentSpecies = 0 To numModSpecies - 1
                        outFile_Profile.Write(CurrentBaseRun + 1 & d & modSpeciesNames(CurrentSpecies))
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            ' Each value is written in scientific notation through the "E" format.
                            outFile_Profile.Write(d & Format(base(CurrentBaseRun).speciesFactors(CurrentSpecies, CurrentBaseFactor), "E"))
                        Next
                        outFile_Profile.WriteLine()
                    Next
                End If
            Next
            ' Second block, same run filter: each value is divided by the species' total over all
            ' factors.
            For CurrentBaseRun = 0 To cfg("numBaseRuns").Value - 1
                If (cfg("chkOutputLowestQ").Value = False AndAlso haveBootResults = False) OrElse CurrentBaseRun = currentRun - 1 Then
                    outFile_Profile.WriteLine()
                    outFile_Profile.Write("Factor Profiles (% of species sum) from Base Run #" & CurrentBaseRun + 1)
                    If base(CurrentBaseRun).converged = True Then
                        outFile_Profile.Write(" (Convergent Run)")
                    Else
                        outFile_Profile.Write(" (Non-Convergent Run)")
                    End If
                    outFile_Profile.WriteLine()
                    outFile_Profile.WriteLine()
                    outFile_Profile.Write(d)
                    If userFactorNames = True Then
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            outFile_Profile.Write(d & dtFactorNames.Rows(CurrentBaseRun).Item(CurrentBaseFactor))
                        Next
                    Else
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            outFile_Profile.Write(d & "Factor " & CurrentBaseFactor + 1)
                        Next
                    End If
                    outFile_Profile.WriteLine()
                    For CurrentSpecies = 0 To numModSpecies - 1
                        ' The sum is reset for each species, so it covers only that species' row
                        ' across the factors.
                        speciesSum = 0
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            speciesSum += base(CurrentBaseRun).speciesFactors(CurrentSpecies, CurrentBaseFactor)
                        Next
                        outFile_Profile.Write(CurrentBaseRun + 1 & d & modSpeciesNames(CurrentSpecies))
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            pctBootSpecies = 0
                            ' Example: factor values 2 and 6 give a sum of 8, so the columns show
                            ' 25 and 75. A sum of zero or less leaves every column of that species
                            ' at 0.
                            If speciesSum > 0 Then
                                pctBootSpecies = CType(base(CurrentBaseRun).speciesFactors(CurrentSpecies, CurrentBaseFactor) / speciesSum * 100, Single)
                            End If
                            outFile_Profile.Write(d & Format(pctBootSpecies, "E"))
                        Next
                        outFile_Profile.WriteLine()
                    Next
                End If
            Next
            ' Third block, same run filter: each value is divided by a per-factor scale rather
            ' than a per-species sum.
            For CurrentBaseRun = 0 To cfg("numBaseRuns").Value - 1
                If (cfg("chkOutputLowestQ").Value = False AndAlso haveBootResults = False) OrElse CurrentBaseRun = currentRun - 1 Then
                    outFile_Profile.WriteLine()
                    ' An empty totalVar setting means the scale is the factor's total over all
                    ' species.
                    If cfg("totalVar").Value = "" Then
                        outFile_Profile.Write("Factor Profiles (% of factor total) from Base Run #" & CurrentBaseRun + 1)
                    Else
                        outFile_Profile.Write("Factor Profiles (% of total variable) from Base Run #" & CurrentBaseRun + 1)
                    End If
                    If base(CurrentBaseRun).converged = True Then
                        outFile_Profile.Write(" (Convergent Run)")
                    Else
                        outFile_Profile.Write(" (Non-Convergent Run)")
                    End If
                    outFile_Profile.WriteLine()
                    outFile_Profile.WriteLine()
                    outFile_Profile.Write(d)
                    If userFactorNames = True Then
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            outFile_Profile.Write(d & dtFactorNames.Rows(CurrentBaseRun).Item(CurrentBaseFactor))
                        Next
                    Else
                        For CurrentBaseFactor = 0 To cfg("numBaseFactors").Value - 1
                            outFile_Profile.Write(d & "Factor " & CurrentBaseFactor + 1)
                        Next
                    End If
                    outFile_Profile.WriteLine()
                    ' This array is allocated anew for each run, so the += sums below start from
                    ' zero every time.
                    Dim totalScale(cfg("numBaseFactors").Value - 1) As Double
                    ' A result of zero or more is taken as the row of the total variable among the
                    ' model species. A negative result means no match, and then the sum over all
                    ' species is used.
                    Dim totalVarRow As Integer = LookupModSpeciesName(cfg("totalVar").Value)
                    For CurrentBootFactor = 0 To cfg("numBaseFactors").Value - 1
                        ' With a matched row, each factor's scale is that species' value in the
                        ' factor. Otherwise the scale is the sum of the whole factor column.
                        If totalVarRow >= 0 Then
                            totalScale(CurrentBootFactor) = base(CurrentBaseRun).speciesFactors(totalVarRow, CurrentBootFactor)
                        Else
                            For CurrentBootSpecies = 0 To numModSpecies - 1
                                totalScale(CurrentBootFactor) += base(CurrentBaseRun).speciesFactors(CurrentBootSpecies, CurrentBootFactor)
                            Next
                        End If
                    Next
                    For CurrentBootSpecies = 0 To numModSpecies - 1
                        outFile_Profile.Write(CurrentBaseRun + 1 & d & modSpeciesNames(CurrentBootSpecies))
                        For CurrentBootFactor = 0 To cfg("numBaseFactors").Value - 1
                            ' The total variable's own row is written as "*" in every factor
                            ' column instead of its ratio to itself.
                            If CurrentBootSpecies = totalVarRow Then
                                outFile_Profile.Write(d & "*")
                            Else
                                Dim pctFac As Single = 0
                                ' Example: a factor column summing to 10 and a species value of
                                ' 2.5 gives 25. A scale of zero or less writes 0.
                                If totalScale(CurrentBootFactor) > 0 Then
                                    pctFac = CType(base(CurrentBaseRun).speciesFactors(CurrentBootSpecies, CurrentBootFactor) / totalScale(CurrentBootFactor) * 100, Single)
                                End If
                                outFile_Profile.Write(d & Format(pctFac, "E"))
                            End If
                        Next
                        outFile_Profile.WriteLine()
                    Next
                End If
            Next
            Finally
                ' Closing here flushes and releases the file even when writing throws. The
                ' exception still propagates to the caller.
                outFile_Profile.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Writes two tables for each selected run. The first holds residuals per sample and species.
    ''' The second holds scaled residuals with a Q(true)/Qexp column per sample, ending in a
    ''' Q(true)/Qexp row per species. Rows cover every entry of allTimes. Samples with no row in the
    ''' model results are filled with missingValue.
    ''' </summary>
    Sub WriteResidTxt()
        Dim CurrentBaseRun, CurrentBaseSpecies, CurrentBaseSample, CurrentIndex As Integer 'placeholders for looping with unique indexing variables (deals with QB errors)
        Dim outFile_Residuals As StreamWriter           'StreamWriting Residuals output file
        Dim d As String = vbTab                         'the deliminator characters (comma for csv and xls, vbTab for txt)
        Dim fileExt As String = "txt"                   'file extension for output file type, csv for spreadsheets, txt for text files
        Dim eOut As Integer                             'the user's answer when an output file could not be written
        Select Case outputFileType
            Case FileType.CSV
                d = ","
                fileExt = "csv"
            Case FileType.TXT
                d = vbTab
                fileExt = "txt"
            Case FileType.XLS
                fileExt = "xls"
            Case FileType.XLSX
                fileExt = "xlsx"
        End Select
        ' Retry loop: any failure closes the writer and asks the user to retry or cancel. Retry
        ' rebuilds the whole file from the start, overwriting it. Success or cancel leaves the
        ' loop through Exit Do.
        Do
            Try
                If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                    outFile_Residuals = New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_residuals" & "." & fileExt)
                    'do real residuals first
                    For CurrentBaseRun = 0 To cfg("numBaseRuns").Value - 1
                        ' Same run filter as the profile writer: all runs, or only index
                        ' currentRun - 1.
                        If (cfg("chkOutputLowestQ").Value = False AndAlso haveBootResults = False) OrElse CurrentBaseRun = currentRun - 1 Then
                            outFile_Residuals.WriteLine()
                            outFile_Residuals.Write("Residuals from Base Run #" & CurrentBaseRun + 1)
                            If base(CurrentBaseRun).converged = True Then
                                outFile_Residuals.Write(" (Convergent Run)")
                            Else
                                outFile_Residuals.Write(" (Non-Convergent Run)")
                            End If
                            outFile_Residuals.WriteLine()
                            outFile_Residuals.WriteLine()
                            ' Identifier columns: with both IDs and dates, Sample_IDs and
                            ' Date_Time; with IDs and no dates, or neither, Sample_IDs only; with
                            ' dates and no IDs, Date_Time only.
                            If haveIDs = True Or haveDates = False Then
                                If haveDates = True Then
                                    outFile_Residuals.Write("Base_Run" & d & "Sample_IDs" & d & "Date_Time")
                                Else
                                    outFile_Residuals.Write("Base_Run" & d & "Sample_IDs")
                                End If
                            Else
                                outFile_Residuals.Write("Base_Run" & d & "Date_Time")
                            End If
                            For CurrentBaseSpecies = 0 To numModSpecies - 1
                                outFile_Residuals.Write(d & modSpeciesNames(CurrentBaseSpecies))
                            Next
                            outFile_Residuals.WriteLine()
                            ' The loop index is also used on sampleIDDT and sampleID, so those
                            ' arrays must be aligned with allTimes.
                            For CurrentBaseSample = 0 To allTimes.Length - 1
                                If haveIDs = True Or haveDates = False Then
                                    If haveDates = True Then
                                        ' Each sampleIDDT entry is split at its first " - ". The
                                        ' text before it is the ID, and the text after the
                                        ' 3-character separator is the date-time; "S12 - T5" gives
                                        ' "S12" and "T5". IndexOf returns -1 for an entry without
                                        ' the separator, and Left rejects the negative length.
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & Left(sampleIDDT(CurrentBaseSample), sampleIDDT(CurrentBaseSample).IndexOf(" - ")) & d & Right(sampleIDDT(CurrentBaseSample), sampleIDDT(CurrentBaseSample).Length - sampleIDDT(CurrentBaseSample).IndexOf(" - ") - 3))
                                    Else
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & sampleID(CurrentBaseSample))
                                    End If
                                Else
                                    ' Without IDs the sample is labelled by its formatted time,
                                    ' with the time-of-day part added only when haveTimes is True.
                                    If haveTimes = True Then
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & Format(allTimes(CurrentBaseSample), dateFormat & " " & timeFormat))
                                    Else
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & Format(allTimes(CurrentBaseSample), dateFormat))
                                    End If
                                End If
                                ' A sample's position in modTimes is its row in the residual
                                ' matrix. Array.IndexOf returns the first match, so a repeated
                                ' time always maps to the earliest row.
                                If modTimes.Contains(allTimes(CurrentBaseSample)) Then
                                    CurrentIndex = Array.IndexOf(modTimes, allTimes(CurrentBaseSample))
                                    For CurrentBaseSpecies = 0 To numModSpecies - 1
                                        outFile_Residuals.Write(d & Format(base(CurrentBaseRun).residuals(CurrentIndex, CurrentBaseSpecies), "E"))
                                    Next
                                Else 'in other QB versions, a missing row would put in '-888's for all species' residual 
                                    ' A sample with no modeled row gets missingValue in every
                                    ' species column.
                                    For CurrentBaseSpecies = 0 To numModSpecies - 1
                                        outFile_Residuals.Write(d & Format(missingValue, "E"))
                                    Next
                                End If
                                outFile_Residuals.WriteLine()
                            Next
                            ' Second table: same row layout, with the scaled residuals in place of
                            ' the raw ones.
                            outFile_Residuals.WriteLine()
                            outFile_Residuals.Write("Scaled Residuals from Base Run #" & CurrentBaseRun + 1)
                            If base(CurrentBaseRun).converged = True Then
                                outFile_Residuals.Write(" (Convergent Run)")
                            Else
                                outFile_Residuals.Write(" (Non-Convergent Run)")
                            End If
                            outFile_Residuals.WriteLine()
                            outFile_Residuals.WriteLine()
                            If haveIDs = True Or haveDates = False Then
                                If haveDates = True Then
                                    outFile_Residuals.Write("Base_Run" & d & "Sample_IDs" & d & "Date_Time")
                                Else
                                    outFile_Residuals.Write("Base_Run" & d & "Sample_IDs")
                                End If
                            Else
                                outFile_Residuals.Write("Base_Run" & d & "Date_Time")
                            End If
                            For CurrentBaseSpecies = 0 To numModSpecies - 1
                                outFile_Residuals.Write(d & modSpeciesNames(CurrentBaseSpecies))
                            Next
                            ' The extra last header column holds each sample's Q(true)/Qexp ratio.
                            outFile_Residuals.WriteLine(d & "Q(true)/Qexp")
                            For CurrentBaseSample = 0 To allTimes.Length - 1
                                If haveIDs = True Or haveDates = False Then
                                    If haveDates = True Then
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & Left(sampleIDDT(CurrentBaseSample), sampleIDDT(CurrentBaseSample).IndexOf(" - ")) & d & Right(sampleIDDT(CurrentBaseSample), sampleIDDT(CurrentBaseSample).Length - sampleIDDT(CurrentBaseSample).IndexOf(" - ") - 3))
                                    Else
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & sampleID(CurrentBaseSample))
                                    End If
                                Else
                                    If haveTimes = True Then
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & Format(allTimes(CurrentBaseSample), dateFormat & " " & timeFormat))
                                    Else
                                        outFile_Residuals.Write(CurrentBaseRun + 1 & d & Format(allTimes(CurrentBaseSample), dateFormat))
                                    End If
                                End If
                                If modTimes.Contains(allTimes(CurrentBaseSample)) Then
                                    CurrentIndex = Array.IndexOf(modTimes, allTimes(CurrentBaseSample))
                                    For CurrentBaseSpecies = 0 To numModSpecies - 1
                                        outFile_Residuals.Write(d & Format(base(CurrentBaseRun).scaledResiduals(CurrentIndex, CurrentBaseSpecies), "E"))
                                    Next
                                    ' The per-sample ratio uses the same model row index as the
                                    ' scaled residuals.
                                    outFile_Residuals.WriteLine(d & Format(base(CurrentBaseRun).qQexpSamples(CurrentIndex), "E"))
                                Else 'in other QB versions, a missing row would put in '-888's for all species' residual 
                                    For CurrentBaseSpecies = 0 To numModSpecies - 1
                                        outFile_Residuals.Write(d & Format(missingValue, "E"))
                                    Next
                                    ' A missing sample gets missingValue in the ratio column as
                                    ' well, so every row has the same column count.
                                    outFile_Residuals.WriteLine(d & Format(missingValue, "E"))
                                End If
                            Next
                            ' These delimiters put the summary label in the last identifier
                            ' column, so the species values line up under the species headers. For
                            ' example, with IDs and dates there are two delimiters, and the label
                            ' lands in the third column.
                            If haveIDs = True Or haveDates = False Then outFile_Residuals.Write(d)
                            If haveDates = True Then outFile_Residuals.Write(d)
                            ' PadLeft(16) right-aligns the 13-character label with three leading
                            ' spaces.
                            outFile_Residuals.Write("Q(true)/Qexp:".PadLeft(16))
                            For CurrentBaseSpecies = 0 To numModSpecies - 1
                                ' Per-species Q(true)/Qexp values, one under each species column.
                                outFile_Residuals.Write(d & Format(base(CurrentBaseRun).qQexpSpecies(CurrentBaseSpecies), "E"))
                            Next
                            outFile_Residuals.WriteLine()
                        End If
                    Next
                    ' On success the file is closed here. The Catch closes it on failure.
                    outFile_Residuals.Close()
                End If
            Catch ex As Exception
                If outFile_Residuals IsNot Nothing Then outFile_Residuals.Close()
                ' Style 4 + 1 is the Retry/Cancel button set. A return of 4 means Retry was
                ' pressed.
                eOut = MsgBox(ex.Message & vbNewLine & vbNewLine & "Please close all output files.", 4 + 1, Application.ProductName)
                If eOut = 4 Then
                    Continue Do
                End If
            End Try
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Writes one line per base run: the run number followed by each factor's strength. Unlike the
    ''' other two writers, it always includes every base run and ignores the chkOutputLowestQ
    ''' filter. It uses the same retry-or-cancel loop as the residual writer.
    ''' </summary>
    Sub WriteStrengthTxt()
        Dim CurrentBaseRun, CurrentFactor As Integer                'placeholders for looping with unique indexing variables (deals with QB errors)
        Dim d As String = vbTab                                     'the deliminator characters (comma for csv and xls, vbTab for txt)
        Dim fileExt As String = "txt"                               'file extension for output file type, csv for spreadsheets, txt for text files
        Dim outFile_Strength As StreamWriter                        'StreamWriting Strength output file
        Dim eOut As Integer                                         'the user's answer when an output file could not be written
        Select Case outputFileType
            Case FileType.CSV
                d = ","
                fileExt = "csv"
            Case FileType.TXT
                d = vbTab
                fileExt = "txt"
            Case FileType.XLS
                fileExt = "xls"
            Case FileType.XLSX
                fileExt = "xlsx"
        End Select
        Do
            Try
                If outputFileType <> FileType.XLS And outputFileType <> FileType.XLSX Then
                    ' The file is named outFolder\outFileQual_strength.ext and overwritten on each
                    ' attempt.
                    outFile_Strength = New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_strength" & "." & fileExt)
                    For CurrentBaseRun = 0 To cfg("numBaseRuns").Value - 1
                        outFile_Strength.WriteLine()
                        outFile_Strength.Write("Factor Strength from Base Run #" & CurrentBaseRun + 1)
                        If base(CurrentBaseRun).converged = True Then
                            outFile_Strength.Write(" (Convergent Run)")
                        Else
                            outFile_Strength.Write(" (Non-Convergent Run)")
                        End If
                        outFile_Strength.WriteLine()
                        outFile_Strength.WriteLine()
                        ' No species column is written, so strength values start in the second
                        ' column, after the run number.
                        outFile_Strength.Write(CurrentBaseRun + 1)
                        For CurrentFactor = 0 To cfg("numBaseFactors").Value - 1
                            outFile_Strength.Write(d & Format(base(CurrentBaseRun).factorStrength(CurrentFactor), "E"))
                        Next
                        outFile_Strength.WriteLine()
                    Next
                    outFile_Strength.Close()
                End If
            Catch ex As Exception
                If outFile_Strength IsNot Nothing Then outFile_Strength.Close()
                ' The Retry/Cancel prompt matches the residual writer's; 4 is the Retry result.
                eOut = MsgBox(ex.Message & vbNewLine & vbNewLine & "Please close all output files.", 4 + 1, Application.ProductName)
                If eOut = 4 Then
                    Continue Do
                End If
            End Try
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Reads PMFReport.txt from the application startup folder. Data lines fill the run record
    ''' array chosen by runType in order, so the nth data line goes to element n - 1.
    ''' </summary>
    Sub ReadPMFReportTxt()
        'This function reads the PMFReport.txt file and stores the convergence, Q values and number of steps of each bootstrap run.
        Dim delimitChar() As String = {" "}
        Dim arrayIndex As Integer
        Dim lines() As String
        ' The reader is opened before the Try, so a missing file throws without reaching the
        ' Finally.
        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMFReport.txt")
        Try
        ' The first line is read and then overwritten inside the loop without being parsed, so it
        ' is always skipped.
        Dim line As String = sr.ReadLine()
        arrayIndex = 0
        ' Peek returns -1 at end of stream, which ends the loop.
        Do While sr.Peek() <> -1
            line = sr.ReadLine()
            ' Lines that begin with "/" and blank lines are skipped and do not advance arrayIndex.
            If line.StartsWith("/") = False And line.Trim.Length <> 0 Then
                ' Repeated spaces produce no empty fields, so field positions count only non-blank
                ' tokens.
                lines = line.Split(delimitChar, StringSplitOptions.RemoveEmptyEntries)
                Select Case runType
                    Case rnType.bootstrapRun
                        ' Field 9 sets converged to True only when it equals 4. Field 1 is the
                        ' step count, field 2 Q robust and field 5 Q true. Val returns 0 for text
                        ' that does not start with a number. Each data line needs at least ten
                        ' fields, and the target array needs an element for every data line.
                        boot(arrayIndex).converged = Val(lines(9)) = 4
                        boot(arrayIndex).qRobust = Val(lines(2))
                        boot(arrayIndex).qTrue = Val(lines(5))
                        boot(arrayIndex).numSteps = Val(lines(1))
                    Case rnType.constrainedBoot
                        constrainedBoot(arrayIndex).converged = Val(lines(9)) = 4
                        constrainedBoot(arrayIndex).qRobust = Val(lines(2))
                        constrainedBoot(arrayIndex).qTrue = Val(lines(5))
                        constrainedBoot(arrayIndex).numSteps = Val(lines(1))
                    Case rnType.fpeakBoot
                        fpeakBoot(arrayIndex).converged = Val(lines(9)) = 4
                        fpeakBoot(arrayIndex).qRobust = Val(lines(2))
                        fpeakBoot(arrayIndex).qTrue = Val(lines(5))
                        fpeakBoot(arrayIndex).numSteps = Val(lines(1))
                End Select
                ' The index advances for every data line, even when runType matches none of the
                ' three cases and nothing is stored.
                arrayIndex += 1
            End If
        Loop
        Finally
            ' Closes the report file whether parsing succeeds or throws.
            sr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Creates the configured output folder if it does not exist. DirectoryInfo.Create also creates
    ''' any missing parent folders and does nothing for a folder that already exists.
    ''' </summary>
    Sub CheckForOutputFolder()
        Dim oFolder As New DirectoryInfo(cfg("outFolder").Value)
        If Not oFolder.Exists Then
            oFolder.Create()
        End If
    End Sub

#End Region


End Module
