Imports Bytescout.Spreadsheet
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports Extreme.Statistics
Imports Extreme.Mathematics.Calculus
Imports Extreme.Statistics.Distributions
Imports System.Math
Imports Extreme.DataAnalysis

Partial Module Module1
#Region " Common variables "

#End Region
#Region " Update Boxplot Graphs "
    ''' <summary>
    ''' Draws the two bootstrap-dispersion plots for 1-based run i and factor j. The boxes always
    ''' come from bsDisp(0), whatever run is chosen; i only picks the base(i) marker values and the
    ''' factor name row.
    ''' </summary>
    Sub UpdateBaseBSDISPBoxPlotGraphs(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim totalAmount As Double
        Dim k As Integer

        Dim yMinOverall As Double
        Dim yMaxOverall As Double
        ' Five summary slots per species. In the dispersion plots only slots 1 and 3, the lower
        ' and upper percentile, hold numbers; slots 0, 2 and 4 are set to missingValue.
        Dim x(numModSpecies - 1, 4) As Double
        ' Per-species sample array with a single zero-filled column; no bootstrap samples are
        ' copied into it in this routine.
        Dim y(numModSpecies - 1, 0) As Double
        Dim species(numModSpecies - 1) As String
        Dim factor(numModSpecies - 1) As Double
        Dim pct(numModSpecies - 1) As Double
        Dim BaseDISPFileOutput() As Double

        Dim factorName As String
        Dim cnt As Integer
        Dim cnt2 As Integer

        Dim yAxisLabel As String

#Region " Return if nothing needs to be done "
        'Invalid combo box selection
        If Not haveBaseBSDISPResults Or i = 0 Or j = 0 Then
            ' Zero in either selection means nothing is chosen, so both images are cleared rather
            ' than left showing an earlier run.
            Main.pbxBaseBSDISPBoxPlot0.Image = Nothing
            Main.pbxBaseBSDISPBoxPlot1.Image = Nothing
        Else
#End Region
            'Adjust i's and j's to match proper index in base and dtFactor objects (which are 0 based).
            i = i - 1
            ' After this shift j stays non-negative unless it arrived negative, because zero was
            ' handled above; only that case reaches the Unmapped label.
            j = j - 1

            'Get species for boxplot
            species = modSpeciesNames

            ReDim factor(numModSpecies - 1)
            ReDim pct(numModSpecies - 1)

            factorName = ""
            If j >= 0 Then
                ' dtFactorNames is indexed by run row and factor column, both 0-based after the
                ' shift.
                factorName = dtFactorNames.Rows(i)(j)
            Else
                factorName = "Unmapped"
            End If

            'Variability in Percentage of Species
            Dim plotDescriptions() As String = {"Variability in Percentage of Species - Run " & (i + 1).ToString & " - " & factorName}

            'Draw graphs
            With Main.pbxBaseBSDISPBoxPlot0

                'Set y range for boxplot
                yMinOverall = 0
                ' The percentage axis is fixed at 0 to 100 and, unlike the concentration axis, is
                ' never widened or padded.
                yMaxOverall = 100

                'Get percentages from new bootstrap disperssion runs.
                'Bootstrap Percentages
                ReDim y(numModSpecies - 1, 0)
                ReDim BaseDISPFileOutput(cfg("numBootRuns").Value ^ 2 - 1)

                For s As Integer = 0 To numModSpecies - 1
                    totalAmount = 0
                    'Only have one dispersion run.
                    x(s, 0) = missingValue
                    ' Stored percentile shares are scaled by 100 onto the percentage axis, so a
                    ' stored 0.235 plots at 23.5.
                    x(s, 1) = bsDisp(0).fifthPercentilePercent(s, j) * 100
                    x(s, 2) = missingValue
                    x(s, 3) = bsDisp(0).ninetyfifthPercentilePercent(s, j) * 100
                    x(s, 4) = missingValue

                    'Get percentage from original base factor contributions
                    If j >= 0 Then
                        totalAmount = 0
                        ' The marker is species s's share of factor j within its total across
                        ' every base factor. Example: row values 2, 6 and 2 with j = 1 give a
                        ' total of 10 and pct 60.
                        For k = 0 To cfg("numBaseFactors").Value - 1
                            totalAmount = totalAmount + base(i).speciesFactors(s, k)
                        Next
                        ' A total of zero or below skips the division and puts the marker at 0.
                        If totalAmount > 0 Then
                            pct(s) = base(i).speciesFactors(s, j) / totalAmount * 100
                        Else
                            pct(s) = 0
                        End If
                    Else
                        ' A negative j has no base factor to compare against, so no marker value
                        ' is given.
                        pct(s) = missingValue
                    End If
                Next

                ' When saving, bm is assigned only if the right-clicked plot is this one;
                ' otherwise the ByRef bitmap keeps what the caller passed, and the picture box is
                ' left untouched in both save cases.
                If saveGraph Then
                    If lastRightClick = "BaseBSDISPPercentage_Factor" Then
                        bm = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Percentage", pct,
                                    DORRINIX.Main.pbxBaseBSDISPBoxPlot0.Width, DORRINIX.Main.pbxBaseBSDISPBoxPlot0.Height, True, False, False)
                    End If
                Else
                    .Image = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Percentage", pct,
                                    DORRINIX.Main.pbxBaseBSDISPBoxPlot0.Width, DORRINIX.Main.pbxBaseBSDISPBoxPlot0.Height, True, False, False)
                End If
            End With
            'Variability in Concentration of Species
            plotDescriptions(0) = "Variability in Concentration of Species - Run " & (i + 1).ToString & " - " & factorName
            With Main.pbxBaseBSDISPBoxPlot1
                ' Sentinel start values: the first percentile seen replaces them, so the axis ends
                ' up spanning just the lowest 5th percentile, the highest 95th percentile and the
                ' markers.
                yMinOverall = 99999
                yMaxOverall = -yMinOverall
                ReDim y(numModSpecies - 1, 0)
                ReDim BaseDISPFileOutput(cfg("numBootRuns").Value ^ 2 - 1)

                For s As Integer = 0 To numModSpecies - 1
                    x(s, 0) = missingValue
                    ' Concentration percentiles are used as stored, without the *100 scaling of
                    ' the percentage plot.
                    x(s, 1) = bsDisp(0).fifthPercentile(s, j)
                    x(s, 2) = missingValue
                    x(s, 3) = bsDisp(0).ninetyfifthPercentile(s, j)
                    x(s, 4) = missingValue

                    ' Taking the minimum and maximum over all species puts every box on one shared
                    ' axis.
                    If x(s, 1) < yMinOverall Then
                        yMinOverall = x(s, 1)
                    End If

                    If x(s, 3) > yMaxOverall Then
                        yMaxOverall = x(s, 3)
                    End If

                    'Get concentration from original base factor contributions
                    If j >= 0 Then
                        ' The base concentration marker also widens the range so it is never
                        ' clipped off the axis.
                        factor(s) = base(i).speciesFactors(s, j)
                        If factor(s) < yMinOverall Then
                            yMinOverall = factor(s)
                        End If
                        If factor(s) > yMaxOverall Then
                            yMaxOverall = factor(s)
                        End If
                    Else
                        factor(s) = missingValue
                    End If
                Next

                ' Pads the range by 10% on each side; the upper pad uses the already lowered
                ' minimum, so it comes out slightly larger. Example: min 2 and max 12 give yMin 1,
                ' then yMax 12 + 1.1 = 13.1.
                yMinOverall = yMinOverall - (yMaxOverall - yMinOverall) * 0.1
                yMaxOverall = yMaxOverall + (yMaxOverall - yMinOverall) * 0.1

                If saveGraph Then
                    ' Only a right-click on the concentration plot yields a saved bitmap from this
                    ' branch.
                    If lastRightClick = "BaseBSDISPConcentration_Factor" Then
                        bm = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Concentration", factor,
                                    DORRINIX.Main.pbxBaseBSDISPBoxPlot1.Width, DORRINIX.Main.pbxBaseBSDISPBoxPlot1.Height, True, False, True)
                    End If
                Else
                    .Image = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Concentration", factor,
                                    DORRINIX.Main.pbxBaseBSDISPBoxPlot1.Width, DORRINIX.Main.pbxBaseBSDISPBoxPlot1.Height, True, False, True)
                End If
            End With
#Region " Return if nothing needs to be done "
        End If
#End Region
    End Sub

    ''' <summary>
    ''' Prepares the dispersion tab: one disabled run entry for selectedBootBaseRun and one factor
    ''' entry per base factor, then selects the current factor. Does nothing when there are no
    ''' dispersion results.
    ''' </summary>
    Sub UpdateBaseDISPBoxPlotTab()
        If Not haveBaseDISPResults Then
            Exit Sub
        End If

        Main.tspBaseDISPBoxPlots.BringToFront()

        Main.tscbBaseDISPRuns.Items.Clear()

        ' The run combo holds exactly one item, so SelectedIndex 0 is always valid, and disabling
        ' the combo stops another run from being picked.
        Main.tscbBaseDISPRuns.Items.Add("Run " & selectedBootBaseRun.ToString)

        Main.tscbBaseDISPRuns.SelectedIndex = 0
        Main.tscbBaseDISPRuns.Enabled = False

        Main.tscbBaseDISPFactors.Items.Clear()

        'Find good factor to show
        For factor As Integer = 1 To cfg("numBaseFactors").Value
            ' Row selectedBootBaseRun - 1 because the run number is 1-based while dtFactorNames
            ' rows are 0-based; item k therefore names factor k + 1.
            Main.tscbBaseDISPFactors.Items.Add(dtFactorNames.Rows(selectedBootBaseRun - 1)(factor - 1))
        Next

        ' currentFactor is 1-based. A value of 0 gives -1, which clears the selection, and a value
        ' above numBaseFactors is outside the item range and raises an error.
        Main.tscbBaseDISPFactors.SelectedIndex = currentFactor - 1
    End Sub
    ''' <summary>
    ''' Same two plots as the bootstrap-dispersion routine, but fed from disp(0), gated by
    ''' haveBaseDISPResults and saved under the BaseDISP right-click keys.
    ''' </summary>
    Sub UpdateBaseDISPBoxPlotGraphs(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim totalAmount As Double
        Dim k As Integer

        Dim yMinOverall As Double
        Dim yMaxOverall As Double
        Dim x(numModSpecies - 1, 4) As Double
        Dim y(numModSpecies - 1, 0) As Double
        Dim species(numModSpecies - 1) As String
        Dim factor(numModSpecies - 1) As Double
        Dim pct(numModSpecies - 1) As Double
        Dim BaseDISPFileOutput() As Double

        Dim factorName As String
        Dim cnt As Integer
        Dim cnt2 As Integer


        Dim plotLabel As String
        Dim yAxisLabel As String

        Dim numConverged As Integer

#Region " Return if nothing needs to be done "

        'Invalid combo box selection
        If Not haveBaseDISPResults Or i = 0 Or j = 0 Then
            Main.pbxBaseDISPBoxPlot0.Image = Nothing
            Main.pbxBaseDISPBoxPlot1.Image = Nothing
        Else
#End Region

            'Adjust i's and j's to match proper index in base and dtFactor objects (which are 0 based).
            i = i - 1
            ' Both selections become 0-based here, matching base(i) and the dtFactorNames columns.
            j = j - 1

            'Get species for boxplot
            species = modSpeciesNames

            ReDim factor(numModSpecies - 1)
            ReDim pct(numModSpecies - 1)

            factorName = ""
            If j >= 0 Then
                factorName = dtFactorNames.Rows(i)(j)
            Else
                factorName = "Unmapped"
            End If

            'Variability in Percentage of Species
            Dim plotDescriptions() As String = {"Variability in Percentage of Species - Run " & (i + 1).ToString & " - " & factorName}

            'Draw graphs
            With Main.pbxBaseDISPBoxPlot0

                'Set y range for boxplot
                yMinOverall = 0
                yMaxOverall = 100

                'Get percentages from new bootstrap disperssion runs.
                'Bootstrap Percentages
                ReDim y(numModSpecies - 1, 0)
                ReDim BaseDISPFileOutput(cfg("numBootRuns").Value ^ 2 - 1)

                For s As Integer = 0 To numModSpecies - 1
                    'Only have one dispersion run.
                    x(s, 0) = missingValue
                    ' The box spans the dispersion result's 5th to 95th percentile share, scaled
                    ' to percent.
                    x(s, 1) = disp(0).fifthPercentilePercent(s, j) * 100
                    x(s, 2) = missingValue
                    x(s, 3) = disp(0).ninetyfifthPercentilePercent(s, j) * 100
                    x(s, 4) = missingValue

                    'Get percentage from original base factor contributions
                    If j >= 0 Then
                        totalAmount = 0
                        ' The denominator is the species' total over all base factors of run i, as
                        ' in the bootstrap-dispersion routine.
                        For k = 0 To cfg("numBaseFactors").Value - 1
                            totalAmount = totalAmount + base(i).speciesFactors(s, k)
                        Next
                        If totalAmount > 0 Then
                            pct(s) = base(i).speciesFactors(s, j) / totalAmount * 100
                        Else
                            pct(s) = 0
                        End If
                    Else
                        pct(s) = missingValue
                    End If
                Next
                If saveGraph Then
                    If lastRightClick = "BaseDISPPercentage_Factor" Then
                        bm = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Percentage", pct,
                                    DORRINIX.Main.pbxBaseDISPBoxPlot0.Width, DORRINIX.Main.pbxBaseDISPBoxPlot0.Height, True, False, False)
                    End If
                Else
                    .Image = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Percentage", pct,
                                    DORRINIX.Main.pbxBaseDISPBoxPlot0.Width, DORRINIX.Main.pbxBaseDISPBoxPlot0.Height, True, False, False)
                End If
            End With
            'Variability in Concentration of Species
            plotDescriptions(0) = "Variability in Concentration of Species - Run " & (i + 1).ToString & " - " & factorName
            With Main.pbxBaseDISPBoxPlot1
                ' The range is rebuilt from sentinels for this plot; the percentage plot's 0 to
                ' 100 bounds are not carried over.
                yMinOverall = 99999
                yMaxOverall = -yMinOverall
                ReDim y(numModSpecies - 1, 0)
                ReDim BaseDISPFileOutput(cfg("numBootRuns").Value ^ 2 - 1)

                For s As Integer = 0 To numModSpecies - 1
                    'Only have one dispersion run.
                    x(s, 0) = missingValue
                    x(s, 1) = disp(0).fifthPercentile(s, j)
                    x(s, 2) = missingValue
                    x(s, 3) = disp(0).ninetyfifthPercentile(s, j)
                    x(s, 4) = missingValue

                    If x(s, 1) < yMinOverall Then
                        yMinOverall = x(s, 1)
                    End If

                    If x(s, 3) > yMaxOverall Then
                        yMaxOverall = x(s, 3)
                    End If

                    'Get concentration from original base factor contributions
                    If j >= 0 Then
                        factor(s) = base(i).speciesFactors(s, j)
                        If factor(s) < yMinOverall Then
                            yMinOverall = factor(s)
                        End If
                        If factor(s) > yMaxOverall Then
                            yMaxOverall = factor(s)
                        End If
                    Else
                        factor(s) = missingValue
                    End If
                Next

                ' Same 10% padding as above: values spanning 0 to 50 become -5 to 55.5.
                yMinOverall = yMinOverall - (yMaxOverall - yMinOverall) * 0.1
                yMaxOverall = yMaxOverall + (yMaxOverall - yMinOverall) * 0.1
                If saveGraph Then
                    ' The concentration key is distinct from the percentage key, so one save call
                    ' produces at most one bitmap.
                    If lastRightClick = "BaseDISPConcentration_Factor" Then
                        bm = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Concentration", factor,
                                    DORRINIX.Main.pbxBaseDISPBoxPlot1.Width, DORRINIX.Main.pbxBaseDISPBoxPlot1.Height, True, False, True)
                    End If
                Else
                    .Image = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Concentration", factor,
                                    DORRINIX.Main.pbxBaseDISPBoxPlot1.Width, DORRINIX.Main.pbxBaseDISPBoxPlot1.Height, True, False, True)
                End If
            End With
