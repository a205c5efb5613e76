' Keeps the factor-name table and the result tabs in step with the configured run and factor
' counts, and draws the pie charts and Fpeak bootstrap box plots from those results. cfg values
' numBaseRuns and numBaseFactors size dtFactorNames, with one row per base run and one column per
' factor. Later routines read factor labels from it with Rows(run - 1). The box-plot routine
' gathers per-species samples from converged fpeakBoot runs whose matched base factor is the
' selected one, then summarises them as quartiles against a reference taken from fpeak(0). The
' grid-fill routines set neverMind while rows are rebuilt and then call UpdateCurrentSpecies.
Imports System.IO
Imports Bytescout.Spreadsheet
Imports System.Math
Partial Module Module1

    'Exactly what it says it is..
    Public Sub RebuildFactorNames()
        Dim i, j As Integer
        Main.dgvExpressions.Rows.Clear()
        constraints.Clear()
        dtFactorNames.Rows.Clear()

        ' The grid is unbound before the columns are cleared so that it is not bound to the table
        ' while its schema changes; UpdateFactorNamesGrid binds it again.
        Main.dgvFactorNames.DataSource = Nothing
        dtFactorNames.Columns.Clear()
        ' Val returns 0 for non-numeric text, so the table is rebuilt only when both counts are
        ' positive. For example, 2 runs and 3 factors give columns "Factor 1" to "Factor 3" and
        ' two rows holding those same default names. Otherwise the table is left with no columns
        ' or rows.
        If Val(cfg("numBaseRuns").Value) > 0 And Val(cfg("numBaseFactors").Value) > 0 Then
            For i = 1 To CInt(cfg("numBaseFactors").Value)
                dtFactorNames.Columns.Add("Factor " & i.ToString, GetType(String))
            Next
            Dim dr As DataRow
            For i = 1 To CInt(cfg("numBaseRuns").Value)
                dr = dtFactorNames.NewRow
                For j = 1 To CInt(cfg("numBaseFactors").Value)
                    dr(j - 1) = "Factor " & j.ToString
                Next
                dtFactorNames.Rows.Add(dr)
            Next
        End If
        ' The names now in the table are defaults, so the user-names flag is cleared.
        userFactorNames = False
    End Sub

    Public Sub UpdateFactorNamesGrid()
        ' If either count is zero the grid stays unbound, which matches RebuildFactorNames leaving
        ' the table empty.
        If Val(cfg("numBaseRuns").Value) = 0 Or Val(cfg("numBaseFactors").Value) = 0 Then Exit Sub
        Dim i, j As Integer
        With Main.dgvFactorNames
            .DataSource = dtFactorNames
            .AutoGenerateColumns = True
            .RowHeadersDefaultCellStyle.Padding = New Padding(3)
            For j = 1 To .Columns.Count
                .Columns(j - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(j - 1).Width = 200
            Next
            ' Row i-1 is labelled "Run i". This is the same one-based run to zero-based row
            ' mapping the chart code uses with dtFactorNames.Rows(run - 1).
            For i = 1 To .Rows.Count
                .Rows(i - 1).HeaderCell.Value = "Run " & i.ToString
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each block runs only when its result flag is set. UpdateConstraintsTab can run twice, once
    ''' for base results and once for constrained results.
    ''' </summary>
    Public Sub UpdateAllTabs()
        'Update all tabs and controls
        If haveBaseResults Then
            UpdateProfileContributionsTab()
            UpdateAggregateContribTab()
            UpdateGSScatterPlotFactorLists()
            UpdateConstraintsTab()
            UpdateFPieChartTab()
            UpdateFactorFingerprintsTab()
            UpdateGSScatterPlotTab()
        End If
        If haveBootResults Then
            UpdateBootBoxPlotTab()
        End If
        If haveBaseDISPResults Then
            UpdateBaseDISPBoxPlotTab()
        End If
        If haveBaseBSDISPResults Then
            UpdateBaseBSDISPBoxPlotTab()
        End If
        If haveFpeakResults Then
            UpdateFpeakProfileContributionsTab()
            UpdateFpeakFactorFingerprints(currentFpeak, False, Nothing)
            UpdateFpeakGSScatterPlotFactorLists()
            UpdateFpPieChartTab()
            ' The Fpeak pie chart is redrawn only when a modelled species is selected, because
            ' UpdateFpPieChart needs a species row index.
            If currentModSpecies >= 0 Then UpdateFpPieChart(currentFpeak, currentModSpecies)
        End If
        If haveConstrainedResults Then
            UpdateConstraintsTab()
            UpdateConstrainedBootBoxPlotTab()
            UpdateConstrainedProfileContributionsTab()
            UpdateConstrainedGSScatterPlotFactorLists()
        End If
        If haveBootResults Or haveBaseBSDISPResults Or haveBaseDISPResults Then
            UpdateErrorEstimationSummaryTab()
        End If
        If haveFpeakBootResults Then
            UpdateFpeakBootBoxPlotTab()
        End If
        If haveConstrainedBootResults Or haveConstrainedBSDISPResults Or haveConstrainedDISPResults Then
            UpdateConstrainedErrorEstimationSummaryTab()
        End If

    End Sub

    'Special characters do not blend well with the configuration manager; this handles some of that and makes sure it works like it should.
    Public Function Encode(ByVal inString As String) As String
        Dim temp2 As String = ""
        Dim temp As String
        ' When a '[' is found, the inner loop copies up to and including the matching ']' and
        ' advances i, so the For resumes after the bracket. Only operators inside brackets are
        ' replaced: "a-[b-c]" becomes "a-[b{m}c]". Every '[' must be followed by a ']', or
        ' indexing runs past the end of the string.
        For i As Int16 = 0 To inString.Length - 1
            If inString(i) = "[" Then
                temp = ""
                Do While inString(i) <> "]"
                    temp &= inString(i)
                    i += 1
                Loop
                temp &= inString(i)
                temp = temp.Replace("-", "{m}")
                temp = temp.Replace("+", "{p}")
                temp = temp.Replace("/", "{d}")
                temp = temp.Replace("*", "{x}")
                temp2 &= temp
            Else
                temp2 &= inString(i)
            End If
        Next
        Return temp2
    End Function
    'Un-Encoding of above.
    Public Function Decode(ByVal inString As String) As String
        ' The replacements apply to the whole string, not only bracketed parts. A double space is
        ' also collapsed in a single pass, so four spaces become two.
        Dim temp2 As String = inString
        temp2 = temp2.Replace("{m}", "-")
        temp2 = temp2.Replace("{p}", "+")
        temp2 = temp2.Replace("{d}", "/")
        temp2 = temp2.Replace("{x}", "*")
        temp2 = temp2.Replace("  ", " ")
        Return temp2
    End Function

    'This gets notes (or comments) from the txt files in IXDEZO PMF and loads them into a rich textbox in the Main form.
    Public Sub GetNotes()
        ' The notes path is outFolder\ + outFileQual + "_rotational_comments.txt". A missing file
        ' clears the text box instead of keeping old notes.
        If System.IO.File.Exists(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_rotational_comments.txt") Then
            Dim objReader As New StreamReader(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_rotational_comments.txt")
            Main.txtNotes.Text = objReader.ReadToEnd
            objReader.Close()
        Else
            Main.txtNotes.Text = ""
        End If
    End Sub
    'Yup, this checks to see if you have administrative rights.
    Public Function AdminUser() As Boolean
        ' Rights are tested by writing and then deleting a file in the startup folder. Any
        ' exception in either step shows the message and returns False.
        Try
            Dim sw As New StreamWriter(Application.StartupPath & "\test.txt")
            sw.WriteLine("test")
            sw.Close()
            IO.File.Delete(Application.StartupPath & "\test.txt")
            Return True
        Catch ex As Exception
            MsgBox("You must have administrator rights to run IXDEZO PMF.", MsgBoxStyle.Critical, "IXDEZO PMF")
            Return False
        End Try
    End Function

    'This fills the c pie chart tab datagrid with all of the relative species weights for all factors.
    Public Sub UpdateCPieChartDataGrid()
        neverMind = True
        Main.dgvCPieChart.Rows.Clear()
        Dim temp As String = ""
        Dim i As Integer
        For i = 0 To numModSpecies - 1
            ' Category 0 maps to "Strong" and 1 to "Weak". temp is not reset inside the loop, so
            ' any other category reuses the previous row's text.
            Select Case species(CInt(modSpecies(i))).category
                Case 0
                    temp = "Strong"
                    Exit Select
                Case 1
                    temp = "Weak"
                    Exit Select
            End Select
            ' An upper bound of numBaseFactors + 1 gives numBaseFactors + 2 cells: name, category,
            ' then one empty cell per factor. For example, 3 factors give 5 cells.
            Dim rowData(CInt(CDbl(cfg("numBaseFactors").Value) + 1)) As String
            rowData(0) = species(CInt(modSpecies(i))).name
            rowData(1) = temp
            Main.dgvCPieChart.Rows.Add(rowData)
        Next
        neverMind = False
        UpdateCurrentSpecies()
    End Sub
    Public Sub UpdateCPieChart(ByVal i As Integer, ByVal j As Integer)
        If Not haveConstrainedResults Then Exit Sub
        ' i = 0 or a negative species row j clears the chart. j indexes the species row of
        ' constrained(0).speciesFactors, and labels come from the constrained base run's row of
        ' dtFactorNames.
        If Not haveBaseResults OrElse i = 0 OrElse j < 0 Then
            Main.pbxCPieChart.Image = Nothing
            Exit Sub
        End If
        Dim speciesName(0) As String
        speciesName(0) = currentSpeciesName
        Dim factorNames(CInt(CDbl(cfg("numBaseFactors").Value) - 1)) As String
        Dim factorWeights(CInt(CDbl(cfg("numBaseFactors").Value) - 1)) As Single
        For k As Integer = 0 To CInt(CDbl(cfg("numBaseFactors").Value) - 1)
            factorNames(k) = dtFactorNames.Rows(constrainedBaseRun - 1)(k).ToString
            factorWeights(k) = CType(constrained(0).speciesFactors(j, k), Single)
        Next
        Main.pbxCPieChart.Image = Graphs.DrawPieChart(speciesName, factorNames, factorWeights, Main.pbxCPieChart.Width, Main.pbxCPieChart.Height)
    End Sub

    Public Sub UpdateCPieChartTab()
        UpdateCPieChartDataGrid()
    End Sub

    'FPeak BS Box Plots stuff
    Public Sub UpdateFpeakBootBoxPlotTab()
        ' The run list holds only the selected Fpeak base run and is disabled. Factor names are
        ' read from that run's row, and the i = 0 pass is skipped, so columns 0 to numBaseFactors
        ' - 1 are added.
        Main.tspFpeakBootBoxPlots.BringToFront()
        Main.tscbFBSRuns.Items.Clear()
        Main.tscbFBSRuns.Items.Add("Run " & selectedFpeakBaseRun.ToString)
        Main.tscbFBSRuns.SelectedIndex = 0
        Main.tscbFBSRuns.Enabled = False
        Main.tscbFBSFactors.Items.Clear()
        For i As Integer = 0 To CInt(cfg("numBaseFactors").Value)
            If i = 0 Then Continue For
            Main.tscbFBSFactors.Items.Add(dtFactorNames.Rows(selectedFpeakBaseRun - 1)(i - 1))
        Next
        ' currentFactor is one-based, as in UpdateCurrentFactor.
        Main.tscbFBSFactors.SelectedIndex = currentFactor - 1
    End Sub

    ''' <summary>
    ''' i is a one-based run and j a one-based factor. After the decrement, j = -1 (input 0) stands
    ''' for an unmapped factor: samples are runs whose baseFactorMatch is -1, and the title and
    ''' reference values change to match. When saveGraph is set the bitmap goes into bm instead of a
    ''' picture box.
    ''' </summary>
    Public Sub UpdateFpeakBootBoxPlotGraphs(ByVal i As Integer, ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        If Not haveFpeakBootResults OrElse i = 0 Then
            Main.pbxFpeakBootBoxPlot0.Image = Nothing
            Main.pbxFpeakBootBoxPlot1.Image = Nothing
            Exit Sub
        End If
        i -= 1
        j -= 1
        Dim graphLabels() As String
        Dim bs As Double(,)
        Dim bsData() As Double
        Dim speciesNames() As String
        Dim regBSBoxPlotData As Double(,)
        Dim factorName As String = ""
        Dim BSMean As Double
        Dim BSValue() As Double
        Dim x, y As Double
        ' The percentage axis starts at 0 to 100 and only widens when a sample falls outside that
        ' range.
        y = 0.0 : x = 100.0
        speciesNames = modSpeciesNames
        ReDim regBSBoxPlotData(numModSpecies - 1, 4)
        ReDim BSValue(numModSpecies - 1)
        If j >= 0 Then
            factorName = dtFactorNames.Rows(i)(j).ToString
        Else
            factorName = "Unmapped"
        End If
        ReDim graphLabels(0)
        graphLabels(0) = "Variability in Percentage of Species - Run " & (i + 1).ToString & " - " & factorName
        ' Capacity is n² for n bootstrap runs, because each converged run may push one value for
        ' every factor matching j. The arrays are trimmed to the real count l after filling.
        ReDim bs(numModSpecies - 1, CInt(CDbl(cfg("txtNumFpeakBootRuns").Value) ^ 2 - 1))
        ReDim bsData(CInt(CDbl(cfg("txtNumFpeakBootRuns").Value) ^ 2 - 1))

        For k As Integer = 0 To numModSpecies - 1
            Dim st As Stack = New Stack(100)
            BSMean = 0.0
            For m As Integer = 0 To CInt(CDbl(cfg("txtNumFpeakBootRuns").Value) - 1)
                If fpeakBoot(m).converged = True Then
                    For n As Integer = 0 To CInt(CDbl(cfg("numBaseFactors").Value) - 1)
                        If fpeakBoot(m).baseFactorMatch(n) = j Then
                            ' The percentage is the species' value for factor n divided by its row
                            ' sum across all factors in that run. For example, a row (2, 6, 2)
                            ' with n = 1 gives 6/10*100 = 60. A sum of zero or less pushes 0.
                            BSMean = 0.0
                            For o As Integer = 0 To CInt(CDbl(cfg("numBaseFactors").Value) - 1)
                                BSMean += fpeakBoot(m).speciesFactors(k, o)
                            Next
                            If BSMean > 0.0 Then
                                st.Push(fpeakBoot(m).speciesFactors(k, n) / BSMean * 100.0)
                            Else
                                st.Push(0.0)
                            End If
                        End If
                    Next
                End If
            Next
            ' Popping reverses push order, which does not affect the percentiles. The match test
            ' does not depend on k, so every species gets the same count l, and trimming bs after
            ' the first species still leaves room for the rest.
            Dim l = 0
            While st.Count <> 0
                bs(k, l) = CDbl(st.Pop)
                bsData(l) = bs(k, l)
                l += 1
            End While
            ReDim Preserve bs(numModSpecies - 1, l - 1)
            ReDim Preserve bsData(l - 1)
            ' Only columns 1 to 3 (25th percentile, median, 75th percentile) are written here.
            ' With no samples they get missingValue, and the axis range is left alone.
            If l > 0 Then
                Dim bsNumVar As New Extreme.Statistics.NumericalVariable(bsData)
                regBSBoxPlotData(k, 1) = Extreme.Statistics.Stats.Percentile(bsNumVar, 25)
                regBSBoxPlotData(k, 2) = bsNumVar.Median
                regBSBoxPlotData(k, 3) = Extreme.Statistics.Stats.Percentile(bsNumVar, 75)
                If bsNumVar.Minimum < y Then y = bsNumVar.Minimum
                If bsNumVar.Maximum > x Then x = bsNumVar.Maximum
            Else
                regBSBoxPlotData(k, 1) = missingValue
                regBSBoxPlotData(k, 2) = missingValue
                regBSBoxPlotData(k, 3) = missingValue
            End If
            ' The reference point uses the same row-sum percentage, taken from fpeak(0) for factor
            ' j.
            If j >= 0 Then
                BSMean = 0.0
                For n As Integer = 0 To CInt(CDbl(cfg("numBaseFactors").Value) - 1)
                    BSMean += fpeak(0).speciesFactors(k, n)
                Next
                If BSMean > 0.0 Then
                    BSValue(k) = fpeak(0).speciesFactors(k, j) / BSMean * 100.0
                Else
                    BSValue(k) = 0.0
                End If
            Else
                BSValue(k) = CDbl(missingValue)
            End If
        Next
        ' In save mode a bitmap is produced only if the last right-click named this plot;
        ' otherwise bm is left untouched.
        If saveGraph Then
            If lastRightClick = "FpeakBSPercentage_Factor" Then
                bm = Graphs.DrawBoxAndOutlierGraph(graphLabels, speciesNames, graphLabels(0), bs, regBSBoxPlotData, y, x, "Percentage", BSValue, Main.pbxFpeakBootBoxPlot0.Width, Main.pbxFpeakBootBoxPlot0.Height, True, False, False)
            End If
        Else
            Main.pbxFpeakBootBoxPlot0.Image = Graphs.DrawBoxAndOutlierGraph(graphLabels, speciesNames, graphLabels(0), bs, regBSBoxPlotData, y, x, "Percentage", BSValue, Main.pbxFpeakBootBoxPlot0.Width, Main.pbxFpeakBootBoxPlot0.Height, True, False, False)
        End If

        graphLabels(0) = "Variability in Concentration of Species - Run " & (i + 1).ToString & " - " & factorName
        ' The axis limits start inverted so the first sample or reference value sets them.
        ' graphLabels, regBSBoxPlotData and BSValue are overwritten for this second plot.
        y = 99999.0 : x = -99999.0
        ReDim bs(numModSpecies - 1, CInt(CDbl(cfg("txtNumFpeakBootRuns").Value) ^ 2 - 1))
        ReDim bsData(CInt(CDbl(cfg("txtNumFpeakBootRuns").Value) ^ 2 - 1))
        For k As Integer = 0 To numModSpecies - 1
            Dim st As Stack = New Stack(100)
            For m As Integer = 0 To CInt(CDbl(cfg("txtNumFpeakBootRuns").Value) - 1)
                If fpeakBoot(m).converged = True Then
                    For n As Integer = 0 To CInt(CDbl(cfg("numBaseFactors").Value) - 1)
                        If fpeakBoot(m).baseFactorMatch(n) = j Then
                            ' The concentration plot pushes the raw speciesFactors value, with no
                            ' normalisation.
                            st.Push(fpeakBoot(m).speciesFactors(k, n))
                        End If
                    Next
                End If
            Next
            Dim l = 0
            While st.Count <> 0
                bs(k, l) = CDbl(st.Pop)
                bsData(l) = bs(k, l)
                l += 1
            End While
            ReDim Preserve bs(numModSpecies - 1, l - 1)
            ReDim Preserve bsData(l - 1)
            If l > 0 Then
                Dim bsNumVar As New Extreme.Statistics.NumericalVariable(bsData)
                regBSBoxPlotData(k, 1) = Extreme.Statistics.Stats.Percentile(bsNumVar, 25)
                regBSBoxPlotData(k, 2) = bsNumVar.Median
                regBSBoxPlotData(k, 3) = Extreme.Statistics.Stats.Percentile(bsNumVar, 75)
                If bsNumVar.Minimum < y Then y = bsNumVar.Minimum
                If bsNumVar.Maximum > x Then x = bsNumVar.Maximum
            Else
                regBSBoxPlotData(k, 1) = missingValue
                regBSBoxPlotData(k, 2) = missingValue
                regBSBoxPlotData(k, 3) = missingValue
            End If
            If j >= 0 Then
                ' The reference value for the concentration plot comes from fpeak(0) and also
                ' widens the axis.
                BSValue(k) = fpeak(0).speciesFactors(k, j)
                If BSValue(k) < y Then y = BSValue(k)
                If BSValue(k) > x Then x = BSValue(k)
            Else
                BSValue(k) = CDbl(missingValue)
            End If
        Next
        ' 10% padding is added at each end. x is padded using the already lowered y, so y = 0 and
        ' x = 10 become -1 and 11.1.
        y -= (x - y) * 0.1 : x += (x - y) * 0.1
        If saveGraph Then
            If lastRightClick = "FpeakBSConcentration_Factor" Then
                bm = Graphs.DrawBoxAndOutlierGraph(graphLabels, speciesNames, graphLabels(0), bs, regBSBoxPlotData, y, x, "Concentration", BSValue, Main.pbxFpeakBootBoxPlot1.Width, Main.pbxFpeakBootBoxPlot1.Height, True, False, True)
            End If
        Else
            Main.pbxFpeakBootBoxPlot1.Image = Graphs.DrawBoxAndOutlierGraph(graphLabels, speciesNames, graphLabels(0), bs, regBSBoxPlotData, y, x, "Concentration", BSValue, Main.pbxFpeakBootBoxPlot1.Width, Main.pbxFpeakBootBoxPlot1.Height, True, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors UpdateCPieChartDataGrid for the Fpeak pie-chart grid, with the same carry-over of
    ''' the category text.
    ''' </summary>
    Public Sub UpdateFpPieChartDataGrid()
        neverMind = True
        Main.dgvFpPieChart.Rows.Clear()
        Dim temp As String = ""
        Dim i As Integer
        For i = 0 To numModSpecies - 1
            Select Case species(CInt(modSpecies(i))).category
                Case 0
                    temp = "Strong"
                    Exit Select
                Case 1
                    temp = "Weak"
                    Exit Select
            End Select
            Dim rowData(CInt(CDbl(cfg("numBaseFactors").Value) + 1)) As String
            rowData(0) = species(CInt(modSpecies(i))).name
            rowData(1) = temp
            Main.dgvFpPieChart.Rows.Add(rowData)
        Next
        neverMind = False
        UpdateCurrentSpecies()
    End Sub
    Public Sub UpdateFpPieChart(ByVal i As Integer, ByVal j As Integer)
        If Not haveFpeakResults Then Exit Sub
        If Not haveBaseResults OrElse i = 0 OrElse j < 0 Then
            Main.pbxFpPieChart.Image = Nothing
            Exit Sub
        End If
        Dim speciesName(0) As String
        ' i is one-based: valFpeak(i) gives the title's Fpeak value while fpeak(i - 1) supplies
        ' the weights. Labels come from the selected Fpeak base run's row.
        speciesName(0) = currentSpeciesName & " - Fpeak = " & Format(valFpeak(i), "0.0")
        Dim factorNames(CInt(CDbl(cfg("numBaseFactors").Value) - 1)) As String
        Dim factorWeights(CInt(CDbl(cfg("numBaseFactors").Value) - 1)) As Single
        For k As Integer = 0 To CInt(CDbl(cfg("numBaseFactors").Value) - 1)
            factorNames(k) = dtFactorNames.Rows(selectedFpeakBaseRun - 1)(k).ToString
            factorWeights(k) = CType(fpeak(i - 1).speciesFactors(j, k), Single)
        Next
        Main.pbxFpPieChart.Image = Graphs.DrawPieChart(speciesName, factorNames, factorWeights, Main.pbxFpPieChart.Width, Main.pbxFpPieChart.Height)
    End Sub

    Public Sub UpdateFpPieChartTab()
        Main.tspFPPieChart.BringToFront()
        Main.tscbFpPCRuns.Items.Clear()
        ' Item k-1 shows valFpeak(k), so the selected index is currentFpeak - 1. It is set only
        ' when currentFpeak is within the list.
        For i As Integer = 1 To numFpeakRuns
            Main.tscbFpPCRuns.Items.Add("Fpeak = " & Format(valFpeak(i), "0.0"))
        Next
        If currentFpeak <= Main.tscbFpPCRuns.Items.Count Then Main.tscbFpPCRuns.SelectedIndex = currentFpeak - 1
        UpdateFpPieChartDataGrid()
    End Sub

End Module
