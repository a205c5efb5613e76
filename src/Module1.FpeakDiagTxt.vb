' Reads the solver's PMFReport.txt summary into the Fpeak and constrained run grids and into the
' fpeak and constrained records, then writes a per-run Fpeak diagnostics report from those
' records. The grid updaters split each non-comment report line on spaces and take fields 1, 2, 4,
' 5 and 9 as steps, Q(Robust), Q(Aux), Q(True) and the convergence code, measuring dQ against the
' chosen base run's qRobust. WriteFpeakDiagTxt depends on the fpeak array filled beforehand,
' including its speciesFactors and timeFactors matrices, and on the shared sample, time and
' species tables. It emits a summary table followed by four blocks of per-run matrices.
Imports System.IO
Imports System.Configuration

Partial Module Module1

    ''' <summary>
    ''' Adds one grid row per data line of the report and copies the same values into
    ''' fpeak(rowCount), where rowCount is the grid's row count on entry and so the slot for the run
    ''' just finished.
    ''' </summary>
    Public Sub UpdateFpeakRunsGrid()
        ' neverMind is raised while rows are added and selected, and lowered again at the end.
        neverMind = True
        Dim convergence As String
        Dim csv As StreamReader = New StreamReader(Application.StartupPath & "\PMFReport.txt")
        Dim s As String = ""
        Dim t(), sp(), row() As String
        Dim delimiters() As String = {" "}
        Dim row2() As String
        Dim rowCount As Integer
        ' Static, so it keeps the lowest converged Q(Robust) across calls and the best run is
        ' tracked over the whole series of Fpeak runs.
        Static dm As Single

        t = delimiters
        convergence = ""
        ' rowCount is not advanced inside the loop, so every data line in the report targets the
        ' same fpeak slot and grid index.
        rowCount = Main.dgvFpeakRuns.Rows.Count
        ' An empty grid means a new series, so the running minimum is reset to a value above any
        ' expected Q.
        If Main.dgvFpeakRuns.Rows.Count = 0 Then dm = 9999999.0#
        'read whole file
        Do While csv.Peek <> -1

            'Read a line from file
            s = csv.ReadLine
            ' Lines starting with "/" are header or comment lines in the report and are skipped.
            If Not s.StartsWith("/") Then

                row = s.Split(t, StringSplitOptions.RemoveEmptyEntries)
                ' A code of 4 in field 9 is the only value treated as converged; any other value
                ' gives "No".
                If Val(row(9)) = 4 Then
                    convergence = "Yes"
                    fpeak(rowCount).converged = True
                Else
                    convergence = "No"
                    fpeak(rowCount).converged = False
                End If

                ' Grid columns are run number, strength, dQ(Robust), Q(Robust), % dQ, Q(Aux),
                ' Q(True) and Converged. valFpeak is indexed from 1, hence rowCount + 1. Example:
                ' Q(Robust) 1050 against a base of 1000 gives dQ 50.0 and % dQ 50 / 1050 * 100 =
                ' 4.76.
                sp = {CStr(currentFpeakRun),
                      String.Format("{0:F1}", valFpeak(rowCount + 1)),
                      String.Format("{0:F1}", Val(row(2) - base(selectedFpeakBaseRun - 1).qRobust)),
                      String.Format("{0:F1}", Val(row(2))),
                      Format((Val(row(2)) - base(selectedFpeakBaseRun - 1).qRobust) / Val(row(2)) * 100.0#, "0.00"),
                      String.Format("{0:F1}", Val(row(4))),
                      String.Format("{0:F1}", Val(row(5))),
                      convergence}
                row2 = sp

                'Add line to DataGridView
                Main.dgvFpeakRuns.Rows.Add(row2)
                ' Only converged runs compete. The new row is selected and currentFpeak, counted
                ' from 1, is pointed at it when its Q(Robust) beats every earlier converged run in
                ' the series.
                If convergence = "Yes" AndAlso Val(row(2)) < dm Then
                    dm = Val(row(2))
                    Main.dgvFpeakRuns.Rows(rowCount).Selected = True
                    currentFpeak = rowCount + 1
                End If
                ' These stored values feed WriteFpeakDiagTxt later, which prints them instead of
                ' re-reading the report.
                fpeak(rowCount).dqRobust = Val(row(2) - base(selectedFpeakBaseRun - 1).qRobust)
                fpeak(rowCount).qRobust = Val(row(2))
                fpeak(rowCount).qAux = Val(row(4))
                fpeak(rowCount).qTrue = Val(row(5))
                fpeak(rowCount).numSteps = Val(row(1))
            End If
        Loop

        'Close File
        csv.Close()

        neverMind = False

    End Sub
    ''' <summary>
    ''' Follows the same parsing as UpdateFpeakRunsGrid but measures dQ against constrainedBaseRun,
    ''' keeps only slot 0 of constrained, and does no best-run selection.
    ''' </summary>
    Public Sub UpdateConstrainedRunGrid()
        neverMind = True
        Dim convergence As String
        Dim csv As StreamReader = New StreamReader(Application.StartupPath & "\PMFReport.txt")
        Dim s As String = ""
        Dim t(), sp(), row() As String
        Dim delimiters() As String = {" "}
        Dim row2() As String

        t = delimiters
        convergence = ""

        'read whole file
        Do While csv.Peek <> -1

            'Read a line from file
            s = csv.ReadLine
            If Not s.StartsWith("/") Then

                row = s.Split(t, StringSplitOptions.RemoveEmptyEntries)
                ' As in the Fpeak grid, a code of 4 in field 9 marks convergence.
                If Val(row(9)) = 4 Then
                    convergence = "Yes"
                    constrained(0).converged = True
                Else
                    convergence = "No"
                    constrained(0).converged = False
                End If

                ' This grid has no run number or strength columns, so the row starts at
                ' dQ(Robust).
                sp = {String.Format("{0:F1}", Val(row(2) - base(constrainedBaseRun - 1).qRobust)),
                      String.Format("{0:F1}", Val(row(2))),
                      Format((Val(row(2)) - base(constrainedBaseRun - 1).qRobust) / Val(row(2)) * 100, "0.00"),
                      String.Format("{0:F1}", Val(row(4))),
                      String.Format("{0:F1}", Val(row(5))),
                      convergence}
                row2 = sp

                'Add line to DataGridView
                Main.dgvConstrainedRuns.Rows.Add(row2)
                ' Each data line overwrites constrained(0), so after the loop it holds the last
                ' line's values.
                constrained(0).dqRobust = Val(row(2) - base(constrainedBaseRun - 1).qRobust)
                constrained(0).qRobust = Val(row(2))
                constrained(0).qAux = Val(row(4))
                constrained(0).qTrue = Val(row(5))
                constrained(0).numSteps = Val(row(1))
            End If
        Loop

        'Close File
        csv.Close()

        neverMind = False

    End Sub

    ''' <summary>
    ''' Picks the delimiter and extension from outputFileType and writes the text report inside a
    ''' retry loop. Any type other than TXT then takes a second, tab-delimited .txt pass through the
    ''' same code.
    ''' </summary>
    Public Sub WriteFpeakDiagTxt()
        Dim tab As String = ControlChars.Tab
        Dim ext As String = "txt"
        Select Case outputFileType
            ' CSV uses commas; TXT keeps tabs. XLS and XLSX leave tab and "txt" at their defaults,
            ' and their first pass is skipped by the check below.
            Case FileType.CSV
                tab = ","
                ext = "csv"
            Case FileType.TXT
                tab = ControlChars.Tab
                ext = "txt"
            Case FileType.XLS
                ext = "xls"
            Case FileType.XLSX
                ext = "xlsx"
        End Select

        ' textOnly marks that the extra .txt pass has started, so that the jump back happens only
        ' once.
        Dim textOnly As Boolean = False
        ' Set when any sample row is starred. It is not cleared between passes, and it decides
        ' whether the footnote is written.
        Dim haveExceeded As Boolean = False

        ' Workbook types skip straight to the block that jumps back here with tab and txt
        ' settings.
        If outputFileType <> FileType.XLS AndAlso outputFileType <> FileType.XLSX Then
