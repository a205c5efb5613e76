Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Constrained Runs"

    ''' <summary>
    ''' Refits the constrained base run once under the constraints and expressions of the
    ''' Constraints tab (moreparams.txt); dQ is measured against that base run.
    ''' </summary>
    Private Sub btnStartConstrainedRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartConstrainedRuns.Click
        runType = rnType.Constrained
        If Not BeginConstrainedRun(gbxConstrainedRun) Then Exit Sub

        ' Bootstrap, DISP and BS-DISP of the constrained model rest on this run.
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        haveConstrainedBSDISPResults = False
        haveConstrainedDISPResults = False
        dgvConstrainedRuns.Rows.Clear()
        ReDim constrained(0)

        If RunConstrainedModel(1, "Constrained") Then
            UpdateConstrainedRunGrid()
            ReadPMFConstrainedData()
            ReadPMFConstrainedResiduals()
            haveConstrainedResults = True
            CalcBaseStats(constrained)
            CalcConstrainedQQexp()
            CheckForOutputFolder()
            WriteConstrainedDiagTxt()
            UpdateConstrainedDiagnosticsTab()
            If outputFileType <> FileType.TXT Then File.Delete(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Gcon_diagnostics.txt")
            pgbConstrainedRun.Value = 95
            Application.DoEvents()

            If currentFactor < 1 Then currentFactor = 1
            UpdateConstraintsTab()
            UpdateConstrainedProfileContributionsTab()
            UpdateConstrainedFactorFingerprints(0)
            UpdateCFactorTimeSeries()
            UpdateConstrainedGSScatterPlotTab()
            UpdateCPieChartTab()
            pgbConstrainedRun.Value = 100
        End If
        EndConstrainedRun(gbxConstrainedRun)
    End Sub

    Private Sub btnStartConstrainedBootRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartConstrainedBootRuns.Click
        runType = rnType.ConstrainedBoot
        If Not ValidateFpeakBootRunInput(haveConstrainedResults, "Constrained", txtNumConstrainedBootRuns, txtConstrainedMinCorr, txtConstrainedBootBlockSize, txtConstrainedBootRandomSeed) Then Exit Sub
        If Not BeginConstrainedRun(gbxConstrainedBootstrapping) Then Exit Sub

        haveConstrainedBootResults = False
        haveConstrainedBSDISPResults = False
        constrainedBS = Nothing
        Dim j As Integer = CInt(cfg("txtNumConstrainedBootRuns").Value)
        ReDim constrainedBoot(j - 1)
        WriteBSCounts3(CInt(cfg("txtConstrainedBootBlockSize").Value), j, cfg("txtConstrainedBootRandomSeed").Value)

        If RunConstrainedModel(j, "Constrained bootstrap") Then
            ' As after the base bootstrap runs, the results refer to the run they started from.
            currentRun = constrainedBaseRun
            UpdateCurrentRun()
            ReadPMFConstrainedBootData()
            ReadPMFConstrainedBootResiduals()
            ReadPMFReportTxt()
            PairConstrainedBaseBootFactors()
            AdjustConstrainedBootProfiles()
            CalcConstrainedDDP()
            CalcConstrainedBSStats()
            haveConstrainedBootResults = True
            If currentFactor < 1 Then currentFactor = 1
            UpdateConstrainedBootBoxPlotTab()
            UpdateConstrainedBootBoxPlotGraphs(constrainedBaseRun, currentFactor)
            UpdateConstrainedBootSummaryTab()
            ShowConstrainedErrorEstimation()
        End If
        EndConstrainedRun(gbxConstrainedBootstrapping)
    End Sub

    ''' <summary>
    ''' DISP of the constrained model: every Strong species is displaced in the constrained fit of
    ''' the constrained base run.
    ''' </summary>
    Private Sub btnStartConstrainedDISPRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartConstrainedDISPRuns.Click
        runType = rnType.ConstrainedDISP
        If Not BeginConstrainedRun(gbxConstraintDISPRuns) Then Exit Sub

        txtSelectedConstrainedDISPBaseRun.Text = constrainedBaseRun.ToString
        haveConstrainedDISPResults = False
        constrainedDISP = Nothing
        ' The model reports one finished step per displaced species and factor.
        Dim numStrong As Integer = 0
        For Each sp As speciesType In species
            If sp.category = speciesCategory.Strong Then numStrong += 1
        Next

        If RunConstrainedModel(Math.Max(1, numStrong * CInt(cfg("numBaseFactors").Value)), "Constrained DISP") Then
            ReadConstrainedDISPData(txtConstrainedDISPSummary)
            haveConstrainedDISPResults = True
            ShowConstrainedErrorEstimation()
        End If
        EndConstrainedRun(gbxConstraintDISPRuns)
    End Sub

    ''' <summary>
    ''' BS-DISP of the constrained model displaces the species ticked in dgvConstrainedBSDISP in the
    ''' constrained refit of every resample.
    ''' </summary>
    Private Sub btnStartConstrainedBSDISPRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartConstrainedBSDISPRuns.Click
        runType = rnType.ConstrainedBSDISP
        If Not BeginConstrainedRun(gbxConstrainedDISP) Then Exit Sub

        haveConstrainedBSDISPResults = False
        constrainedBSDisp = Nothing
        Dim j As Integer = CInt(cfg("txtNumConstrainedBootRuns").Value)
        WriteBSCounts3(CInt(cfg("txtConstrainedBootBlockSize").Value), j, cfg("txtConstrainedBootRandomSeed").Value)

        If RunConstrainedModel(j, "Constrained BS-DISP") Then
            ReadConstrainedBSDISPData()
            ' With too few accepted cases the reader has shown its message and set neverMind.
            If IsNothing(constrainedBSDisp) Then
                neverMind = False
            Else
                haveConstrainedBSDISPResults = True
                ShowConstrainedErrorEstimation()
            End If
        End If
        EndConstrainedRun(gbxConstrainedDISP)
    End Sub

    Private Sub btnStopConstrainedRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopConstrainedRuns.Click
        stopButtonPressed = True
    End Sub

    ' The steps before the model of every constrained kind; False when the output files must not
    ' be overwritten or an expression cannot be written.
    Private Function BeginConstrainedRun(ByVal inputBox As GroupBox) As Boolean
        If OverwriteCheckFail() Then Return False
        SaveConstrainedRunInput()
        ' An expression that names an unknown factor or species stops here, before any result
        ' is cleared (WriteMoreParams says which).
        If Not WriteMoreParams() Then Return False
        If haveConData And haveUncData Then ApplyMissingValues()
        inputBox.Enabled = False
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Return True
    End Function

    ''' <summary>
    ''' The constrained save-input step: the constrained base run (taken from its box only by the
    ''' constrained run itself, since the other kinds refit that run's constraints), the cfg keys of
    ''' the constrained boxes, and the grid's Value column as the target of "Pull to Value" rows
    ''' and as "low/high" of "Define Limits" rows.
    ''' </summary>
    Private Sub SaveConstrainedRunInput()
        If runType = rnType.Constrained Then
            selectedConstrainedBaseRun = CInt(Val(txtSelectedConstrainedBaseRun.Text))
            constrainedBaseRun = selectedConstrainedBaseRun
        End If
        For Each box As TextBox In {txtSelectedConstrainedBaseRun, txtNumConstrainedBootRuns, txtConstrainedMinCorr, txtConstrainedBootBlockSize, txtConstrainedBootRandomSeed}
            cfg.Remove(box.Name)
            cfg.Add(box.Name, box.Text)
        Next
        For Each row As DataRow In constraints.Rows
            Dim shown As String = row("DisplayValue").ToString
            If row("Type").ToString = "Pull to Value" AndAlso IsNumeric(shown) Then row("TargetValue") = Val(shown)
            If row("Type").ToString = "Define Limits" AndAlso shown.Contains("/") Then
                row("MinValue") = Val(shown.Substring(0, shown.IndexOf("/")))
                row("MaxValue") = Val(shown.Substring(shown.IndexOf("/") + 1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the other model input files (moreparams.txt is written by BeginConstrainedRun) and
    ''' runs the model for j runs. False when the run was stopped or failed.
    ''' </summary>
    Private Function RunConstrainedModel(ByVal j As Integer, ByVal kind As String) As Boolean
        runInProgress = True
        CheckStatus()
        WritePmfData()
        ' The constrained G-space plot marks samples in selFpeak.
        If IsNothing(selFpeak) OrElse selFpeak.Length <> numModeledTimes Then ReDim selFpeak(numModeledTimes - 1)
        WriteIniParam()

        btnStopConstrainedRuns.Enabled = True
        btnStopConstrainedRuns.Focus()
        pgbConstrainedRun.Value = 5
        RunModel(j, pgbConstrainedRun)
        If stopButtonPressed = True OrElse CheckRunStatus() = False Then
            stopButtonPressed = False
            Me.Cursor = Cursors.Default
            MsgBox(kind & " runs terminated before completion.")
            Return False
        End If
        pgbConstrainedRun.Value = 90
        Application.DoEvents()
        Return True
    End Function

    Private Sub EndConstrainedRun(ByVal inputBox As GroupBox)
        Me.Cursor = Cursors.Default
        btnStopConstrainedRuns.Enabled = False
        runInProgress = False
        inputBox.Enabled = True
        CheckStatus()
    End Sub

    ' The shared end of the constrained bootstrap, DISP and BS-DISP runs.
    Private Sub ShowConstrainedErrorEstimation()
        If currentFactor < 1 Then currentFactor = 1
        UpdateConstrainedErrorEstimationSummaryTab()
        UpdateCEESConcentrationGraph(currentFactor)
        UpdateCEESIntervalRatioGraph(currentFactor, False, Nothing, IIf(IsNumeric(tttbCIRMax.Text), Val(tttbCIRMax.Text), -9999))
        pgbConstrainedRun.Value = 100
    End Sub

    Private Sub btnConstrainedSuggestBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConstrainedSuggestBS.Click
        txtConstrainedBootBlockSize.Text = BlockLengthCalc(modCon, modUnc, CSng(cfg("EMU").Value) * 0.01)
    End Sub

    Private Sub txtConstrainedInput_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtConstrainedBootBlockSize.TextChanged, txtConstrainedBootRandomSeed.TextChanged, txtConstrainedMinCorr.TextChanged, txtNumConstrainedBootRuns.TextChanged, txtSelectedConstrainedBaseRun.TextChanged
        ' The box follows the run selected in the base run grid; constraints are toggled on that run.
        If sender Is txtSelectedConstrainedBaseRun Then selectedConstrainedBaseRun = CInt(Val(txtSelectedConstrainedBaseRun.Text))
        If Not loaded Then Return
        cfg.Remove(sender.Name)
        cfg.Add(sender.Name, sender.Text)
        dirtyCfgData = True
    End Sub

    ' Rows of dgvConstrainedBSDISP are species by name; the DISP column picks the species that the
    ' constrained BS-DISP displaces.
    Private Sub dgvConstrainedBSDISP_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvConstrainedBSDISP.CellValueChanged
        If e.RowIndex < 0 OrElse e.ColumnIndex <> dgvcDISP3.Index Then Exit Sub
        Dim s As Integer = LookupSpeciesName(CStr(dgvConstrainedBSDISP(1, e.RowIndex).Value))
        If s >= 0 Then species(s).constrainedDisplacement = CBool(dgvConstrainedBSDISP(e.ColumnIndex, e.RowIndex).Value)
    End Sub

    Private Sub dgvConstrainedBSDISP_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvConstrainedBSDISP.CurrentCellDirtyStateChanged
        If dgvConstrainedBSDISP.IsCurrentCellDirty Then dgvConstrainedBSDISP.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

#End Region

#Region "Constraints and Expressions"

    ''' <summary>
    ''' Shows the results of the selected constrained base run on the base Profiles/Contributions
    ''' tab, where selected species or samples of the current factor become constraints through
    ''' "Toggle Constraints" on the graph's menu.
    ''' </summary>
    Private Sub btnAddConstraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddConstraints.Click
        selectedConstrainedBaseRun = CInt(Val(txtSelectedConstrainedBaseRun.Text))
        currentRun = selectedConstrainedBaseRun
        UpdateCurrentRun()
        tcMain.SelectedTab = tpgModelExecution
        tcModelExecution.SelectedTab = tpgBaseModelResults
        tcBaseModelResults.SelectedTab = tpgProfilesContributions
    End Sub

    ''' <summary>
    ''' Adds a "Pull Down Maximally" row for each selected species (profile graph) or sample
    ''' (contributions graph) of the current factor of the constrained base run, or removes the row
    ''' already there; the type, value and dQ are then edited in dgvConstraints.
    ''' </summary>
    Private Sub tsmiEnableConstraint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEnableConstraint.Click
        Dim onProfile As Boolean = cmsGraph.SourceControl.Name = "pbxSpeciesProfile"
        For Each index As Integer In If(onProfile, selectedSpeciesIndex.ToArray, selectedSampleIndex.ToArray)
            If onProfile Then index -= 1
            Dim indexColumn As String = If(onProfile, "SpeciesIndex", "ModTimeIndex")
            Dim found As DataRow() = constraints.Select(indexColumn & " = " & index & " AND FactorIndex = " & (currentFactor - 1))
            If found.Length > 0 Then
                constraints.Rows.Remove(found(0))
                Continue For
            End If
            Dim newRow As DataRow = constraints.NewRow()
            newRow("Type") = "Pull Down Maximally"
            newRow("FactorName") = dtFactorNames.Rows(selectedConstrainedBaseRun - 1)(currentFactor - 1)
            newRow("FactorIndex") = currentFactor - 1
            newRow(indexColumn) = index
            If onProfile Then
                newRow("SpeciesName") = modSpeciesNames(index)
                newRow("Element") = modSpeciesNames(index)
                newRow("OriginalValue") = base(selectedConstrainedBaseRun - 1).speciesFactors(index, currentFactor - 1)
            Else
                newRow("ModTime") = modTimes(index)
                newRow("Element") = Format(modTimes(index), dateFormat & " " & timeFormat)
                newRow("OriginalValue") = base(selectedConstrainedBaseRun - 1).timeFactors(index, currentFactor - 1)
            End If
            newRow("DisplayValue") = "NA"
            newRow("TargetValue") = 0
            newRow("MinValue") = 0
            newRow("MaxValue") = 0
            newRow("dQ") = defaultDQ
            constraints.Rows.Add(newRow)
        Next
        If onProfile Then UpdateFactorProfileGraph(currentRun, currentFactor) Else UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)
        dgvConstraints_RowsChanged(sender, e)
        CheckStatus()
    End Sub

    ' The grids select cells, so a row counts as selected when any of its cells is.
    Private Function SelectedGridRows(ByVal grid As DataGridView) As List(Of DataGridViewRow)
        Return grid.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(c) c.OwningRow).Distinct().ToList()
    End Function

    Private Sub btnRemoveSelectedConstraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelectedConstraints.Click
        For Each row As DataGridViewRow In SelectedGridRows(dgvConstraints)
            constraints.Rows.Remove(CType(row.DataBoundItem, DataRowView).Row)
        Next
        dgvConstraints_RowsChanged(sender, e)
    End Sub

    Private Sub btnRemoveAllConstraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllConstraints.Click
        constraints.Clear()
        dgvConstraints_RowsChanged(sender, e)
    End Sub

    Private Sub btnRemoveSelectedExpressions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelectedExpressions.Click
        For Each row As DataGridViewRow In SelectedGridRows(dgvExpressions)
            dgvExpressions.Rows.Remove(row)
        Next
    End Sub

    Private Sub btnRemoveAllExpressions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllExpressions.Click
        dgvExpressions.Rows.Clear()
    End Sub

    ' A click on an editable cell (Type, Value, dQ) opens it for editing at once, the type list
    ' dropped down.
    Private Sub dgvConstraints_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dgvConstraints.Click, dgvExpressions.Click
        Dim grid As DataGridView = CType(sender, DataGridView)
        If IsNothing(grid.CurrentCell) OrElse grid.CurrentCell.ReadOnly Then Exit Sub
        grid.BeginEdit(True)
        If TypeOf grid.EditingControl Is ComboBox Then CType(grid.EditingControl, ComboBox).DroppedDown = True
    End Sub

    ' The builder shows the group box of the checked kind of expression.
    Private Sub optCustom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optCustom.CheckedChanged, optRatio.CheckedChanged, optMassBalance.CheckedChanged
        gbxCustom.Visible = optCustom.Checked
        gbxRatio.Visible = optRatio.Checked
        gbxMassBalance.Visible = optMassBalance.Checked
    End Sub

    Private Sub btnShowHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowHide.Click
        Dim show As Boolean = btnShowHide.Text = "Show"
        btnShowHide.Text = If(show, "Hide", "Show")
        For Each c As Control In {optCustom, optRatio, optMassBalance, gbxCustom, gbxRatio, gbxMassBalance}
            c.Visible = show
        Next
        If show Then optCustom_CheckedChanged(sender, e)
    End Sub

    ' Custom terms are [factor|species] on profiles and [factor|date] on contributions, which
    ' must not be mixed in one expression.
    Private Sub optContributions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optContributions.CheckedChanged, optProfiles.CheckedChanged
        If Not CType(sender, RadioButton).Checked OrElse IsNothing(modSpeciesNames) Then Exit Sub
        txtExpression.Clear()
        lstExpElement.Items.Clear()
        If optProfiles.Checked Then
            lstExpElement.Items.AddRange(modSpeciesNames)
        Else
            For i As Integer = 0 To numModeledTimes - 1
                lstExpElement.Items.Add(Format(modTimes(i), dateFormat & " " & timeFormat))
            Next
        End If
    End Sub

    Private Sub btnFactorElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFactorElement.Click
        If lstExpFactor.SelectedIndex < 0 OrElse lstExpElement.SelectedIndex < 0 Then Exit Sub
        txtExpression.AppendText("[" & lstExpFactor.Text & "|" & lstExpElement.Text & "]")
    End Sub

    ' + - x / = append their symbol; "x" is written as "*".
    Private Sub btnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus.Click, btnMinus.Click, btnTimes.Click, btnDivide.Click, Button1.Click
        txtExpression.AppendText(If(sender Is btnTimes, "*", CType(sender, Button).Text))
    End Sub

    Private Sub btnExpClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpClear.Click
        txtExpression.Clear()
    End Sub

    Private Sub btnCustomAddExpression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomAddExpression.Click
        If txtExpression.Text.Trim.Length = 0 Then Exit Sub
        AddExpression(txtExpression.Text.Trim, optContributions.Checked)
        txtExpression.Clear()
    End Sub

    ' A ratio numerator/denominator = value is kept as numerator - value*denominator = 0.
    Private Sub btnRatioAddExpression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRatioAddExpression.Click
        If lstRatioFactor.SelectedIndex < 0 OrElse lstRatioSpecies1.SelectedIndex < 0 OrElse lstRatioSpecies2.SelectedIndex < 0 Then Exit Sub
        AddExpression("[" & lstRatioFactor.Text & "|" & lstRatioSpecies1.Text & "]-" & Val(txtRatioValue.Text) & "*[" & lstRatioFactor.Text & "|" & lstRatioSpecies2.Text & "]=0", False)
    End Sub

    ' Mass-balance terms are coefficient*[factor|species] joined by "+"; a coefficient of 0 or 1
    ' is left out.
    Private Sub btnMBAddLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMBAddLeft.Click, btnMBAddRight.Click
        If lstMBFactor.SelectedIndex < 0 OrElse lstMBSpecies.SelectedIndex < 0 Then Exit Sub
        Dim side As TextBox = If(sender Is btnMBAddLeft, txtMBLeft, txtMBRight)
        Dim term As String = "[" & lstMBFactor.Text & "|" & lstMBSpecies.Text & "]"
        If Val(txtMBCoef.Text) <> 0 AndAlso Val(txtMBCoef.Text) <> 1 Then term = Val(txtMBCoef.Text) & "*" & term
        side.Text &= If(side.Text.Length > 0, "+", "") & term
    End Sub

    Private Sub btnClearLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLeft.Click, btnClearRight.Click
        If sender Is btnClearLeft Then txtMBLeft.Clear() Else txtMBRight.Clear()
    End Sub

    ' left = right is kept as left - right = 0; the signs inside the [ ] names stay as they are.
    Private Sub btnMBAddExpression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMBAddExpression.Click
        If txtMBLeft.Text.Length = 0 OrElse txtMBRight.Text.Length = 0 Then Exit Sub
        AddExpression(txtMBLeft.Text & "-" & Decode(Encode(txtMBRight.Text).Replace("+", "-")) & "=0", False)
        txtMBLeft.Clear()
        txtMBRight.Clear()
    End Sub

    ' One row of dgvExpressions: expression, dQ (10, as for pulls) and whether its terms are
    ' contributions; % dQ is relative to the constrained base run's Q(Robust).
    Private Sub AddExpression(ByVal expression As String, ByVal contribution As Boolean)
        Dim r As Integer = dgvExpressions.Rows.Add({expression, CStr(defaultDQ), CStr(contribution), "", ""})
        If haveBaseResults AndAlso selectedConstrainedBaseRun >= 1 AndAlso selectedConstrainedBaseRun <= base.Length Then
            dgvExpressions.Rows(r).Cells("dgvcPercentdQ").Value = Format(defaultDQ / base(selectedConstrainedBaseRun - 1).qRobust * 100, "0.00")
        End If
        dgvConstraints_RowsChanged(Me, EventArgs.Empty)
    End Sub

    ' The constrained run needs base results and at least one constraint or expression; the
    ' remove buttons need rows. A grid on a hidden page may not raise these events under Mono, so
    ' the code that adds rows calls this too.
    Private Sub dgvConstraints_RowsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvConstraints.RowsAdded, dgvConstraints.RowsRemoved, dgvExpressions.RowsAdded, dgvExpressions.RowsRemoved
        btnStartConstrainedRuns.Enabled = haveBaseResults AndAlso (constraints.Rows.Count > 0 OrElse dgvExpressions.Rows.Count > 0)
        btnRemoveSelectedConstraints.Enabled = constraints.Rows.Count > 0
        btnRemoveAllConstraints.Enabled = constraints.Rows.Count > 0
        btnRemoveSelectedExpressions.Enabled = dgvExpressions.Rows.Count > 0
        btnRemoveAllExpressions.Enabled = dgvExpressions.Rows.Count > 0
    End Sub

    ' CheckStatus is left to the actions on the page: its removing and re-inserting of tab pages
    ' repaints this page under Mono, so calling it here would repaint without end.
    Private Sub tpgConstrainedRun_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tpgConstrainedRun.Paint
        currentSubTab = tpgConstrainedRun.Name
        dgvConstraints_RowsChanged(sender, e)
        If btnShowHide.Text = "Hide" Then optCustom_CheckedChanged(sender, e)
        tssl1.Visible = False
        tssl2.Visible = False
        tssl3.Visible = False
        tssl4.Visible = False
        tssl5.Visible = False
        tssl6.Visible = False
    End Sub

#End Region

#Region "Constrained Result Tabs"

    Private Sub DrawConstrainedProfiles()
        If currentFactor < 1 Then Exit Sub
        UpdateConstrainedFactorProfileGraph(constrainedBaseRun, currentFactor)
        UpdateConstrainedFactorContributionsGraph(constrainedBaseRun, currentFactor)
    End Sub

    Private Sub pbxConstrainedSpeciesProfile_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbxConstrainedSpeciesProfile.ClientSizeChanged, pbxConstrainedFactorContributions.ClientSizeChanged
        If haveConstrainedResults Then DrawConstrainedProfiles()
    End Sub

    Private Sub pbxConstrainedBootBoxPlot0_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbxConstrainedBootBoxPlot0.ClientSizeChanged, pbxConstrainedBootBoxPlot1.ClientSizeChanged
        If haveConstrainedBootResults Then UpdateConstrainedBootBoxPlotGraphs(constrainedBaseRun, currentFactor)
    End Sub

    Private Sub pbxConstrainedBootBoxPlot0_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedBootBoxPlot0.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then lastRightClick = "ConstrainedBSPercentage_Factor"
    End Sub

    Private Sub pbxConstrainedBootBoxPlot1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedBootBoxPlot1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then lastRightClick = "ConstrainedBSConcentration_Factor"
    End Sub

    ' The species slot under x, as pbxConstrainedSpeciesProfile_MouseDown computes it.
    Private Function ConstrainedProfileSpecies(ByVal x As Integer) As Short
        Dim s As Short = CShort((x - 60 + (pbxConstrainedSpeciesProfile.Width - 120) / numProfileSpecies / 2) / (pbxConstrainedSpeciesProfile.Width - 120) * numProfileSpecies)
        If zoomModeProfiles Then s += CShort(zoomMinSpecies - 1)
        Return s
    End Function

    ' The rubber band of a drag (its top pinned by MouseDown), otherwise the species under the mouse.
    Private Sub pbxConstrainedSpeciesProfile_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedSpeciesProfile.MouseMove
        If Not haveConstrainedResults OrElse numProfileSpecies < 1 Then Exit Sub
        If mouseIsDown AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            If graphDirty Then ControlPaint.DrawReversibleFrame(New Rectangle(currentMousePoint.X, currentMousePoint.Y, lastMousePoint.X - currentMousePoint.X, lastMousePoint.Y - currentMousePoint.Y), Me.BackColor, FrameStyle.Dashed)
            lastMousePoint = MousePosition
            ControlPaint.DrawReversibleFrame(New Rectangle(currentMousePoint.X, currentMousePoint.Y, lastMousePoint.X - currentMousePoint.X, lastMousePoint.Y - currentMousePoint.Y), Me.BackColor, FrameStyle.Dashed)
            graphDirty = True
            Exit Sub
        End If
        Dim s As Short = ConstrainedProfileSpecies(e.X)
        tssl1.Visible = s >= 1 AndAlso s <= numModSpecies
        If tssl1.Visible Then tssl1.Text = "Species:  " & modSpeciesNames(s - 1)
    End Sub

    ''' <summary>
    ''' Ends a click or drag on the constrained profile: a drag selects the species it spans, with
    ''' Alt it zooms to them, and an Alt click zooms out again.
    ''' </summary>
    Private Sub pbxConstrainedSpeciesProfile_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedSpeciesProfile.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing
        If e.Button <> Windows.Forms.MouseButtons.Left OrElse Not haveConstrainedResults OrElse numProfileSpecies < 1 Then Exit Sub
        If graphDirty Then
            ControlPaint.DrawReversibleFrame(New Rectangle(currentMousePoint.X, currentMousePoint.Y, lastMousePoint.X - currentMousePoint.X, lastMousePoint.Y - currentMousePoint.Y), Me.BackColor, FrameStyle.Dashed)
            graphDirty = False
        End If
        mouseUpSpecies = ConstrainedProfileSpecies(e.X)
        Dim first As Short = CShort(Math.Max(1, Math.Min(mouseDownSpecies, mouseUpSpecies)))
        Dim last As Short = CShort(Math.Min(numModSpecies, Math.Max(mouseDownSpecies, mouseUpSpecies)))
        If My.Computer.Keyboard.AltKeyDown Then
            zoomModeProfiles = first < last
            zoomMinSpecies = first
            zoomMaxSpecies = last
        ElseIf first < last Then
            For s As Short = first To last
                If Not selectedSpeciesIndex.Contains(s) Then selectedSpeciesIndex.Add(s)
            Next
        End If
        DrawConstrainedProfiles()
    End Sub

    ''' <summary>
    ''' Releases the mouse clipped by MouseDown and ends the rubber band of MouseMove; an Alt drag
    ''' zooms the contributions to the dragged times and an Alt click zooms out.
    ''' </summary>
    Private Sub pbxConstrainedFactorContributions_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbxConstrainedFactorContributions.MouseUp
        mouseIsDown = False
        Cursor.Clip = Nothing
        If e.Button <> Windows.Forms.MouseButtons.Left OrElse Not haveConstrainedResults Then Exit Sub
        If graphDirty Then
            ControlPaint.DrawReversibleFrame(New Rectangle(currentMousePoint.X, currentMousePoint.Y, lastMousePoint.X - currentMousePoint.X, lastMousePoint.Y - currentMousePoint.Y), Me.BackColor, FrameStyle.Dashed)
            graphDirty = False
        End If
        If Not My.Computer.Keyboard.AltKeyDown Then Exit Sub
        If e.X <> mouseDownX Then
            zoomMinTime = FindNearestTime(Math.Min(e.X, mouseDownX), 65.0F, pbxConstrainedFactorContributions.Width - 65)
            zoomMaxTime = FindNearestTime(Math.Max(e.X, mouseDownX), 65.0F, pbxConstrainedFactorContributions.Width - 65)
        End If
        zoomMode = e.X <> mouseDownX
        DrawConstrainedProfiles()
    End Sub

    Private Sub tsbConstrainedQQexp_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbConstrainedQQexp.CheckedChanged
        showConstrainedQQexp = tsbConstrainedQQexp.Checked
        If haveConstrainedResults Then DrawConstrainedProfiles()
    End Sub

    ' The page repaints (and redraws its graphs) once the clicked button has changed its state.
    Private Sub tspConstrainedProfileContrib_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tspConstrainedProfileContrib.ItemClicked, tspConstrainedBootBoxPlots.ItemClicked
        CType(sender, ToolStrip).Parent.Invalidate()
    End Sub

    ' "Show Base" and "Show Delta" are built at run time by UpdateConstrainedGSScatterPlotTab.
    Private Sub tspConstrainedGSScatterPlot_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tspConstrainedGSScatterPlot.ItemClicked
        Dim button As ToolStripButton = TryCast(e.ClickedItem, ToolStripButton)
        If IsNothing(button) Then Exit Sub
        button.Checked = Not button.Checked
        If button.Name = "BaseRun" Then showConstrainedBasePoints = button.Checked
        If button.Name = "Delta" Then showConstrainedDeltaLines = button.Checked
        UpdateConstrainedGSScatterPlot(lstConstrainedGSSPYAxis.SelectedIndex, lstConstrainedGSSPXAxis.SelectedIndex)
    End Sub

    Private Sub lstConstrainedGSSPXAxis_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstConstrainedGSSPXAxis.SelectedIndexChanged, lstConstrainedGSSPYAxis.SelectedIndexChanged
        UpdateConstrainedGSScatterPlot(lstConstrainedGSSPYAxis.SelectedIndex, lstConstrainedGSSPXAxis.SelectedIndex)
    End Sub

    ' The factor pickers of the constrained profile and box-plot tabs; the run picker lists only
    ' the constrained base run.
    Private Sub tscbCPCFactors_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscbCPCFactors.SelectedIndexChanged, tscbCBSFactors.SelectedIndexChanged, tscbCBSRuns.SelectedIndexChanged
        If neverMind OrElse sender.SelectedIndex < 0 Then Exit Sub
        If sender IsNot tscbCBSRuns Then currentFactor = sender.SelectedIndex + 1
        If currentFactor < 1 Then Exit Sub
        If haveConstrainedResults Then DrawConstrainedProfiles()
        If haveConstrainedBootResults Then UpdateConstrainedBootBoxPlotGraphs(constrainedBaseRun, currentFactor)
        If sender IsNot tscbCBSRuns Then UpdateCurrentFactor()
    End Sub

#End Region

End Class
