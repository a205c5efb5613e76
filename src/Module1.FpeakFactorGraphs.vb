' Draws the Fpeak and constrained result graphs: species profiles that show a rotated or
' constrained run next to its base run, and a time series of one factor's contributions in the
' Fpeak and base runs. Each routine takes one-based run and factor selections, treats a zero
' selection as nothing chosen and clears its picture box, then switches to zero-based indexing. It
' fills parallel arrays over the species or time range, narrowed by the zoom bounds when zoom is
' on, and passes them to DrawFingerprintGraph or DrawTimeSeriesGraph. With saveGraph set, the
' image is returned through the ByRef bitmap and the picture box is left as it was. The profile
' routines keep their axis limits in Static locals, so a zoomed redraw reuses the limits from an
' earlier call.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient
Imports Bytescout.Spreadsheet

Partial Module Module1

    '** Zoom times variables

    ' the number of species shown in a profile graph

    ' the number of modeled species
    ' the name of each modeled species

    ' indicates which samples are included in the analysis

    '*** options for factor profiles

    Public Sub UpdateFpFactorProfileGraph(i As Integer, j As Integer, Optional saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)


        ' A zero for either selection means nothing is chosen, so the old image is removed and
        ' nothing is drawn.
        If (Not haveFpeakResults) OrElse (i = 0) Or (j = 0) Then
            Main.pbxFpeakSpeciesProfile.Image = Nothing
            Exit Sub

        End If


        ' From here on fpeak(i) and column j are zero-based, so valFpeak is read at i + 1 to reach
        ' the entry for the caller's one-based i.
        i -= 1 ' change to zero-based indexing
        j -= 1 ' change to zero-based indexing

        Dim s1 As Integer
        Dim s2 As Integer

        Dim string1() As String
        Dim string2() As String
        Dim apfp() As Double
        Dim apmod() As Double
        Dim pctfp() As Double
        Dim pctmod() As Double


        ' s1 and s2 are one-based inclusive species numbers; for example, zoom bounds 3 to 7 give
        ' numProfileSpecies = 5 and loop indices 2 to 6.
        If zoomModeProfiles Then

            s1 = zoomMinSpecies

            s2 = zoomMaxSpecies

        Else

            s1 = 1

            s2 = numModSpecies

        End If

        ' numProfileSpecies is not local, so each call overwrites it with the count drawn here.
        numProfileSpecies = s2 - s1 + 1

        ' Holds the title, the two axis captions, a notice that is empty when the run converged,
        ' and the factor name.
        ReDim string1(4)
        string1(0) = "Fpeak Factor Profile" + " - " + "Fpeak = " + valFpeak(i + 1).ToString
        string1(1) = "% of Species"
        string1(2) = "Conc. of Species"
        string1(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
        ' Factor names are read from the row of the base run that the Fpeak runs came from, at
        ' column j.
        string1(4) = dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(j)

        ReDim string2(numProfileSpecies - 1) ' same for all selected factors or use one factor
        ' The five arrays are parallel and indexed by picount, the position on the graph, not by
        ' the species index.
        ReDim apfp(numProfileSpecies - 1) ' factor profile for each species for a selected factor
        ReDim pctfp(numProfileSpecies - 1) ' percent factor contributionfor each species for a selected factor

        ReDim apmod(numProfileSpecies - 1) ' factor profile for each species for a selected factor
        ReDim pctmod(numProfileSpecies - 1) ' percent factor contributionfor each species for a selected factor

        Dim picount As Integer = 0
        For index = s1 - 1 To s2 - 1
            Dim sum As Double

            string2(picount) = modSpeciesNames(index)

            ' 2-D array of concentrations for the fpeak run selected, the species selected and the factor
            apfp(picount) = fpeak(i).speciesFactors(index, j)

            ' The percentage is factor j's share of the species' total over all factors; for
            ' example, row values 2, 6, 2 with j = 1 give 6 / 10 * 100 = 60. A total that is not
            ' positive gives 0 and avoids dividing by zero.
            sum = 0

            ' The factor count comes from the configuration, so speciesFactors must have at least
            ' that many columns.
            For index2 = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)

                sum += fpeak(i).speciesFactors(index, index2)

            Next index2

            If sum > 0 Then

                pctfp(picount) = fpeak(i).speciesFactors(index, j) / sum * 100

            Else

                pctfp(picount) = 0

            End If

            ' 2-D array of concentrations for the base run that is selected from the dropdown, the species selected and the factor
            apmod(picount) = base(selectedFpeakBaseRun - 1).speciesFactors(index, j)

            ' The same percentage is computed for the base run, so both runs can be drawn side by
            ' side on one scale.
            sum = 0

            For index2 = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)

                sum += base(selectedFpeakBaseRun - 1).speciesFactors(index, index2)

            Next index2

            If sum > 0 Then

                pctmod(picount) = base(selectedFpeakBaseRun - 1).speciesFactors(index, j) / sum * 100

            Else

                pctmod(picount) = 0

            End If

            picount += 1

        Next index

        ' Static locals keep their values across calls and are shared by every run and factor.
        ' -999 marks a maximum that has never been computed, and the percent axis stays fixed at 0
        ' to 100.
        Static pfmin As Double = 0
        Static abpfmax As Double = -999
        Static abmodmax As Double = -999
        Static pcmin As Double = 0
        Static pcmax As Double = 100
        Dim qBase As Extreme.Statistics.NumericalVariable
        Dim qFp As Extreme.Statistics.NumericalVariable
        ' The limits are recomputed on every unzoomed call and on the first call, and kept while
        ' zoomed. The top is the larger of the Fpeak and base maxima times 1.5, so maxima of 4 and
        ' 6 give 9. The minimum comes from the Fpeak values only.
        If Not (zoomModeProfiles) OrElse (abpfmax = -999) Then

            qFp = New Extreme.Statistics.NumericalVariable("y", apfp)
            qBase = New Extreme.Statistics.NumericalVariable("y", apmod)
            pfmin = Extreme.Statistics.Stats.Min(qFp)
            abpfmax = Extreme.Statistics.Stats.Max(qFp)
            abmodmax = Extreme.Statistics.Stats.Max(qBase)
            If abmodmax > abpfmax Then
                abpfmax = abmodmax
            End If

            abpfmax *= 1.5
        End If

        ' A saved graph uses the picture box size, but the bitmap goes to bm and the displayed
        ' image is not replaced.
        If saveGraph = True Then

            bm = DrawFingerprintGraph(string1, "Species", string2, "Conc. of Species", apfp, pfmin, abpfmax, "% of Species", pctfp, pcmin, pcmax, Main.pbxFpeakSpeciesProfile.Width, Main.pbxFpeakSpeciesProfile.Height, apmod, pctmod)


        Else
            Main.pbxFpeakSpeciesProfile.Image = DrawFingerprintGraph(string1, "Species", string2, "Conc. of Species", apfp, pfmin, abpfmax, "% of Species", pctfp, pcmin, pcmax, Main.pbxFpeakSpeciesProfile.Width, Main.pbxFpeakSpeciesProfile.Height, apmod, pctmod)

        End If

    End Sub

    Public Sub UpdateConstrainedFactorProfileGraph(i As Integer, j As Integer, Optional saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        ' Zero for either selection clears the constrained profile picture and stops.
        If (Not haveConstrainedResults) OrElse (i = 0) Or (j = 0) Then
            Main.pbxConstrainedSpeciesProfile.Image = Nothing
            Exit Sub
        End If


        ' Only constrained(0) is ever read; the caller's i matters only for the zero check above.
        i = 0 ' i corresponds to the base run(s) used for the constrained run (always one right now)
        j -= 1 ' change to zero-based indexing

        Dim n As Integer
        Dim m As Integer
        Dim string2() As String
        Dim string1() As String
        Dim apfp() As Double
        Dim apmod() As Double
        Dim pctfp() As Double
        Dim pctmod() As Double


        ' The species range is chosen the same way as for the Fpeak profile: the zoom bounds or
        ' all modeled species.
        If zoomModeProfiles Then

            n = zoomMinSpecies

            m = zoomMaxSpecies
        Else

            n = 1

            m = numModSpecies
        End If


        numProfileSpecies = m - n + 1

        '*******************************************************************************
        '*******************************************************************************

        If showConstrainedQQexp = True Then

            ' In Q/Qexp mode both axis captions read Q/Qexp. The factor name comes from the row of
            ' the base run the constrained run was built from.
            ReDim string1(4)
            string1(0) = "Constrained Factor Profile"
            string1(1) = "Q/Qexp"
            string1(2) = "Q/Qexp"
            string1(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            string1(4) = dtFactorNames.Rows(constrainedBaseRun - 1).Item(j)

        Else

            ReDim string1(4)
            string1(0) = "Constrained Factor Profile"
            string1(1) = "% of Species"
            string1(2) = "Conc. of Species"
            string1(3) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            string1(4) = dtFactorNames.Rows(constrainedBaseRun - 1).Item(j)

        End If

        '*******************************************************************************


        ReDim string2(numProfileSpecies - 1) ' same for all selected factors or use one factor
        ' Arrays that the loop does not fill keep the zeros that ReDim gives them.
        ReDim apfp(numProfileSpecies - 1) ' factor profile for each species for a selected factor
        ReDim pctfp(numProfileSpecies - 1) ' percent factor contributionfor each species for a selected factor
        ReDim apmod(numProfileSpecies - 1) ' factor profile for each species for a selected factor
        ReDim pctmod(numProfileSpecies - 1) ' percent factor contributionfor each species for a selected factor


        Dim picount As Integer = 0
        For index = n - 1 To m - 1
            Dim sum As Double

            string2(picount) = modSpeciesNames(index)

            ' 2-D array of concentrations for the constrained run, the species selected and the factor
            If showConstrainedQQexp = True Then
                ' Q/Qexp mode fills only apfp, with a per-species value that does not depend on
                ' factor j. pctfp, apmod and pctmod stay zero, and the Q/Qexp draw calls leave out
                ' apmod and pctmod.
                apfp(picount) = constrained(i).QQexpSpecies(index)
            Else
                apfp(picount) = constrained(i).speciesFactors(index, j)

                ' The percentage share uses the same rule as the Fpeak profile: a total that is
                ' not positive gives 0.
                sum = 0

                For index2 = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)

                    sum += constrained(i).speciesFactors(index, index2)
                Next index2

                If sum > 0 Then

                    pctfp(picount) = constrained(i).speciesFactors(index, j) / sum * 100

                Else

                    pctfp(picount) = 0

                End If

                ' 2-D array of concentrations for the base run used for the constrained run, the species selected and the factor
                apmod(picount) = base(constrainedBaseRun - 1).speciesFactors(index, j)

                ' Base-run percentages are computed for the overlay drawn beside the constrained
                ' values.
                sum = 0

                For index2 = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    sum += base(constrainedBaseRun - 1).speciesFactors(index, index2)

                Next index2

                If sum > 0 Then

                    pctmod(picount) = base(constrainedBaseRun - 1).speciesFactors(index, j) / sum * 100

                Else

                    pctmod(picount) = 0

                End If

            End If

            picount += 1

        Next index

        ' These statics are separate from the Fpeak profile's, but one set serves both the Q/Qexp
        ' and the concentration display.
        Static pfmin As Double = 0
        Static jpfmax As Double = -999
        Static pcmin As Double = 0
        Static pcmax As Double = 100
        ' In Q/Qexp mode the top is the maximum times 1.1 and the draw call passes 0 as the
        ' minimum. Otherwise it is the constrained run's own maximum times 1.5, without the base
        ' values, so a maximum of 8 gives 12.
        If Not (zoomModeProfiles) OrElse (jpfmax = -999) Then

            Dim q As New Extreme.Statistics.NumericalVariable("y", apfp)

            If showConstrainedQQexp = True Then

                jpfmax = Extreme.Statistics.Stats.Max(q)

                jpfmax *= 1.1

            Else
                pfmin = Extreme.Statistics.Stats.Min(q)
                jpfmax = Extreme.Statistics.Stats.Max(q)

                jpfmax *= 1.5
            End If


        End If

        ' As in the Fpeak profile, saveGraph returns the image through bm instead of showing it.
        If saveGraph = True Then

            '*************************************************************************************
            If showConstrainedQQexp = True Then

                ' pctfp is all zeros in this mode, so the percent series passed here has nothing
                ' in it.
                bm = DrawFingerprintGraph(string1, "Species", string2, "Q/Qexp", apfp, 0, jpfmax, "Q/Qexp", pctfp, pcmin, pcmax, Main.pbxConstrainedSpeciesProfile.Width, Main.pbxConstrainedSpeciesProfile.Height)

            Else

                bm = DrawFingerprintGraph(string1, "Species", string2, "Conc. of Species", apfp, pfmin, jpfmax, "% of Species", pctfp, pcmin, pcmax, Main.pbxConstrainedSpeciesProfile.Width, Main.pbxConstrainedSpeciesProfile.Height, apmod, pctmod)

            End If
            '*************************************************************************************
        Else

            '*************************************************************************************
            If showConstrainedQQexp = True Then

                Main.pbxConstrainedSpeciesProfile.Image = DrawFingerprintGraph(string1, "Species", string2, "Q/Qexp", apfp, 0, jpfmax, "Q/Qexp", pctfp, pcmin, pcmax, Main.pbxConstrainedSpeciesProfile.Width, Main.pbxConstrainedSpeciesProfile.Height)

            Else

                Main.pbxConstrainedSpeciesProfile.Image = DrawFingerprintGraph(string1, "Species", string2, "Conc. of Species", apfp, pfmin, jpfmax, "% of Species", pctfp, pcmin, pcmax, Main.pbxConstrainedSpeciesProfile.Width, Main.pbxConstrainedSpeciesProfile.Height, apmod, pctmod)

            End If

            '*************************************************************************************

        End If

    End Sub

    Public Sub UpdateFpFactorContributionsGraph(i As Integer, j As Integer, Optional saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        ' Every test here uses OrElse; a zero selection clears the contributions picture.
        If (Not haveFpeakResults) OrElse (i = 0) OrElse (j = 0) Then
            Main.pbxFpeakFactorContributions.Image = Nothing
            Exit Sub
        End If

        Dim factorYAxisTitles() As String

        ' valFpeak(i) is read before i becomes zero-based, so it gives the same entry as
        ' valFpeak(i + 1) in the profile graph. Slot 4 uses column j - 1 for the same reason.
        If useMassUnits Then

            ReDim factorYAxisTitles(4)

            factorYAxisTitles(0) = "Fpeak Factor Concentrations" & " - " & "Fpeak = " & valFpeak(i).ToString
            factorYAxisTitles(1) = "Concentrations"
            factorYAxisTitles(2) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            factorYAxisTitles(3) = ""
            factorYAxisTitles(4) = dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(j - 1)

        Else


            ReDim factorYAxisTitles(4)

            factorYAxisTitles(0) = "Fpeak Factor Contributions" & " - " & "Fpeak = " & valFpeak(i).ToString
            factorYAxisTitles(1) = "Contributions (Average = 1)"
            factorYAxisTitles(2) = IIf(currentRunConverged = True, "", "Non-Convergent Run")
            factorYAxisTitles(3) = ""
            factorYAxisTitles(4) = dtFactorNames.Rows(selectedFpeakBaseRun - 1).Item(j - 1)


        End If

        Dim dateMin As DateTime
        Dim dateMax As DateTime

        Dim bsfpy2(,) As Double
        Dim ylegend() As String
        Dim pltfpd() As DateTime
        Dim titile2 As String
        Dim gcolor() As System.Drawing.Color
        Dim linevisible2() As Boolean
        Dim pointvisible2() As Boolean
        Dim integervisible2() As Boolean

        ' pltfpd is the modTimes array itself. The default range runs from the first to the last
        ' modeled time, so at least one modeled time must exist.
        pltfpd = modTimes
        titile2 = ""
        dateMin = pltfpd(0)
        dateMax = pltfpd(numModeledTimes - 1)

        ' Zoom changes only the displayed date range; every time is still filled and plotted.
        If zoomMode Then
            dateMin = zoomMinTime
            dateMax = zoomMaxTime
        End If

        ' Column 0 holds the base run and column 1 the Fpeak run, with one row per modeled time;
        ' gcolor and ylegend follow the same column order.
        ReDim bsfpy2(numModeledTimes - 1, 1)

        ' difmax starts below any expected value and becomes the top of both y axes, whose minimum
        ' is fixed at 0.
        Dim difmax As Double = -99999.0 ' case 1, 2, 3, 4 (assumes zero is the min)
        ReDim ylegend(1)

        gcolor = {Color.Gray, Color.Green}
        linevisible2 = {True, True}

        pointvisible2 = {True, True}

        integervisible2 = {True, True}

        '** default to 1440 (24 bars * 60 points)
        Dim pointsize As Integer = 1440

        ' The marker size is 1440 * 6 = 8640.
        pointsize *= 6

        ' ReDim without Preserve empties currentGraphData and sizes it to one entry per time; it
        ' is not filled here.
        ReDim currentGraphData(pltfpd.Length - 1)

        '****************************************************************************
        Dim stat As Integer

        Dim totalVarIndex As Integer = 0

        i -= 1 ' change i and j to zero-based indexing
        j -= 1 ' change i and j to zero-based indexing

        Dim tval() As Boolean

        ReDim tval(numModeledTimes - 1)

        ' Legend units come from the full species list through LookupSpeciesName, while the values
        ' below use the modeled species index from LookupModSpeciesName.
        If useMassUnits AndAlso cfg.Item("totalVar").Value <> "" Then

            If haveUnits Then

                totalVarIndex = LookupSpeciesName(cfg.Item("totalVar").Value)
                ylegend(0) = "Base Run Factor Concentrations" & " " & "(" & species(totalVarIndex).units & ")"
                ylegend(1) = "Fpeak Factor Concentrations" & " " & "(" & species(totalVarIndex).units & ")"


            Else

                ylegend(0) = "Base Run Factor Concentrations"
                ylegend(1) = "Fpeak Factor Concentrations"
            End If

        Else

            If useMassUnits Then

                ylegend(0) = "Base Run Factor Concentrations"
                ylegend(1) = "Fpeak Factor Concentrations"

            Else

                ylegend(0) = "Base Run Factor Contributions"
                ylegend(1) = "Fpeak Factor Contributions"

            End If


        End If

        ' There are three cases. With mass units and a total variable, a value is the contribution
        ' times that variable's profile value for factor j, so 1.2 * 3.5 = 4.2. With mass units
        ' and no total variable, the multiplier is sumOfAllSpeciesMass(j). Otherwise the raw
        ' contribution is used.
        For stat = 0 To numModeledTimes - 1

            If useMassUnits AndAlso cfg.Item("totalVar").Value <> "" Then

                totalVarIndex = LookupModSpeciesName(cfg.Item("totalVar").Value)
                bsfpy2(stat, 1) = fpeak(i).timeFactors(stat, j) * fpeak(i).speciesFactors(totalVarIndex, j)


            Else
                If useMassUnits AndAlso cfg.Item("totalVar").Value = "" Then


                    bsfpy2(stat, 1) = fpeak(i).timeFactors(stat, j) * fpeak(i).sumOfAllSpeciesMass(j)

                Else
                    bsfpy2(stat, 1) = fpeak(i).timeFactors(stat, j)

                End If

            End If

            ' difmax follows the largest value in both series, so the two axes share one scale.
            If bsfpy2(stat, 1) > difmax Then

                difmax = bsfpy2(stat, 1)

            End If

            ' The base run is scaled by the same rule, using its own profile or mass sum for
            ' factor j.
            If useMassUnits AndAlso cfg.Item("totalVar").Value <> "" Then

                totalVarIndex = LookupModSpeciesName(cfg.Item("totalVar").Value)
                bsfpy2(stat, 0) = base(selectedFpeakBaseRun - 1).timeFactors(stat, j) * base(selectedFpeakBaseRun - 1).speciesFactors(totalVarIndex, j)


            Else
                If useMassUnits AndAlso cfg.Item("totalVar").Value = "" Then

                    bsfpy2(stat, 0) = base(selectedFpeakBaseRun - 1).timeFactors(stat, j) * base(selectedFpeakBaseRun - 1).sumOfAllSpeciesMass(j)

                Else

                    bsfpy2(stat, 0) = base(selectedFpeakBaseRun - 1).timeFactors(stat, j)

                End If

            End If

            If bsfpy2(stat, 0) > difmax Then

                difmax = bsfpy2(stat, 0)

            End If

            ' Every time is marked for display; the zoom range is applied only through dateMin and
            ' dateMax.
            tval(stat) = True

        Next stat

        ' Adds 10% headroom above the highest value, so 4.2 becomes 4.62.
        difmax *= 1.1

        ' The graph is drawn at the picture box size whether it is saved or shown.
        If saveGraph = True Then

            bm = DrawTimeSeriesGraph(factorYAxisTitles, pltfpd, titile2, dateMin, dateMax, tval, selSample, pointsize, bsfpy2, ylegend, gcolor, ylegend(0), 0, difmax, ylegend(1), 0, difmax, linevisible2, pointvisible2, integervisible2, Main.pbxFpeakFactorContributions.Width, Main.pbxFpeakFactorContributions.Height, False)

        Else
            Main.pbxFpeakFactorContributions.Image = DrawTimeSeriesGraph(factorYAxisTitles, pltfpd, titile2, dateMin, dateMax, tval, selSample, pointsize, bsfpy2, ylegend, gcolor, ylegend(0), 0, difmax, ylegend(1), 0, difmax, linevisible2, pointvisible2, integervisible2, Main.pbxFpeakFactorContributions.Width, Main.pbxFpeakFactorContributions.Height, False)

            ' pointBox is reset only when the graph is shown on screen, not when it is saved.
            pointBox = False

        End If

    End Sub

End Module
