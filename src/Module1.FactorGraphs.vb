' Draws the factor-result graphs on the main form's picture boxes and refills the
' residual-analysis species list. The graphs are per-species percentage fingerprints for base,
' Fpeak and constrained runs, a single-factor species profile (or Q/Qexp per species), and a
' factor's contribution time series (or Q/Qexp per sample). Each Update routine reads module-level
' result arrays, picks the species or time window from the zoom state, builds label and value
' arrays, and passes them to a Graphs drawing function. When saveGraph is True the bitmap is
' returned through the ByRef bm argument instead of being shown, so one routine serves both
' display and export. The profile and fingerprint routines also overwrite the shared
' numProfileSpecies as a side effect.
Imports Bytescout.Spreadsheet
Imports System.Reflection
Imports Extreme.Statistics
Imports System.Configuration
Imports System.Xml.XPath
Imports System.Threading.Thread
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Data.OleDb

Partial Module Module1



    ''' <summary>
    ''' Draws the factor fingerprints for base run i, which is 1-based. For each displayed species
    ''' it gives every factor's share of that species' total across factors. If there are no base
    ''' results, or if i is 0, the picture box is cleared and nothing is drawn.
    ''' </summary>
    Sub UpdateFactorFingerprints(ByVal i As Integer, Optional ByVal saveGraph As Boolean = False,
                                 Optional ByRef bm As Bitmap = Nothing)

        ' cntr serves only as a flag: it is set to 1 when there is nothing to draw.
        Dim cntr As Integer = 0
        Dim cntrBaseRun As Integer

        If Not haveBaseResults OrElse i = 0 Then
            cntr = 1
        End If
        If cntr <> 0 Then
            Main.pbxFactorFingerprints.Image = Nothing
            Exit Sub
        End If

        ' base() is 0-based, so run 1 reads base(0).
        i = i - 1 'Base 0

        Dim modSpeciesIndex As Integer
        Dim espStart As Integer
        Dim espEnd As Integer

        ' The zoom bounds are 1-based and inclusive. For example, zoom species 3 to 7 gives
        ' numProfileSpecies = 5, and the loop reads modeled species indexes 2 to 6.
        If zoomModeProfiles Then
            espStart = zoomMinSpecies
            espEnd = zoomMaxSpecies
        Else
            espStart = 1
            espEnd = numModSpecies
        End If

        ' numProfileSpecies is module-level, so other code that reads it sees the width of the
        ' last graph drawn.
        numProfileSpecies = espEnd - espStart + 1

        Dim header(3) As String
        header(0) = "Factor Fingerprints - Run " + (i + 1).ToString
        header(1) = "% Species Concentration"
        header(2) = "% Species Concentration"
        ' header(3) is empty for a converged run; otherwise it carries the non-convergence
        ' caption.
        header(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")

        Dim speciesList(numProfileSpecies - 1) As String
        ' Rows are the displayed species and columns are factors. The column count comes from
        ' cfg("numBaseFactors"), so it must not exceed the factor dimension of speciesFactors.
        Dim speciesPercents(numProfileSpecies - 1, cfg("numBaseFactors").Value - 1) As Single

        Dim speciesCount As Integer
        Dim totConc As Single
        Dim j As Integer
        speciesCount = 0
        For modSpeciesIndex = espStart - 1 To espEnd - 1
            speciesList(speciesCount) = modSpeciesNames(modSpeciesIndex)
            totConc = 0.0F
            For j = 0 To cfg("numBaseFactors").Value - 1
                totConc = CSng(totConc + base(i).speciesFactors(modSpeciesIndex, j))
            Next

            For j = 0 To cfg("numBaseFactors").Value - 1     'Calculate percent concentration of each species to total concentration
                ' Worked example: factor values 2, 6 and 12 total 20, giving 10%, 30% and 60%. A
                ' species whose factors sum to zero or less gets all zeros rather than a division
                ' by zero.
                If totConc > 0.0F Then
                    speciesPercents(speciesCount, j) = CSng(base(i).speciesFactors(modSpeciesIndex, j) / totConc * 100.0)
                Else
                    speciesPercents(speciesCount, j) = 0.0F
                End If
            Next

            speciesCount += 1

        Next

        Dim rowNames(cfg("numBaseFactors").Value - 1) As String
        For cntrBaseRun = 0 To cfg("numBaseFactors").Value - 1
            ' Legend names come from the dtFactorNames row for currentRun, not from the run index
            ' i passed in.
            rowNames(cntrBaseRun) = dtFactorNames.Rows.Item(currentRun - 1).Item(cntrBaseRun)
        Next


        ' Both branches size the bitmap to the picture box, so a saved image has the same
        ' dimensions as the on-screen one.
        If saveGraph Then
            bm = Graphs.DrawFactorFingerprintGraph(header, "Species", speciesList, "% Species Concentration", speciesPercents, 0.0F, 100.0F, rowNames, factorColors, Main.pbxFactorFingerprints.Width, Main.pbxFactorFingerprints.Height)
        Else
            Main.pbxFactorFingerprints.Image = Graphs.DrawFactorFingerprintGraph(header, "Species", speciesList, "% Species Concentration", speciesPercents, 0.0F, 100.0F, rowNames, factorColors, Main.pbxFactorFingerprints.Width, Main.pbxFactorFingerprints.Height)
        End If

    End Sub

    ''' <summary>
    ''' Draws the same percentage fingerprint from the Fpeak results. i is 1-based and selects both
    ''' the Fpeak value and the result set. Only missing Fpeak results clear the picture box; i = 0
    ''' is not screened here.
    ''' </summary>
    Sub UpdateFpeakFactorFingerprints(ByVal i As Integer, Optional ByVal saveGraph As Boolean = False,
                                      Optional ByRef bm As Bitmap = Nothing)

        If Not haveFpeakResults Then
            Main.pbxFpeakFactorFingerprints.Image = Nothing
            Exit Sub
        End If

        i = i - 1 'Base 0

        Dim modSpeciesIndex As Integer
        Dim espStart As Integer
        Dim espEnd As Integer

        If zoomModeProfiles Then
            espStart = zoomMinSpecies
            espEnd = zoomMaxSpecies
        Else
            espStart = 1
            espEnd = numModSpecies
        End If

        numProfileSpecies = espEnd - espStart + 1

        Dim header(3) As String
        ' After the decrement, valFpeak is indexed with the 1-based value (i + 1), while fpeak()
        ' uses the 0-based i.
        header(0) = "Fpeak Factor Fingerprints - Fpeak = " + (valFpeak(i + 1)).ToString

        header(1) = "% Species Concentration"
        header(2) = "% Species Concentration"
        header(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")

        Dim speciesList(numProfileSpecies - 1) As String
        Dim speciesPercents(numProfileSpecies - 1, cfg("numBaseFactors").Value - 1) As Single
        Dim speciesCount As Integer
        Dim totConc As Single
        Dim j As Integer
        speciesCount = 0
        For modSpeciesIndex = espStart - 1 To espEnd - 1
            speciesList(speciesCount) = modSpeciesNames(modSpeciesIndex)
            totConc = 0.0F
            For j = 0 To cfg("numBaseFactors").Value - 1
                totConc = CSng(totConc + fpeak(i).speciesFactors(modSpeciesIndex, j))
            Next

            For j = 0 To cfg("numBaseFactors").Value - 1     'Calculate percent concentration of each species to total concentration
                ' As in the base routine, a species with a non-positive total gets zero
                ' percentages for every factor.
                If totConc > 0.0F Then
                    speciesPercents(speciesCount, j) = CSng(fpeak(i).speciesFactors(modSpeciesIndex, j) / totConc * 100.0)
                Else
                    speciesPercents(speciesCount, j) = 0.0F
                End If
            Next

            speciesCount += 1

        Next

        Dim rowNames(cfg("numBaseFactors").Value - 1) As String
        For j = 0 To cfg("numBaseFactors").Value - 1
            ' Factor names come from the base run the Fpeak runs were started from, held in
            ' selectedFpeakBaseRun.
            rowNames(j) = CStr(dtFactorNames.Rows.Item(selectedFpeakBaseRun - 1).Item(j))
        Next

        If saveGraph Then
            bm = Graphs.DrawFactorFingerprintGraph(header, "Species", speciesList, "% Species Concentration", speciesPercents, 0.0F, 100.0F, rowNames, factorColors, Main.pbxFpeakFactorFingerprints.Width, Main.pbxFpeakFactorFingerprints.Height)
        Else
            Main.pbxFpeakFactorFingerprints.Image = Graphs.DrawFactorFingerprintGraph(header, "Species", speciesList, "% Species Concentration", speciesPercents, 0.0F, 100.0F, rowNames, factorColors, Main.pbxFpeakFactorFingerprints.Width, Main.pbxFpeakFactorFingerprints.Height)
        End If

    End Sub

    ''' <summary>
    ''' Draws the percentage fingerprint from the constrained results. Unlike the base and Fpeak
    ''' routines, i is used as given with no decrement, so callers pass the index of constrained()
    ''' directly.
    ''' </summary>
    Sub UpdateConstrainedFactorFingerprints(ByVal i As Integer, Optional ByVal saveGraph As Boolean = False,
                                      Optional ByRef bm As Bitmap = Nothing)

        If Not haveConstrainedResults Then
            Main.pbxConstrainedFactorFingerprints.Image = Nothing
            Exit Sub
        End If

        Dim modSpeciesIndex As Integer
        Dim espStart As Integer
        Dim espEnd As Integer

        If zoomModeProfiles Then
            espStart = zoomMinSpecies
            espEnd = zoomMaxSpecies
        Else
            espStart = 1
            espEnd = numModSpecies
        End If

        numProfileSpecies = espEnd - espStart + 1

        Dim header(3) As String
        header(0) = "Constrained Factor Fingerprints"

        header(1) = "% Species Concentration"
        header(2) = "% Species Concentration"
        header(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")

        Dim speciesList(numProfileSpecies - 1) As String
        Dim speciesPercents(numProfileSpecies - 1, cfg("numBaseFactors").Value - 1) As Single
        Dim speciesCount As Integer
        Dim totConc As Single
        Dim j As Integer
        speciesCount = 0
        For modSpeciesIndex = espStart - 1 To espEnd - 1
            speciesList(speciesCount) = modSpeciesNames(modSpeciesIndex)
            totConc = 0.0F
            For j = 0 To cfg("numBaseFactors").Value - 1
                totConc = CSng(totConc + constrained(i).speciesFactors(modSpeciesIndex, j))
            Next

            For j = 0 To cfg("numBaseFactors").Value - 1     'Calculate percent concentration of each species to total concentration
                If totConc > 0.0F Then
                    speciesPercents(speciesCount, j) = CSng(constrained(i).speciesFactors(modSpeciesIndex, j) / totConc * 100.0)
                Else
                    speciesPercents(speciesCount, j) = 0.0F
                End If
            Next

            speciesCount += 1

        Next

        Dim rowNames(cfg("numBaseFactors").Value - 1) As String
        For j = 0 To cfg("numBaseFactors").Value - 1
            ' Factor names come from the dtFactorNames row of the base run the constrained run was
            ' built on.
            rowNames(j) = CStr(dtFactorNames.Rows.Item(constrainedBaseRun - 1).Item(j))
        Next

        If saveGraph Then
            bm = Graphs.DrawFactorFingerprintGraph(header, "Species", speciesList, "% Species Concentration", speciesPercents, 0.0F, 100.0F, rowNames, factorColors, Main.pbxConstrainedFactorFingerprints.Width, Main.pbxConstrainedFactorFingerprints.Height)
        Else
            Main.pbxConstrainedFactorFingerprints.Image = Graphs.DrawFactorFingerprintGraph(header, "Species", speciesList, "% Species Concentration", speciesPercents, 0.0F, 100.0F, rowNames, factorColors, Main.pbxConstrainedFactorFingerprints.Width, Main.pbxConstrainedFactorFingerprints.Height)
        End If

    End Sub

    ''' <summary>
    ''' Draws one factor's species profile, where i is the run and j the factor, both 1-based. When
    ''' showQQexp is set, it draws per-species Q/Qexp for run i instead and ignores the factor. If
    ''' results are missing or either index is 0, the picture box is cleared.
    ''' </summary>
    Sub UpdateFactorProfileGraph(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        Dim cntr As Integer

        Dim j2 As Integer

        If Not haveBaseResults OrElse i = 0 OrElse j = 0 Then
            cntr = 1
        End If
        If cntr <> 0 Then
            Main.pbxSpeciesProfile.Image = Nothing
            Exit Sub
        End If

        i = i - 1
        j = j - 1

        Dim modSpeciesIndex As Integer

        Dim espStart As Integer
        Dim espEnd As Integer

        If zoomModeProfiles Then
            espStart = zoomMinSpecies
            espEnd = zoomMaxSpecies
        Else
            espStart = 1
            espEnd = numModSpecies
        End If

        numProfileSpecies = espEnd - espStart + 1


        Dim header(4) As String
        ' In Q/Qexp mode header(4) is left empty because no single factor is shown. Otherwise it
        ' holds the factor name from the currentRun row.
        If showQQexp Then
            header(0) = "Q/Qexp - Run " + (i + 1).ToString
            header(1) = "Q/Qexp"
            header(2) = "Q/Qexp"
            header(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            header(4) = ""
        Else
            header(0) = "Factor Profile - Run " + (i + 1).ToString
            header(1) = "% of Species"
            header(2) = "Conc. of Species"
            header(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            header(4) = dtFactorNames.Rows.Item(currentRun - 1).Item(j)
        End If

        Dim speciesList(numProfileSpecies - 1) As String
        Dim speciesConcs(numProfileSpecies - 1) As Double
        Dim speciesPercents(numProfileSpecies - 1) As Double
        Dim speciesCount As Integer

        speciesCount = 0
        For modSpeciesIndex = espStart - 1 To espEnd - 1
            speciesList(speciesCount) = modSpeciesNames(modSpeciesIndex)
            ' In Q/Qexp mode only speciesConcs is filled, and speciesPercents stays at its default
            ' zeros.
            If showQQexp Then
                speciesConcs(speciesCount) = base(i).qQexpSpecies(modSpeciesIndex)
            Else
                speciesConcs(speciesCount) = base(i).speciesFactors(modSpeciesIndex, j)
                Dim totConc As Double = 0.0
                For j2 = 0 To cfg("numBaseFactors").Value - 1
                    totConc += base(i).speciesFactors(modSpeciesIndex, j2)
                Next
                ' This is factor j's share of the species total. For example, 3 out of a total of
                ' 12 gives 25%.
                If totConc > 0.0 Then
                    speciesPercents(speciesCount) = base(i).speciesFactors(modSpeciesIndex, j) / totConc * 100
                Else
                    speciesPercents(speciesCount) = 0.0
                End If

            End If
            speciesCount += 1
        Next

        ' Static locals keep their values between calls, and Qmax = -999 marks that no axis range
        ' has been computed yet. Outside zoom mode the range is recomputed on every call. In zoom
        ' mode the first computed range is kept, so zooming does not rescale the axis. Qstep and
        ' GraphPercent are never changed, so every call passes 0 and 100.
        Static Qmin As Double = 0.0
        Static Qmax As Double = -999.0
        Static Qstep As Double = 0.0
        Static GraphPercent As Double = 100.0
        If zoomModeProfiles = False OrElse Qmax = -999.0 Then
            Dim Xv As New Extreme.Statistics.NumericalVariable("y", speciesConcs)
            If showQQexp Then
                ' The Q/Qexp axis is padded 10% above the maximum. The concentration axis is
                ' padded 50%, so a maximum of 4 gives an axis top of 6.
                Qmax = Stats.Max(Xv)
                Qmax = Qmax * 1.1
            Else
                Qmin = Stats.Min(Xv)
                Qmax = Stats.Max(Xv)
                Qmax = Qmax * 1.5
            End If
        End If

        If saveGraph Then
            If showQQexp Then
                ' The Q/Qexp graph always starts its axis at 0; Qmin is used only for the
                ' concentration graph.
                bm = Graphs.DrawFingerprintGraph(header, "Species", speciesList, "Q/Qexp", speciesConcs, 0.0, Qmax, "Q/Qexp", speciesPercents, Qstep, GraphPercent, Main.pbxSpeciesProfile.Width, Main.pbxSpeciesProfile.Height, Nothing, Nothing)
            Else
                bm = Graphs.DrawFingerprintGraph(header, "Species", speciesList, "Conc. of Species", speciesConcs, Qmin, Qmax, "% of Species", speciesPercents, Qstep, GraphPercent, Main.pbxSpeciesProfile.Width, Main.pbxSpeciesProfile.Height, Nothing, Nothing)
            End If
        Else
            If showQQexp Then
                Main.pbxSpeciesProfile.Image = Graphs.DrawFingerprintGraph(header, "Species", speciesList, "Q/Qexp", speciesConcs, 0.0, Qmax, "Q/Qexp", speciesPercents, Qstep, GraphPercent, Main.pbxSpeciesProfile.Width, Main.pbxSpeciesProfile.Height, Nothing, Nothing)
            Else
                Main.pbxSpeciesProfile.Image = Graphs.DrawFingerprintGraph(header, "Species", speciesList, "Conc. of Species", speciesConcs, Qmin, Qmax, "% of Species", speciesPercents, Qstep, GraphPercent, Main.pbxSpeciesProfile.Width, Main.pbxSpeciesProfile.Height, Nothing, Nothing)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws factor j's value for every modeled sample of run i, both 1-based. Depending on the
    ''' flags, the value is a normalized contribution, a mass concentration, or per-sample Q/Qexp.
    ''' Missing results, or a 0 index, clear the picture box.
    ''' </summary>
    Sub UpdateFactorContributionsGraph(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False,
                                       Optional ByRef bm As Bitmap = Nothing)

        Dim cntr As Integer

        If Not haveBaseResults OrElse i = 0 OrElse j = 0 Then
            cntr = 1
        End If
        If cntr <> 0 Then
            Main.pbxFactorContributions.Image = Nothing
            Exit Sub
        End If

        Dim header(4) As String
        If showQQexp Then
            ' The headers are built before the decrement, so i.ToString already shows the 1-based
            ' run number.
            header(0) = "Q/Qexp - Run " + i.ToString
            header(1) = "Q/Qexp"
            header(2) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            header(3) = ""
            header(4) = dtFactorNames.Rows.Item(currentRun - 1).Item(j - 1)
        Else
            If useMassUnits Then
                header(0) = "Factor Concentrations - Run " + i.ToString
                header(1) = "Concentrations"
                header(2) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
                header(3) = ""
                header(4) = dtFactorNames.Rows.Item(currentRun - 1).Item(j - 1)
            Else
                header(0) = "Factor Contributions - Run " + i.ToString
                header(1) = "Contributions (Average = 1)"
                header(2) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
                header(3) = ""
                header(4) = dtFactorNames.Rows.Item(currentRun - 1).Item(j - 1)
            End If
        End If

        ' By default the time window runs from the first to the last modeled time, so
        ' numModeledTimes must be at least 1 and within the length of modTimes. Zoom mode replaces
        ' the window with zoomMinTime and zoomMaxTime.
        Dim gtimes As Date() = modTimes
        Dim gidnt As String = ""
        Dim gstart As Date = gtimes(0)
        Dim gend As Date = gtimes(numModeledTimes - 1)

        If zoomMode Then
            gstart = zoomMinTime
            gend = zoomMaxTime
        End If

        ' gobs holds a single series (samples by 1 column), so the label, legend, show and marker
        ' arrays each have one element.
        Dim gobs(numModeledTimes - 1, 0) As Double
        ' The starting value of -99999 makes the first sample replace it as the running maximum.
        Dim maxVal As Double = -99999
        Dim Glab(0) As String

        Dim colors(1) As System.Drawing.Color
        colors(0) = System.Drawing.Color.Blue
        colors(1) = System.Drawing.Color.Blue

        Dim lg(0) As Boolean
        lg(0) = True

        Dim sh(0) As Boolean
        sh(0) = True

        Dim mk(0) As Boolean
        mk(0) = True

        ' numPoints ends as 8640 (1440 × 6) and is passed unchanged to DrawTimeSeriesGraph.
        Dim numPoints As Integer = 1440
        numPoints *= 6

        ' ReDim without Preserve discards the previous contents of the shared currentGraphData and
        ' sizes it to one slot per modeled time. This routine does not fill it.
        ReDim currentGraphData(gtimes.Length - 1)

        Dim cntrSpeciesFromTotVar As Integer = 0

        i = i - 1
        j = j - 1

        Dim graphFlag(numModeledTimes - 1) As Boolean

        Dim totVarFound As Boolean = False
        ' A total variable only matters in mass-unit mode. It determines both the axis units and
        ' the scaling of each sample below.
        If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
            totVarFound = True
        End If
        'following code labels the y-axis

        Dim cntrSampCtr As Integer

        If totVarFound Then
            If haveUnits Then
                ' LookupSpeciesName indexes the full species array to get the units. The
                ' per-sample scaling instead uses LookupModSpeciesName, which indexes the modeled
                ' species in speciesFactors.
                cntrSpeciesFromTotVar = LookupSpeciesName(cfg("totalVar").Value)
                Glab(0) = "Concentrations" & " (" & species(cntrSpeciesFromTotVar).units & ")"
            Else
                Glab(0) = "Concentrations"
            End If
        ElseIf useMassUnits Then
            Glab(0) = "Concentrations"
        Else
            Glab(0) = "Normalized Contributions"
        End If

        ' Q/Qexp mode replaces the axis label chosen above, whatever the unit settings.
        If showQQexp Then
            Glab(0) = "Q/Qexp"
        End If
        For cntrSampCtr = 0 To numModeledTimes - 1

            If showQQexp Then
                gobs(cntrSampCtr, 0) = base(i).qQexpSamples(cntrSampCtr)
            Else
                ' With a total variable, the contribution is multiplied by that species' value in
                ' the factor profile; for example, 1.2 × 5.0 gives 6.0. Without one, it is scaled
                ' by the factor's summed species mass. In non-mass mode the raw contribution is
                ' plotted.
                If useMassUnits AndAlso cfg("totalVar").Value <> "" Then
                    cntrSpeciesFromTotVar = LookupModSpeciesName(cfg("totalVar").Value)
                    gobs(cntrSampCtr, 0) =
                        base(i).timeFactors(cntrSampCtr, j) *
                        base(i).speciesFactors(cntrSpeciesFromTotVar, j)
                ElseIf useMassUnits AndAlso cfg("totalVar").Value = "" Then
                    gobs(cntrSampCtr, 0) = base(i).timeFactors(cntrSampCtr, j) * base(i).sumOfAllSpeciesMass(j)
                Else
                    gobs(cntrSampCtr, 0) = base(i).timeFactors(cntrSampCtr, j)
                End If
            End If

            If gobs(cntrSampCtr, 0) > maxVal Then
                maxVal = gobs(cntrSampCtr, 0)
            End If
            ' Every sample is flagged for drawing; no sample is excluded here.
            graphFlag(cntrSampCtr) = True
        Next
        ' The axis top is 10% above the largest plotted value, and the axis bottom is fixed at 0.
        maxVal = maxVal * 1.1

        If saveGraph Then
            ' The same label and 0-to-maxVal range are passed for both axes.
            bm = Graphs.DrawTimeSeriesGraph(header, gtimes, gidnt, gstart, gend, graphFlag, selSample, numPoints, gobs, Glab, colors,
                                        Glab(0), 0, maxVal, Glab(0), 0, maxVal, lg, sh, mk,
                                        Main.pbxFactorContributions.Width, Main.pbxFactorContributions.Height, False)
        Else
            Main.pbxFactorContributions.Image = Graphs.DrawTimeSeriesGraph(header, gtimes, gidnt, gstart, gend, graphFlag, selSample, numPoints, gobs, Glab, colors,
                                                Glab(0), 0, maxVal, Glab(0), 0, maxVal, lg, sh, mk,
                                                Main.pbxFactorContributions.Width, Main.pbxFactorContributions.Height, False)
            ' pointBox is reset only when drawing to the screen, not when exporting a bitmap.
            pointBox = False
        End If


    End Sub

    ''' <summary>
    ''' Fills the residual-analysis species list with the modeled species in model order. It then
    ''' appends one extra entry at index numModSpecies for the sum of all species. Setting
    ''' SelectedIndex to 0 selects the first species and raises the list's SelectedIndexChanged
    ''' event.
    ''' </summary>
    Sub UpdateResidualAnalysisSpeciesList()

        Main.lstSpecies.Items.Clear()
        Dim cntr As Integer
        For cntr = 0 To numModSpecies - 1
            Main.lstSpecies.Items.Add(modSpeciesNames(cntr))
        Next
        Main.lstSpecies.Items.Add("Calculated Sum of All Species")
        Main.lstSpecies.SelectedIndex = 0

    End Sub

End Module
