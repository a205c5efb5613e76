Option Explicit On

Imports System
Imports System.IO
Imports System.Configuration

Partial Module Module1

    Public Sub UpdateCurrentRun()
        '--------------------------------------------------------------------------------------------
        ' Purpose: Update the current run.

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 06/04/08  Combined observed/predicted concentrations with contributions
        '----------------------------------------------------------------------------------

        If Not haveBaseResults Or (currentRun = 0) Then Exit Sub

        My.Forms.Main.Cursor = Cursors.WaitCursor

        ' Is the current run converged?

        If base(currentRun - 1).converged Then
            currentRunConverged = True
        Else
            currentRunConverged = False
        End If

        ' This suppresses refreshes while the run combo boxes are set in code. The single refresh
        ' below then replaces one refresh per combo box.
        neverMind = True

        ' Update combo boxes on various forms

        If My.Forms.Main.tscbResidualAnalysisRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbResidualAnalysisRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbOPTimeSeriesRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbOPTimeSeriesRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbOPScatterPlotRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbOPScatterPlotRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbPCRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbPCRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbACRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbACRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbBGSRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbBGSRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbFPCRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbFPCRuns.SelectedIndex = currentRun - 1
        End If

        If My.Forms.Main.tscbBFFRuns.Items.Count >= currentRun Then
            My.Forms.Main.tscbBFFRuns.SelectedIndex = currentRun - 1
        End If

        ' This is cleared before the sub-tab refresh so that the updates below are not suppressed.
        neverMind = False

        Select Case currentSubTab
            ' The constrained run sub-tab needs no refresh when the run changes.
            Case "tpgConstrainedRun"
            Case "tpgResidualAnalysis"
                UpdateScaledResidualsHistogram()
                UpdateScaledResidualsGrid()
            Case "tpgObservedPredictedTS"
                UpdateOPTimeSeries(currentRun, currentModSpecies, False, Nothing)
            Case "tpgObservedPredictedSP"
                UpdateBaseStatsGrid()
            Case "tpgFactorContributions"
                UpdateFPieChartDataGrid()
                UpdateFPieChart(currentRun, currentModSpecies)
                UpdateFactorTimeSeries(False, Nothing)
            Case "tpgFpeakFactorContributions"
                UpdateFpPieChartDataGrid()
                UpdateFpPieChart(currentFpeak, currentModSpecies)
            Case "tpgFpeakFactorFingerprints"
                UpdateFactorFingerprints(currentRun, False, Nothing)
        End Select

        ' The scatter-plot factor lists are refreshed whatever sub-tab is shown.
        UpdateGSScatterPlotFactorLists()

        ' Update tabs and their subtabs with tools enabled/disabled state

        My.Forms.Main.UpdateCurrentTab()

        My.Forms.Main.Cursor = Cursors.Default

    End Sub

    Public Sub UpdateCurrentFactor()
        '-------------------------------------------------------------------------------------------------
        ' Purpose: Updates the current factor and run

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 01/24/11  Base and constrained run factors may not be identical because some of the constrained
        '           run factors may have been deleted or profiles changed
        '----------------------------------------------------------------------------------

        My.Forms.Main.Cursor = Cursors.WaitCursor

        ' This defaults to the first run so that code indexing base(currentRun - 1) after a factor
        ' change has a valid run.
        If currentRun = 0 Then
            currentRun = 1
        End If

        neverMind = True

        ' When currentFactor is 0 the guard always passes and SelectedIndex becomes -1, which
        ' clears the selection. The guard keeps the index below the item count.
        If My.Forms.Main.tscbPCFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbPCFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbACFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbACFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbBBSFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbBBSFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbFPFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbFPFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbFBSFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbFBSFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbCPCFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbCPCFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbCBSFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbCBSFactors.SelectedIndex = currentFactor - 1
        End If

        neverMind = False

        ' These four combo boxes are set after neverMind is cleared, so their selection handlers
        ' act as they do for a user selection.
        If My.Forms.Main.tscbBaseBSDISPFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbBaseBSDISPFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbBaseDISPFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbBaseDISPFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbEESFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbEESFactors.SelectedIndex = currentFactor - 1
        End If

        If My.Forms.Main.tscbCEESFactors.Items.Count >= currentFactor Then
            My.Forms.Main.tscbCEESFactors.SelectedIndex = currentFactor - 1
        End If

        ' Update tabs and their subtabs with tools enabled/disabled state

        My.Forms.Main.UpdateCurrentTab()

        My.Forms.Main.Cursor = Cursors.Default

    End Sub

    Public Sub UpdateCurrentFpeak()
        '-------------------------------------------------------------------------------------------------
        ' Purpose: Updates the current Fpeak.

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 07/11/08  Made this procedure more generic
        '----------------------------------------------------------------------------------

        Dim baseRunButton As ToolStripButton

        My.Forms.Main.Cursor = Cursors.WaitCursor

        ' When base points are hidden, the BaseRun button is unticked before the Fpeak combo boxes
        ' are synced.
        If Not showFpeakBasePoints Then
            baseRunButton = My.Forms.Main.tspFpeakGSScatterPlot.Items("BaseRun")
            ' Turn off selecting only matching base runs
            baseRunButton.Checked = False
        End If

        neverMind = True

        ' When currentFpeak is 0 the index becomes -1 and the selection is cleared.
        If My.Forms.Main.tscbFP.Items.Count >= currentFpeak Then
            My.Forms.Main.tscbFP.SelectedIndex = currentFpeak - 1
        End If

        If My.Forms.Main.tscbFPGS.Items.Count >= currentFpeak Then
            My.Forms.Main.tscbFPGS.SelectedIndex = currentFpeak - 1
        End If

        If My.Forms.Main.tscbFpPCRuns.Items.Count >= currentFpeak Then
            My.Forms.Main.tscbFpPCRuns.SelectedIndex = currentFpeak - 1
        End If

        If My.Forms.Main.tscbFFFRuns.Items.Count >= currentFpeak Then
            My.Forms.Main.tscbFFFRuns.SelectedIndex = currentFpeak - 1
        End If

        neverMind = False

        ' Update tabs and their subtabs with tools enabled/disabled state

        My.Forms.Main.UpdateCurrentTab()

        My.Forms.Main.Cursor = Cursors.Default

    End Sub

    Public Sub UpdateCurrentSpecies()
        '-------------------------------------------------------------------------------------------------
        ' Purpose: Update all items on current form that correspond to the selected species.

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 06/04/08  Combined observed/predicted concentrations with contributions
        '----------------------------------------------------------------------------------

        Dim counter As Integer
        Dim row As DataGridViewRow

        My.Forms.Main.Cursor = Cursors.WaitCursor

        ' The checks below treat a negative index as no match. The model species index can differ
        ' from the data species index for the same name.
        currentSpecies = LookupSpeciesName(currentSpeciesName)
        currentModSpecies = LookupModSpeciesName(currentSpeciesName)

        If currentSpecies >= 0 Then
            counter = 0
            For Each row In My.Forms.Main.dgvInputData.Rows
                If row.Cells(0).Value = currentSpeciesName Then
                    neverMind = True
                    row.Selected = True
                    neverMind = False

                    ' Scroll to selected row based on current counter value.
                    ' Note: The algorithm may be off by one or two when the data grid is showing the
                    '       uncertainties.
                    If Not My.Forms.Main.dgvInputData.Visible Then
                        If counter > 17 Then
                            ' The extra five rows (17 vs 12) at the end is necessary to get the row to
                            ' display in the case when the row is after the last fully displayed row.
                            My.Forms.Main.dgvInputData.FirstDisplayedScrollingRowIndex = counter
                        ElseIf My.Forms.Main.dgvInputData.FirstDisplayedScrollingRowIndex <> -1 Then
                            My.Forms.Main.dgvInputData.FirstDisplayedScrollingRowIndex = 0
                        End If
                    End If

                    Exit For
                End If
                counter = counter + 1
            Next

            ' The concentration/uncertainty plot is redrawn only when one of these two sub-tabs is
            ' shown.
            If currentSubTab = "tpgConcentrationUncertainty" Or currentSubTab = "tpgInputData" Then
                Call UpdateCUScatterPlot(currentSpecies)
            End If
        End If

        If haveBaseResults And currentModSpecies >= 0 Then
            counter = 0
            For Each row In My.Forms.Main.dgvBaseStats.Rows
                If row.Cells(0).Value = currentSpeciesName Then
                    row.Selected = True

                    neverMind = True
                    If Not My.Forms.Main.dgvBaseStats.Visible Then
                        My.Forms.Main.dgvBaseStats.FirstDisplayedScrollingRowIndex = counter
                        ' Need to do this if have not scrolled before
                        If counter <= 16 Then
                            My.Forms.Main.dgvBaseStats.FirstDisplayedScrollingRowIndex = 0
                        End If
                    End If
                    neverMind = False

                    Exit For
                End If
                counter = counter + 1
            Next

            counter = 0
            For Each row In My.Forms.Main.dgvFPieChart.Rows
                If row.Cells(0).Value = currentSpeciesName Then
                    row.Selected = True

                    neverMind = True
                    If Not My.Forms.Main.dgvFPieChart.Visible Then
                        My.Forms.Main.dgvFPieChart.FirstDisplayedScrollingRowIndex = counter
                        ' Need to do this if have not scrolled before
                        If counter <= 16 Then
                            My.Forms.Main.dgvFPieChart.FirstDisplayedScrollingRowIndex = 0
                        End If
                    End If
                    neverMind = False

                    Exit For
                End If
                counter = counter + 1
            Next

            counter = 0
            For Each row In My.Forms.Main.dgvFpPieChart.Rows
                If row.Cells(0).Value = currentSpeciesName Then
                    row.Selected = True

                    neverMind = True
                    If Not My.Forms.Main.dgvFpPieChart.Visible Then
                        My.Forms.Main.dgvFpPieChart.FirstDisplayedScrollingRowIndex = counter
                        ' Need to do this if have not scrolled before
                        If counter <= 16 Then
                            My.Forms.Main.dgvFpPieChart.FirstDisplayedScrollingRowIndex = 0
                        End If
                    End If
                    neverMind = False

                    Exit For
                End If
                counter = counter + 1
            Next

            counter = 0
            For Each row In My.Forms.Main.dgvCPieChart.Rows
                If row.Cells(0).Value = currentSpeciesName Then
                    row.Selected = True

                    neverMind = True
                    If Not My.Forms.Main.dgvCPieChart.Visible Then
                        My.Forms.Main.dgvCPieChart.FirstDisplayedScrollingRowIndex = counter
                        ' Need to do this if have not scrolled before
                        If counter <= 16 Then
                            My.Forms.Main.dgvCPieChart.FirstDisplayedScrollingRowIndex = 0
                        End If
                    End If
                    neverMind = False

                    Exit For
                End If
                counter = counter + 1
            Next

            ' The list selections are made with neverMind set, so the charts are refreshed once by
            ' the calls below.
            neverMind = True
            ' Is there base run data for this species?
            If currentModSpecies < My.Forms.Main.lstSpecies.Items.Count Then
                My.Forms.Main.lstSpecies.SetSelected(currentModSpecies, True)
            End If
            My.Forms.Main.lbSpecies.SetSelected(currentModSpecies, True)
            neverMind = False

            Call UpdateScaledResidualsHistogram()
            Call UpdateFPieChart(currentRun, currentModSpecies)
            Call UpdateFactorTimeSeries(False, Nothing)
            Call UpdateFpPieChart(currentFpeak, currentModSpecies)
            ' The constrained pie chart follows constrainedBaseRun, not currentRun.
            Call UpdateCPieChart(constrainedBaseRun, currentModSpecies)     ' Updates the constrained base run data grid
        ElseIf haveBaseResults Then
            Call UpdateScaledResidualsHistogram()
        End If

        My.Forms.Main.Cursor = Cursors.Default

    End Sub

    Public Sub ReadLogFile()
        '--------------------------------------------------------------------------------------------
        ' Purpose: Read log file and display its contents.
        '--------------------------------------------------------------------------------------------

        Dim reader As System.IO.StreamReader
        Dim counter As Integer
        Dim logLine As String
        Dim logLines As Queue

        ' Any failure ends the procedure with no message. This covers a missing ME2.log in the
        ' startup folder and an empty log, where Dequeue throws because the queue is empty.
        Try
            ' Read the log file
            reader = New System.IO.StreamReader(Application.StartupPath + "\ME2.log")
            logLine = ""
            logLines = New Queue(4, 1)

            counter = 0
            Do While reader.Peek <> -1
                logLine = reader.ReadLine()
                logLines.Enqueue(logLine)
                counter = counter + 1
                ' Once four lines have been read, every new line pushes out the oldest one, so at
                ' most three remain. A log of three lines or fewer keeps all of its lines.
                If counter >= 4 Then
                    logLines.Dequeue()
                End If
            Loop

            reader.Close()

            ' The queue holds the last three log lines. Dequeue takes the third-last line and
            ' removes it. Peek below then sees the second-last line. For a log of lines A, B, C, D
            ' and E the queue ends as C, D, E, so C is tested for the missing key and D for the
            ' invalid key.
            If logLines.Dequeue.ToString.Trim = "Cannot find or open the authorization key file ME2KEY.KEY" Then
                MsgBox("The multilinear engine (ME2) cannot find an authorization key file (ME2KEY.KEY) in the program folder.")
            ElseIf logLines.Peek.ToString.Trim = "Authorization information in the file ME2KEY.KEY" Then
                MsgBox("The multilinear engine (ME2) reports that the authorization key file in the program folder is invalid.")
            End If

        Catch
            ' Ignore errors
        End Try
    End Sub

    Public Sub AdjustBootProfiles()
        '----------------------------------------------------------------------------------------
        ' Purpose: Adjust bootstrap profiles to account for different reference profile factor
        '          strengths.

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 08/05/12  Use constant reference factor strength for each boot run
        '----------------------------------------------------------------------------------

        Dim bootRun As Integer
        Dim factor As Integer
        Dim baseSum As Double
        Dim bootSum As Double
        ' Inside this procedure species is the loop index and hides the module-level species()
        ' array.
        Dim species As Integer

        For bootRun = 0 To cfg("numBootRuns").Value - 1
            ' Adjust bootstrap data if run converged

            If boot(bootRun).converged Then
                For factor = 0 To cfg("numBaseFactors").Value - 1
                    ' Make no adjustment if have no similar factor
                    If boot(bootRun).baseFactorMatch(factor) >= 0 Then
                        ' Get total sum of concentrations for baseFactorMatch
                        baseSum = 0
                        ' The reference profile always comes from the current base run, so
                        ' currentRun must be at least 1 here. Any other run produces a different
                        ' set of strengths.
                        For species = 0 To numModSpecies - 1
                            baseSum = baseSum + base(currentRun - 1).speciesFactors(species, boot(bootRun).baseFactorMatch(factor))
                        Next

                        ' Get (current) total sum of concentrations for boot factor
                        bootSum = 0
                        ' A boot factor summing to zero gives an infinite or NaN strength, because
                        ' Double division does not throw.
                        For species = 0 To numModSpecies - 1
                            bootSum = bootSum + boot(bootRun).speciesFactors(species, factor)
                        Next

                        ' The factor strength is base sum divided by boot sum
                        boot(bootRun).factorStrength(factor) = baseSum / bootSum
                    End If

                    ' Scale concentrations by factor strengths
                    For species = 0 To numModSpecies - 1
                        ' The scaling runs for every factor of a converged run. When
                        ' baseFactorMatch is negative it uses whatever factorStrength already
                        ' holds. For example, a base profile summing to 10 and a boot profile
                        ' summing to 4 give a strength of 2.5, so a species value of 0.8 becomes
                        ' 2.0 and the boot profile then sums to 10. Calling again gives matched
                        ' factors a strength of about 1.
                        boot(bootRun).speciesFactors(species, factor) = boot(bootRun).speciesFactors(species, factor) * boot(bootRun).factorStrength(factor)
                    Next
                Next
            End If
        Next
    End Sub

    Public Sub AdjustConstrainedBootProfiles()
        '----------------------------------------------------------------------------------------
        ' Purpose: Adjust bootstrap profiles to account for different base profile factor
        '          strengths.

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 08/05/12  Use constant reference factor strength for each constrained boot run
        '----------------------------------------------------------------------------------

        Dim bootRun As Integer
        Dim factor As Integer
        Dim baseSum As Double
        Dim bootSum As Double
        Dim species As Integer

        ' The configuration value is a string and is converted implicitly to the loop bound. Each
        ' kind of boot run reads its own count key.
        For bootRun = 0 To cfg("txtNumConstrainedBootRuns").Value - 1
            ' Adjust bootstrap data if run converged

            If constrainedBoot(bootRun).converged Then
                For factor = 0 To cfg("numBaseFactors").Value - 1
                    ' Make no adjustment if have no similar factor
                    If constrainedBoot(bootRun).baseFactorMatch(factor) >= 0 Then
                        ' Get total sum of concentrations for baseFactorMatch
                        baseSum = 0
                        For species = 0 To numModSpecies - 1
                            ' Constrained boot runs are also scaled against the current base run,
                            ' not against constrainedBaseRun.
                            baseSum = baseSum + base(currentRun - 1).speciesFactors(species, constrainedBoot(bootRun).baseFactorMatch(factor))
                        Next

                        ' Get (current) total sum of concentrations for boot factor
                        bootSum = 0
                        For species = 0 To numModSpecies - 1
                            bootSum = bootSum + constrainedBoot(bootRun).speciesFactors(species, factor)
                        Next

                        ' The factor strength is base sum divided by boot sum
                        constrainedBoot(bootRun).factorStrength(factor) = baseSum / bootSum
                    End If

                    ' Scale concentrations by factor strengths
                    For species = 0 To numModSpecies - 1
                        constrainedBoot(bootRun).speciesFactors(species, factor) = constrainedBoot(bootRun).speciesFactors(species, factor) * constrainedBoot(bootRun).factorStrength(factor)
                    Next
                Next
            End If
        Next
    End Sub

    Public Sub AdjustFpeakBootProfiles()
        '----------------------------------------------------------------------------------------
        ' Purpose: Adjust bootstrap profiles to account for different base profile factor
        '          strengths.

        '----------------------------------------------------------------------------------
        ' Modification history:
        '
        ' Date      Reason
        ' 08/05/12  Use constant reference factor strength for each Fpeak boot run
        '----------------------------------------------------------------------------------

        Dim bootRun As Integer
        Dim factor As Integer
        Dim baseSum As Double
        Dim bootSum As Double
        Dim species As Integer

        For bootRun = 0 To cfg("txtNumFpeakBootRuns").Value - 1
            ' Adjust bootstrap data if run converged

            If fpeakBoot(bootRun).converged Then
                For factor = 0 To cfg("numBaseFactors").Value - 1
                    ' Make no adjustment if have no similar factor
                    If fpeakBoot(bootRun).baseFactorMatch(factor) >= 0 Then
                        ' Get total sum of concentrations for baseFactorMatch
                        baseSum = 0
                        For species = 0 To numModSpecies - 1
                            ' Fpeak boot runs are also scaled against the current base run.
                            baseSum = baseSum + base(currentRun - 1).speciesFactors(species, fpeakBoot(bootRun).baseFactorMatch(factor))
                        Next

                        ' Get (current) total sum of concentrations for boot factor
                        bootSum = 0
                        For species = 0 To numModSpecies - 1
                            bootSum = bootSum + fpeakBoot(bootRun).speciesFactors(species, factor)
                        Next

                        ' The factor strength is base sum divided by boot sum
                        fpeakBoot(bootRun).factorStrength(factor) = baseSum / bootSum
                    End If

                    ' Scale concentrations by factor strengths
                    For species = 0 To numModSpecies - 1
                        fpeakBoot(bootRun).speciesFactors(species, factor) = fpeakBoot(bootRun).speciesFactors(species, factor) * fpeakBoot(bootRun).factorStrength(factor)
                    Next
                Next
            End If
        Next
    End Sub

    Public Sub UpdateSpeciesLists()
        '----------------------------------------------------------------------------------------
        ' Purpose: Update species lists
        '----------------------------------------------------------------------------------------

        Dim counter As Integer

        ' The lists are cleared first so that repeated calls do not add the species twice.
        My.Forms.Main.lstCSPYAxis.Items.Clear()
        My.Forms.Main.lstCSPXAxis.Items.Clear()
        My.Forms.Main.clbSpecies.Items.Clear()

        ' All species are listed here, including those that are not model species.
        For counter = 0 To species.Length - 1
            ' Add species to lists
            My.Forms.Main.lstCSPYAxis.Items.Add(species(counter).name)
            My.Forms.Main.lstCSPXAxis.Items.Add(species(counter).name)
            My.Forms.Main.clbSpecies.Items.Add(species(counter).name)
        Next

        ' Selecting index 0 requires at least one species. An empty species array makes this
        ' throw.
        My.Forms.Main.lstCSPYAxis.SelectedIndex = 0
        My.Forms.Main.lstCSPXAxis.SelectedIndex = 0
        My.Forms.Main.clbSpecies.SelectedIndex = 0

        Call UpdateConcentrationScatterPlot(False, Nothing)
        Call UpdateConcentrationTimeSeries(False, Nothing)
    End Sub

End Module
