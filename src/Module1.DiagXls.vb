' Builds and saves a diagnostics workbook from results the module already holds in shared state:
' configuration values in cfg, the species array, the base and boot run arrays, sample flags and
' the factor-name table. A single routine writes the sheets in a fixed order. It writes Summary,
' Input and Base Runs every time, and adds Bootstrap Runs only when haveBootResults is set. Every
' table is placed by a row counter that moves down the sheet, so each block's position depends on
' how many rows came before it. Bootstrap statistics pool converged runs only, grouping boot
' factors by the base factor they were matched to. Finally the routine replaces any existing
' output file and saves.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Extreme.Statistics
Imports Bytescout.Spreadsheet
Partial Module Module1

    ''' <summary>
    ''' Reads only module-level and form state and takes no arguments, so the run results, cfg,
    ''' species and the bootstrap mapping arrays must already be filled in before it is called.
    ''' </summary>
    Public Sub WriteDiagXls()
        'create excel file using Bytescout
        'combined base and bootstrap error estimate diagnostic data

        Dim rowCtr As Integer = 0
        Dim colCtr As Integer = 0


        'Create new Bytescout spreadsheet object
        Dim diagSpreadsheet As New Spreadsheet

        diagSpreadsheet.RegistrationName = "licensee@example.com"
        diagSpreadsheet.RegistrationKey = "XXXX-XXXX-XXXX-XXXX-XXX"

        'Add fully defined worksheet
        Dim summarySheet As Bytescout.Spreadsheet.Worksheet = diagSpreadsheet.Workbook.Worksheets.Add("Summary")
        summarySheet.Columns(0).Width = 240

        'add data
        summarySheet.Cell(0, 0).Value = "**** Analysis Summary ****"

        summarySheet.Cell(2, 0).Value = "Time of run: "
        summarySheet.Cell(2, 1).ValueAsDateTime = Now
        ' The run timestamp is stored as a real date value, and the shared dateFormat and
        ' timeFormat strings, joined by a space, control how it is displayed.
        summarySheet.Cell(2, 1).NumberFormatString = dateFormat & " " & timeFormat
        summarySheet.Cell(3, 0).Value = "Concentration file: "
        ' When a worksheet name is configured, it is added in double quotes (Chr(34)) after the
        ' file name, for example data.xlsx ("Conc" worksheet). Otherwise only the file name is
        ' written.
        If cfg("concSheet").Value.Length > 0 Then
            summarySheet.Cell(3, 1).Value = cfg("concFile").Value & " (" & Chr(34) & cfg("concSheet").Value & _
                Chr(34) & " worksheet)"
        Else
            summarySheet.Cell(3, 1).Value = cfg("concFile").Value
        End If
        summarySheet.Cell(4, 0).Value = "Uncertainty file: "
        If cfg("uncSheet").Value.Length > 0 Then
            summarySheet.Cell(4, 1).Value = cfg("uncFile").Value & " (" & Chr(34) & cfg("uncSheet").Value & _
                Chr(34) & " worksheet)"
        Else
            summarySheet.Cell(4, 1).Value = cfg("uncFile").Value
        End If
        summarySheet.Cell(5, 0).Value = "Configuration file: "
        ' The configuration path comes from the main form's text box rather than from cfg.
        summarySheet.Cell(5, 1).Value = Main.txtConfigFile.Text


        'Add fully defined worksheet
        Dim inputSheet As Bytescout.Spreadsheet.Worksheet = diagSpreadsheet.Workbook.Worksheets.Add("Input")
        inputSheet.Columns(0).Width = 240

        For colCtr = 1 To 7
            inputSheet.Columns(colCtr).Width = 100
        Next colCtr

        'add data
        inputSheet.Cell(0, 0).Value = "**** Input Data Statistics ****"

        ' The header is on row 2 and species rows start at row 3. Only columns 1 to 7 were widened
        ' above, so the two percentage columns keep the default width.
        inputSheet.Cell(2, 0).Value = "Species"
        inputSheet.Cell(2, 1).Value = "Category"
        inputSheet.Cell(2, 2).Value = "S/N"
        inputSheet.Cell(2, 3).Value = "Min"
        inputSheet.Cell(2, 4).Value = "25th"
        inputSheet.Cell(2, 5).Value = "Median"
        inputSheet.Cell(2, 6).Value = "75th"
        inputSheet.Cell(2, 7).Value = "Max"
        inputSheet.Cell(2, 8).Value = "% Modeled Samples"
        inputSheet.Cell(2, 9).Value = "% Raw Samples"

        rowCtr = 3
        Dim strCategory As String = ""

        ' Writes one row per species, with the numeric category turned into a label and the stored
        ' concentration percentiles copied across.
        For i As Integer = 0 To species.Length - 1
            Select Case species(i).category
                Case 0
                    strCategory = "Strong"
                Case 1
                    strCategory = "Weak"
                Case 2
                    strCategory = "Bad"
            End Select

            inputSheet.Cell(rowCtr, 0).Value = species(i).name
            inputSheet.Cell(rowCtr, 1).Value = strCategory
            inputSheet.Cell(rowCtr, 2).Value = species(i).snRatio
            inputSheet.Cell(rowCtr, 3).Value = species(i).conMin
            inputSheet.Cell(rowCtr, 4).Value = species(i).con25th
            inputSheet.Cell(rowCtr, 5).Value = species(i).con50th
            inputSheet.Cell(rowCtr, 6).Value = species(i).con75th
            inputSheet.Cell(rowCtr, 7).Value = species(i).conMax

            ' VB "/" divides as floating point, so counts are not truncated. P2 multiplies by 100
            ' and keeps two decimals, and {0,9} right-aligns the result in 9 characters: n = 45 of
            ' 60 samples gives 0.75, shown as 75.00 %. Species labelled Bad always show zero
            ' modelled samples.
            inputSheet.Cell(rowCtr, 8).Value = String.Format("{0,9:P2}", IIf(strCategory = "Bad", 0, species(i).n / allTimes.Length))
            inputSheet.Cell(rowCtr, 9).Value = String.Format("{0,9:P2}", species(i).nm / allTimes.Length)
            rowCtr += 1

        Next i

        ' Leaves one blank row below the species table, then lists excluded samples starting on
        ' the row under the label.
        rowCtr += 1
        inputSheet.Cell(rowCtr, 0).Value = "Excluded Samples"
        rowCtr += 1
        For i As Integer = 0 To allTimes.Length - 1
            ' Not binds tighter than Or, so a sample is listed when modSample is False or when
            ' mvSample is True.
            If Not modSample(i) Or mvSample(i) Then
                ' Column 0 gets an ID when IDs exist, or when there are neither IDs nor dates. If
                ' both exist, the combined "ID - date" string is split at " - ": for "A1 - X",
                ' IndexOf gives 2, Left keeps "A1" and Right keeps 6-2-3 = 1 character, "X".
                If haveIDs Or Not haveDates Then
                    If haveDates Then
                        inputSheet.Cell(rowCtr, 0).Value = Left(sampleIDDT(i), sampleIDDT(i).IndexOf(" - "))
                        inputSheet.Cell(rowCtr, 1).Value = Right(sampleIDDT(i), sampleIDDT(i).Length - sampleIDDT(i).IndexOf(" - ") - 3)
                    Else
                        inputSheet.Cell(rowCtr, 0).Value = sampleID(i)
                    End If
                End If

                ' When both IDs and dates exist, the text written into column 1 above is
                ' overwritten by the real date value sampleDT. With dates alone, the sample's
                ' allTimes entry is written instead.
                If haveDates And haveIDs Then
                    inputSheet.Cell(rowCtr, 1).ValueAsDateTime = sampleDT(i)
                    inputSheet.Cell(rowCtr, 1).NumberFormatString = dateFormat & " " & timeFormat
                ElseIf haveDates Then
                    inputSheet.Cell(rowCtr, 1).ValueAsDateTime = allTimes(i)
                    inputSheet.Cell(rowCtr, 1).NumberFormatString = dateFormat & " " & timeFormat
                End If
                rowCtr += 1
            End If
        Next i

        'Add fully defined worksheet
        Dim baseSheet As Bytescout.Spreadsheet.Worksheet = diagSpreadsheet.Workbook.Worksheets.Add("Base Runs")
        baseSheet.Columns(0).Width = 240

        For colCtr = 1 To 4

            baseSheet.Columns(colCtr).Width = 100
        Next colCtr

        'add data
        baseSheet.Cell(0, 0).Value = "**** Base Run Summary ****"

        ' Run counts and factor settings are stored in cfg as text, so Val turns them into numbers
        ' before they are written.
        baseSheet.Cell(2, 0).Value = "Number of base runs:"
        baseSheet.Cell(2, 1).Value = Val(cfg("numBaseRuns").Value)
        ' The seed label follows the form's random-start checkbox. The seed is shown as its
        ' absolute Int32 value.
        If Main.chkRandomStart.Checked = True Then
            baseSheet.Cell(3, 0).Value = "Base random seed:"
        Else
            baseSheet.Cell(3, 0).Value = "Base user-selected seed:"
        End If
        baseSheet.Cell(3, 1).Value = Math.Abs(Convert.ToInt32(baseSeed1))
        baseSheet.Cell(4, 0).Value = "Number of factors:"
        baseSheet.Cell(4, 1).Value = Val(cfg("numBaseFactors").Value)
        baseSheet.Cell(5, 0).Value = "Extra modeling uncertainty (%):"
        baseSheet.Cell(5, 1).Value = Val(cfg("EMU").Value)

        'write base run summary
        baseSheet.Cell(7, 0).Value = "Base run summary table:"
        ' The header is on row 8 and run i goes on row 9 + i, so run numbers are shown starting
        ' from 1.
        baseSheet.Cell(8, 1).Value = "Run #"
        baseSheet.Cell(8, 2).Value = "Q(Robust)"
        baseSheet.Cell(8, 3).Value = "Q(True)"
        baseSheet.Cell(8, 4).Value = "Converged"
        baseSheet.Cell(8, 5).Value = "# Steps"
        baseSheet.Cell(8, 6).Value = "Q(true)/Qexp"

        'need # modeled species to calc 'expected' q -- in levels notation, expected q is about numTrueEqns (really numEqns)
        Dim numModeledSpecies As Short = 0
        ' Only category-0 species count as modelled for the expected-Q denominator.
        For i As Integer = 0 To species.Length - 1
            If species(i).category = 0 Then
                numModeledSpecies += 1
            End If
        Next i

        Dim qExp As Single
        ' Because Option Strict is Off, the string value from cfg is converted to a number for the
        ' loop bound at run time.
        For i As Integer = 0 To cfg("numBaseRuns").Value - 1
            rowCtr = 9 + i
            baseSheet.Cell(rowCtr, 1).Value = i + 1
            baseSheet.Cell(rowCtr, 2).Value = base(i).qRobust
            baseSheet.Cell(rowCtr, 3).Value = base(i).qTrue
            If base(i).converged = True Then
                baseSheet.Cell(rowCtr, 4).Value = "Yes"
            Else
                baseSheet.Cell(rowCtr, 4).Value = "No"
            End If
            baseSheet.Cell(rowCtr, 5).Value = base(i).numSteps

            ' The ratio divides Q(true) by species×times minus factors×species minus
            ' factors×times. With 20 species, 100 times and 5 factors, the denominator is
            ' 2000-100-500 = 1400, so a Q(true) of 2800 gives 2.0.
            qExp = base(i).qTrue / (numModeledSpecies * numModeledTimes - cfg("numBaseFactors").Value * numModSpecies - _
                cfg("numBaseFactors").Value * numModeledTimes)

            baseSheet.Cell(rowCtr, 6).Value = qExp

        Next i

        ' After the loop, rowCtr is on the last run row, so adding 2 leaves one blank row before
        ' the residual section.
        rowCtr += 2
        baseSheet.Cell(rowCtr, 0).Value = "Scaled residual analysis:"
        rowCtr += 1

        baseSheet.Cell(rowCtr, 1).Value = "Sum of the squares of the differences in scaled residuals " & _
            "for each base run pair by species (d)"
        rowCtr += 1
        ' Builds a lower-triangular matrix. The header lists runs 1 to N-1 in columns 2 onward,
        ' and the rows cover runs 2 to N. With 3 runs, the run-2 row fills the run-1 column, and
        ' the run-3 row fills the run-1 and run-2 columns.
        baseSheet.Cell(rowCtr, 1).Value = "Run #"

        For i As Integer = 1 To cfg("numBaseRuns").Value - 1
            baseSheet.Cell(rowCtr, i + 1).Value = i
        Next i

        rowCtr += 1
        For i As Integer = 1 To cfg("numBaseRuns").Value - 1
            baseSheet.Cell(rowCtr, 1).Value = (i + 1)
            For j As Integer = 0 To cfg("numBaseRuns").Value - 2
                ' Only pairs with i > j are written, which leaves the upper triangle and the
                ' diagonal blank.
                If i > j Then
                    baseSheet.Cell(rowCtr, j + 2).Value = scaledResidSumSumSqrs(i, j)
                End If
            Next j
            rowCtr += 1
        Next i

        rowCtr += 1
        baseSheet.Cell(rowCtr, 1).Value = "Sum of d’s across all species for each base run pair (D)"
        rowCtr += 1


        ' The pair table has one row per run pair, giving N(N-1)/2 rows (20 runs give 190), with
        ' one column per modelled species, starting at column 3.
        baseSheet.Cell(rowCtr, 1).Value = "Run #"
        baseSheet.Cell(rowCtr, 2).Value = "Run #"
        For i As Integer = 0 To numModSpecies - 1
            baseSheet.Cell(rowCtr, 3 + i).Value = modSpeciesNames(i)
        Next i

        rowCtr += 1

        For i As Integer = 1 To cfg("numBaseRuns").Value - 1
            For j As Integer = 0 To cfg("numBaseRuns").Value - 2
                If i > j Then
                    baseSheet.Cell(rowCtr, 1).Value = i + 1
                    baseSheet.Cell(rowCtr, 2).Value = j + 1
                    For k As Integer = 0 To numModSpecies - 1
                        baseSheet.Cell(rowCtr, 3 + k).Value = scaledResidSumSqrs(i, j, k)
                    Next k
                    rowCtr += 1
                End If
            Next j
        Next i

        ' One blank row separates the pair table from what follows. The base sheet, this next row
        ' and the last base-run index are passed on to the regression diagnostics writer.
        rowCtr += 2

        'call write regression diagnostics which sticks some more info on raw output worksheet
        WriteRegressionDiagnosticsXls(baseSheet, base, rowCtr, cfg("numBaseRuns").Value - 1, True)

        'bootstrap run data (only write if there is bootstrap run data!)
        If haveBootResults = True Then
            'Add fully defined worksheet
            Dim bootSheet As Bytescout.Spreadsheet.Worksheet = diagSpreadsheet.Workbook.Worksheets.Add("Bootstrap Runs")
            ' The first column is wider on this sheet so that the longer labels fit.
            bootSheet.Columns(0).Width = 315

            For colCtr = 1 To 10
                bootSheet.Columns(colCtr).Width = 100
            Next colCtr

            'add data
            bootSheet.Cell(0, 0).Value = "**** Bootstrap Summary of Base Run #" & selectedBootBaseRun & " ****"

            bootSheet.Cell(2, 0).Value = "Number of bootstrap runs:"
            bootSheet.Cell(2, 1).Value = Val(cfg("numBootRuns").Value)
            bootSheet.Cell(3, 0).Value = "Bootstrap random seed:"
            ' The If operator evaluates only the branch it selects, so the Int32 conversion runs
            ' only for numeric text. A non-numeric seed is written exactly as configured.
            bootSheet.Cell(3, 1).Value = If(IsNumeric(cfg("bootRandomSeed").Value), _
                Math.Abs(Convert.ToInt32(Val(cfg("bootRandomSeed").Value))), cfg("bootRandomSeed").Value)


            bootSheet.Cell(4, 0).Value = "Min. Correlation R-Value:"
            bootSheet.Cell(4, 1).Value = Val(cfg("minCorr").Value)

            ' This is a new sheet, so the row counter starts again from a fixed position.
            rowCtr = 6

            bootSheet.Cell(rowCtr, 0).Value = "Bootstrap run summary table:"
            rowCtr += 1

            bootSheet.Cell(rowCtr, 1).Value = "Run #"
            bootSheet.Cell(rowCtr, 2).Value = "Q(Robust)"
            bootSheet.Cell(rowCtr, 3).Value = "Q(True)"
            bootSheet.Cell(rowCtr, 4).Value = "Converged"
            bootSheet.Cell(rowCtr, 5).Value = "# Steps"

            rowCtr += 1
            For i As Integer = 0 To cfg("numBootRuns").Value - 1
                bootSheet.Cell(rowCtr, 1).Value = i + 1
                bootSheet.Cell(rowCtr, 2).Value = boot(i).qRobust
                bootSheet.Cell(rowCtr, 3).Value = boot(i).qTrue
                If boot(i).converged = True Then
                    bootSheet.Cell(rowCtr, 4).Value = "Yes"
                Else
                    bootSheet.Cell(rowCtr, 4).Value = "No"
                End If
                bootSheet.Cell(rowCtr, 5).Value = boot(i).numSteps
                rowCtr += 1
            Next i


            ' The note goes directly under the last run row, with no blank row between them.
            bootSheet.Cell(rowCtr, 0).Value = "Note:  Only bootstrap runs which converged are included in " & _
                    "statistical summaries below."

            rowCtr += 2
            bootSheet.Cell(rowCtr, 0).Value = "Mapping of bootstrap factors to base factors:"
            rowCtr += 1

            'bootstrap to base run factor mapping table
            If userFactorNames = True Then
                ' The header row names the base factors, using the selected run's row from
                ' dtFactorNames (selectedBootBaseRun is 1-based) or generic numbered labels. An
                ' extra Unmapped column follows the last factor.
                colCtr = 1
                For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                    bootSheet.Cell(rowCtr, colCtr).Value = dtFactorNames.Rows(selectedBootBaseRun - 1)(i)
                    colCtr += 1
                Next i
            Else
                colCtr = 1

                For i As Integer = 1 To cfg("numBaseFactors").Value
                    bootSheet.Cell(rowCtr, colCtr).Value = "Base Factor " & i.ToString
                    colCtr += 1
                Next i

            End If

            bootSheet.Cell(rowCtr, colCtr).Value = "Unmapped"
            rowCtr += 1

            Dim mapSum As Integer

            ' Each row is one boot factor, and each cell counts how often it was matched to a base
            ' factor. Unmapped is the number of converged runs minus the row total: 100 converged
            ' runs with counts 90, 3 and 2 give 5.
            For i As Integer = 1 To cfg("numBaseFactors").Value
                mapSum = 0
                bootSheet.Cell(rowCtr, 0).Value = "Boot Factor " & i.ToString
                colCtr = 0
                For j As Integer = 1 To cfg("numBaseFactors").Value
                    colCtr += 1
                    bootSheet.Cell(rowCtr, colCtr).Value = bootBaseFactorMatrix(i - 1, j - 1)
                    mapSum += bootBaseFactorMatrix(i - 1, j - 1)
                Next j
                colCtr += 1
                bootSheet.Cell(rowCtr, colCtr).Value = numBootRunsConverged - mapSum
                rowCtr += 1
            Next i

            rowCtr += 1
            bootSheet.Cell(rowCtr, 0).Value = "Q(Robust) Percentile Report:"
            rowCtr += 1

            'get array of q robust values from bootstrap data
            bootSheet.Cell(rowCtr, 1).Value = "Min"
            bootSheet.Cell(rowCtr, 2).Value = "25th"
            bootSheet.Cell(rowCtr, 3).Value = "Median"
            bootSheet.Cell(rowCtr, 4).Value = "75th"
            bootSheet.Cell(rowCtr, 5).Value = "Max "
            rowCtr += 1
            Dim workingArrayOfDoubles() As Double
            ' The array has one slot per run. Runs that did not converge get NaN, which the Remove
            ' action then drops, so the Q(Robust) percentiles use converged runs only.
            ReDim workingArrayOfDoubles(cfg("numBootRuns").Value - 1)

            For i As Integer = 0 To cfg("numBootRuns").Value - 1
                If boot(i).converged = True Then
                    workingArrayOfDoubles(i) = boot(i).qRobust
                Else
                    workingArrayOfDoubles(i) = Double.NaN
                End If
            Next i

            Dim varQRobust As New NumericalVariable(workingArrayOfDoubles)
            varQRobust.ProcessMissingValues(MissingValueAction.Remove)

            ' If no run converged, the variable is left empty and a message is written in place of
            ' the statistics.
            If varQRobust.Length > 0 Then
                bootSheet.Cell(rowCtr, 1).Value = varQRobust.Minimum
                bootSheet.Cell(rowCtr, 2).Value = Stats.Percentile(varQRobust, 25)
                bootSheet.Cell(rowCtr, 3).Value = varQRobust.Median
                bootSheet.Cell(rowCtr, 4).Value = Stats.Percentile(varQRobust, 75)
                bootSheet.Cell(rowCtr, 5).Value = varQRobust.Maximum
            Else
                bootSheet.Cell(rowCtr, 1).Value = "No bootstrap runs converged."
            End If


            'variability in factor strengths based on bootstrapping
            rowCtr += 2
            bootSheet.Cell(rowCtr, 0).Value = "Variability in factor strengths based on bootstrapping:"

            rowCtr += 1
            bootSheet.Cell(rowCtr, 1).Value = "Factor"
            bootSheet.Cell(rowCtr, 2).Value = "Mean"
            bootSheet.Cell(rowCtr, 3).Value = "5th"
            bootSheet.Cell(rowCtr, 4).Value = "25th"
            bootSheet.Cell(rowCtr, 5).Value = "Median"
            bootSheet.Cell(rowCtr, 6).Value = "75th"
            bootSheet.Cell(rowCtr, 7).Value = "95th"

            rowCtr += 1
            ' For each base factor i, pools the strengths of every boot factor, in any converged
            ' run, whose baseFactorMatch is i. The stack gathers a count that isn't known in
            ' advance.
            For i As Integer = 0 To cfg("numBaseFactors").Value - 1
                Dim stackFactorStrengths As New Stack(100)
                ' The array is given room for every run/factor combination plus one slot. After
                ' the stack is emptied into it, it is trimmed to the number of values actually
                ' collected.
                ReDim workingArrayOfDoubles((cfg("numBootRuns").Value * cfg("numBaseFactors").Value))

                'iterate across boot runs
                For j As Integer = 0 To cfg("numBootRuns").Value - 1
                    If boot(j).converged = True Then
                        For z As Integer = 0 To cfg("numBaseFactors").Value - 1
                            If boot(j).baseFactorMatch(z) = i Then
                                stackFactorStrengths.Push(boot(j).factorStrength(z))
                            End If
                        Next z
                    End If
                Next j

                Dim stackCtr As Integer = 0

                ' Popping reverses the order of the values, which has no effect on the mean or the
                ' percentiles.
                While stackFactorStrengths.Count <> 0
                    workingArrayOfDoubles(stackCtr) = stackFactorStrengths.Pop
                    stackCtr += 1
                End While

                If workingArrayOfDoubles.Length = cfg("numBootRuns").Value * cfg("numBaseFactors").Value + 1 Then
                    ' When nothing was collected, stackCtr - 1 is -1 and the array becomes empty.
                    ' The stackCtr check below then writes "No data." instead.
                    ReDim Preserve workingArrayOfDoubles(stackCtr - 1)
                End If

                bootSheet.Cell(rowCtr, 1).Value = i + 1
                Dim varFactorStrengths As New NumericalVariable(workingArrayOfDoubles)
                If stackCtr > 0 Then
                    bootSheet.Cell(rowCtr, 2).Value = varFactorStrengths.Mean
                    bootSheet.Cell(rowCtr, 3).Value = Stats.Percentile(varFactorStrengths, 5)
                    bootSheet.Cell(rowCtr, 4).Value = Stats.Percentile(varFactorStrengths, 25)
                    bootSheet.Cell(rowCtr, 5).Value = varFactorStrengths.Median
                    bootSheet.Cell(rowCtr, 6).Value = Stats.Percentile(varFactorStrengths, 75)
                    bootSheet.Cell(rowCtr, 7).Value = Stats.Percentile(varFactorStrengths, 95)
                Else
                    bootSheet.Cell(rowCtr, 2).Value = "No data."
                End If
                rowCtr += 1

            Next i

            rowCtr += 1
            bootSheet.Cell(rowCtr, 0).Value = "Bootstrap run uncertainty statistics"
            rowCtr += 1
            bootSheet.Cell(rowCtr, 0).Value = "Variability in concentration of species:"
            rowCtr += 1

            ' For each base factor z, one block per modelled species pools that species' boot
            ' profile values from the boot factors mapped to z. The base run's value is then
            ' compared against them.
            For z As Integer = 0 To cfg("numBaseFactors").Value - 1
                bootSheet.Cell(rowCtr, 1).Value = dtFactorNames.Rows(selectedBootBaseRun - 1)(z)

                rowCtr += 1

                bootSheet.Cell(rowCtr, 2).Value = "Base Run"
                bootSheet.Cell(rowCtr, 3).Value = "Within"
                bootSheet.Cell(rowCtr, 4).Value = "Bootstrap Runs:"
                rowCtr += 1
                bootSheet.Cell(rowCtr, 1).Value = "Species"
                bootSheet.Cell(rowCtr, 2).Value = "Profile"
                bootSheet.Cell(rowCtr, 3).Value = "IQR"
                bootSheet.Cell(rowCtr, 4).Value = "Mean"
                bootSheet.Cell(rowCtr, 5).Value = "Std. Dev."
                bootSheet.Cell(rowCtr, 6).Value = "5th"
                bootSheet.Cell(rowCtr, 7).Value = "25th"
                bootSheet.Cell(rowCtr, 8).Value = "Median"
                bootSheet.Cell(rowCtr, 9).Value = "75th"
                bootSheet.Cell(rowCtr, 10).Value = "95th"
                rowCtr += 1

                For i As Integer = 0 To numModSpecies - 1
                    Dim stackFactorStrengths As New Stack(100)
                    ReDim workingArrayOfDoubles((cfg("numBootRuns").Value * cfg("numBaseFactors").Value))

                    'iterate across boot runs
                    For j As Integer = 0 To cfg("numBootRuns").Value - 1
                        If boot(j).converged = True Then
                            For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                                If boot(j).baseFactorMatch(k) = z Then
                                    stackFactorStrengths.Push(boot(j).speciesFactors(i, k))
                                End If
                            Next k
                        End If
                    Next j

                    Dim stackCtr As Integer = 0

                    While stackFactorStrengths.Count <> 0
                        workingArrayOfDoubles(stackCtr) = stackFactorStrengths.Pop
                        stackCtr += 1
                    End While

                    ReDim Preserve workingArrayOfDoubles(stackCtr - 1)

                    'instantiate variable for screening percentile condition
                    Dim strScreen As String

                    Dim varFactorStrengths As New NumericalVariable(workingArrayOfDoubles)
                    If stackCtr > 0 Then
                        bootSheet.Cell(rowCtr, 1).Value = modSpeciesNames(i)
                        bootSheet.Cell(rowCtr, 2).Value = base(currentRun - 1).speciesFactors(i, z)

                        ' Within IQR is Yes when the base profile value lies between the bootstrap
                        ' 25th and 75th percentiles, ends included. With 1.2 and 3.4 as those
                        ' percentiles, a base value of 2.0 gives Yes.
                        strScreen = IIf((base(currentRun - 1).speciesFactors(i, z) >= Stats.Percentile(varFactorStrengths, 25) And _
                            base(currentRun - 1).speciesFactors(i, z) <= Stats.Percentile(varFactorStrengths, 75)), "Yes", "No")
                        bootSheet.Cell(rowCtr, 3).Value = strScreen

                        bootSheet.Cell(rowCtr, 4).Value = varFactorStrengths.Mean

                        bootSheet.Cell(rowCtr, 5).Value = Stats.StandardDeviation(varFactorStrengths)

                        bootSheet.Cell(rowCtr, 6).Value = Stats.Percentile(varFactorStrengths, 5)
                        bootSheet.Cell(rowCtr, 7).Value = Stats.Percentile(varFactorStrengths, 25)
                        bootSheet.Cell(rowCtr, 8).Value = varFactorStrengths.Median
                        bootSheet.Cell(rowCtr, 9).Value = Stats.Percentile(varFactorStrengths, 75)
                        bootSheet.Cell(rowCtr, 10).Value = Stats.Percentile(varFactorStrengths, 95)
                    Else
                        ' When a species has no pooled values, a "No data." row is written and the
                        ' rest of this factor's species are skipped.
                        bootSheet.Cell(rowCtr, 1).Value = "No data."
                        Exit For
                    End If
                    rowCtr += 1

                Next i
                rowCtr += 1
            Next z

            rowCtr += 1
            bootSheet.Cell(rowCtr, 0).Value = "Variability in percentage of species:"
            rowCtr += 1

            ' This repeats the previous block, but each value is a species' share of its total
            ' across all factors in the same run, as a percentage.
            For z As Integer = 0 To cfg("numBaseFactors").Value - 1
                bootSheet.Cell(rowCtr, 1).Value = dtFactorNames.Rows(selectedBootBaseRun - 1)(z)

                rowCtr += 1

                bootSheet.Cell(rowCtr, 2).Value = "Base Run"
                bootSheet.Cell(rowCtr, 3).Value = "Bootstrap Runs:"
                rowCtr += 1
                bootSheet.Cell(rowCtr, 1).Value = "Species"
                bootSheet.Cell(rowCtr, 2).Value = "Profile"
                bootSheet.Cell(rowCtr, 3).Value = "Mean"
                bootSheet.Cell(rowCtr, 4).Value = "5th"
                bootSheet.Cell(rowCtr, 5).Value = "25th"
                bootSheet.Cell(rowCtr, 6).Value = "Median"
                bootSheet.Cell(rowCtr, 7).Value = "75th"
                bootSheet.Cell(rowCtr, 8).Value = "95th"
                rowCtr += 1

                For i As Integer = 0 To numModSpecies - 1


                    Dim stackFactorStrengths As New Stack(100)

                    Dim sumFac As Double = 0
                    ReDim workingArrayOfDoubles((cfg("numBootRuns").Value * cfg("numBaseFactors").Value))

                    'iterate across boot runs
                    For j As Integer = 0 To cfg("numBootRuns").Value - 1
                        If boot(j).converged = True Then
                            For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                                If boot(j).baseFactorMatch(k) = z Then
                                    sumFac = 0

                                    'calc sum of fac across factors
                                    For m As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        sumFac += boot(j).speciesFactors(i, m)
                                    Next m
                                    If sumFac > 0 Then
                                        stackFactorStrengths.Push(boot(j).speciesFactors(i, k) / sumFac * 100)
                                    Else
                                        stackFactorStrengths.Push(0.0)
                                    End If
                                End If
                            Next k
                        End If
                    Next j

                    Dim stackCtr As Integer = 0

                    While stackFactorStrengths.Count <> 0
                        workingArrayOfDoubles(stackCtr) = stackFactorStrengths.Pop
                        stackCtr += 1
                    End While

                    ReDim Preserve workingArrayOfDoubles(stackCtr - 1)

                    'get sum of factor species value from base run -- used to calc species percentage
                    sumFac = 0
                    For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                        sumFac += base(currentRun - 1).speciesFactors(i, k)
                    Next k

                    Dim varFactorStrengths As New NumericalVariable(workingArrayOfDoubles)
                    If stackCtr > 0 Then
                        bootSheet.Cell(rowCtr, 1).Value = modSpeciesNames(i)
                        If sumFac > 0 Then
                            bootSheet.Cell(rowCtr, 2).Value = base(currentRun - 1).speciesFactors(i, z) / sumFac * 100
                        Else
                            bootSheet.Cell(rowCtr, 2).Value = 0.0
                        End If
                        bootSheet.Cell(rowCtr, 3).Value = varFactorStrengths.Mean
                        bootSheet.Cell(rowCtr, 4).Value = Stats.Percentile(varFactorStrengths, 5)
                        bootSheet.Cell(rowCtr, 5).Value = Stats.Percentile(varFactorStrengths, 25)
                        bootSheet.Cell(rowCtr, 6).Value = varFactorStrengths.Median
                        bootSheet.Cell(rowCtr, 7).Value = Stats.Percentile(varFactorStrengths, 75)
                        bootSheet.Cell(rowCtr, 8).Value = Stats.Percentile(varFactorStrengths, 95)
                    Else
                        bootSheet.Cell(rowCtr, 1).Value = "No data."
                        Exit For
                    End If
                    rowCtr += 1

                Next i
                rowCtr += 1

            Next z

            'DDP
            rowCtr += 1
            bootSheet.Cell(rowCtr, 0).Value = "Discrete Difference Percentiles (DDP):"
            rowCtr += 1
            ' The legend explains the two symbols that the loop below writes in place of numbers.
            bootSheet.Cell(rowCtr, 0).Value = "(* = uncalculatable; + = greater than 999.9)"
            rowCtr += 1
            ' Each factor takes two adjacent columns, 90th and then 95th, starting at column 2.
            ' Factor index j therefore uses columns 2+2j and 3+2j, so j = 2 uses columns 6 and 7.
            For i As Integer = 1 To cfg("numBaseFactors").Value
                bootSheet.Cell(rowCtr, 2 + ((i - 1) * 2)).Value = dtFactorNames.Rows(selectedBootBaseRun - 1)(i - 1)
            Next i
            rowCtr += 1
            bootSheet.Cell(rowCtr, 1).Value = "Species"
            For i As Integer = 1 To cfg("numBaseFactors").Value
                bootSheet.Cell(rowCtr, 2 + ((i - 1) * 2)).Value = "90th"
                bootSheet.Cell(rowCtr, 3 + ((i - 1) * 2)).Value = "95th"
            Next i
            rowCtr += 1
            For i As Integer = 0 To numModSpecies - 1
                bootSheet.Cell(rowCtr, 1).Value = modSpeciesNames(i)
                For j As Integer = 0 To cfg("numBaseFactors").Value - 1
                    'need to convert to pct
                    If species(i).ddp90th(j) = -999 Then
                        bootSheet.Cell(rowCtr, 2 + (j * 2)).Value = "*"
                    ElseIf species(i).ddp90th(j) * 100 > 999.9 Then
                        bootSheet.Cell(rowCtr, 2 + (j * 2)).Value = "+"
                    Else
                        bootSheet.Cell(rowCtr, 2 + (j * 2)).Value = CDbl(species(i).ddp90th(j) * 100)
                    End If
                    If species(i).ddp95th(j) = -999 Then
                        bootSheet.Cell(rowCtr, 3 + (j * 2)).Value = "*"
                    ElseIf species(i).ddp95th(j) * 100 > 999.9 Then
                        bootSheet.Cell(rowCtr, 3 + (j * 2)).Value = "+"
                    Else
                        bootSheet.Cell(rowCtr, 3 + (j * 2)).Value = CDbl(species(i).ddp95th(j) * 100)
                    End If
                Next j
                rowCtr += 1
            Next i

            'skip several rows
            rowCtr += 2

            ' The title records whether the selected base run converged, and is followed by that
            ' run's factor profile table.
            Dim runStatt As String = "Factor Profile (conc. of species) from Base Run #" & selectedBootBaseRun.ToString

            If base(selectedBootBaseRun - 1).converged = True Then
                runStatt = runStatt & " (Convergent Run)"
            Else
                runStatt = runStatt & " (Non-Convergent Run)"
            End If

            colCtr = 0
            bootSheet.Cell(rowCtr, colCtr).Value = runStatt
            rowCtr += 2
            colCtr += 2
            For k As Integer = 0 To cfg("numBaseFactors").Value - 1

                bootSheet.Cell(rowCtr, colCtr).Value = dtFactorNames.Rows(selectedBootBaseRun - 1)(k)
                colCtr += 1
            Next k

            rowCtr += 1
            ' Each profile row holds the run number, the species name and then one column per
            ' factor, starting at column 2 under the matching factor-name header.
            For i As Integer = 0 To numModSpecies - 1
                colCtr = 0
                bootSheet.Cell(rowCtr, colCtr).Value = selectedBootBaseRun
                colCtr += 1
                bootSheet.Cell(rowCtr, colCtr).Value = modSpeciesNames(i)
                For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                    colCtr += 1
                    bootSheet.Cell(rowCtr, colCtr).Value = CDbl(base(selectedBootBaseRun - 1).speciesFactors(i, k))
                Next k
                rowCtr += 1
            Next i

        End If

        'Save as XLS file and free resources
        If File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & _
                "_diagnostics." & outputFileType.ToString.ToLower) Then
            ' This loops until the delete succeeds or the user picks Cancel. A successful delete
            ' reaches Exit While and SaveAs below runs; Cancel closes the spreadsheet and returns.
            While True
                Try
                    File.Delete(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & _
                            "_diagnostics." & outputFileType.ToString.ToLower)
                Catch ex As Exception
                    Select Case MsgBox(ex.Message & vbNewLine & vbNewLine & "Please close all output files.", _
                        MsgBoxStyle.RetryCancel, Application.ProductName)
                        Case MsgBoxResult.Retry
                            Continue While
                        Case MsgBoxResult.Cancel
                            diagSpreadsheet.Close()
                            Exit Sub
                    End Select
                End Try
                Exit While
            End While
        End If
        ' The output path is the output folder, the file qualifier, "_diagnostics" and the output
        ' type name in lower case. This matches the path checked and deleted above, so SaveAs
        ' writes a fresh file.
        diagSpreadsheet.SaveAs(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & _
            "_diagnostics." & outputFileType.ToString.ToLower.ToLower)

        ' Closing the spreadsheet object releases its resources after the save. The Cancel path
        ' above closes it too before returning.
        diagSpreadsheet.Close()

    End Sub

End Module