#Region " Return if nothing needs to be done "
        End If
#End Region
    End Sub

    ''' <summary>
    ''' Fills the constrained-bootstrap tab like the dispersion tab, but for constrainedBaseRun and
    ''' without a results check of its own.
    ''' </summary>
    Sub UpdateConstrainedBootBoxPlotTab()
        Main.tspConstrainedBootBoxPlots.BringToFront()

        Main.tscbCBSRuns.Items.Clear()

        Main.tscbCBSRuns.Items.Add("Run " & constrainedBaseRun.ToString)

        Main.tscbCBSRuns.SelectedIndex = 0
        Main.tscbCBSRuns.Enabled = False

        Main.tscbCBSFactors.Items.Clear()

        'Find good factor to show
        For factor As Integer = 0 To cfg("numBaseFactors").Value
            If factor = 0 Then
            Else
                Main.tscbCBSFactors.Items.Add(dtFactorNames.Rows(constrainedBaseRun - 1)(factor - 1))
            End If
        Next

        ' Same 1-based currentFactor convention as the dispersion tab.
        Main.tscbCBSFactors.SelectedIndex = currentFactor - 1
    End Sub
    ''' <summary>
    ''' Builds the constrained-bootstrap plots from the raw bootstrap runs instead of stored
    ''' percentiles. Only the run selection is checked, so j = 0 still draws and becomes -1 after
    ''' the shift.
    ''' </summary>
    Sub UpdateConstrainedBootBoxPlotGraphs(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim totalAmount As Double
        Dim k As Integer

#Region " Test for suitable indexes "
        Dim bootRunConverged As Boolean
        ' The flag only means that results exist and a run is chosen; convergence of each
        ' bootstrap run is checked later, inside the sample loops.
        If haveConstrainedBootResults And i <> 0 Then
            bootRunConverged = True
        Else
            bootRunConverged = False
        End If
#End Region
#Region " Draw if needed"
        If Not bootRunConverged Then
            Main.pbxConstrainedBootBoxPlot0.Image = Nothing
            Main.pbxConstrainedBootBoxPlot1.Image = Nothing
        Else
            'Adjust i's and j's to match proper index in base and dtFactor objects (which are 0 based).
            i = i - 1
            ' With j = -1 the sample loops below collect boot factors whose baseFactorMatch is -1,
            ' and the markers become missingValue.
            j = j - 1

            Dim yMinOverall As Double
            Dim yMaxOverall As Double
            Dim x(numModSpecies - 1, 4) As Double
            Dim y(,) As Double
            Dim y2() As Double
            Dim species(numModSpecies - 1) As String
            Dim factor(numModSpecies - 1) As Double
            Dim pct(numModSpecies - 1) As Double

            Dim s As Integer
            Dim ptr As Integer
            Dim sourceData As Stack
            Dim sum As Double

            Dim factorName As String

            'Get species for boxplot
            species = modSpeciesNames

            ReDim factor(numModSpecies - 1)
            ReDim pct(numModSpecies - 1)

            factorName = ""
            If j >= 0 Then
                factorName = dtFactorNames.Rows(i)(j)
            Else
                factorName = "Unmapped"
            End If

            'Variability in Percentage of Species
            Dim plotDescriptions() As String = {"Variability in Percentage of Species - Run " & (i + 1).ToString & " - " & factorName}

            'Draw graphs
            With Main.pbxConstrainedBootBoxPlot0

                'Set y range for boxplot
                yMinOverall = 0
                yMaxOverall = 100

                'Get percentages from new bootstrap disperssion runs.
                'Bootstrap Percentages
                ReDim y(numModSpecies - 1, cfg("txtNumConstrainedBootRuns").Value ^ 2 - 1)
                ReDim y2(cfg("txtNumConstrainedBootRuns").Value ^ 2 - 1)
                For s = 0 To numModSpecies - 1
                    ' The Stack gathers this species' samples; 100 is only its initial capacity,
                    ' and it grows as needed.
                    sourceData = New Stack(100)
                    sum = 0
                    For r As Integer = 0 To cfg("txtNumConstrainedBootRuns").Value - 1
                        ' Unconverged runs contribute nothing, so the sample count can fall below
                        ' the run count.
                        If constrainedBoot(r).converged Then
                            For k = 0 To cfg("numBaseFactors").Value - 1
                                ' A run may map several of its factors to base factor j, or none,
                                ' so each run adds zero or more samples; run 0 mapping factor 2
                                ' and run 1 mapping factors 0 and 3 give three samples.
                                If constrainedBoot(r).baseFactorMatch(k) = j Then
                                    sum = 0
                                    ' The denominator sums species s over every factor of the same
                                    ' boot run, so each sample is that run's own share, not a
                                    ' share of the base run.
                                    For sp As Integer = 0 To cfg("numBaseFactors").Value - 1
                                        sum = sum + constrainedBoot(r).speciesFactors(s, sp)
                                    Next
                                    If sum > 0 Then
                                        sourceData.Push(constrainedBoot(r).speciesFactors(s, k) / sum * 100)
                                    Else
                                        sourceData.Push(0.0#)
                                    End If
                                End If
                            Next k
                        End If
                    Next r
                    ptr = 0
                    ' Popping returns samples in reverse push order; y keeps them per species for
                    ' the graph, and y2 is a flat copy for the statistics.
                    While sourceData.Count <> 0
                        y(s, ptr) = sourceData.Pop
                        y2(ptr) = y(s, ptr)
                        ptr += 1
                    End While
                    ' Trims the sample columns to the ptr values just popped.
                    ReDim Preserve y(numModSpecies - 1, ptr - 1)
                    ReDim Preserve y2(ptr - 1)

                    ' The quartiles and median come from an Extreme.Statistics NumericalVariable
                    ' over this species' samples. With no samples the three box slots get
                    ' missingValue and the range is left alone.
                    If ptr > 0 Then
                        Dim varbl = New NumericalVariable(y2)
                        x(s, 1) = Stats.Percentile(varbl, 25)
                        x(s, 2) = varbl.Median
                        x(s, 3) = Stats.Percentile(varbl, 75)
                        ' The percentage axis keeps its 0 to 100 start and widens only when a
                        ' sample falls outside it, such as a negative share from a negative factor
                        ' value.
                        If varbl.Minimum < yMinOverall Then
                            yMinOverall = varbl.Minimum
                        End If

                        If varbl.Maximum > yMaxOverall Then
                            yMaxOverall = varbl.Maximum
                        End If
                    Else
                        x(s, 1) = missingValue
                        x(s, 2) = missingValue
                        x(s, 3) = missingValue
                    End If


                    'Get percentage from original base factor contributions
                    If j >= 0 Then
                        totalAmount = 0
                        For k = 0 To cfg("numBaseFactors").Value - 1
                            ' The reference percentage marker comes from constrained(0), as does
                            ' the concentration marker further down.
                            totalAmount = totalAmount + constrained(0).speciesFactors(s, k)
                        Next
                        If totalAmount > 0 Then
                            pct(s) = constrained(0).speciesFactors(s, j) / totalAmount * 100
                        Else
                            pct(s) = 0
                        End If
                    Else
                        pct(s) = missingValue
                    End If
                Next
                ' Save handling matches the dispersion routines: only a matching lastRightClick
                ' key assigns bm.
                If saveGraph Then
                    If lastRightClick = "ConstrainedBSPercentage_Factor" Then
                        bm = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Percentage", pct,
                                    DORRINIX.Main.pbxConstrainedBootBoxPlot0.Width, DORRINIX.Main.pbxConstrainedBootBoxPlot0.Height, True, False, False)
                    End If
                Else
                    .Image = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Percentage", pct,
                                    DORRINIX.Main.pbxConstrainedBootBoxPlot0.Width, DORRINIX.Main.pbxConstrainedBootBoxPlot0.Height, True, False, False)
                End If
            End With
            'Variability in Concentration of Species
            plotDescriptions(0) = "Variability in Concentration of Species - Run " & (i + 1).ToString & " - " & factorName
            With Main.pbxConstrainedBootBoxPlot1
                yMinOverall = 99999
                yMaxOverall = -yMinOverall
                ' The buffers are re-created here, so the percentage samples are not reused for
                ' concentration.
                ReDim y(numModSpecies - 1, cfg("txtNumConstrainedBootRuns").Value ^ 2 - 1)
                ReDim y2(cfg("txtNumConstrainedBootRuns").Value ^ 2 - 1)
                For s = 0 To numModSpecies - 1
                    sourceData = New Stack(100)
                    For r As Integer = 0 To cfg("txtNumConstrainedBootRuns").Value - 1
                        If constrainedBoot(r).converged Then
                            For k = 0 To cfg("numBaseFactors").Value - 1
                                If constrainedBoot(r).baseFactorMatch(k) = j Then
                                    ' Concentration samples are the raw speciesFactors values, not
                                    ' normalised by any total.
                                    sourceData.Push(constrainedBoot(r).speciesFactors(s, k))
                                End If
                            Next k
                        End If
                    Next r

                    ptr = 0
                    While sourceData.Count <> 0
                        y(s, ptr) = sourceData.Pop
                        y2(ptr) = y(s, ptr)
                        ptr += 1
                    End While
                    ReDim Preserve y(numModSpecies - 1, ptr - 1)
                    ReDim Preserve y2(ptr - 1)

                    If ptr > 0 Then
                        Dim varbl = New NumericalVariable(y2)
                        x(s, 1) = Stats.Percentile(varbl, 25)
                        x(s, 2) = varbl.Median
                        x(s, 3) = Stats.Percentile(varbl, 75)
                        ' The range grows to the sample extremes so no outlying point falls off
                        ' the axis.
                        If varbl.Minimum < yMinOverall Then
                            yMinOverall = varbl.Minimum
                        End If

                        If varbl.Maximum > yMaxOverall Then
                            yMaxOverall = varbl.Maximum
                        End If
                    Else
                        x(s, 1) = missingValue
                        x(s, 2) = missingValue
                        x(s, 3) = missingValue
                    End If

                    'Get concentration from original base factor contributions
                    If j >= 0 Then
                        ' The concentration marker uses constrained(0), like the percentage marker
                        ' above. It also widens the range so the marker stays
                        ' on the axis.
                        factor(s) = constrained(0).speciesFactors(s, j)
                        If factor(s) < yMinOverall Then
                            yMinOverall = factor(s)
                        End If
                        If factor(s) > yMaxOverall Then
                            yMaxOverall = factor(s)
                        End If
                    Else
                        factor(s) = missingValue
                    End If
                Next
                ' Padding as in the dispersion plots: a range of 4 to 14 becomes 3 to 15.1.
                yMinOverall = yMinOverall - (yMaxOverall - yMinOverall) * 0.1
                yMaxOverall = yMaxOverall + (yMaxOverall - yMinOverall) * 0.1
                If saveGraph Then
                    ' Only a right-click on the constrained concentration plot yields a saved
                    ' bitmap here.
                    If lastRightClick = "ConstrainedBSConcentration_Factor" Then
                        bm = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Concentration", factor,
                                    DORRINIX.Main.pbxConstrainedBootBoxPlot1.Width, DORRINIX.Main.pbxConstrainedBootBoxPlot1.Height, True, False, True)
                    End If
                Else
                    .Image = DrawBoxAndOutlierGraph(plotDescriptions, species, plotDescriptions(0), y, x, yMinOverall, yMaxOverall, "Concentration", factor,
                                    DORRINIX.Main.pbxConstrainedBootBoxPlot1.Width, DORRINIX.Main.pbxConstrainedBootBoxPlot1.Height, True, False, True)
                End If
            End With
        End If
#End Region
    End Sub

#End Region
End Module
