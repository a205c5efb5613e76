' Writes the regression diagnostics of one or more model runs into a spreadsheet worksheet, and
' provides a helper that formats a value as right-aligned text. The writer reads shared module
' state: the run type, configuration options, species and sample arrays, and flags for IDs, dates
' and bootstrap results. It advances the caller's row cursor, so later output can continue
' directly below what it wrote. Each run written gets a species table of fit statistics and,
' optionally, two listings of large scaled residuals.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Configuration

Partial Module Module1

    ''' <summary>
    ''' Row is passed ByRef and is advanced past every line written, so it must point at the last
    ''' used row on entry. Results must hold at least lastIdx+1 entries, each with per-species
    ''' arrays of length numModSpecies and a residual matrix indexed (time, species).
    ''' </summary>
    Private Sub WriteRegressionDiagnosticsXls(ByRef worksheet2 As Bytescout.Spreadsheet.Worksheet, ByRef results() As baseResultsType, ByRef row As Integer, _
                                              ByVal lastIdx As Integer, ByVal includeScaledResiduals As Boolean)

        Dim colOffset As Integer = 1
        Dim outputAll As Boolean

        ' FPeak and Constrained runs print every run and start the species table in column 0.
        ' Other run types indent it by one column and are filtered below.
        If runType = rnType.Fpeak Or runType = rnType.Constrained Then
            outputAll = True
            colOffset = 0
        Else
            outputAll = False
        End If

        For r = 0 To lastIdx
            ' A run is written when the lowest-Q option is off and there are no bootstrap results,
            ' when its 1-based number equals currentRun, or when outputAll is set. So with the
            ' option on, only the current run appears.
            If (cfg("chkOutputLowestQ").Value = False And haveBootResults = False) OrElse r + 1 = currentRun OrElse outputAll Then

                row = row + 1
                ' Only Base runs get a separate analysis banner in column 0 before the diagnostics
                ' heading. The Constrained label uses constrainedBaseRun rather than r+1, so every
                ' block of a constrained run shows the same number.
                If runType = rnType.Base Then
                    worksheet2.Cell(row, 0).Value = "**** Analysis of Base Run #" & (r + 1) & " ****"
                    row = row + 1
                    worksheet2.Cell(row, colOffset + 0).Value = "Regression diagnostics:"
                ElseIf runType = rnType.Constrained Then
                    worksheet2.Cell(row, colOffset + 0).Value = "Regression diagnostics from Constrained Run #" & constrainedBaseRun
                ElseIf runType = rnType.Fpeak Then
                    worksheet2.Cell(row, colOffset + 0).Value = "Regression diagnostics from FPeak Run #" & (r + 1)
                End If

                ' This row and the next form a two-line header, with "KS Test" above both the Stat
                ' and the P Value columns.
                row = row + 1
                worksheet2.Cell(row, colOffset + 5).Value = "KS Test"
                worksheet2.Cell(row, colOffset + 6).Value = "KS Test"
                row = row + 1
                worksheet2.Cell(row, colOffset + 0).Value = "Species"
                worksheet2.Cell(row, colOffset + 1).Value = "Intercept"
                worksheet2.Cell(row, colOffset + 2).Value = "Slope"
                worksheet2.Cell(row, colOffset + 3).Value = "SE"
                worksheet2.Cell(row, colOffset + 4).Value = "r^2"
                worksheet2.Cell(row, colOffset + 5).Value = "Stat"
                worksheet2.Cell(row, colOffset + 6).Value = "P Value"
                row = row + 1

                ' Writes one row per modeled species, reading each statistic from the parallel
                ' per-species arrays of results(r). The rmse value goes under the SE heading.
                For n = 0 To numModSpecies - 1
                    worksheet2.Cell(row, colOffset + 0).Value = modSpeciesNames(n)
                    worksheet2.Cell(row, colOffset + 1).Value = results(r).intercept(n)
                    worksheet2.Cell(row, colOffset + 2).Value = results(r).slope(n)
                    worksheet2.Cell(row, colOffset + 3).Value = results(r).rmse(n)
                    worksheet2.Cell(row, colOffset + 4).Value = results(r).r2(n)
                    worksheet2.Cell(row, colOffset + 5).Value = results(r).ks(n)
                    worksheet2.Cell(row, colOffset + 6).Value = results(r).p(n)
                    row = row + 1
                Next n

                ' A blank row separates the species table from what follows.
                row = row + 1

                ' Residual tables always start at column 1 regardless of colOffset. A residual is
                ' listed only when its absolute value is strictly greater than 3, so -3.2 appears
                ' but 3.0 does not.
                If includeScaledResiduals Then
                    ' Sample IDs are shown when IDs exist or there are no dates. Dates alone are
                    ' shown only when dates exist without IDs. This gives three layouts: ID plus
                    ' date, ID only, or date only.
                    worksheet2.Cell(row, 0).Value = "Scaled residuals beyond 3 standard deviations " & IIf(haveIDs Or Not haveDates, "(IDs by species):", "(dates by species):")
                    row = row + 1
                    worksheet2.Cell(row, 1).Value = "Species"
                    If haveIDs Or Not haveDates Then
                        If haveDates Then
                            worksheet2.Cell(row, 2).Value = "Sample_ID"
                            worksheet2.Cell(row, 3).Value = "Date_Time"
                            worksheet2.Cell(row, 4).Value = "Residuals"
                        Else
                            worksheet2.Cell(row, 2).Value = "Sample_ID"
                            worksheet2.Cell(row, 3).Value = "Residuals"
                        End If
                    Else
                        worksheet2.Cell(row, 2).Value = "Date_Time"
                        worksheet2.Cell(row, 3).Value = "Residuals"
                    End If
                    row = row + 1

                    For n = 0 To numModSpecies - 1
                        For c = 0 To numModeledTimes - 1
                            If Abs(results(r).scaledResiduals(c, n)) > 3 Then
                                worksheet2.Cell(row, 1).Value = modSpeciesNames(n)
                                If haveIDs Or Not haveDates Then
                                    If haveDates Then
                                        ' Each modSampleIDDT entry must contain " - ", and the
                                        ' text is split at its first occurrence. For "A7 - X"
                                        ' (length 6), IndexOf gives 2, so the left part is "A7"
                                        ' and the right takes 6-2-3=1 character, "X". Without the
                                        ' separator, IndexOf returns -1 and Left fails.
                                        worksheet2.Cell(row, 2).Value = Left(modSampleIDDT(c), modSampleIDDT(c).IndexOf(" - "))
                                        worksheet2.Cell(row, 3).Value = VB.Right(modSampleIDDT(c), modSampleIDDT(c).Length - modSampleIDDT(c).IndexOf(" - ") - 3)
                                        worksheet2.Cell(row, 4).Value = results(r).scaledResiduals(c, n)
                                    Else
                                        worksheet2.Cell(row, 2).Value = modSampleID(c)
                                        worksheet2.Cell(row, 3).Value = results(r).scaledResiduals(c, n)
                                    End If
                                Else
                                    ' In the date-only layout the time is stored as a date-time
                                    ' cell value rather than text.
                                    worksheet2.Cell(row, 2).ValueAsDateTime = modTimes(c)
                                    worksheet2.Cell(row, 3).Value = results(r).scaledResiduals(c, n)
                                End If
                                row = row + 1
                            End If
                        Next c
                    Next n

                    ' The second table lists the same flagged residuals, but the outer loop runs
                    ' over times, so entries are grouped by sample instead of by species.
                    row = row + 1

                    worksheet2.Cell(row, 0).Value = "Scaled residuals beyond 3 standard deviations " & IIf(haveIDs Or Not haveDates, "(species by ID):", "(species by date):")
                    row = row + 1

                    If haveIDs Or Not haveDates Then
                        If haveDates Then
                            worksheet2.Cell(row, 1).Value = "Sample_ID"
                            worksheet2.Cell(row, 2).Value = "Date_Time"
                            worksheet2.Cell(row, 3).Value = "Species"
                            worksheet2.Cell(row, 4).Value = "Residuals"
                        Else
                            worksheet2.Cell(row, 1).Value = "Sample_ID"
                            worksheet2.Cell(row, 2).Value = "Species"
                            worksheet2.Cell(row, 3).Value = "Residuals"
                        End If
                    Else
                        worksheet2.Cell(row, 1).Value = "Date_Time"
                        worksheet2.Cell(row, 2).Value = "Species"
                        worksheet2.Cell(row, 3).Value = "Residuals"
                    End If
                    row = row + 1

                    For c = 0 To numModeledTimes - 1
                        For n = 0 To numModSpecies - 1
                            If Abs(results(r).scaledResiduals(c, n)) > 3 Then
                                If haveIDs Or Not haveDates Then
                                    If haveDates Then
                                        worksheet2.Cell(row, 1).Value = Left(modSampleIDDT(c), modSampleIDDT(c).IndexOf(" - "))
                                        worksheet2.Cell(row, 2).Value = VB.Right(modSampleIDDT(c), modSampleIDDT(c).Length - modSampleIDDT(c).IndexOf(" - ") - 3)
                                        worksheet2.Cell(row, 3).Value = modSpeciesNames(n)
                                        worksheet2.Cell(row, 4).Value = results(r).scaledResiduals(c, n)
                                    Else
                                        worksheet2.Cell(row, 1).Value = modSampleID(c)
                                        worksheet2.Cell(row, 2).Value = modSpeciesNames(n)
                                        worksheet2.Cell(row, 3).Value = results(r).scaledResiduals(c, n)
                                    End If
                                Else
                                    worksheet2.Cell(row, 1).ValueAsDateTime = modTimes(c)
                                    worksheet2.Cell(row, 2).Value = modSpeciesNames(n)
                                    worksheet2.Cell(row, 3).Value = results(r).scaledResiduals(c, n)
                                End If
                                row = row + 1
                            End If
                        Next n
                    Next c
                End If

            End If
        Next r

    End Sub

    ''' <summary>
    ''' Builds a composite format such as "{0:0.00}" and pads it on the left to the given width. For
    ''' "0.00", 8 and 3.14159 the result is "    3.14". Text longer than the width is returned
    ''' unpadded and is not truncated.
    ''' </summary>
    Public Function RightFormat(ByVal formatString As String, ByVal length As Integer, ByVal value As Object) As String
        Return String.Format("{0:" & formatString & "}", value).PadLeft(length)
    End Function

End Module
