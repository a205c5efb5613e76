' Brings the form's controls into line with a set of boolean state flags (loaded data, finished
' results, a running model) and with the current sub-tab name. CheckStatus re-derives every
' enabled state, status-strip label and visible tab page from those flags on each call, so it can
' be called again after any flag changes. Tab pages are shown or hidden by inserting the page held
' in the matching hdn field or removing the page from the tab control, each guarded by a Contains
' check so that repeated calls do not add duplicates. The event handlers forward user actions to
' refresh routines. Changing the selected species also ends in CheckStatus. Copy to Clipboard
' copies the image from the picture box that the graph context menu was opened on.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing until loaded is True, so calls made while the form is still being set up leave
    ''' all controls as they are.
    ''' </summary>
    Public Sub CheckStatus()

        If Not loaded Then Exit Sub

        ' Without base results the base-run grid is emptied, so rows from an earlier set of
        ' results do not stay on screen.
        If Not haveBaseResults Then Me.dgvBaseRuns.Rows.Clear()
        ' The progress bars are reset only when no run is active; during a run their values are
        ' left for the running code to advance.
        If Not runInProgress Then
            pgbRuns.Value = 0
            pgbFpeakRun.Value = 0
            pgbConstrainedRun.Value = 0
        End If

        ' Saving needs a config path with non-blank text, and Load and Edit copy this state below,
        ' so this line must stay before them.
        btnSaveConfig.Enabled = txtConfigFile.Text.Trim.Length > 0
        ' Base runs need both the concentration and the uncertainty data; bootstrap runs need base
        ' results.
        btnStartBaseRuns.Enabled = haveConData And haveUncData
        btnStartBootRuns.Enabled = haveBaseResults
        btnStopRuns.Enabled = modelRunning

        btnStrong.Enabled = haveConData
        btnWeak.Enabled = haveConData
        btnBad.Enabled = haveConData
        btnTotalVar.Enabled = haveConData
        btnLoadConfig.Enabled = btnSaveConfig.Enabled
        btnEditConfig.Enabled = btnSaveConfig.Enabled
        btnStartConstrainedBootRuns.Enabled = haveConstrainedResults
        btnStartFpeakBootRuns.Enabled = haveFpeakResults

        tsbMassUnits.Checked = useMassUnits
        tsbFpeakMassUnits.Checked = useMassUnits
        tsbConstrainedMassUnits.Checked = useMassUnits

        ' While a run is in progress the input and setup boxes are locked and only the progress
        ' boxes are active; when no run is active this is reversed.
        gbxBaseRuns.Enabled = Not runInProgress
        gbxFactorNames.Enabled = Not runInProgress
        gbxBaseRunProgress.Enabled = runInProgress
        gbxFpeakProgress.Enabled = runInProgress
        gbxAdvRunProgress.Enabled = runInProgress
        ' Summary and later-stage boxes need both no active run and the results they depend on;
        ' for example, with base results present but a run active, the base summary box is still
        ' disabled.
        gbxBaseRunSummary.Enabled = Not runInProgress And haveBaseResults
        gbxFpeakRunSummary.Enabled = Not runInProgress And haveFpeakResults
        GroupBox17.Enabled = True

        gbxBootRuns.Enabled = Not runInProgress And haveBaseResults
        ' DISP on the base run needs both base and bootstrap results, so it stays disabled after
        ' base runs until bootstrapping has also finished.
        gbxBaseDISP.Enabled = Not runInProgress And haveBaseResults And haveBootResults
        gbxFpeakRuns.Enabled = Not runInProgress And haveBaseResults
        gbxFpeakBootstrapping.Enabled = True
        gbxConstrainedRun.Enabled = True
        gbxConstrainedBootstrapping.Enabled = True

        gbxProgramConfig.Enabled = Not runInProgress
        gbxInputFiles.Enabled = Not runInProgress
        gbxOutputFiles.Enabled = Not runInProgress
        gbxDISPRuns.Enabled = Not runInProgress And haveBaseResults
        gbxExpressions.Enabled = Not runInProgress And haveBaseResults
        gbxConstraints.Enabled = Not runInProgress And haveBaseResults
        gbxConstrainedRun.Enabled = Not runInProgress And haveBaseResults
        gbxFpeakBootstrapping.Enabled = Not runInProgress And haveFpeakResults
        gbxConstrainedBootstrapping.Enabled = Not runInProgress And haveConstrainedResults
        gbxConstrainedDISP.Enabled = Not runInProgress And haveConstrainedResults And haveConstrainedBootResults
        gbxConstraintDISPRuns.Enabled = Not runInProgress And haveConstrainedResults

        ' GroupBox17 is active when at least one of the boot, base DISP or DISP-run boxes is
        ' active; while a run is in progress all three are False, so it is disabled.
        GroupBox17.Enabled = gbxBootRuns.Enabled Or gbxBaseDISP.Enabled Or gbxDISPRuns.Enabled

        lblUnc.Enabled = haveConData
        dgvBaseRuns.Enabled = haveBaseResults

        ' The date convention controls apply only when the data has dates.
        lblDateTimeConvention.Enabled = haveDates
        optBeginTime.Enabled = haveDates
        optEndTime.Enabled = haveDates

        ' The six status-strip labels are refreshed only on these two sub-tabs; on any other
        ' sub-tab this method leaves their text and color as they were.
        If currentSubTab = "tpgDataFiles" Or currentSubTab = "tpgBaseModelRuns" Then

            ' Each label pairs one flag with green HAVE text or red NO text.
            If haveConData Then
                tssl1.ForeColor = Color.DarkGreen
                tssl1.Text = "HAVE Concentration Data"
            Else
                tssl1.ForeColor = Color.DarkRed
                tssl1.Text = "NO Concentration Data"
            End If

            If haveUncData Then
                tssl2.ForeColor = Color.DarkGreen
                tssl2.Text = "HAVE Uncertainty Data"
            Else
                tssl2.ForeColor = Color.DarkRed
                tssl2.Text = "NO Uncertainty Data"
            End If

            If haveBaseResults Then
                tssl3.ForeColor = Color.DarkGreen
                tssl3.Text = "HAVE Base Results"
            Else
                tssl3.ForeColor = Color.DarkRed
                tssl3.Text = "NO Base Results"
            End If

            If haveBaseDISPResults Then
                tssl4.ForeColor = Color.DarkGreen
                tssl4.Text = "HAVE DISP Results"
            Else
                tssl4.ForeColor = Color.DarkRed
                tssl4.Text = "NO DISP Results"
            End If

            If haveBootResults Then
                tssl5.ForeColor = Color.DarkGreen
                tssl5.Text = "HAVE Bootstrap Results"
            Else
                tssl5.ForeColor = Color.DarkRed
                tssl5.Text = "NO Bootstrap Results"
            End If

            If haveBaseBSDISPResults Then
                tssl6.ForeColor = Color.DarkGreen
                tssl6.Text = "HAVE BS-DISP Results"
            Else
                tssl6.ForeColor = Color.DarkRed
                tssl6.Text = "NO BS-DISP Results"
            End If

        End If

        ' The data-review pages and the model execution page are shown only when both
        ' concentration and uncertainty data are present and samples are selected (FilterSamples
        ' removes them while no site is checked). Either one missing hides all of them.
        If haveConData And haveUncData And numModTimes > 0 Then
            ' Pages go back in at fixed indices 1 to 4 in ascending order. TabPages.Insert needs
            ' the index to be no larger than the current count, so index 4 needs at least four
            ' pages to be present already, counting the ones just inserted.
            If Not tcInputData.TabPages.Contains(tpgConcentrationUncertainty) Then tcInputData.TabPages.Insert(1, hdntpgConcentrationUncertainty)
            If Not tcInputData.TabPages.Contains(tpgConcentrationScatterPlot) Then tcInputData.TabPages.Insert(2, hdntpgConcentrationScatterPlot)
            If Not tcInputData.TabPages.Contains(tpgConcentrationTimeSeries) Then tcInputData.TabPages.Insert(3, hdntpgConcentrationTimeSeries)
            If Not tcInputData.TabPages.Contains(tpgDataExceptions) Then tcInputData.TabPages.Insert(4, hdntpgDataExceptions)
            ' The model execution page goes back at index 1 of the main tab control.
            If Not tcMain.TabPages.Contains(tpgModelExecution) Then tcMain.TabPages.Insert(1, hdntpgBaseModel)
            Me.optReplaceMVPoints.Enabled = True
            Me.optExcludeMVSamples.Enabled = True
        Else
            ' Each removal is guarded by Contains, so running this branch when the pages are
            ' already hidden has no effect.
            If tcInputData.TabPages.Contains(tpgConcentrationUncertainty) Then tcInputData.TabPages.Remove(tpgConcentrationUncertainty)
            If tcInputData.TabPages.Contains(tpgConcentrationScatterPlot) Then tcInputData.TabPages.Remove(tpgConcentrationScatterPlot)
            If tcInputData.TabPages.Contains(tpgConcentrationTimeSeries) Then tcInputData.TabPages.Remove(tpgConcentrationTimeSeries)
            If tcInputData.TabPages.Contains(tpgDataExceptions) Then tcInputData.TabPages.Remove(tpgDataExceptions)
            If tcMain.TabPages.Contains(tpgModelExecution) Then tcMain.TabPages.Remove(tpgModelExecution)
            Me.optReplaceMVPoints.Enabled = False
            Me.optExcludeMVSamples.Enabled = False
        End If

        ' Base results show the results page in the model execution tabs and the rotational tools
        ' page at index 2 of the main tab control. That insert needs the main control to hold at
        ' least two pages.
        If haveBaseResults Then
            If Not tcModelExecution.TabPages.Contains(tpgBaseModelResults) Then tcModelExecution.TabPages.Insert(1, hdntpgBaseModelResults)

            If Not tcMain.TabPages.Contains(tpgRotationalTools) Then tcMain.TabPages.Insert(2, hdntpgRotationalTools)
        Else
            If tcModelExecution.TabPages.Contains(tpgBaseModelResults) Then tcModelExecution.TabPages.Remove(tpgBaseModelResults)

            If tcMain.TabPages.Contains(tpgRotationalTools) Then tcMain.TabPages.Remove(tpgRotationalTools)
        End If

        If haveBootResults Then
            ' Bootstrap results are appended at the current count, so they land after any result
            ' page already present.
            If Not tcModelExecution.TabPages.Contains(tpgBaseModelBootstrapResults) Then tcModelExecution.TabPages.Insert(tcModelExecution.TabPages.Count, hdntpgBaseBootstrapResults)
            ' On the base runs sub-tab, the EE summary page is removed and then appended again at
            ' Count when it is not the last tab. This moves it behind any result page just added, so
            ' it stays the last tab; moving it on every call would repaint the page without end.
            ' The same pair of lines repeats in each of the three result blocks for this reason.
            If currentSubTab = "tpgBaseModelRuns" Then If tcModelExecution.TabPages.IndexOf(tpgBaseEESummary) >= 0 AndAlso tcModelExecution.TabPages.IndexOf(tpgBaseEESummary) < tcModelExecution.TabPages.Count - 1 Then tcModelExecution.TabPages.Remove(tpgBaseEESummary)
            If Not tcModelExecution.TabPages.Contains(tpgBaseEESummary) Then tcModelExecution.TabPages.Insert(tcModelExecution.TabPages.Count, hdntpgBaseEESummary)
        Else
            If tcModelExecution.TabPages.Contains(tpgBaseModelBootstrapResults) Then tcModelExecution.TabPages.Remove(tpgBaseModelBootstrapResults)
        End If

        If haveBaseBSDISPResults Then
            If Not tcModelExecution.TabPages.Contains(tpgBaseModelBSDISPResults) Then tcModelExecution.TabPages.Insert(tcModelExecution.TabPages.Count, hdntpgBaseBSDISPResults)
            If currentSubTab = "tpgBaseModelRuns" Then If tcModelExecution.TabPages.IndexOf(tpgBaseEESummary) >= 0 AndAlso tcModelExecution.TabPages.IndexOf(tpgBaseEESummary) < tcModelExecution.TabPages.Count - 1 Then tcModelExecution.TabPages.Remove(tpgBaseEESummary)
            If Not tcModelExecution.TabPages.Contains(tpgBaseEESummary) Then tcModelExecution.TabPages.Insert(tcModelExecution.TabPages.Count, hdntpgBaseEESummary)
        Else
            If tcModelExecution.TabPages.Contains(tpgBaseModelBSDISPResults) Then tcModelExecution.TabPages.Remove(tpgBaseModelBSDISPResults)
        End If

        If haveBaseDISPResults Then
            ' DISP results are appended at the end, in the same way as the bootstrap and BS-DISP
            ' pages above.
            If Not tcModelExecution.TabPages.Contains(tpgBaseModelDISPResults) Then tcModelExecution.TabPages.Insert(tcModelExecution.TabPages.Count, tpgBaseModelDISPResults)
            If currentSubTab = "tpgBaseModelRuns" Then If tcModelExecution.TabPages.IndexOf(tpgBaseEESummary) >= 0 AndAlso tcModelExecution.TabPages.IndexOf(tpgBaseEESummary) < tcModelExecution.TabPages.Count - 1 Then tcModelExecution.TabPages.Remove(tpgBaseEESummary)
            If Not tcModelExecution.TabPages.Contains(tpgBaseEESummary) Then tcModelExecution.TabPages.Insert(tcModelExecution.TabPages.Count, hdntpgBaseEESummary)
        Else
            If tcModelExecution.TabPages.Contains(tpgBaseModelDISPResults) Then tcModelExecution.TabPages.Remove(tpgBaseModelDISPResults)
        End If

        ' The EE summary is kept only while at least one of bootstrap, BS-DISP or DISP results
        ' exists; once none remain it is removed.
        If Not haveBootResults And Not haveBaseBSDISPResults And Not haveBaseDISPResults Then If tcModelExecution.TabPages.Contains(tpgBaseEESummary) Then tcModelExecution.TabPages.Remove(tpgBaseEESummary)


        ' Fpeak result pages take indices 1 to 5 in order, behind whatever page already holds
        ' index 0.
        If haveFpeakResults Then
            If Not tcFpeakRotation.TabPages.Contains(tpgFpeakProfilesContribs) Then tcFpeakRotation.TabPages.Insert(1, hdntpgFpeakProfilesContributions)
            If Not tcFpeakRotation.TabPages.Contains(tpgFpeakFactorFingerprints) Then tcFpeakRotation.TabPages.Insert(2, hdntpgFpeakFactorFingerprints)
            If Not tcFpeakRotation.TabPages.Contains(tpgFpeakGSpace) Then tcFpeakRotation.TabPages.Insert(3, hdntpgFpeakGSpacePlot)
            If Not tcFpeakRotation.TabPages.Contains(tpgFpeakFactorContributions) Then tcFpeakRotation.TabPages.Insert(4, hdntpgFpeakPieChart)
            If Not tcFpeakRotation.TabPages.Contains(tpgFpeakDiag) Then tcFpeakRotation.TabPages.Insert(5, hdntpgFpeakDiagnostics)

        Else
            If tcFpeakRotation.TabPages.Contains(tpgFpeakProfilesContribs) Then tcFpeakRotation.TabPages.Remove(tpgFpeakProfilesContribs)
            If tcFpeakRotation.TabPages.Contains(tpgFpeakFactorFingerprints) Then tcFpeakRotation.TabPages.Remove(tpgFpeakFactorFingerprints)
            If tcFpeakRotation.TabPages.Contains(tpgFpeakGSpace) Then tcFpeakRotation.TabPages.Remove(tpgFpeakGSpace)
            If tcFpeakRotation.TabPages.Contains(tpgFpeakFactorContributions) Then tcFpeakRotation.TabPages.Remove(tpgFpeakFactorContributions)
            If tcFpeakRotation.TabPages.Contains(tpgFpeakDiag) Then tcFpeakRotation.TabPages.Remove(tpgFpeakDiag)

        End If

        ' Inserting at 6 and 7 needs the control to hold at least six pages already, which is the
        ' case when the five Fpeak result pages above are present.
        If haveFpeakBootResults Then
            If Not tcFpeakRotation.TabPages.Contains(hdntpgFpeakBootstrapBoxPlots) Then tcFpeakRotation.TabPages.Insert(6, hdntpgFpeakBootstrapBoxPlots)
            If Not tcFpeakRotation.TabPages.Contains(hdntpgFpeakBootstrapSummary) Then tcFpeakRotation.TabPages.Insert(7, hdntpgFpeakBootstrapSummary)
        Else
            If tcFpeakRotation.TabPages.Contains(hdntpgFpeakBootstrapBoxPlots) Then tcFpeakRotation.TabPages.Remove(hdntpgFpeakBootstrapBoxPlots)
            If tcFpeakRotation.TabPages.Contains(hdntpgFpeakBootstrapSummary) Then tcFpeakRotation.TabPages.Remove(hdntpgFpeakBootstrapSummary)
        End If

        ' Constrained result pages follow the same 1 to 5 layout as the Fpeak pages.
        If haveConstrainedResults Then
            If Not tcConstraints.TabPages.Contains(tpgConstrainedProfilesContributions) Then tcConstraints.TabPages.Insert(1, hdntpgConstrainedProfilesContributions)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedFactorFingerprints) Then tcConstraints.TabPages.Insert(2, hdntpgConstrainedFactorFingerprints)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedGSpacePlot) Then tcConstraints.TabPages.Insert(3, hdntpgConstrainedGSpacePlot)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedFactorContributions) Then tcConstraints.TabPages.Insert(4, hdntpgConstrainedPieChart)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedDiagnostics) Then tcConstraints.TabPages.Insert(5, hdntpgConstrainedDiagnostics)

        Else
            If tcConstraints.TabPages.Contains(tpgConstrainedProfilesContributions) Then tcConstraints.TabPages.Remove(tpgConstrainedProfilesContributions)
            If tcConstraints.TabPages.Contains(tpgConstrainedFactorFingerprints) Then tcConstraints.TabPages.Remove(tpgConstrainedFactorFingerprints)
            If tcConstraints.TabPages.Contains(tpgConstrainedGSpacePlot) Then tcConstraints.TabPages.Remove(tpgConstrainedGSpacePlot)
            If tcConstraints.TabPages.Contains(tpgConstrainedFactorContributions) Then tcConstraints.TabPages.Remove(tpgConstrainedFactorContributions)
            If tcConstraints.TabPages.Contains(tpgConstrainedDiagnostics) Then tcConstraints.TabPages.Remove(tpgConstrainedDiagnostics)

        End If

        If haveConstrainedBootResults Then
            ' Constrained bootstrap pages take indices 6 and 7, so they rely on the five
            ' constrained result pages above being present.
            If Not tcConstraints.TabPages.Contains(tpgConstrainedBootstrapBoxPlots) Then tcConstraints.TabPages.Insert(6, hdntpgConstrainedBootstrapBoxPlots)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedBootstrapSummary) Then tcConstraints.TabPages.Insert(7, hdntpgConstrainedBootstrapSummary)

            ' On the constrained run sub-tab the EE summary is removed whenever it is present and
            ' then appended at the count, so each call there moves it to the end; on other
            ' sub-tabs it is only added if it is missing.
            If currentSubTab = "tpgConstrainedRun" Then If tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Remove(tpgConstrainedEESummary)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Insert(tcConstraints.TabPages.Count, hdntpgConstrainedEESummary)
        Else
            If tcConstraints.TabPages.Contains(tpgConstrainedBootstrapBoxPlots) Then tcConstraints.TabPages.Remove(tpgConstrainedBootstrapBoxPlots)
            If tcConstraints.TabPages.Contains(tpgConstrainedBootstrapSummary) Then tcConstraints.TabPages.Remove(tpgConstrainedBootstrapSummary)
        End If

        If haveConstrainedBSDISPResults Then
            ' BS-DISP and DISP summaries are appended at the end, and each block then moves or
            ' adds the EE summary in the same way as the bootstrap block.
            If Not tcConstraints.TabPages.Contains(tpgConstrainedBSDISPSummary) Then tcConstraints.TabPages.Insert(tcConstraints.TabPages.Count, hdntpgConstrainedBSDISPSummary)
            If currentSubTab = "tpgConstrainedRun" Then If tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Remove(tpgConstrainedEESummary)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Insert(tcConstraints.TabPages.Count, hdntpgConstrainedEESummary)
        Else
            If tcConstraints.TabPages.Contains(tpgConstrainedBSDISPSummary) Then tcConstraints.TabPages.Remove(tpgConstrainedBSDISPSummary)
        End If

        If haveConstrainedDISPResults Then
            If Not tcConstraints.TabPages.Contains(tpgConstrainedDISPSummary) Then tcConstraints.TabPages.Insert(tcConstraints.TabPages.Count, hdntpgConstrainedDISPSummary)
            If currentSubTab = "tpgConstrainedRun" Then If tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Remove(tpgConstrainedEESummary)
            If Not tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Insert(tcConstraints.TabPages.Count, hdntpgConstrainedEESummary)
        Else
            If tcConstraints.TabPages.Contains(tpgConstrainedDISPSummary) Then tcConstraints.TabPages.Remove(tpgConstrainedDISPSummary)
        End If

        ' As on the base side, the constrained EE summary is removed once none of the three
        ' constrained result kinds remain.
        If Not haveConstrainedBootResults And Not haveConstrainedBSDISPResults And Not haveConstrainedDISPResults Then If tcConstraints.TabPages.Contains(tpgConstrainedEESummary) Then tcConstraints.TabPages.Remove(tpgConstrainedEESummary)

        ' The Fpeak run grid is emptied along with the base grid when base results are gone.
        If Not haveBaseResults Then
            dgvFpeakRuns.Rows.Clear()
        End If
        ' The stacked graphs item depends on the sub-tab name containing "Profiles";
        ' String.Contains is case-sensitive, so the capitalization must match.
        StackedGraphsToolStripMenuItem.Enabled = currentSubTab.Contains("Profiles")
        ' If the setting is found, the checkbox follows its stored value through CBool. If it is
        ' missing, the checkbox defaults to checked, and the setting is stored as CStr(True),
        ' which is "True". Remove runs before Add so the key is not added twice, and later calls
        ' read the stored value back.
        If Not IsNothing(cfg("chkOverwriteWarning")) Then
            Me.chkOverwriteWarning.Checked = CBool(cfg("chkOverwriteWarning").Value)
        Else
            Me.chkOverwriteWarning.Checked = True
            cfg.Remove("chkOverwriteWarning")
            cfg.Add("chkOverwriteWarning", CStr(chkOverwriteWarning.Checked))
        End If

    End Sub
    ''' <summary>
    ''' Cell 0 of the entered row holds the species name. Nothing happens while neverMind is set or
    ''' when the row belongs to the current species, so entering the same row again does no work.
    ''' Otherwise the new name is stored first, so it is in place before UpdateCurrentSpecies and
    ''' then CheckStatus run.
    ''' </summary>
    Private Sub dgvBaseStats_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBaseStats.RowEnter


        If neverMind Then Exit Sub

        Dim newSpecies As String
        newSpecies = CStr(dgvBaseStats.Rows(e.RowIndex).Cells(0).Value)

        If newSpecies = currentSpeciesName Then
            Exit Sub
        Else

            currentSpeciesName = newSpecies
            UpdateCurrentSpecies()
            CheckStatus()
        End If

    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when the option is checked and when it is unchecked; the Checked
    ''' test makes only the option being turned on refresh the scaled residuals grid.
    ''' </summary>
    Private Sub optDatesBySpecies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDatesBySpecies.CheckedChanged
        If Not loaded Then Exit Sub

        If optDatesBySpecies.Checked Then
            UpdateScaledResidualsGrid()
        End If

    End Sub
    ''' <summary>
    ''' Works like the handler above: it refreshes only when this option becomes checked, and does
    ''' nothing before the form is loaded.
    ''' </summary>
    Private Sub optSpeciesByDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeciesByDates.CheckedChanged

        If Not loaded Then Exit Sub

        If optSpeciesByDates.Checked Then
            UpdateScaledResidualsGrid()
        End If

    End Sub
    ''' <summary>
    ''' Chr(13) is the carriage return sent by the Enter key, so the grid is rebuilt once when the
    ''' user confirms the value and not on every keystroke.
    ''' </summary>
    Private Sub txtASRGT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtASRGT.KeyPress
        If e.KeyChar = Chr(13) Then
            UpdateScaledResidualsGrid()

        End If
    End Sub
    ''' <summary>
    ''' A double-click on the bootstrap summary text rebuilds that tab's content through
    ''' UpdateBootSummaryTab.
    ''' </summary>
    Private Sub txtBSSummary_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtBSSummary.MouseDoubleClick

        UpdateBootSummaryTab()

    End Sub
    Private Sub tspAggContribs_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub
    Private Sub tspBootBoxPlots_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub
    ''' <summary>
    ''' SourceControl is the control on which cmsGraph was opened. CType requires it to be a
    ''' PictureBox, and its current Image is placed on the clipboard in bitmap format.
    ''' </summary>
    Private Sub CopyToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToClipboardToolStripMenuItem.Click

        Dim selectedPicture As PictureBox
        selectedPicture = CType(cmsGraph.SourceControl, PictureBox)
        Clipboard.SetData(DataFormats.Bitmap, selectedPicture.Image)

    End Sub

End Class
