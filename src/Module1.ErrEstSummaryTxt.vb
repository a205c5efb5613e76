' Writes the error-estimation summary for the selected base run to a comma- or tab-delimited text
' file. It draws on module-level results: the base run array, the bootstrap (bs),
' bootstrap-with-displacement (bsDisp) and displacement (disp) result arrays, the factor mapping
' matrix and the configuration table. Sections appear in a fixed order: displaced species, BS-DISP
' and DISP diagnostics, the bootstrap mapping table, then three per-factor tables of
' concentrations, percent of species sum, and percent of the total variable or factor total. The
' concentration pass fills totalTotVal, which the last tables divide by, so it must run before
' them. A result set that is Nothing leaves its columns empty but still writes their delimiters,
' so the columns stay aligned.
Option Explicit On

Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Imports Bytescout.Spreadsheet
Imports Bytescout.Spreadsheet.Constants


Imports DORRINIX.Util

Partial Module Module1

    ''' <summary>
    ''' Takes no arguments and reads everything from module state; selectedBootBaseRun is treated as
    ''' 1-based, since each lookup into base and dtFactorNames subtracts one.
    ''' </summary>
    Sub WriteErrEstSummaryTxt()
        Dim de As String = ","
        Dim ext As String = "csv"
        ' Txt output uses tabs; Csv and any other file type fall back to commas with a csv
        ' extension, so de and ext are set before the file name is built.
        Select Case outputFileType
            Case FileType.Csv
                de = ","
                ext = "csv"
            Case FileType.Txt
                de = vbTab
                ext = "txt"
            Case Else
                de = ","
                ext = "csv"
        End Select

        Dim i, j, k, l As Integer
        Dim r As Integer
        Dim d3 As Single
        Dim d4 As Single
        Dim basespValue As Double
        ' The file is created at outFolder\outFileQual_BaseErrorEstimationSummary with a csv or
        ' txt extension; it is opened before the Try, so a failure to create it throws without
        ' reaching the Finally.
        Dim myStreamWriter As System.IO.StreamWriter = _
            New System.IO.StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary." & ext)
        ' There is no Catch: an exception anywhere below propagates to the caller, and the Finally
        ' still closes the writer so the partial file is released.
        Try


        myStreamWriter.WriteLine()
        myStreamWriter.WriteLine("**** Error Estimation Summary ****")
        myStreamWriter.WriteLine()

        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Write out the displaced species (if any)
        ' First the BS-DISP displaced species
        '''''''''''''''''''''''''''''''''''''''''''''''
        If Not IsNothing(bsDisp) Then
            myStreamWriter.WriteLine("BS-DISP Displaced Species:")

            ' Each species flagged with baseDisplacement is written after a leading delimiter,
            ' which places its name in the second column under the heading.
            For i = 0 To species.Length - 1
                If species(i).baseDisplacement Then
                    myStreamWriter.WriteLine(de & species(i).name)
                End If
            Next
            myStreamWriter.WriteLine()
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Write out the displaced species (if any)
        ' Next the DISP displaced species
        '''''''''''''''''''''''''''''''''''''''''''''''
        If Not IsNothing(disp) Then
            ' The heading and list depend only on disp being present; the species listed are those
            ' whose category is zero, not those flagged by baseDisplacement.
            myStreamWriter.WriteLine("DISP Displaced Species:")

            For l = 0 To species.Length - 1
                If species(l).category = 0 Then  '... It is an ambient species
                    myStreamWriter.WriteLine(de & species(l).name)
                End If
            Next
            myStreamWriter.WriteLine()
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Display BS-DISP Diagnostics
        '''''''''''''''''''''''''''''''''''''''''''''''
        If Not IsNothing(bsDisp) Then
            myStreamWriter.WriteLine("BS-DISP Diagnostics:")
            ' The count written is one less than bsDispNumCases, so a stored value of 96 prints
            ' 95.
            myStreamWriter.WriteLine(de & "# of Cases Accepted:" & de & bsDispNumCases - 1)

            If haveBootResults Then
                ' The acceptance percentage divides that same reduced count by numBootRuns and
                ' rounds with CInt; 95 accepted out of 100 runs prints 95%. It is written only
                ' when bootstrap results exist.
                myStreamWriter.WriteLine(de & "% of Cases Accepted:" & de & CInt((bsDispNumCases - 1) / cfg("numBootRuns").Value * 100) & "%")
            End If

            myStreamWriter.WriteLine(de & "Largest " & _
                                     "Decrease in Q:" & de & bsDispDQ)
            ' The relative change is the largest decrease divided by the robust Q of the selected
            ' base run, times 100, shown with six decimals; a decrease of 2.5 against a Q of 500
            ' gives 0.500000.
            myStreamWriter.WriteLine(de & "%dQ:" & de & _
                                     Format(bsDispDQ / base(selectedBootBaseRun - 1).qRobust * 100, "0.000000"))
            myStreamWriter.WriteLine(de & "# of Decreases in Q:" & de & bsDispNumDQ)
            myStreamWriter.WriteLine(de & "# of Swaps in Best Fit:" & _
                                     de & bsDispNumSwapsBF)
            myStreamWriter.WriteLine(de & "# of Swaps in DISP:" & _
                                     de & bsDispNumSwapsD)
            ' Write rather than WriteLine keeps all per-factor swap counts on one row, one cell
            ' per base factor, ended by the WriteLine that follows.
            myStreamWriter.Write(de & "Swaps by Factor:")
            For i = 0 To cfg("numBaseFactors").Value - 1
                myStreamWriter.Write(de & bsDispSwaps(i))
            Next
            myStreamWriter.WriteLine()
            myStreamWriter.WriteLine()
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Display DISP Diagnostics  (single est)
        '''''''''''''''''''''''''''''''''''''''''''''''
        If Not IsNothing(disp) Then
            myStreamWriter.WriteLine("DISP Diagnostics:")
            myStreamWriter.WriteLine(de & "Error Code:" & de & dispErrorCode)
            myStreamWriter.WriteLine(de & "Largest Decrease in Q:" & de & dispDQ)
            myStreamWriter.WriteLine(de & "%dQ:" & de & _
                                     Format(dispDQ / base(selectedBootBaseRun - 1).qRobust * 100, "0.000000"))
            myStreamWriter.Write(de & "Swaps by Factor:")


            For j = 0 To cfg("numBaseFactors").Value - 1
                myStreamWriter.Write(de & dispSwaps(j))
            Next
            myStreamWriter.WriteLine()
            myStreamWriter.WriteLine()
        End If


        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Write out the factor mapping table
        '''''''''''''''''''''''''''''''''''''''''''''''
        If haveBootResults Then
            ' The header row starts with an empty cell so the factor names sit above the count
            ' columns. Names come from the selected run's row of dtFactorNames when
            ' userFactorNames is set; otherwise the factors are numbered Base Factor 1, 2 and so
            ' on.
            myStreamWriter.WriteLine("BS Mapping:")
            myStreamWriter.Write(de)
            If userFactorNames Then
                For i = 0 To cfg("numBaseFactors").Value - 1
                    myStreamWriter.Write(dtFactorNames.Rows(selectedBootBaseRun - 1)(i) & de)
                Next
            Else
                For i = 0 To cfg("numBaseFactors").Value - 1
                    myStreamWriter.Write("Base Factor " & (i + 1).ToString & de)
                Next
            End If
            myStreamWriter.WriteLine("Unmapped")
            ' Writes one row per bootstrap factor. Cell k counts the runs in which that bootstrap
            ' factor was mapped to base factor k, and r sums those counts for the row.
            For j = 1 To cfg("numBaseFactors").Value
                r = 0
                myStreamWriter.Write("Boot Factor " & j.ToString)
                For k = 1 To cfg("numBaseFactors").Value
                    myStreamWriter.Write(de & bootBaseFactorMatrix(j - 1, k - 1))
                    r = r + bootBaseFactorMatrix(j - 1, k - 1)
                Next
                ' Unmapped is whatever remains of numBootRuns after the mapped counts; with 100
                ' runs and counts of 90, 5 and 0 it prints 5.
                myStreamWriter.Write(de & cfg("numBootRuns").Value - r)
                myStreamWriter.WriteLine()
            Next
            myStreamWriter.WriteLine()
        End If  'have boot results.

        ' Holds the index of the total-variable species among the modeled species. Any negative
        ' result is treated as no total variable, which switches every total below from one
        ' species' value to a sum over all species.
        Dim totVarModSpecie As Integer = LookupModSpeciesName(cfg("totalVar").Value)

        ' Has one row per base factor and one column per value column of the tables: 0 is the base
        ' value, 1 to 5 the BS percentiles, 6 to 8 the BS-DISP 5th/average/95th, and 9 to 11 the
        ' DISP min/average/max. It is filled in the concentration pass and used as the divisor in
        ' the percent-of-total tables.
        Dim totalTotVal(cfg("numBaseFactors").Value - 1, 12) As Single

        ' Concentration tables take their titles from dtFactorNames even when userFactorNames is
        ' off, unlike the mapping header above.
        For i = 0 To cfg("numBaseFactors").Value - 1
            myStreamWriter.WriteLine("Concentrations for " & dtFactorNames.Rows(selectedBootBaseRun - 1)(i) & de & de)
            myStreamWriter.WriteLine("Species" & de & "Base Value" & de & "BS 5th" & de & "BS 25th" & de & _
                                     "BS 50th" & de & "BS 75th" & de & "BS 95th" & de & "BS-DISP 5th" & de & _
                                     "BS-DISP Average" & de & "BS-DISP 95th" & de & _
                                     "DISP Min" & de & "DISP Average" & de & "DISP Max")

            ' Each row writes the species name and base value, then eleven more cells whose order
            ' must match the header; a missing result set still writes its delimiter.
            For j = 0 To numModSpecies - 1
                myStreamWriter.Write(modSpeciesNames(j) & de)
                myStreamWriter.Write(base(selectedBootBaseRun - 1).speciesFactors(j, i) & de)
                ' With a total variable, the column total is simply that species' value,
                ' reassigned identically on every row. Without one, it accumulates across all
                ' species, so values of 3, 5 and 2 give a factor total of 10.
                If totVarModSpecie >= 0 Then
                    totalTotVal(i, 0) = base(selectedBootBaseRun - 1).speciesFactors(totVarModSpecie, i)
                Else
                    totalTotVal(i, 0) += base(selectedBootBaseRun - 1).speciesFactors(j, i)
                End If

                If Not IsNothing(bs) Then 'boot/bootdisp results exist
                    myStreamWriter.Write(bs(0).fifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 1) = bs(0).fifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 1) += bs(0).fifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then 'boot/bootdisp results exist
                    myStreamWriter.Write(bs(0).twentyfifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 2) = bs(0).twentyfifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 2) += bs(0).twentyfifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)


                If Not IsNothing(bs) Then 'boot/bootdisp results exist

                    myStreamWriter.Write(bs(0).fiftiethPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 3) = bs(0).fiftiethPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 3) += bs(0).fiftiethPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then 'boot/bootdisp results exist

                    myStreamWriter.Write(bs(0).seventyfifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 4) = bs(0).seventyfifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 4) += bs(0).seventyfifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then  'boot/bootdisp results exist
                    myStreamWriter.Write(bs(0).ninetyfifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 5) = bs(0).ninetyfifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 5) += bs(0).ninetyfifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    myStreamWriter.Write(bsDisp(0).fifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 6) = bsDisp(0).fifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 6) += bsDisp(0).fifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)


                ' The BS-DISP Average is the midpoint of the 5th and 95th percentiles, not a mean
                ' over runs; percentiles of 2 and 6 give 4.
                If Not IsNothing(bsDisp) Then
                    d3 = 0
                    If totVarModSpecie >= 0 Then
                        d3 = (bsDisp(0).fifthPercentile(totVarModSpecie, i) + bsDisp(0).ninetyfifthPercentile(totVarModSpecie, i)) / 2
                        totalTotVal(i, 7) = d3
                    Else
                        d3 = (bsDisp(0).fifthPercentile(j, i) + bsDisp(0).ninetyfifthPercentile(j, i)) / 2
                        totalTotVal(i, 7) = totalTotVal(i, 7) + d3
                    End If
                    ' d3 is recomputed here because the branch above may have set it from the
                    ' total-variable species. Without this step, the written cell would show that
                    ' species' midpoint instead of species j's.
                    d3 = (bsDisp(0).fifthPercentile(j, i) + bsDisp(0).ninetyfifthPercentile(j, i)) / 2
                    myStreamWriter.Write(d3)
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    myStreamWriter.Write(bsDisp(0).ninetyfifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 8) = bsDisp(0).ninetyfifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 8) += bsDisp(0).ninetyfifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then  'dispersion results exist
                    myStreamWriter.Write(disp(0).fifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 9) = disp(0).fifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 9) += disp(0).fifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)

                ' Here the order is reversed: species j's midpoint is written first, and only then
                ' is d4 replaced by the total-variable midpoint when one exists, so the written
                ' cell holds species j's value.
                If Not IsNothing(disp) Then
                    d4 = (disp(0).fifthPercentile(j, i) + disp(0).ninetyfifthPercentile(j, i)) / 2
                    myStreamWriter.Write(d4)
                    If totVarModSpecie >= 0 Then
                        d4 = (disp(0).fifthPercentile(totVarModSpecie, i) + _
                              disp(0).ninetyfifthPercentile(totVarModSpecie, i)) / 2
                        totalTotVal(i, 10) = d4
                    Else
                        totalTotVal(i, 10) += d4
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then  'dispersion results exist
                    myStreamWriter.Write(disp(0).ninetyfifthPercentile(j, i))
                    If totVarModSpecie >= 0 Then
                        totalTotVal(i, 11) = disp(0).ninetyfifthPercentile(totVarModSpecie, i)
                    Else
                        totalTotVal(i, 11) += disp(0).ninetyfifthPercentile(j, i)
                    End If
                End If
                myStreamWriter.Write(de)
                myStreamWriter.WriteLine()
            Next
            myStreamWriter.WriteLine()
        Next
        myStreamWriter.WriteLine()

        ' Computes the share of each species' base-run amount that falls in each factor: the
        ' species' values across all factors are summed, and each value is expressed as a percent
        ' of that sum.
        Dim percentsumValue(,) As Single
        ReDim percentsumValue(numModSpecies - 1, cfg("numBaseFactors").Value - 1)
        For i = 0 To numModSpecies - 1
            For j = 0 To cfg("numBaseFactors").Value - 1
                basespValue = 0
                For k = 0 To cfg("numBaseFactors").Value - 1
                    basespValue = basespValue + base(selectedBootBaseRun - 1).speciesFactors(i, k)
                Next
                ' A sum that is zero or negative gives 0 instead of a division; factor values of 3
                ' and 1 for a species give 75 and 25.
                If basespValue > 0 Then
                    percentsumValue(i, j) = base(selectedBootBaseRun - 1).speciesFactors(i, j) / basespValue * 100
                Else
                    percentsumValue(i, j) = 0
                End If
            Next
        Next


        ' In these tables the base column comes from percentsumValue, while the percentile columns
        ' come from the percent arrays held with each result set.
        For j = 0 To cfg("numBaseFactors").Value - 1
            myStreamWriter.WriteLine("Percent of Species Sum for " & dtFactorNames.Rows(selectedBootBaseRun - 1)(j) & de & de)
            myStreamWriter.WriteLine("Species" & de & "Base Value" & de & "BS 5th" & de & "BS 25th" & de & _
                                     "BS 50th" & de & "BS 75th" & de & "BS 95th" & de & "BS-DISP 5th" & de & _
                                     "BS-DISP Average" & de & "BS-DISP 95th" & de & _
                                     "DISP Min" & de & "DISP Average" & de & "DISP Max")

            For i = 0 To numModSpecies - 1
                myStreamWriter.Write(modSpeciesNames(i) & de)
                myStreamWriter.Write(percentsumValue(i, j) & de)
                ' BS percent values are written as stored, whereas the BS-DISP and DISP columns
                ' below are multiplied by 100 before writing.
                If Not IsNothing(bs) Then
                    myStreamWriter.Write(bs(0).fifthPercentilePercent(i, j))
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    myStreamWriter.Write(bs(0).twentyfifthPercentilePercent(i, j))
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    myStreamWriter.Write(bs(0).fiftiethPercentilePercent(i, j))
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    myStreamWriter.Write(bs(0).seventyfifthPercentilePercent(i, j))
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    myStreamWriter.Write(bs(0).ninetyfifthPercentilePercent(i, j))
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    myStreamWriter.Write(bsDisp(0).fifthPercentilePercent(i, j) * 100)
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    ' The average is again the midpoint of the 5th and 95th percentiles, scaled by
                    ' 100 after averaging.
                    d4 = (bsDisp(0).fifthPercentilePercent(i, j) + bsDisp(0).ninetyfifthPercentilePercent(i, j)) / 2
                    myStreamWriter.Write(d4 * 100)
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    myStreamWriter.Write(bsDisp(0).ninetyfifthPercentilePercent(i, j) * 100)
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then
                    myStreamWriter.Write(disp(0).fifthPercentilePercent(i, j) * 100)
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then
                    d4 = (disp(0).fifthPercentilePercent(i, j) + disp(0).ninetyfifthPercentilePercent(i, j)) / 2
                    myStreamWriter.Write(d4 * 100)
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then
                    myStreamWriter.Write(disp(0).ninetyfifthPercentilePercent(i, j) * 100)
                End If
                ' Unlike the concentration rows, no delimiter follows the last column, so these
                ' rows have no trailing empty cell.
                myStreamWriter.WriteLine()
            Next
            myStreamWriter.WriteLine()
        Next


        ' In the third set of tables, each value is divided by the matching totalTotVal column.
        ' The result is a percent of the total variable when one exists and a percent of the
        ' factor's species total otherwise, as the title shows.
        For k = 0 To cfg("numBaseFactors").Value - 1

            If totVarModSpecie >= 0 Then
                myStreamWriter.WriteLine("Percent of Total Variable for " & dtFactorNames.Rows(selectedBootBaseRun - 1)(k) & de & de)
            Else
                myStreamWriter.WriteLine("Percent of Factor Total for " & dtFactorNames.Rows(selectedBootBaseRun - 1)(k) & de & de)
            End If

            myStreamWriter.WriteLine("Species" & de & "Base Value" & de & "BS 5th" & de & "BS 25th" & de & _
                                     "BS 50th" & de & "BS 75th" & de & "BS 95th" & de & "BS-DISP 5th" & de & _
                                     "BS-DISP Average" & de & "BS-DISP 95th" & de & _
                                     "DISP Min" & de & "DISP Average" & de & "DISP Max")

            For l = 0 To numModSpecies - 1
                ' d4 is cleared for each row, and every cell below sets it afresh before writing.
                d4 = 0
                myStreamWriter.Write(modSpeciesNames(l) & de)                                       ' Col1 = species name

                ' The total-variable species' own row shows * in each column instead of a
                ' self-ratio; columns of absent result sets stay empty.
                If l = totVarModSpecie Then
                    myStreamWriter.Write("*" & de)
                Else
                    ' Col2 = base run value
                    myStreamWriter.Write(IIf(totalTotVal(k, 0) > 0, base(selectedBootBaseRun - 1).speciesFactors(l, k) / totalTotVal(k, 0) * 100, 0))
                    myStreamWriter.Write(de)
                End If

                If Not IsNothing(bs) Then
                    If l = totVarModSpecie Then                                                     ' Col3 = BS 5th pctile
                        myStreamWriter.Write("*")
                    Else
                        ' Every cell follows the same pattern: the species value over the column
                        ' total, times 100, or 0 when the total is not positive. A total of 200
                        ' and a species value of 50 give 25.
                        d4 = IIf(totalTotVal(k, 1) > 0, bs(0).fifthPercentile(l, k) / totalTotVal(k, 1) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    If l = totVarModSpecie Then                                                    ' Col4 = BS 25th pctile
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 2) > 0, bs(0).twentyfifthPercentile(l, k) / totalTotVal(k, 2) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    If l = totVarModSpecie Then                                                    ' Col5 = BS 50th pctile
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 3) > 0, bs(0).fiftiethPercentile(l, k) / totalTotVal(k, 3) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    If l = totVarModSpecie Then                                                   ' Col6 = BS 75th pctile
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 4) > 0, bs(0).seventyfifthPercentile(l, k) / totalTotVal(k, 4) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bs) Then
                    If l = totVarModSpecie Then                                                  ' Col7 = BS 95th pctile
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 5) > 0, bs(0).ninetyfifthPercentile(l, k) / totalTotVal(k, 5) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    If l = totVarModSpecie Then                                                  ' Col8 = BS_DISP 5th pctile
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 6) > 0, bsDisp(0).fifthPercentile(l, k) / totalTotVal(k, 6) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    If l = totVarModSpecie Then                                                   ' Col9 = BS_DISP mean pctile
                        myStreamWriter.Write("*")
                    Else
                        d3 = (bsDisp(0).fifthPercentile(l, k) + bsDisp(0).ninetyfifthPercentile(l, k)) / 2
                        ' The midpoint is divided by column 7, which was itself built from
                        ' midpoints, so the numerator and denominator use the same measure.
                        d4 = IIf(totalTotVal(k, 7) > 0, d3 / totalTotVal(k, 7) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(bsDisp) Then
                    If l = totVarModSpecie Then                                                 ' Col10 = BS_DISP 95th pctile
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 8) > 0, bsDisp(0).ninetyfifthPercentile(l, k) / totalTotVal(k, 8) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then
                    If l = totVarModSpecie Then                                                   ' Col11 = DISP min
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 9) > 0, disp(0).fifthPercentile(l, k) / totalTotVal(k, 9) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then
                    If l = totVarModSpecie Then                                                   ' Col12 = DISP mean
                        myStreamWriter.Write("*")
                    Else
                        d3 = (disp(0).fifthPercentile(l, k) + disp(0).ninetyfifthPercentile(l, k)) / 2
                        ' Likewise, the DISP midpoint is divided by column 10, which was built
                        ' from DISP midpoints.
                        d4 = IIf(totalTotVal(k, 10) > 0, d3 / totalTotVal(k, 10) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                If Not IsNothing(disp) Then
                    If l = totVarModSpecie Then                                                  ' Col13 = DISP max
                        myStreamWriter.Write("*")
                    Else
                        d4 = IIf(totalTotVal(k, 11) > 0, disp(0).ninetyfifthPercentile(l, k) / totalTotVal(k, 11) * 100, 0)
                        myStreamWriter.Write(d4)
                    End If
                End If
                myStreamWriter.Write(de)

                ' Each row ends with a delimiter and then the line break, matching the trailing
                ' empty cell of the concentration tables.
                myStreamWriter.WriteLine()
            Next
            myStreamWriter.WriteLine()
        Next

        Finally
        ' Closing flushes buffered output to disk; it runs whether the tables finished or an
        ' exception stopped them.
        myStreamWriter.Close()
        End Try

    End Sub


End Module
