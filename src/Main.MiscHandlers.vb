' Event handlers for the main form. Tab-page Paint handlers record which page is showing in
' currentSubTab, call CheckStatus, then hide the six status-strip labels. Factor selection, resize
' and limit-box handlers redraw the EES and constrained EES graphs for currentFactor, gated by the
' have*Results flags. Settings controls replace their entry in cfg and set dirtyCfgData. Site,
' date-time and site-list changes reload or reset the input data and show or hide tab pages. The
' shared state is currentFactor, the have*Results flags, cfg, loaded and neverMind.
Imports System.IO
Imports DORRINIX.Module1

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paint runs on every repaint of the page, not only when it is selected, so this assignment,
    ''' the CheckStatus call and the label hiding run again each time the page redraws.
    ''' </summary>
    Private Sub tpgConstrainedBSDISPSummary_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgConstrainedBSDISPSummary.Paint
        ' currentSubTab is assigned before CheckStatus is called. Each Paint handler below keeps
        ' this order.
        currentSubTab = tpgConstrainedBSDISPSummary.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub

    ''' <summary>
    ''' Same sequence as the handler above, keyed to this page's name.
    ''' </summary>
    Private Sub tpgConstrainedDISPSummary_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgConstrainedDISPSummary.Paint
        currentSubTab = tpgConstrainedDISPSummary.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub

    Private Sub tpgFpeakRotation_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgFpeakRotation.Paint
        currentSubTab = tpgFpeakRotation.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgGControls_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgGControls.Paint
        currentSubTab = tpgGControls.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgHelp_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgHelp.Paint
        currentSubTab = tpgHelp.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgInputData_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgInputData.Paint
        currentSubTab = tpgInputData.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgModelExecution_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgModelExecution.Paint
        currentSubTab = tpgModelExecution.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgReleaseNotes_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgReleaseNotes.Paint
        currentSubTab = tpgReleaseNotes.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

    Private Sub tpgRotationalTools_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpgRotationalTools.Paint
        currentSubTab = tpgRotationalTools.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub


    ''' <summary>
    ''' Same sequence for the constrained EES summary page. Its parameters are untyped ByVal, which
    ''' behaves the same in VB.
    ''' </summary>
    Private Sub tpgConstrainedEESummary_Paint(sender As Object, e As PaintEventArgs) Handles tpgConstrainedEESummary.Paint
        currentSubTab = tpgConstrainedEESummary.Name
        CheckStatus()
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False

    End Sub

    ''' <summary>
    ''' Only a right button press sets lastRightClick. Left or middle presses leave the value from
    ''' the previous right-click in place.
    ''' </summary>
    Private Sub pbxCEESConcentration_MouseDown(sender As Object, e As MouseEventArgs) Handles pbxCEESConcentration.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "CEESConcentration_Factor"
        End If
    End Sub

    Private Sub pbxCEESRatio_MouseDown(sender As Object, e As MouseEventArgs) Handles pbxCEESRatio.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "CEESRatio_Factor"
        End If
    End Sub

    ''' <summary>
    ''' Redraws only when at least one constrained result set exists and a factor is chosen.
    ''' currentFactor is 0 when the factor combo has no selection, so nothing is drawn then.
    ''' </summary>
    Private Sub pbxCEESConcentration_ClientSizeChanged(sender As Object, e As EventArgs) Handles pbxCEESConcentration.ClientSizeChanged
        If haveConstrainedBootResults = True OrElse haveConstrainedBSDISPResults = True OrElse haveConstrainedDISPResults = True Then
            If currentFactor > 0 Then UpdateCEESConcentrationGraph(currentFactor, False, Nothing)
        End If
    End Sub

    Private Sub pbxCEESRatio_ClientSizeChanged(sender As Object, e As EventArgs) Handles pbxCEESRatio.ClientSizeChanged
        Dim maxIR As Single

        ' IIf evaluates both branches, so Val also runs on non-numeric text. Its result of 0 is
        ' then thrown away. "2.5" gives 2.5, while "abc" or "" gives the sentinel -9999.
        maxIR = IIf(IsNumeric(tttbCIRMax.Text), Val(tttbCIRMax.Text), -9999)
        If haveConstrainedBootResults = True OrElse haveConstrainedBSDISPResults = True OrElse haveConstrainedDISPResults = True Then
            If currentFactor > 0 Then UpdateCEESIntervalRatioGraph(currentFactor, False, Nothing, maxIR)
        End If

    End Sub

    ''' <summary>
    ''' Handles a change of factor. It redraws the box plots for each base result type present, then
    ''' the EES graphs, then the constrained EES graphs, then calls UpdateCurrentFactor.
    ''' </summary>
    Private Sub tscbCEESFactors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbCEESFactors.SelectedIndexChanged
        Dim maxEESIR As Single
        Dim maxCIRR As Single

        ' While neverMind is True the change is ignored completely, so currentFactor keeps its old
        ' value.
        If neverMind Then Exit Sub

        ' SelectedIndex is zero-based and currentFactor is one-based: index 0 gives factor 1. No
        ' selection (-1) gives 0, which the later "> 0" checks skip.
        currentFactor = tscbCEESFactors.SelectedIndex + 1

        ' The three box-plot updates receive currentFactor without the "> 0" check the graphs
        ' below use.
        If haveBootResults Then
            UpdateBootBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        End If

        If haveBaseBSDISPResults Then
            UpdateBaseBSDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        End If

        If haveBaseDISPResults Then
            UpdateBaseDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        End If

        If haveBootResults = True OrElse haveBaseBSDISPResults OrElse haveBaseDISPResults Then

            'Concentration Graph
            If currentFactor > 0 Then UpdateEESConcentrationGraph(currentFactor, False, Nothing)
            ' The unconstrained ratio graph takes its limit from tttbIRMax. The constrained graph
            ' further down reads tttbCIRMax instead.
            maxEESIR = IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999)

            If haveBootResults = True OrElse haveBaseBSDISPResults = True OrElse haveBaseDISPResults = True Then

                'Ratio Graph
                If currentFactor > 0 Then UpdateEESIntervalRatioGraph(currentFactor, False, Nothing, maxEESIR)
            End If
        End If

        ' This test is independent of the base-result block, so both sets of graphs are redrawn
        ' when both kinds of results exist.
        If haveConstrainedBootResults = True OrElse haveConstrainedBSDISPResults = True OrElse haveConstrainedDISPResults = True Then

            'Concentration Graph
            If currentFactor > 0 Then UpdateCEESConcentrationGraph(currentFactor, False, Nothing)
            maxCIRR = IIf(IsNumeric(tttbCIRMax.Text), Val(tttbCIRMax.Text), -9999)

            'Ratio Graph
            If currentFactor > 0 Then UpdateCEESIntervalRatioGraph(currentFactor, False, Nothing, maxCIRR)
        End If

        ' UpdateCurrentFactor runs last, after all graph updates, and only for a real factor.
        If currentFactor > 0 Then
            UpdateCurrentFactor()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke in the limit box redraws only the unconstrained ratio graph. While "-5" is
    ''' typed, "-" alone is not numeric and passes -9999, then "-5" passes -5.
    ''' </summary>
    Private Sub tttbIRMax_TextChanged(sender As Object, e As EventArgs) Handles tttbIRMax.TextChanged
        Dim maxCEESIR As Single


        maxCEESIR = IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999)

        If haveBootResults OrElse haveBaseBSDISPResults OrElse haveBaseDISPResults Then

            'Ratio Graph
            If currentFactor > 0 Then UpdateEESIntervalRatioGraph(currentFactor, False, Nothing, maxCEESIR)
        End If

    End Sub

    ''' <summary>
    ''' Constrained counterpart of the handler above. It reads tttbCIRMax and redraws only when
    ''' constrained results exist.
    ''' </summary>
    Private Sub tttbCIRMax_TextChanged(sender As Object, e As EventArgs) Handles tttbCIRMax.TextChanged
        Dim maxCIRR As Single

        maxCIRR = IIf(IsNumeric(tttbCIRMax.Text), Val(tttbCIRMax.Text), -9999)
        If haveConstrainedBootResults OrElse haveConstrainedBSDISPResults OrElse haveConstrainedDISPResults Then

            'Ratio Graph
            If currentFactor > 0 Then UpdateCEESIntervalRatioGraph(currentFactor, False, Nothing, maxCIRR)
        End If
    End Sub

    Private Sub chkRandomStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRandomStart.CheckedChanged
        ' Before the form sets loaded, seed-option changes only skip this work and leave cfg
        ' untouched.
        If loaded = False Then Exit Sub

        lblSeedNumber.Enabled = Not chkRandomStart.Checked
        txtSeedNumber.Enabled = Not chkRandomStart.Checked

        ' Removing then adding replaces the stored seed, so cfg never holds two baseRandomSeed
        ' entries from this handler.
        cfg.Remove("baseRandomSeed")
        If chkRandomStart.Checked Then
            ' The sign records the random-start choice: seed text "42" is stored as "-42" when
            ' checked and "42" when not. Val gives 0 for non-numeric text, and -0 is 0, so the two
            ' choices store the same value then. CInt rounds, so "3.7" becomes 4.
            cfg.Add("baseRandomSeed", CStr(-CInt(Val(txtSeedNumber.Text))))
        Else
            cfg.Add("baseRandomSeed", CStr(CInt(Val(txtSeedNumber.Text))))
        End If
        ' Marks the configuration as changed.
        dirtyCfgData = True

    End Sub

    Private Sub Main_ResizeBegin(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeBegin
        ' Layout is suspended for the whole drag-resize, so child controls are not re-laid out on
        ' every intermediate size.
        Me.SuspendLayout()
    End Sub

    Private Sub Main_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        ' Layout resumes once the drag ends, and the scatterplot splitters are squared to the
        ' final size.
        Me.ResumeLayout()
        SquareScatterplots()
    End Sub

    Private Sub Main_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Maximizing does not raise ResizeBegin or ResizeEnd, so the maximized case is caught
        ' here. Restoring from maximized is not caught by this check.
        If Me.WindowState = FormWindowState.Maximized Then SquareScatterplots()
    End Sub

    ''' <summary>
    ''' Setting SplitterDistance to Width minus Height leaves the second panel about as wide as the
    ''' container is tall. For example, 900 by 400 gives a distance of 500 and a right panel roughly
    ''' 400 wide, ignoring the splitter bar.
    ''' </summary>
    Sub SquareScatterplots()
        ' square the species input data scatterplots
        scMD_CSP.SplitterDistance = scMD_CSP.Width - scMD_CSP.Height

        ' square the species input data uncertainty scatterplot
        scMD_CU.SplitterDistance = scMD_CU.Width - scMD_CU.Height

        ' square the observed/predicted scatterplots
        scBM_BMR_OPSP.SplitterDistance = scBM_BMR_OPSP.Width - scBM_BMR_OPSP.Height

        ' square the GControl scatterplots
        scBM_BMR_GSP.SplitterDistance = scBM_BMR_GSP.Width - scBM_BMR_GSP.Height

        ' square the rotation scatterplots
        scRT_FRN_GSP.SplitterDistance = scRT_FRN_GSP.Width - scRT_FRN_GSP.Height

        ' square the Constrained scatterplots
        scRT_C_GSP.SplitterDistance = scRT_C_GSP.Width - scRT_C_GSP.Height

    End Sub

    ''' <summary>
    ''' Enter moves the current cell one column right. From the last column it wraps to column 0 of
    ''' the next row. On the last cell of the last row it stays put. With 3 columns, cell (2,0) goes
    ''' to (0,1).
    ''' </summary>
    Private Sub dgvFactorNames_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvFactorNames.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim nc, nr As Integer
            nc = dgvFactorNames.ColumnCount
            nr = dgvFactorNames.RowCount

            Dim cur As DataGridViewCell
            cur = dgvFactorNames.CurrentCell

            If cur.ColumnIndex = nc - 1 Then
                If cur.RowIndex < nr - 1 Then dgvFactorNames.CurrentCell = dgvFactorNames(0, cur.RowIndex + 1)
            Else
                dgvFactorNames.CurrentCell = dgvFactorNames(cur.ColumnIndex + 1, cur.RowIndex)
            End If
            ' Marking the key handled keeps the grid from also applying its own Enter navigation.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' After an edit, an Up keystroke is sent to the active control, stepping the selection back
    ''' one row. The last row is skipped.
    ''' </summary>
    Private Sub dgvFactorNames_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFactorNames.CellEndEdit
        If dgvFactorNames.CurrentCell.RowIndex < dgvFactorNames.RowCount - 1 Then SendKeys.Send("{up}")
    End Sub

    ''' <summary>
    ''' Unlike the other settings handlers there is no loaded check, so any text change, including
    ''' one made while loading, rewrites dateFormat and sets dirtyCfgData.
    ''' </summary>
    Private Sub cmbDateFormat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDateFormat.TextChanged
        cfg.Remove("dateFormat")
        cfg.Add("dateFormat", cmbDateFormat.Text)
        dirtyCfgData = True

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this option is checked and when it is unchecked, and both
    ''' cases store FileType.XLSX.
    ''' </summary>
    Private Sub optExcel0710_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExcelXLSX.CheckedChanged
        If loaded = False Then Exit Sub
        outputFileType = FileType.XLSX
        cfg.Remove("outputFileType")
        ' The enum value itself is stored. chkOverwriteWarning below stores a Boolean.
        cfg.Add("outputFileType", outputFileType)
        dirtyCfgData = True

    End Sub

    Private Sub chkOverwriteWarning_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverwriteWarning.CheckedChanged

        If loaded = False Then Exit Sub
        cfg.Remove("chkOverwriteWarning")
        cfg.Add("chkOverwriteWarning", chkOverwriteWarning.Checked)
        dirtyCfgData = True
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' On a site change, the grids, constraints and factor names are cleared, concSheet is reset to
    ''' "", and the data is reread. This happens only if the path in txtConcData exists. The file
    ''' actually read is the one in cfg("concFile").
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SiteComboBox.SelectedIndexChanged

        If File.Exists(txtConcData.Text) Then
            dgvExpressions.Rows.Clear()
            dgvBaseBSDISP.Rows.Clear()
            dgvConstrainedBSDISP.Rows.Clear()
            constraints.Clear()
            dtFactorNames.Clear()
            cfg.Remove("concSheet")
            cfg.Add("concSheet", "")
            lblConcWorksheetName.Visible = False
            ' The extension test is case-insensitive after ToLower. Anything not ending in xls or
            ' xlsx, such as .csv or .txt, goes to ReadConText.
            If cfg("concFile").Value.ToLower.EndsWith("xls") Or cfg("concFile").Value.ToLower.EndsWith("xlsx") Then
                ReadConExcel(cfg("concFile").Value, False)
            Else
                ReadConText(cfg("concFile").Value, False)
            End If

            CheckStatus()
        End If

        ' These steps run even when the file is missing, so the analysis flag is always cleared
        ' and OpenUncFile is always called. CheckStatus runs twice when the file exists.
        inputDataAnalyzed = False
        OpenUncFile()
        CheckStatus()

    End Sub


    ''' <summary>
    ''' Same reload as a site change. It does not call OpenUncFile.
    ''' </summary>
    Private Sub DateTimeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DateTimeComboBox.SelectedIndexChanged

        If File.Exists(txtConcData.Text) Then
            dgvExpressions.Rows.Clear()
            dgvBaseBSDISP.Rows.Clear()
            dgvConstrainedBSDISP.Rows.Clear()
            constraints.Clear()
            dtFactorNames.Clear()

            cfg.Remove("concSheet")
            cfg.Add("concSheet", "")
            lblConcWorksheetName.Visible = False
            If cfg("concFile").Value.ToLower.EndsWith("xls") Or cfg("concFile").Value.ToLower.EndsWith("xlsx") Then
                ReadConExcel(cfg("concFile").Value, False)
            Else
                ReadConText(cfg("concFile").Value, False)
            End If

            CheckStatus()

        End If

        inputDataAnalyzed = False
        CheckStatus()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' Clears five result flags. The BSDISP and DISP flags keep their values. CheckStatus is called
    ''' before the input grid is rebuilt, samples are filtered and missing values are applied.
    ''' </summary>
    Private Sub SelectedSiteListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SelectedSiteListBox.SelectedIndexChanged
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False

        CheckStatus()

        UpdateInputDataGrid()
        FilterSamples()
        ApplyMissingValuesWithoutUpdate()

        ' for submission
        lblDirtyConfig.Visible = True

    End Sub

    Private Sub txtASRGT_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub dgvInputData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub pbxCTimeSeries_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label28_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Wired to Click rather than CheckedChanged. A click has already toggled Checked when this
    ''' runs, so the new state decides the branch.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles SiteListAll.Click

        ' for submission
        lblDirtyConfig.Visible = True

        If SiteListAll.Checked Then
            Dim i As Integer
            For i = 0 To SelectedSiteListBox.Items.Count - 1
                SelectedSiteListBox.SetItemChecked(i, True)
                SelectedSiteListBox.SetSelected(i, True)
            Next
            ' The Contains checks stop a page being added twice. Inserting at 1, 2, 3 and 4 in
            ' turn puts the four input pages in that order after the first page.
            If Not tcInputData.TabPages.Contains(tpgConcentrationUncertainty) Then tcInputData.TabPages.Insert(1, tpgConcentrationUncertainty)
            If Not tcInputData.TabPages.Contains(tpgConcentrationScatterPlot) Then tcInputData.TabPages.Insert(2, tpgConcentrationScatterPlot)
            If Not tcInputData.TabPages.Contains(tpgConcentrationTimeSeries) Then tcInputData.TabPages.Insert(3, tpgConcentrationTimeSeries)
            If Not tcInputData.TabPages.Contains(tpgDataExceptions) Then tcInputData.TabPages.Insert(4, tpgDataExceptions)
            If Not tcMain.TabPages.Contains(tpgModelExecution) Then tcMain.TabPages.Insert(1, tpgModelExecution)

        Else
            Dim i As Integer
            For i = 0 To SelectedSiteListBox.Items.Count - 1
                SelectedSiteListBox.SetItemChecked(i, False)
                SelectedSiteListBox.SetSelected(i, False)
            Next
            tcInputData.TabPages.Remove(tpgConcentrationUncertainty)
            tcInputData.TabPages.Remove(tpgConcentrationScatterPlot)
            tcInputData.TabPages.Remove(tpgConcentrationTimeSeries)
            tcInputData.TabPages.Remove(tpgDataExceptions)

            ' The unchecked branch also removes the base model results and rotational tools pages.
            ' The checked branch does not add these back.
            tcModelExecution.TabPages.Remove(tpgBaseModelResults)
            tcMain.TabPages.Remove(tpgModelExecution)
            tcMain.TabPages.Remove(tpgRotationalTools)

        End If

    End Sub

    Private Sub Label53_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tssl1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label54_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub SiteListAll_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub showVerticalLines_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub gbxDISPRuns_Enter(sender As Object, e As EventArgs)
    End Sub

    Private Sub gbxProgramConfig_Enter(sender As Object, e As EventArgs) Handles gbxProgramConfig.Enter

    End Sub
    Private Sub Label55_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tscbCBSFactors_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgvFactorNames_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub txtSelectedDISPBaseRun_TextChanged(sender As Object, e As EventArgs)

    End Sub
End Class
