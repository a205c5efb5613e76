' Event handlers for the main form: stepping a one-sample selection along the concentration time
' series, colouring the species grids by category, setting missing-value and output-file options,
' choosing the total variable, and redrawing plots when their boxes are resized. The handlers
' share form-level state. neverMind and loaded make handlers return early, so events raised while
' the form is being filled do nothing. Each option change writes its value into cfg and sets
' dirtyCfgData. Selecting a species in any grid or list stores its name in currentSpeciesName and
' then calls UpdateCurrentSpecies, which takes that name as its input.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Zoom Buttons "

    ''' <summary>
    ''' Moves the selection one sample earlier and collapses it to that single sample, so
    ''' idxMinSelTime and idxMaxSelTime end up equal. Then the status bar is refreshed, using the
    ''' same text that UpdateStatusBar builds.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        ' A species must be checked, because the status text reads the value of the first checked
        ' species.
        If neverMind OrElse Me.clbSpecies.CheckedIndices.Count = 0 Then Exit Sub
        'Don't focus if there are no current sample or are they out of range.
        If idxMinSelTime > 0 Then
            ' At index 0 nothing moves, but the status bar below is still refreshed for the
            ' current sample.
            idxMinSelTime = idxMinSelTime - 1 : idxMaxSelTime = idxMinSelTime
            ' Only the new sample stays flagged in selSample. The status bar block is shown only
            ' when selSample is set at idxMinSelTime.
            For i As Integer = 0 To selSample.Length - 1
                selSample(i) = False
            Next
            selSample(idxMinSelTime) = True
            ' Check if Point selected is not excluded
            Try
                ' currentGraphData covers only the zoomed range: element 0 is sample zoomMinIndex.
                ' With zoomMinIndex 40 and idxMinSelTime 45, this reads element 5. A negative
                ' dataIndex ends the handler. An index outside the zoomed range throws, which also
                ' ends it. Either way the selection indices have already moved, but nothing is
                ' redrawn and the status bar is not updated.
                If currentGraphData(idxMinSelTime - zoomMinIndex).dataIndex < 0 Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try
            ' Redraws the concentration time series so the new selection shows.
            UpdateConcentrationTimeSeries(False, Nothing)
        End If
        Try
            If idxMinSelTime >= 0 AndAlso selSample(idxMinSelTime) Then
                ' With sample IDs, tssl1 shows the ID and tssl2 the sample's date and time.
                ' Without IDs, tssl1 shows the start time when dates exist and the ID otherwise,
                ' and tssl2 shows the end time.
                If haveIDs Then
                    tssl1.ForeColor = Color.Black
                    tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Sample Time:  " & Format(sampleDT(idxMaxSelTime), dateFormat & " " & timeFormat)
                Else
                    tssl1.ForeColor = Color.Black
                    If haveDates Then
                        tssl1.Text = "Time Min:  " & Format(allTimes(idxMinSelTime), dateFormat & " " & timeFormat)
                    Else
                        tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                    End If
                    tssl2.ForeColor = Color.Black
                    tssl2.Text = "Time Max:  " & Format(allTimes(idxMaxSelTime), dateFormat & " " & timeFormat)
                End If
                tssl3.ForeColor = Color.Black
                Try
                    ' Value of the first checked species at the selected sample. "{0,8:F5}" gives
                    ' five decimals, right-aligned in eight characters, so 0.5 becomes " 0.50000".
                    ' If the lookup fails, tssl3 keeps its previous text.
                    tssl3.Text = species(clbSpecies.CheckedIndices.Item(0)).name & " = " & String.Format("{0,8:F5}", currentGraphData(idxMinSelTime - zoomMinIndex).xValue) & " " & species(clbSpecies.CheckedIndices.Item(0)).units
                Catch ex As Exception
                End Try
                ' The label shows 100 minus the share that numModTimes is of allTimes.Length, as a
                ' percentage. With 70 of 100 it shows 30 % in red. With 90 of 100 it shows 10 % in
                ' black. The Double result is rounded when stored in the Integer.
                Dim samplesModified As Integer = 100 - numModTimes / allTimes.Length * 100
                If samplesModified >= 25 Then
                    tssl4.ForeColor = Color.Red
                Else
                    tssl4.ForeColor = Color.Black
                End If
                tssl4.Text = "Samples Excluded:  " & samplesModified & " %"
                ' tssl2 is shown only when dates exist, even though its text is set in every
                ' branch.
                tssl1.Visible = True : tssl2.Visible = haveDates : tssl3.Visible = True : tssl4.Visible = True
                tssl5.Visible = False : tssl6.Visible = False
            Else
                tssl1.Visible = False : tssl2.Visible = False : tssl3.Visible = False : tssl4.Visible = False
                tssl5.Visible = False : tssl6.Visible = False
            End If
        Catch ex As Exception
            ' Any failure while building the status text ends the handler before clbSpecies gets
            ' focus.
            Exit Sub
        End Try
        clbSpecies.Focus()
    End Sub

    ''' <summary>
    ''' Mirror of btnLeft_Click that steps one sample later, up to the last index of selSample. Its
    ''' status-bar block is not wrapped in a Try, unlike btnLeft_Click's.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If neverMind OrElse Me.clbSpecies.CheckedIndices.Count = 0 Then Exit Sub

        'Don't focus if there are no current sample or are they out of range.
        If idxMinSelTime < selSample.Length - 1 Then
            idxMinSelTime = idxMinSelTime + 1 : idxMaxSelTime = idxMinSelTime
            For i As Integer = 0 To selSample.Length - 1
                selSample(i) = False
            Next
            selSample(idxMinSelTime) = True
            ' Check if Point selected is not excluded
            Try
                ' The series is redrawn only for a sample that is in the zoomed range and has a
                ' non-negative dataIndex. In every other case the handler ends without updating
                ' the status bar or focus.
                If currentGraphData(idxMinSelTime - zoomMinIndex).dataIndex >= 0 Then
                    UpdateConcentrationTimeSeries(False, Nothing)
                Else
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If

        ' Reached either after a successful step or, at the last sample, without moving. The text
        ' matches UpdateStatusBar, so a change to the status format must be made in all three
        ' places.
        If idxMinSelTime >= 0 AndAlso selSample(idxMinSelTime) Then
            If haveIDs Then
                tssl1.ForeColor = Color.Black
                tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Sample Time:  " & Format(sampleDT(idxMaxSelTime), dateFormat & " " & timeFormat)
            Else
                tssl1.ForeColor = Color.Black
                If haveDates Then
                    tssl1.Text = "Time Min:  " & Format(allTimes(idxMinSelTime), dateFormat & " " & timeFormat)
                Else
                    tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                End If
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Time Max:  " & Format(allTimes(idxMaxSelTime), dateFormat & " " & timeFormat)
            End If
            tssl3.ForeColor = Color.Black
            Try
                tssl3.Text = species(clbSpecies.CheckedIndices.Item(0)).name & " = " & String.Format("{0,8:F5}", currentGraphData(idxMinSelTime - zoomMinIndex).xValue) & " " & species(clbSpecies.CheckedIndices.Item(0)).units
            Catch ex As Exception
            End Try

            Dim samplesModified As Integer = 100 - numModTimes / allTimes.Length * 100
            If samplesModified >= 25 Then
                tssl4.ForeColor = Color.Red
            Else
                tssl4.ForeColor = Color.Black
            End If
            tssl4.Text = "Samples Excluded:  " & samplesModified & " %"
            tssl1.Visible = True : tssl2.Visible = haveDates : tssl3.Visible = True : tssl4.Visible = True
            tssl5.Visible = False : tssl6.Visible = False
        Else
            tssl1.Visible = False : tssl2.Visible = False : tssl3.Visible = False : tssl4.Visible = False
            tssl5.Visible = False : tssl6.Visible = False
        End If
        clbSpecies.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the status-bar labels tssl1–tssl4 for the selection at idxMinSelTime, or hides all
    ''' six labels when nothing is selected there. tssl5 and tssl6 are hidden in both cases.
    ''' </summary>
    Private Sub UpdateStatusBar()
        If idxMinSelTime >= 0 AndAlso selSample(idxMinSelTime) Then
            If haveIDs Then
                tssl1.ForeColor = Color.Black
                tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Sample Time:  " & Format(sampleDT(idxMaxSelTime), dateFormat & " " & timeFormat)
            Else
                tssl1.ForeColor = Color.Black
                If haveDates Then
                    tssl1.Text = "Time Min:  " & Format(allTimes(idxMinSelTime), dateFormat & " " & timeFormat)
                Else
                    tssl1.Text = "Sample ID:  " & sampleID(idxMinSelTime)
                End If
                tssl2.ForeColor = Color.Black
                tssl2.Text = "Time Max:  " & Format(allTimes(idxMaxSelTime), dateFormat & " " & timeFormat)
            End If
            tssl3.ForeColor = Color.Black
            Try
                ' The value lookup is offset by zoomMinIndex, as in the stepping handlers. A
                ' failure leaves tssl3 unchanged.
                tssl3.Text = species(clbSpecies.CheckedIndices.Item(0)).name & " = " & String.Format("{0,8:F5}", currentGraphData(idxMinSelTime - zoomMinIndex).xValue) & " " & species(clbSpecies.CheckedIndices.Item(0)).units
            Catch ex As Exception
            End Try

            ' Same excluded-samples percentage and 25 % red threshold as the stepping handlers.
            Dim samplesModified As Integer = 100 - numModTimes / allTimes.Length * 100
            If samplesModified >= 25 Then
                tssl4.ForeColor = Color.Red
            Else
                tssl4.ForeColor = Color.Black
            End If
            tssl4.Text = "Samples Excluded:  " & samplesModified & " %"
            tssl1.Visible = True : tssl2.Visible = haveDates : tssl3.Visible = True : tssl4.Visible = True
            tssl5.Visible = False : tssl6.Visible = False
        Else
            tssl1.Visible = False : tssl2.Visible = False : tssl3.Visible = False : tssl4.Visible = False
            tssl5.Visible = False : tssl6.Visible = False
        End If
    End Sub

#End Region

#Region " Data Entry Tab "

    ''' <summary>
    ''' Both fonts are created once and reused by the CellFormatting handlers, which run for every
    ''' painted cell.
    ''' </summary>
    Private ReadOnly inputDataBoldFont As New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold)
    Private ReadOnly inputDataRegularFont As New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)

    Private Sub dgvInputData_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvInputData.CellFormatting
        ' Category cells are green for "Strong" and orange for "Weak". Any other value, including
        ' an empty cell, gets the pink colour.
        If dgvInputData.Columns(e.ColumnIndex).Name = "dgvcCat" Then
            If e.Value = "Strong" Then
                e.CellStyle.BackColor = Color.FromArgb(192, 255, 192)
            ElseIf e.Value = "Weak" Then
                e.CellStyle.BackColor = Color.FromArgb(255, 192, 128)
            Else
                e.CellStyle.BackColor = Color.FromArgb(255, 192, 192)
            End If
        End If
        Dim sid As String = dgvInputData.Rows(e.RowIndex).Cells(0).Value
        Dim i As Integer = LookupSpeciesName(sid)

        ' The whole row of the species named in cfg("totalVar") is drawn bold. Every other row is
        ' set back to regular, because the cell style may carry an earlier font.
        If sid = cfg("totalVar").Value Then
            e.CellStyle.Font = inputDataBoldFont
        Else
            e.CellStyle.Font = inputDataRegularFont
        End If
    End Sub

    Private Sub dgvInputData_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvInputData.SelectionChanged
        ' Selection colours follow the selected row's category, so a selected row keeps the colour
        ' of its category. Column 1 is read here, while CellFormatting finds the category column
        ' by name.
        If neverMind OrElse Me.dgvInputData.SelectedRows.Count = 0 Then Exit Sub
        If dgvInputData.SelectedRows(0).Cells(1).Value = "Strong" Then
            dgvInputData.DefaultCellStyle.SelectionBackColor = Color.FromArgb(192, 255, 192)
        ElseIf dgvInputData.SelectedRows(0).Cells(1).Value = "Weak" Then
            dgvInputData.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 128)
        Else
            dgvInputData.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 192)
        End If
        dgvInputData.DefaultCellStyle.SelectionForeColor = Color.Black

        Dim s As String = dgvInputData.SelectedRows(0).Cells(0).Value

        ' Reselecting the current species skips UpdateCurrentSpecies.
        If s = currentSpeciesName Then Exit Sub

        currentSpeciesName = s
        UpdateCurrentSpecies()
    End Sub

    ''' <summary>
    ''' When MV-sample exclusion is turned on, the concentration and uncertainty data are read again
    ''' from file before filtering, which undoes any earlier missing-value insertion. The user's
    ''' species categories and per-sample exclusions are kept across the re-read.
    ''' </summary>
    Private Sub optExcludeMVSamples_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExcludeMVSamples.CheckedChanged
        If Not loaded Then Exit Sub
        If Not haveConData Then Exit Sub

        If Me.optExcludeMVSamples.Checked = True Then
            'Save the current categories so that if the user brings back the
            'MV samples the auto-categorization can be re-done.
            ReDim savedCategories(species.Length - 1)
            For si As Integer = 0 To species.Length - 1
                ' Saved into the field savedCategories, so the categories can be put back once the
                ' data has been read again.
                savedCategories(si) = species(si).category
            Next

            'Save the list of excluded samples from modSample so they can be 
            'restored from original values
            Dim savedModSample(modSample.Length - 1) As Boolean
            ' The re-read may reset modSample, so the exclusions are copied out first and restored
            ' afterwards.
            modSample.CopyTo(savedModSample, 0)

            'Need to reread original data before calling FilterSamples() to undo MV insertion
            If Not IO.File.Exists(txtConcData.Text) Then Exit Sub
            ' The file type is taken from the extension stored in cfg. The existence check above
            ' uses the text box path instead.
            If cfg("concFile").Value.ToLower().EndsWith("xls") OrElse cfg("concFile").Value.ToLower().EndsWith("xlsx") Then
                ReadConExcel(cfg("concFile").Value, False)
            Else    'CSV or TXT
                ReadConText(cfg("concFile").Value, False)
                Me.lblConcWorksheetName.Visible = False
            End If

            ' If either file is missing, the handler stops here. excludeMVSamples, cfg, filtering
            ' and missing values are then left as they were.
            If Not IO.File.Exists(txtUncData.Text) Then Exit Sub
            If cfg("uncFile").Value.ToLower().EndsWith("xls") OrElse cfg("uncFile").Value.ToLower().EndsWith("xlsx") Then
                ReadUncExcel(cfg("uncFile").Value, False)
            Else    'CSV or TXT
                ReadUncText(cfg("uncFile").Value)
                Me.lblUncWorksheetName.Visible = False
            End If

            ' The restore overwrites whatever categories and exclusions the re-read produced.
            For si As Integer = 0 To species.Length - 1
                species(si).category = savedCategories(si)
            Next
            savedModSample.CopyTo(modSample, 0)
        End If
        excludeMVSamples = Me.optExcludeMVSamples.Checked
        cfg.Remove("excludeMVSamples") : cfg.Add("excludeMVSamples", excludeMVSamples)
        ' Samples are filtered first, then missing values are applied to the filtered set.
        FilterSamples()
        ApplyMissingValues()
        dirtyCfgData = True
    End Sub

    ''' <summary>
    ''' Results of all four kinds are marked stale before any guard, so the flags are cleared even
    ''' while the form is loading.
    ''' </summary>
    Private Sub optReplaceMVPoints_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReplaceMVPoints.CheckedChanged
        haveBaseBSDISPResults = False
        haveBaseDISPResults = False
        haveBaseResults = False
        haveBootResults = False
        If Not loaded Then Exit Sub
        If Not haveConData Then Exit Sub
        ' This option and optExcludeMVSamples describe one setting: choosing replacement means not
        ' excluding. No data is re-read on this path; only ApplyMissingValues runs.
        excludeMVSamples = Not Me.optReplaceMVPoints.Checked
        If Not loaded Then Exit Sub
        cfg.Remove("excludeMVSamples") : cfg.Add("excludeMVSamples", excludeMVSamples)
        ApplyMissingValues()
        dirtyCfgData = True
    End Sub

    Private Sub txtMissingValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMissingValue.TextChanged
        ' Val reads the leading number and ignores the rest, so "-999x" gives -999 and text with
        ' no leading number gives 0. The value is stored on every keystroke, but it is applied
        ' only by the Apply button or the Enter key.
        missingValue = Val(Me.txtMissingValue.Text)
        If Not loaded Then Exit Sub
        cfg.Remove("missingValue") : cfg.Add("missingValue", missingValue)
        dirtyCfgData = True
    End Sub

    Private Sub btnApplyMV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyMV.Click
        ApplyMissingValues()
    End Sub

