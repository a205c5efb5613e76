' Formats model results and input-data status for the user: it writes per-run regression
' diagnostics and large scaled residuals to an open writer, builds the data-exceptions text box,
' and refills the run and factor pickers on the aggregate-contribution toolstrip. All three
' methods read shared module state rather than parameters, such as the output file type, run type,
' the haveIDs/haveDates/haveTimes flags, species and sample arrays, the cfg settings and the
' 1-based currentRun. The diagnostics writer needs a results array with at least lastIdx+1
' entries, each holding per-species statistics and a residual matrix indexed (time, species).
Imports System.IO
Imports System.Configuration

Partial Module Module1

#Region "Declarations"

#End Region


    ''' <summary>
    ''' Writes one diagnostics block per selected run k from 0 to lastIdx, followed optionally by
    ''' two listings of the same large residuals: first grouped by species, then grouped by sample.
    ''' </summary>
    Private Sub WriteRegressionDiagnosticsTxt(ByRef sw As StreamWriter, ByRef results() As baseResultsType, ByVal lastIdx As Integer, ByVal includeScaledResiduals As Boolean)
        'regression diagnostics
        'intercept (unitless ideal case is 0)
        'slope (unitless ideal case is 1)
        'SE
        'r2
        'ks
        'p
        Dim delim As String = vbTab
        Dim extension As String = "txt"

        ' XLS and XLSX keep the tab delimiter. The extension value is only compared later, in IIf
        ' calls whose two branches both yield delim.
        Select Case outputFileType
            Case FileType.CSV
                delim = ","
                extension = "csv"
            Case FileType.TXT
                delim = vbTab
                extension = "txt"
            Case FileType.XLS
                extension = "xls"
            Case FileType.XLSX
                extension = "xlsx"
        End Select

        Dim startFactor As Integer
        ' startFactor exists only to set regressionDiagnosticsDone, so FPeak and Constrained runs
        ' let every k through the filter below.
        If runType = rnType.Fpeak Or runType = rnType.Constrained Then
            startFactor = 1
        Else
            startFactor = 0
        End If

        Dim regressionDiagnosticsDone As Boolean

        If startFactor = 1 Then
            regressionDiagnosticsDone = True
        Else
            regressionDiagnosticsDone = False
        End If

        Dim k As Integer
        Dim i, s, nt As Integer
        For k = 0 To lastIdx
            ' A run is written if lowest-Q output is off and there are no bootstrap results, or if
            ' it is the current run, or if the run type is FPeak/Constrained. For example, with
            ' lastIdx=4, currentRun=3, lowest-Q on and a base run, only k=2 is written.
            If CBool(cfg("chkOutputLowestQ").Value) = False AndAlso haveBootResults = False Then

            ElseIf k + 1 = currentRun Then

            ElseIf regressionDiagnosticsDone = True Then

            Else : Continue For
            End If

            sw.WriteLine()
            If runType = rnType.Fpeak Then
                sw.WriteLine("Regression diagnostics from FPeak Run #" & (k + 1))
            ElseIf runType = rnType.Constrained Then
                ' Constrained output labels the block with constrainedBaseRun rather than k+1.
                sw.WriteLine("Regression diagnostics from " & "Constrained Base Run #" & constrainedBaseRun)
            Else
                sw.WriteLine("**** Analysis of Base Run #" & (k + 1) & " ****")
                sw.WriteLine()
                sw.WriteLine("Regression diagnostics:")
            End If
            ' Five leading delimiters leave the Species through r^2 columns empty, so "KS Test"
            ' sits above the Stat and P Value columns.
            sw.WriteLine("                       " & delim & delim & delim & delim & delim & "KS Test" & delim & "KS Test")
            If outputFileType = FileType.TXT Then
                sw.WriteLine("Species " & delim & "Intercept" & delim & "Slope" & delim & "SE" & delim & "r^2" & delim & "Stat" & delim & "P Value")
            Else
                sw.WriteLine("Species                " & delim & "Intercept" & delim & "Slope" & delim & "SE" & delim & "r^2" & delim & "Stat" & delim & "P Value")
            End If

            ' One row per modeled species with every value at two decimals. The SE column is
            ' filled from the rmse array.
            For i = 0 To numModSpecies - 1
                sw.Write(modSpeciesNames(i) & delim)
                sw.Write("        " & String.Format("{0:F2}", results(k).intercept(i)) + "       " & delim)
                sw.Write(String.Format("{0:F2}", results(k).slope(i)) & delim)
                sw.Write(String.Format("{0:F2}", results(k).rmse(i)) & delim)
                sw.Write(String.Format("{0:F2}", results(k).r2(i)) & delim)
                sw.Write(String.Format("{0:F2}", results(k).ks(i)) & delim)
                sw.WriteLine(String.Format("{0:F2}", results(k).p(i)))
            Next i

            sw.WriteLine()
            'output the residuals
            If includeScaledResiduals Then
                ' Samples are labelled by ID when IDs exist or when there are no dates. Otherwise
                ' they are labelled by date, and the column header below follows the same rule.
                sw.WriteLine("Scaled residuals beyond 3 standard deviations " & IIf(haveIDs Or haveDates = False, "(IDs by species):", "(dates by species):"))
                sw.WriteLine("Species" & delim & IIf(haveIDs Or haveDates = False, IIf(haveDates, "IDs" & delim & "Dates", "IDs"), "Dates") & IIf(extension = "txt", delim, delim) & "       Residuals")
                For s = 0 To numModSpecies - 1
                    For nt = 0 To numModeledTimes - 1
                        ' The test is strict, so a residual of exactly ±3 is not listed, while
                        ' -3.2 is.
                        If Math.Abs(results(k).scaledResiduals(nt, s)) > 3 Then
                            sw.Write(modSpeciesNames(s))
                            If haveIDs Or haveDates = False Then
                                If haveDates Then
                                    ' The combined ID/date string is split at the first " - ". For
                                    ' "A7 - X", IndexOf gives 2, Left keeps "A7", and Right keeps
                                    ' 6-2-3=1 character, "X". The 3 removes the separator itself.
                                    sw.Write(delim & Left(modSampleIDDT(nt), modSampleIDDT(nt).IndexOf(" - ")) & delim & Right(modSampleIDDT(nt), modSampleIDDT(nt).Length - modSampleIDDT(nt).IndexOf(" - ") - 3) & delim)
                                Else
                                    sw.Write(delim & modSampleID(nt).PadRight(25) & delim)
                                End If
                            Else
                                If haveTimes Then
                                    ' Dates include the time part only when the input had times.
                                    ' Padding to 25 keeps the residual column aligned.
                                    sw.Write(delim & Format(modTimes(nt), dateFormat & " " & timeFormat).PadRight(25) & delim)
                                Else
                                    sw.Write(delim & Format(modTimes(nt), dateFormat).PadRight(25) & delim)
                                End If
                            End If
                            ' {0,8:F5} gives five decimals right-aligned in 8 characters, and
                            ' PadLeft then widens this to 12. For example, -3.41 becomes
                            ' "-3.41000" with four leading spaces.
                            sw.WriteLine(String.Format("{0,8:F5}", results(k).scaledResiduals(nt, s)).PadLeft(12))
                        End If
                    Next
                Next
                sw.WriteLine()
                ' Same threshold and residuals as above, but iterated sample-major, so each
                ' sample's flagged species appear together.
                sw.WriteLine("Scaled residuals beyond 3 standard deviations " & IIf(haveIDs Or haveDates = False, "(species by ID):", "(species by date):"))
                sw.WriteLine(IIf(haveIDs Or haveDates = False, IIf(haveDates, "IDs" & delim & "Dates", "IDs"), "Dates") & IIf(extension = "txt", delim, delim) & "Species" & IIf(extension = "txt", delim & delim, delim) & "   Residuals")
                For nt = 0 To numModeledTimes - 1
                    For s = 0 To numModSpecies - 1
                        If Math.Abs(results(k).scaledResiduals(nt, s)) > 3 Then
                            If haveIDs Or haveDates = False Then
                                If haveDates Then
                                    sw.Write(Left(modSampleIDDT(nt), modSampleIDDT(nt).IndexOf(" - ")) & delim & Right(modSampleIDDT(nt), modSampleIDDT(nt).Length - modSampleIDDT(nt).IndexOf(" - ") - 3) & delim)
                                Else
                                    sw.Write(modSampleID(nt).PadRight(25) & delim)
                                End If
                            Else
                                If haveTimes Then
                                    sw.Write(Format(modTimes(nt), dateFormat & " " & timeFormat) & delim)
                                Else
                                    sw.Write(Format(modTimes(nt), dateFormat) & delim)
                                End If
                            End If
                            sw.Write(modSpeciesNames(s).PadRight(25) & delim)
                            sw.WriteLine(String.Format("{0,8:F5}", results(k).scaledResiduals(nt, s)).PadLeft(12))
                        End If
                    Next
                Next
            End If
        Next k
    End Sub


    ''' <summary>
    ''' Rebuilds the whole report as a single string and assigns it to the text box once at the end.
    ''' </summary>
    Public Sub UpdateDataExceptionsTab()

        Dim s As String = ""
        Main.txtDataExceptions.Clear()

        s = s & "Input Data Exceptions:" & vbCrLf & vbCrLf

        s = s & "Weak Species" & vbCrLf & vbCrLf
        ' Species are listed by category in species-array order, weak first and then bad. A
        ' species that is neither appears in no section.
        For i As Integer = 0 To species.Length - 1
            If species(i).category = DORRINIX.Module1.speciesCategory.weak Then
                s = s & species(i).Name & vbCrLf
            End If
        Next
        s = s & vbCrLf
        s = s & "Bad Species" & vbCrLf & vbCrLf
        For i As Integer = 0 To species.Length - 1
            If species(i).category = DORRINIX.Module1.speciesCategory.bad Then
                s = s & species(i).Name & vbCrLf
            End If
        Next
        'samples excluded by user
        s = s & vbCrLf
        s = s & "User-Excluded Samples" & vbCrLf & vbCrLf
        ' A sample is user-excluded when modSample(i) is False. The loop runs over allTimes, so
        ' modSample, sampleID and sampleDT must be at least that long.
        For i As Integer = 0 To allTimes.Length - 1
            If modSample(i) = False Then
                If haveIDs Or haveDates = False Then
                    s = s & sampleID(i) & vbTab
                End If
                ' With both IDs and dates, the date comes from sampleDT. With dates only it comes
                ' from allTimes. With IDs only, just the ID and a tab are written.
                If haveDates And haveIDs Then
                    If haveTimes Then
                        s = s & Format(sampleDT(i), dateFormat & " " & timeFormat)
                    Else
                        s = s & Format(sampleDT(i), dateFormat)
                    End If
                Else
                    If haveDates Then
                        If haveTimes Then
                            s = s & Format(allTimes(i), dateFormat & " " & timeFormat)
                        Else
                            s = s & Format(allTimes(i), dateFormat)
                        End If
                    End If
                End If
                s = s & vbCrLf
            End If
        Next
        ' Unchecked sites in the site list are appended to the same user-excluded section, one per
        ' line.
        For i As Integer = 0 To Main.SelectedSiteListBox.Items.Count - 1
            If Main.SelectedSiteListBox.GetItemChecked(i) = False Then
                s = s & Main.SelectedSiteListBox.Items(i).ToString
                s = s & vbCrLf
            End If
        Next

        s = s & vbCrLf
        ' Exactly one missing-value section is written. If missing-value samples are excluded,
        ' whole samples flagged in mvSample are listed. Otherwise every individual missing cell in
        ' mv is listed, one line per sample/species pair.
        If excludeMVSamples Then
            s = s & "Samples Excluded Due to Missing Values" & vbCrLf & vbCrLf
            For i As Integer = 0 To allTimes.Length - 1
                If mvSample(i) Then
                    If haveIDs Or haveDates = False Then
                        s = s & sampleID(i) & vbTab
                    End If
                    If haveDates And haveIDs Then
                        If haveTimes Then
                            s = s & Format(sampleDT(i), dateFormat & " " & timeFormat)
                        Else
                            s = s & Format(sampleDT(i), dateFormat)
                        End If
                    Else
                        If haveDates Then
                            If haveTimes Then
                                s = s & Format(allTimes(i), dateFormat & " " & timeFormat)
                            Else
                                s = s & Format(allTimes(i), dateFormat)
                            End If
                        End If
                    End If
                    s = s & vbCrLf
                End If
            Next
            s = s & vbCrLf
        Else
            s = s & "Missing Values Replaced by Species Median" & vbCrLf & vbCrLf
            For i As Integer = 0 To allTimes.Length - 1
                For j As Integer = 0 To species.Length - 1
                    If mv(i, j) Then
                        If haveIDs Or haveDates = False Then
                            s = s & sampleID(i) & vbTab
                        End If
                        If haveDates And haveIDs Then
                            If haveTimes Then
                                s = s & Format(sampleDT(i), dateFormat & " " & timeFormat)
                            Else
                                s = s & Format(sampleDT(i), dateFormat)
                            End If
                        Else
                            If haveDates Then
                                If haveTimes Then
                                    s = s & Format(allTimes(i), dateFormat & " " & timeFormat)
                                Else
                                    s = s & Format(allTimes(i), dateFormat)
                                End If
                            End If
                        End If
                        ' Naming the species lets a sample with several missing cells appear once
                        ' per affected species.
                        s = s & vbTab & species(j).Name

                        s = s & vbCrLf
                    End If
                Next
            Next
            s = s & vbCrLf
        End If

        Main.txtDataExceptions.Text = s

    End Sub

    ''' <summary>
    ''' Fills the run and factor combo boxes from the configured counts and preselects the current
    ''' run and factor.
    ''' </summary>
    Public Sub UpdateAggregateContribTab()
        Main.tspAggContribs.BringToFront()
        Main.tscbACRuns.Items.Clear()
        Dim i As Integer
        For i = 1 To CInt(cfg("numBaseRuns").Value)
            Main.tscbACRuns.Items.Add("Run " & i.ToString)
        Next
        ' currentRun is 1-based, so it must lie between 1 and numBaseRuns for this index to be
        ' valid.
        Main.tscbACRuns.SelectedIndex = currentRun - 1

        Main.tscbACFactors.Items.Clear()
        Dim j As Integer
        For j = 1 To CInt(cfg("numBaseFactors").Value)
            ' Factor names come from the current run's row of dtFactorNames, columns 0 to
            ' numBaseFactors-1. That table therefore needs a row for the current run and at least
            ' that many columns.
            Main.tscbACFactors.Items.Add(dtFactorNames.Rows(currentRun - 1).Item(j - 1))
        Next
        ' currentFactor is 1-based like currentRun and must not exceed numBaseFactors.
        Main.tscbACFactors.SelectedIndex = currentFactor - 1
    End Sub

End Module