TRYAGAIN:
            ' Each loop pass is one full write attempt. Retry in the error box goes round again;
            ' any other exit leaves through Exit Do.
            Do
                Dim file2 As System.IO.StreamWriter = Nothing
                Try
                    '***** PART 1 *****
                    ' StreamWriter replaces any existing file of this name, so a retry always
                    ' starts the file from scratch.
                    file2 = New System.IO.StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Fpeak_diagnostics." & ext)
                    Dim DateString As String
                    Dim NumInstances As Integer

                    DateString = ""
                    NumInstances = 0

                    'Analysis Summary
                    file2.WriteLine("**** Analysis Summary ****")
                    file2.WriteLine()
                    file2.WriteLine("Time of run: " & tab & Format(Now(), dateFormat & " " & timeFormat))
                    file2.WriteLine("Concentration file: " & tab & cfg("concFile").Value)
                    file2.WriteLine("Uncertainty file: " & tab & cfg("uncFile").Value)
                    file2.WriteLine("Configuration file: " & tab & Main.txtConfigFile.Text)
                    file2.WriteLine()
                    file2.WriteLine()

                    'Fpeak Run Summary
                    file2.WriteLine("**** Fpeak Run Summary ****")
                    file2.WriteLine()
                    file2.WriteLine("Base model run number:         " & tab & selectedFpeakBaseRun)
                    file2.WriteLine("Number of Fpeak runs:          " & tab & numFpeakRuns)
                    If Main.chkRandomStart.Checked Then
                        ' Both branches print the absolute value of the configured seed; only the
                        ' label depends on whether random start was checked.
                        file2.WriteLine("Base random seed:              " & tab & Math.Abs(Convert.ToInt32(cfg("baseRandomSeed").Value)))
                    Else
                        file2.WriteLine("Base user-selected seed:              " & tab & Math.Abs(Convert.ToInt32(cfg("baseRandomSeed").Value)))
                    End If
                    file2.WriteLine("Number of factors:             " & tab & cfg("numBaseFactors").Value)
                    file2.WriteLine("Extra modeling uncertainty (%):" & tab & cfg("EMU").Value)
                    file2.WriteLine()
                    file2.WriteLine("Fpeak Run Summary Table:")
                    file2.WriteLine()


                    'FpeakRunsGridView
                    file2.WriteLine("Fpeak #" & tab & "Strength" & tab & "dQ(Robust)" & tab & "Q(Robust)" & tab & "% dQ(Robust)" & tab & "Q(Aux)" & tab & "Q(True)     " & tab & "Converged" & tab & "# Steps")
                    ' One summary row per Fpeak run. fpeak is indexed from 0 and valFpeak from 1.
                    For i As Integer = 0 To numFpeakRuns - 1
                        file2.Write(i + 1 & tab)
                        file2.Write(valFpeak(i + 1).ToString & tab)
                        file2.Write(String.Format("{0,1:F1}", fpeak(i).dqRobust) & "      " & tab)
                        file2.Write(String.Format("{0,1:F1}", fpeak(i).qRobust) & "    " & tab)
                        ' % dQ is recomputed from the stored qRobust and the base run's qRobust
                        ' rather than taken from dqRobust.
                        file2.Write(String.Format("{0,1:F2}", (fpeak(i).qRobust - base(selectedFpeakBaseRun - 1).qRobust) / fpeak(i).qRobust * 100.0#) & "    " & tab)
                        file2.Write(String.Format("{0,1:F2}", fpeak(i).qAux) & "    " & tab)
                        file2.Write(String.Format("{0,1:F1}", fpeak(i).qTrue) & "    " & tab)
                        If fpeak(i).converged Then
                            file2.Write("Yes      " & tab)
                        Else
                            file2.Write("No       " & tab)
                        End If
                        file2.Write(fpeak(i).numSteps)
                        file2.WriteLine()
                    Next

                    'Output Factor Profiles (conc. of species)
                    For i As Integer = 0 To numFpeakRuns - 1
                        file2.WriteLine()
                        file2.Write("Factor Profiles (conc. of species) from Fpeak Run #" & i + 1)
                        file2.Write(", Strength = " & valFpeak(i + 1).ToString)
                        If fpeak(i).converged Then
                            file2.Write(" (Convergent Run)")
                        Else
                            file2.Write(" (Non-Convergent Run)")
                        End If
                        file2.WriteLine()
                        file2.WriteLine()
                        ' One line per modeled species, with one scientific-notation column per
                        ' base factor, each padded to 16 characters.
                        For j As Integer = 0 To numModSpecies - 1
                            file2.Write(i + 1 & tab & modSpeciesNames(j).PadRight(44))
                            For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                                file2.Write(tab & Format(fpeak(i).speciesFactors(j, k), "E").PadRight(16))
                            Next k
                            file2.WriteLine()
                        Next j
                    Next i

                    'Output Factor Profiles (% of species sum)
                    For i As Integer = 0 To numFpeakRuns - 1
                        file2.WriteLine()
                        file2.Write("Factor Profiles (% of species sum) from Fpeak Run #" & i + 1)
                        file2.Write(", Strength = " & valFpeak(i + 1).ToString)
                        If fpeak(i).converged Then
                            file2.Write(" (Convergent Run)")
                        Else
                            file2.Write(" (Non-Convergent Run)")
                        End If
                        file2.WriteLine()
                        file2.WriteLine()
                        ' Each species row is scaled so its factor values sum to 100. Example:
                        ' values 2 and 6 give 25% and 75%. A row sum of zero or less leaves every
                        ' cell at 0.
                        For j As Integer = 0 To numModSpecies - 1
                            Dim sum As Double = 0
                            For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                                sum += fpeak(i).speciesFactors(j, k)
                            Next k
                            file2.Write(i + 1 & tab & modSpeciesNames(j).PadRight(44))
                            For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                                Dim newval As Single = 0
                                If sum > 0 Then newval = fpeak(i).speciesFactors(j, k) / sum * 100.0#
                                file2.Write(tab & Format(newval, "E").PadRight(16))
                            Next k
                            file2.WriteLine()
                        Next j
                    Next i

                    '***** PART 2 *****

                    'Output Factor Profiles (% of total variable)
                    For i As Integer = 0 To numFpeakRuns - 1
                        file2.WriteLine()
                        ' The heading depends only on whether a total variable is configured; the
                        ' divisor below depends on whether that name is found among the modeled
                        ' species.
                        If Not cfg("totalVar").Value = "" Then
                            file2.Write("Factor Profiles (% of total variable) from Fpeak Run #" & i + 1)
                        Else
                            file2.Write("Factor Profiles (% of factor total) from Fpeak Run #" & i + 1)
                        End If
                        file2.Write(", Strength = " & valFpeak(i + 1).ToString)
                        If fpeak(i).converged Then
                            file2.Write(" (Convergent Run)")
                        Else
                            file2.Write(" (Non-Convergent Run)")
                        End If
                        file2.WriteLine()
                        file2.WriteLine()

                        'get sum of factors for total variable
                        Dim sumFactors(cfg("numBaseFactors").Value - 1) As Double
                        ' A non-negative index means the total variable is a modeled species, and
                        ' its row becomes each factor's divisor. Otherwise each factor's divisor
                        ' is the sum of that factor's column over all modeled species.
                        Dim totalVarNum As Integer = LookupModSpeciesName(cfg("totalVar").Value)
                        For j As Integer = 0 To cfg("numBaseFactors").Value - 1
                            If totalVarNum >= 0 Then
                                sumFactors(j) = fpeak(i).speciesFactors(totalVarNum, j)
                            Else
                                For k As Integer = 0 To numModSpecies - 1
                                    sumFactors(j) += fpeak(i).speciesFactors(k, j)
                                Next k
                            End If
                        Next j

                        'print factor profiles as percentage
                        For j As Integer = 0 To numModSpecies - 1
                            file2.Write(i + 1 & tab & modSpeciesNames(j).PadRight(44))
                            For k As Integer = 0 To cfg("numBaseFactors").Value - 1
                                ' The total variable's own row would always be 100%, so it is
                                ' printed as "*" instead.
                                If j = totalVarNum Then
                                    file2.Write(tab & "*")
                                Else
                                    Dim newval As Single = 0
                                    ' Example: total variable 4 and species value 1 in the same
                                    ' factor give 25%. A divisor of zero or less gives 0.
                                    If sumFactors(k) > 0 Then newval = fpeak(i).speciesFactors(j, k) / sumFactors(k) * 100.0#
                                    file2.Write(tab & Format(newval, "E").PadRight(16))
                                End If
                            Next k
                            file2.WriteLine()
                        Next j
                    Next i

                    'OutputFactorContribs
                    For i As Integer = 0 To numFpeakRuns - 1
                        file2.WriteLine()
                        file2.Write("Factor Contributions (avg = 1) from Fpeak Run #" & i + 1)
                        file2.Write(", Strength = " & valFpeak(i + 1).ToString)
                        If fpeak(i).converged Then
                            file2.Write(" (Convergent Run)")
                        Else
                            file2.Write(" (Non-Convergent Run)")
                        End If
                        file2.WriteLine()
                        file2.WriteLine()

                        ' Rows run over every sample time in allTimes, including times absent from
                        ' modTimes; for those, ts is -1.
                        For k As Integer = 0 To allTimes.Length - 1
                            'get index to model time step. This should exist but if it doesn't, set to -1
                            Dim ts As Integer = Array.IndexOf(modTimes, allTimes(k))     'index to selected modeled timestep
                            ' Samples flagged in selFpeak get a "*" after the run number, and the
                            ' footnote at the end explains the mark.
                            If ts >= 0 AndAlso selFpeak(ts) Then
                                file2.Write(i + 1 & "*" & tab)
                                haveExceeded = True
                            Else
                                file2.Write(i + 1 & tab)
                            End If

                            'sample ID
                            If haveIDs OrElse Not haveDates Then
                                If haveDates Then
                                    file2.Write(Left(sampleIDDT(k), sampleIDDT(k).IndexOf(" - ")).PadRight(44) & tab & Right(sampleIDDT(k), sampleIDDT(k).Length - sampleIDDT(k).IndexOf(" - ") - 3).PadRight(44))
                                Else
                                    file2.Write(sampleID(k).PadRight(44))
                                End If
                            Else
                                'date/time
                                If haveTimes Then
                                    file2.Write(Format(allTimes(k), dateFormat & " " & timeFormat).PadRight(44))
                                Else
                                    file2.Write(Format(allTimes(k), dateFormat).PadRight(44))
                                End If
                            End If

                            ' This check guarantees ts is at least 0 before timeFactors is
                            ' indexed; unmodeled samples get missingValue in every factor column.
                            If modTimes.Contains(allTimes(k)) Then
                                For m As Integer = 0 To cfg("numBaseFactors").Value - 1
                                    file2.Write(tab & Format(fpeak(i).timeFactors(ts, m), "E").PadRight(16))
                                Next m
                            Else
                                For m As Integer = 0 To cfg("numBaseFactors").Value - 1
                                    file2.Write(tab & Format(missingValue, "E").PadRight(16))
                                Next m
                            End If
                            file2.WriteLine()
                        Next k
                    Next i

                    'OutputFactorConcs (if Total Variable is not "")
                    If Not cfg("totalVar").Value = "" Then
                        For i As Integer = 0 To numFpeakRuns - 1
                            file2.WriteLine()

                            If haveUnits Then
                                ' Units and display name come from the full species table through
                                ' LookupSpeciesName, while the factor row comes from the modeled
                                ' species through LookupModSpeciesName.
                                file2.Write("Factor Contributions (" & species(LookupSpeciesName(cfg("totalVar").Value)).units & ") from Fpeak Run #" & i + 1)
                            Else
                                file2.Write("Factor Contributions (conc. units) from Fpeak Run #" & i + 1)
                            End If

                            file2.Write(", Strength = " & valFpeak(i + 1).ToString)

                            If fpeak(i).converged Then
                                file2.Write(" (Convergent Run)")
                            Else
                                file2.Write(" (Non-Convergent Run)")
                            End If
                            file2.WriteLine()
                            file2.WriteLine("(Total Variable = " & species(LookupSpeciesName(cfg("totalVar").Value)).name & ")")
                            file2.WriteLine()

                            For k As Integer = 0 To allTimes.Length - 1
                                'get index to model time step. This should exist but if it doesn't, set to -1
                                Dim ts As Integer = Array.IndexOf(modTimes, allTimes(k))     'index to selected modeled timestep
                                If ts >= 0 AndAlso selFpeak(ts) Then
                                    file2.Write(i + 1 & "*" & tab)
                                    haveExceeded = True
                                Else
                                    file2.Write(i + 1 & tab)
                                End If

                                'sample ID
                                If haveIDs OrElse Not haveDates Then
                                    If haveDates Then
                                        file2.Write(Left(sampleIDDT(k), sampleIDDT(k).IndexOf(" - ")).PadRight(44) & tab & Right(sampleIDDT(k), sampleIDDT(k).Length - sampleIDDT(k).IndexOf(" - ") - 3).PadRight(44))
                                    Else
                                        file2.Write(sampleID(k).PadRight(44))
                                    End If
                                Else
                                    'date/time
                                    If haveTimes Then
                                        file2.Write(Format(allTimes(k), dateFormat & " " & timeFormat).PadRight(44))
                                    Else
                                        file2.Write(Format(allTimes(k), dateFormat).PadRight(44))
                                    End If
                                End If

                                ' Each cell is the sample's contribution times the total
                                ' variable's profile value for that factor. Example: contribution
                                ' 1.5 and profile value 2.0 give 3.0. These columns are not
                                ' padded, unlike the earlier blocks.
                                If modTimes.Contains(allTimes(k)) AndAlso LookupModSpeciesName(cfg("totalVar").Value) >= 0 Then
                                    For m As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        file2.Write(tab & Format(fpeak(i).timeFactors(ts, m) * fpeak(i).speciesFactors(LookupModSpeciesName(cfg("totalVar").Value), m), "E"))
                                    Next m
                                Else
                                    For m As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        file2.Write(tab & Format(missingValue, "E"))
                                    Next m
                                End If
                                file2.WriteLine()
                            Next k
                        Next i
                    End If

                    ' The open writer is passed along with the last run index, so whatever that
                    ' routine writes comes before the footnote.
                    WriteRegressionDiagnosticsTxt(file2, fpeak, numFpeakRuns - 1, False)

                    ' The footnote appears only if at least one sample row was starred, in this
                    ' pass or in an earlier one.
                    If haveExceeded Then
                        file2.WriteLine()
                        file2.WriteLine("  * These samples were marked on the Fpeak G-Space Plot")
                    End If

                    'Close File
                    file2.Close()

                Catch ex As Exception
                    ' The writer is disposed so the partly written file is released before the
                    ' user is asked to close it and retry.
                    If file2 IsNot Nothing Then file2.Dispose()
                    ' Retry restarts the loop and recreates the file from scratch. Cancel falls
                    ' through to Exit Do and abandons this pass.
                    If MsgBox(ex.Message & vbCrLf & vbCrLf & "Please close all output files.", MsgBoxStyle.RetryCancel, Application.ProductName) = MsgBoxResult.Retry Then
                        Continue Do
                    End If
                End Try
                Exit Do
            Loop
        End If

        ' After a CSV, XLS or XLSX pass, the jump back to TRYAGAIN writes a tab-delimited .txt
        ' copy. Setting textOnly first stops a third pass, and the jump bypasses the workbook
        ' check above.
        If outputFileType <> FileType.TXT AndAlso Not textOnly Then
            textOnly = True
            tab = ControlChars.Tab
            ext = "txt"
            GoTo TRYAGAIN
        End If

    End Sub

End Module