#End Region

#Region " Concentration Scatter Plot "

    Private Sub pbxCScatterPlot_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxCScatterPlot.MouseDown
        ' A right-click records which pair of axes was shown, for example "CScatterPlot_Fe-Zn" for
        ' Y axis Fe and X axis Zn, for code that reads lastRightClick.
        If e.Button = Windows.Forms.MouseButtons.Right Then lastRightClick = "CScatterPlot_" & Me.lstCSPYAxis.Text & "-" & Me.lstCSPXAxis.Text
    End Sub

#End Region

#Region " Output Files Options "

    ''' <summary>
    ''' The three output-format handlers store only the chosen type. All three run on every
    ''' CheckedChanged, unchecking as well as checking. When the selection moves, the newly checked
    ''' option's handler stores its type.
    ''' </summary>
    Private Sub optTabDelimited_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTabDelimited.CheckedChanged
        If Not loaded Then Exit Sub
        outputFileType = FileType.TXT
        cfg.Remove("outputFileType") : cfg.Add("outputFileType", outputFileType)
        dirtyCfgData = True
    End Sub

    Private Sub optCommaDelimited_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCommaDelimited.CheckedChanged
        If Not loaded Then Exit Sub
        outputFileType = FileType.CSV
        cfg.Remove("outputFileType") : cfg.Add("outputFileType", outputFileType)
        dirtyCfgData = True
    End Sub

    Private Sub optExcelWorkbook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExcelWorkbook.CheckedChanged
        If Not loaded Then Exit Sub
        outputFileType = FileType.XLS
        cfg.Remove("outputFileType") : cfg.Add("outputFileType", outputFileType)
        dirtyCfgData = True
    End Sub

#End Region

#Region " Event Handlers for Keyboard Events "

    Private Sub txtMissingValue_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtMissingValue.KeyUp
        ' We need this so they can hit enter and have the MV apply.
        If e.KeyCode.Equals(Keys.Enter) Then
            ApplyMissingValues()
        End If
    End Sub

#End Region

#Region " Species Timer "

    Private Sub lbSpecies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSpecies.SelectedIndexChanged
        If neverMind Then Exit Sub
        Dim s As String = lbSpecies.Items(lbSpecies.SelectedIndex)

        If s = currentSpeciesName Then Exit Sub

        currentSpeciesName = s
        UpdateCurrentSpecies()
        ' Unlike the grid handlers, a change here also redraws the observed/predicted time series.
        UpdateOPTimeSeries(currentRun, currentModSpecies, False, Nothing)
    End Sub

#End Region

#Region " Obs/Pred Time Series "

    Private Sub tspOPTimeSeries_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
    End Sub

    Private Sub pbxOPTimeSeries_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxOPTimeSeries.ClientSizeChanged
        ' Redraws only when base-run results exist and a modelled species is selected.
        If Not haveBaseResults OrElse currentModSpecies < 0 Then Exit Sub
        UpdateOPTimeSeries(currentRun, currentModSpecies, False, Nothing)
    End Sub

#End Region

#Region " Graph Species Scatter Plot "

    Private Sub tspGSScatterPlot_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
    End Sub

    Private Sub pbxGSScatterPlot_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGSScatterPlot.ClientSizeChanged
        If Not haveBaseResults OrElse currentModSpecies < 0 Then Exit Sub
        UpdateGSScatterPlot(currentRun, lstGSSPYAxis.SelectedIndex, lstGSSPXAxis.SelectedIndex)
    End Sub

    Private Sub lstGSSPYAxis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGSSPYAxis.SelectedIndexChanged
        UpdateGSScatterPlot(currentRun, lstGSSPYAxis.SelectedIndex, lstGSSPXAxis.SelectedIndex)
    End Sub

    Private Sub lstGSSPXAxis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGSSPXAxis.SelectedIndexChanged
        UpdateGSScatterPlot(currentRun, lstGSSPYAxis.SelectedIndex, lstGSSPXAxis.SelectedIndex)
    End Sub

    Private Sub btnSuggestBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuggestBS.Click
        ' The EMU setting is a percentage and is passed as a fraction, so 10 becomes 0.1. The
        ' returned block length replaces the text box contents.
        txtBootBlockSize.Text = BlockLengthCalc(modCon, modUnc, CSng(cfg("EMU").Value) * 0.01)
    End Sub

    Private Sub tspPieChart_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
    End Sub

    Private Sub pbxFPieChart_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxFPieChart.ClientSizeChanged
        If Not haveBaseResults OrElse currentModSpecies < 0 Then Exit Sub
        UpdateFPieChart(currentRun, currentModSpecies)
    End Sub

    ''' <summary>
    ''' Selecting a row makes its first cell the current species. Unlike
    ''' dgvInputData_SelectionChanged, it does not skip a species that is already current.
    ''' </summary>
    Private Sub dgvFPieChart_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvFPieChart.SelectionChanged
        If neverMind Then Exit Sub
        If dgvFPieChart.SelectedRows.Count > 0 Then
            currentSpeciesName = dgvFPieChart.SelectedRows(0).Cells(0).Value
            UpdateCurrentSpecies()
        End If
    End Sub

    ' The Fpeak and constrained twins of dgvFPieChart_SelectionChanged.
    Private Sub dgvFpCPieChart_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvFpPieChart.SelectionChanged, dgvCPieChart.SelectionChanged
        If neverMind Then Exit Sub
        ' One handler serves both grids, so it reads from whichever grid raised the event.
        Dim grid As DataGridView = CType(sender, DataGridView)
        If grid.SelectedRows.Count > 0 Then
            currentSpeciesName = grid.SelectedRows(0).Cells(0).Value
            UpdateCurrentSpecies()
        End If
    End Sub

#End Region

#Region " Base Run Composite Factor Profile "

    Private Sub pbxBP0_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Exit Sub
    End Sub

#End Region

#Region " Base Runs Run Screens "

    ''' <summary>
    ''' Toggles the selected species as the total variable. Choosing the current total variable
    ''' clears the setting to "", and choosing another species replaces it. Species in category 2
    ''' are refused.
    ''' </summary>
    Private Sub btnTotalVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTotalVar.Click
        If dgvInputData.SelectedRows.Count = 0 Then Exit Sub
        Dim snam As String = dgvInputData.SelectedRows(0).Cells(0).Value
        Dim i As Integer = LookupSpeciesName(snam)
        If species(i).category = 2 Then
            MsgBox("Species declared as Bad may not be used as a Total Variable.")
            Exit Sub
        End If
        If snam = cfg("totalVar").Value Then
            cfg.Remove("totalVar") : cfg.Add("totalVar", "")
        Else
            cfg.Remove("totalVar") : cfg.Add("totalVar", snam)
        End If

        ' Runs btnWeak's Click handler on the still-selected row, as if the user had pressed it.
        btnWeak.PerformClick()
        dirtyCfgData = True
        ' Every stored result depends on the total variable, so all results are marked missing and
        ' the base-run list is emptied before the grids and graphs are refreshed.
        haveBaseResults = False : haveBootResults = False : haveFpeakResults = False
        haveConstrainedResults = False : haveConstrainedBootResults = False
        Me.dgvBaseRuns.Rows.Clear()
        CheckStatus()
        UpdateInputDataGrid()
        UpdateFactorContributionsGraph(currentRun, currentFactor, False, Nothing)
        UpdateBaseDISPSpeciesGrid()
        UpdateConstrainedDISPSpeciesGrid()
    End Sub

    Private Sub dgvBaseStats_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvBaseStats.CellFormatting
        ' Same colours and bold total-variable row as dgvInputData_CellFormatting. Here the
        ' category column is named "Category".
        If dgvBaseStats.Columns(e.ColumnIndex).Name = "Category" Then
            If e.Value = "Strong" Then
                e.CellStyle.BackColor = Color.FromArgb(192, 255, 192)
            ElseIf e.Value = "Weak" Then
                e.CellStyle.BackColor = Color.FromArgb(255, 192, 128)
            Else
                e.CellStyle.BackColor = Color.FromArgb(255, 192, 192)
            End If
        End If
        Dim sid As String = dgvBaseStats.Rows(e.RowIndex).Cells(0).Value
        If sid = cfg("totalVar").Value Then
            e.CellStyle.Font = inputDataBoldFont
        Else
            e.CellStyle.Font = inputDataRegularFont
        End If
    End Sub

#End Region

End Class
