' Loads constrained bootstrap-displacement results from a fixed-width text file into the
' module-level constrainedBSDisp array, then fills its slot 0 with summary bounds taken across all
' the other runs. It also fills the toolbar combo boxes on the base and constrained summary tabs
' and draws their concentration and interval-ratio graphs. The constrained graph subs plot the
' same constrainedBSDisp array that the reader fills. They exit at once while the shared neverMind
' flag is True. The reader sets that flag when it finds too few runs, and the concentration subs
' set it for a moment while they resize their split containers.
Imports System.Math
Imports System.IO
Imports System.Configuration
Imports Bytescout.Spreadsheet
Imports Extreme.Numerics
Imports Extreme.Statistics
Imports Extreme.Mathematics

Partial Module Module1


#Region "Constrained ErrEst Subs"
    ''' <summary>
    ''' Reads the file in one pass, in strict order: a header, a swap line, some text lines kept for
    ''' display, four skipped tables, and then four tables for each run. If the file layout changes,
    ''' every ReadLine count below must change with it, because a single missed line shifts every
    ''' later column read.
    ''' </summary>
    Public Sub ReadConstrainedBSDISPData()

        Dim numConstrainedBSDISPRuns As Integer
        Dim s As String
        ' The file is opened from the application's startup folder and closed by hand on both exit
        ' paths.
        Dim sr As New StreamReader(Application.StartupPath & "\BSDISPres1.txt")

        Main.txtConstrainedBSDISPSummary.Clear()

        s = sr.ReadLine
        ' The header uses fixed columns: characters 0 to 8 hold the case count and characters 10
        ' to 18 hold DQ. Val reads only the leading number in each slice after it is trimmed.
        constrainedBSDispNumCases = Val(s.Substring(0, 9).Trim)
        constrainedBSDispDQ = Val(s.Substring(10, 9).Trim)
        Main.txtConstrainedBSDISPSummary.Text = s & vbCrLf
        ' The run count is parsed from the same leading field as the case count, but the slice
        ' takes one more column.
        numConstrainedBSDISPRuns = Val(s.Substring(0, 10).Trim)
        ' At least three runs are required, so that the slot-0 summary has two or more runs to
        ' take percentiles over. With fewer runs, neverMind is set, which makes the graph subs
        ' return without drawing.
        If numConstrainedBSDISPRuns < 3 Then
            MsgBox("Not enough Constrained BS-DISP runs.  Try running more bootstraps.", MsgBoxStyle.Information, "IXDEZO PMF")
            neverMind = True
            sr.Close()
            Exit Sub
        End If

        s = sr.ReadLine 'Base Run Factor Swaps
        ' Each factor gets a five-character column on the swap line, at characters 5i to 5i+4. For
        ' example, three factors need at least 15 characters.
        ReDim constrainedBSDispSwaps(CInt(cfg("numBaseFactors").Value) - 1)
        For i As Integer = 0 To CInt(cfg("numBaseFactors").Value) - 1
            constrainedBSDispSwaps(i) = Val(s.Substring(i * 5, 5).Trim)
        Next i
        Main.txtConstrainedBSDISPSummary.Text &= s & vbCrLf
        s = sr.ReadLine 'Base run results
        Main.txtConstrainedBSDISPSummary.Text &= s & vbCrLf
        s = sr.ReadLine 'blank?
        Main.txtConstrainedBSDISPSummary.Text &= s & vbCrLf
        s = sr.ReadLine 'Order of species in following table
        Main.txtConstrainedBSDISPSummary.Text &= s & vbCrLf
        s = sr.ReadLine
        ' Slot 0 is kept for the summary computed below, and slots 1 to n-1 are loaded from the
        ' file.
        ReDim constrainedBSDisp(numConstrainedBSDISPRuns - 1)
        ' Skips four blocks of numModSpecies rows, each followed by two lines, before the per-run
        ' tables begin. None of these values are stored.
        For b As Integer = 1 To 4
            For i As Integer = 0 To numModSpecies - 1
                s = sr.ReadLine
            Next i
            s = sr.ReadLine
            s = sr.ReadLine
        Next b
        ' Each run holds four tables in this order: 5th percentile, 95th percentile, 5th
        ' percentile percent and 95th percentile percent. Each table has one row per species and
        ' is followed by two lines that are not used.
        For r As Integer = 1 To numConstrainedBSDISPRuns - 1
            ReDim constrainedBSDisp(r).fifthPercentile(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
            ReDim constrainedBSDisp(r).ninetyfifthPercentile(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
            ReDim constrainedBSDisp(r).fifthPercentilePercent(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
            ReDim constrainedBSDisp(r).ninetyfifthPercentilePercent(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
            ReDim constrainedBSDisp(r).baseFactorMatch(CInt(cfg("numBaseFactors").Value) - 1)
            For c As Integer = 0 To numModSpecies - 1
                s = sr.ReadLine
                For f As Integer = 0 To CInt(cfg("numBaseFactors").Value) - 1
                    ' Factor f is read from 13 characters starting at 14*f+13, so the columns are
                    ' separated by one gap character. For example, f=0 reads characters 13 to 25
                    ' and f=1 reads characters 27 to 39.
                    constrainedBSDisp(r).fifthPercentile(c, f) = s.Substring(f * 14 + 13, 13)
                Next f
            Next c
            s = sr.ReadLine
            s = sr.ReadLine

            For c As Integer = 0 To numModSpecies - 1
                s = sr.ReadLine
                For f As Integer = 0 To CInt(cfg("numBaseFactors").Value) - 1
                    constrainedBSDisp(r).ninetyfifthPercentile(c, f) = s.Substring(f * 14 + 13, 13)
                Next f
            Next c
            s = sr.ReadLine
            s = sr.ReadLine
            For c As Integer = 0 To numModSpecies - 1
                s = sr.ReadLine
                For f As Integer = 0 To CInt(cfg("numBaseFactors").Value) - 1
                    constrainedBSDisp(r).fifthPercentilePercent(c, f) = s.Substring(f * 14 + 13, 13)
                Next f
            Next c
            s = sr.ReadLine
            s = sr.ReadLine
            For c As Integer = 0 To numModSpecies - 1
                s = sr.ReadLine
                For f As Integer = 0 To CInt(cfg("numBaseFactors").Value) - 1
                    constrainedBSDisp(r).ninetyfifthPercentilePercent(c, f) = s.Substring(f * 14 + 13, 13)
                Next f
            Next c
            s = sr.ReadLine
            s = sr.ReadLine
        Next r
        sr.Close()

        'Zero out first run values since they are a bogus average
        ReDim constrainedBSDisp(0).fifthPercentile(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
        ' ReDim without Preserve replaces these arrays with new ones filled with zeros, so slot 0
        ' starts clean before it is filled.
        ReDim constrainedBSDisp(0).ninetyfifthPercentile(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
        ReDim constrainedBSDisp(0).fifthPercentilePercent(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)
        ReDim constrainedBSDisp(0).ninetyfifthPercentilePercent(numModSpecies - 1, CInt(cfg("numBaseFactors").Value) - 1)

        'go through each factor and species and set first run to 5th and 95th percentiles for normal operations
        For sp As Integer = 0 To numModSpecies - 1
            ' For each species and factor, slot 0 gets an outer bound across runs. The upper
            ' tables take the 95th percentile of the runs' values, and the lower tables take the
            ' 5th percentile.
            For f As Integer = 0 To CInt(cfg("numBaseFactors").Value) - 1
                ' Holds runs 1 to n-1 only. For example, with 5 runs this array has 4 elements,
                ' taken from indices 1 to 4.
                Dim plotData(numConstrainedBSDISPRuns - 2) As Double

                For i As Integer = 1 To numConstrainedBSDISPRuns - 1
                    plotData(i - 1) = constrainedBSDisp(i).ninetyfifthPercentile(sp, f)
                Next i
                Dim p90 As Extreme.Statistics.NumericalVariable
                p90 = New Extreme.Statistics.NumericalVariable(plotData)
                ' The upper bound of the run-level upper bounds goes into slot 0.
                constrainedBSDisp(0).ninetyfifthPercentile(sp, f) = p90.GetPercentile(95)

                ' A new array is built for each statistic, so each NumericalVariable gets its own
                ' data.
                ReDim plotData(numConstrainedBSDISPRuns - 2)
                For i As Integer = 1 To numConstrainedBSDISPRuns - 1
                    plotData(i - 1) = constrainedBSDisp(i).fifthPercentile(sp, f)
                Next i
                Dim p05 As Extreme.Statistics.NumericalVariable
                p05 = New Extreme.Statistics.NumericalVariable(plotData)
                ' The lower bound of the run-level lower bounds goes into slot 0.
                constrainedBSDisp(0).fifthPercentile(sp, f) = p05.GetPercentile(5)

                ReDim plotData(numConstrainedBSDISPRuns - 2)
                For i As Integer = 1 To numConstrainedBSDISPRuns - 1
                    plotData(i - 1) = constrainedBSDisp(i).ninetyfifthPercentilePercent(sp, f)
                Next i
                Dim p90pct As Extreme.Statistics.NumericalVariable
                p90pct = New Extreme.Statistics.NumericalVariable(plotData)
                constrainedBSDisp(0).ninetyfifthPercentilePercent(sp, f) = p90pct.GetPercentile(95)

                ReDim plotData(numConstrainedBSDISPRuns - 2)
                For i As Integer = 1 To numConstrainedBSDISPRuns - 1
                    plotData(i - 1) = constrainedBSDisp(i).fifthPercentilePercent(sp, f)
                Next i
                Dim p05pct As Extreme.Statistics.NumericalVariable
                p05pct = New Extreme.Statistics.NumericalVariable(plotData)
                constrainedBSDisp(0).fifthPercentilePercent(sp, f) = p05pct.GetPercentile(5)
            Next f
        Next sp

    End Sub
#End Region

#Region "Update Summary Result Tabs"
    ''' <summary>
    ''' Does nothing until base results exist. Otherwise it brings the summary toolbar to the front
    ''' and locks the run selector to the chosen bootstrap base run.
    ''' </summary>
    Public Sub UpdateErrorEstimationSummaryTab()

        If Not haveBaseResults Then Exit Sub
        With Main
            .tsEESummary.BringToFront()

            .tscbEESRuns.Items.Clear()
            ' The run combo holds one entry and is disabled, so the run cannot be changed from
            ' this tab.
            .tscbEESRuns.Items.Add("Run " & selectedBootBaseRun.ToString)
            .tscbEESRuns.SelectedIndex = 0
            .tscbEESRuns.Enabled = False

            .tscbEESFactors.Items.Clear()
            For f As Integer = 1 To CInt(cfg("numBaseFactors").Value)
                ' Factor names come from the dtFactorNames row for the 1-based run number, which
                ' is why one is subtracted from the run and from f.
                .tscbEESFactors.Items.Add(dtFactorNames.Rows(selectedBootBaseRun - 1)(f - 1))
            Next f

            ' currentFactor is 1-based, so it is converted to the combo's 0-based index.
            .tscbEESFactors.SelectedIndex = currentFactor - 1

        End With
    End Sub

#End Region
#Region "Update Constrained Summary Tabs"
    ''' <summary>
    ''' Same as the base summary-tab setup, except that it uses constrained results and
    ''' constrainedBaseRun for both the run label and the factor names.
    ''' </summary>
    Public Sub UpdateConstrainedErrorEstimationSummaryTab()

        If Not haveConstrainedResults Then Exit Sub
        With Main
            .tsCEESummary.BringToFront()

            .tscbCEESRuns.Items.Clear()
            .tscbCEESRuns.Items.Add("Run " & constrainedBaseRun.ToString)
            .tscbCEESRuns.SelectedIndex = 0
            .tscbCEESRuns.Enabled = False

            .tscbCEESFactors.Items.Clear()
            For f As Integer = 1 To CInt(cfg("numBaseFactors").Value)
                .tscbCEESFactors.Items.Add(dtFactorNames.Rows(constrainedBaseRun - 1)(f - 1))
            Next f
            .tscbCEESFactors.SelectedIndex = currentFactor - 1
        End With
    End Sub

#End Region
#Region "Update Graph Subs"

    ''' <summary>
    ''' j is a 1-based factor number and is passed to the graph routine as a 0-based index. In save
    ''' mode, bm is set only when the last right-click was on this graph, and the sub returns before
    ''' any layout change. If bm is not set, the caller's bitmap is left unchanged.
    ''' </summary>
    Public Sub UpdateEESConcentrationGraph(ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As System.Drawing.Bitmap = Nothing)

        If neverMind Then Exit Sub
        Dim title As String = "Error Estimation Concentration Summary - Run " & currentRun.ToString
        title &= " - " & dtFactorNames.Rows(currentRun - 1)(j - 1)
        If saveGraph Then
            If lastRightClick = "EESConcentration_Factor" Then
                bm = Graphs.DrawEESummaryGraph(title, "Species", "Concentration", modSpeciesNames, bs, bsDisp, disp, j - 1, Main.pbxEESConcentration.Width, Main.pbxEESConcentration.Height, True, False, True)
            End If
            Exit Sub
        End If
        Dim numPlots As Short = 0
        ' Each dataset that is present adds one plot per species. For example, 30 species with all
        ' three datasets gives 90 plots.
        If Not IsNothing(bs) Then numPlots += numModSpecies
        If Not IsNothing(bsDisp) Then numPlots += numModSpecies
        If Not IsNothing(disp) Then numPlots += numModSpecies
        ' Stays True while the container is resized, so any graph update run during the resize
        ' exits at once.
        neverMind = True
        ' Each plot gets 20 pixels. For example, 90 plots need 1800 pixels. If the tab is
        ' narrower, the container is widened to that width and the right anchor is dropped so it
        ' can scroll. If the tab is wide enough, the container is anchored on all four sides and
        ' stretches with the tab.
        If numPlots * 20 > Main.tpgBaseEESummary.ClientSize.Width Then
            Main.SplitContainer26.Anchor = AnchorStyles.Bottom + _
                                                        AnchorStyles.Left + _
                                                        AnchorStyles.Top
            Main.SplitContainer26.Width = numPlots * 20

        Else
            Main.SplitContainer26.Anchor = AnchorStyles.Bottom + _
                                                            AnchorStyles.Left + _
                                                            AnchorStyles.Top + _
                                                            AnchorStyles.Right
        End If
        neverMind = False
        If saveGraph Then
            bm = Graphs.DrawEESummaryGraph(title, "Species", "Concentration", modSpeciesNames, bs, bsDisp, disp, j - 1, Main.pbxEESConcentration.Width, Main.pbxEESConcentration.Height, True, False, True)
        Else
            ' Draws after the layout change, so the graph uses the picture box's current size.
            Main.pbxEESConcentration.Image = Graphs.DrawEESummaryGraph(title, "Species", "Concentration", modSpeciesNames, bs, bsDisp, disp, j - 1, Main.pbxEESConcentration.Width, Main.pbxEESConcentration.Height, True, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Draws the interval-ratio graph for 1-based factor j. It uses the same title and save-mode
    ''' rules as the concentration graph but makes no layout change, and it passes False as the
    ''' graph type flag.
    ''' </summary>
    Public Sub UpdateEESIntervalRatioGraph(ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As System.Drawing.Bitmap = Nothing, Optional ByVal yMax As Single = -9999)

        'Note:  if yMax is set to -9999, user wants maximum y based on concentration graph
        If neverMind Then Exit Sub
        Dim title As String = "Error Estimation Interval Ratio Summary - Run " & currentRun.ToString
        title &= " - " & dtFactorNames.Rows(currentRun - 1)(j - 1)
        If saveGraph Then
            If lastRightClick = "EESRatio_Factor" Then
                bm = Graphs.DrawEESummaryGraph(title, "Species", "Ratio", modSpeciesNames, bs, bsDisp, disp, j - 1, Main.pbxEESRatio.Width, Main.pbxEESRatio.Height, False)
            End If
            Exit Sub
        End If
        Main.pbxEESRatio.Image = Graphs.DrawEESummaryGraph(title, "Species", "Ratio", modSpeciesNames, bs, bsDisp, disp, j - 1, Main.pbxEESRatio.Width, Main.pbxEESRatio.Height, False)

    End Sub

    ''' <summary>
    ''' Constrained version of the concentration graph. It uses the constrained datasets, the
    ''' constrainedBaseRun factor names, and its own tab page and split container for the
    ''' 20-pixels-per-plot widening.
    ''' </summary>
    Public Sub UpdateCEESConcentrationGraph(ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As System.Drawing.Bitmap = Nothing)

        If neverMind Then Exit Sub
        Dim title As String = "Constrained Error Estimation Concentration Summary - Run " & constrainedBaseRun.ToString
        title &= " - " & dtFactorNames.Rows(constrainedBaseRun - 1)(j - 1)
        If saveGraph Then
            If lastRightClick = "CEESConcentration_Factor" Then
                bm = Graphs.DrawEESummaryGraph(title, "Species", "Concentration", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, j - 1, Main.pbxCEESConcentration.Width, Main.pbxCEESConcentration.Height, True, False, True)
            End If
            Exit Sub
        End If
        Dim numPlots As Short = 0
        ' The plot count is built the same way as in the base graph. Only constrained datasets
        ' that are not Nothing add species.
        If Not IsNothing(constrainedBS) Then numPlots += numModSpecies
        If Not IsNothing(constrainedBSDisp) Then numPlots += numModSpecies
        If Not IsNothing(constrainedDISP) Then numPlots += numModSpecies
        neverMind = True
        If numPlots * 20 > Main.tpgConstrainedEESummary.ClientSize.Width Then
            Main.SplitContainer27.Anchor = AnchorStyles.Bottom + _
                                                        AnchorStyles.Left + _
                                                        AnchorStyles.Top
            Main.SplitContainer27.Width = numPlots * 20

        Else
            Main.SplitContainer27.Anchor = AnchorStyles.Bottom + _
                                                            AnchorStyles.Left + _
                                                            AnchorStyles.Top + _
                                                            AnchorStyles.Right
        End If
        neverMind = False

        If saveGraph Then
            bm = Graphs.DrawEESummaryGraph(title, "Species", "Concentration", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, j - 1, Main.pbxCEESConcentration.Width, Main.pbxCEESConcentration.Height, True, False, True)
        Else
            Main.pbxCEESConcentration.Image = Graphs.DrawEESummaryGraph(title, "Species", "Concentration", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, j - 1, Main.pbxCEESConcentration.Width, Main.pbxCEESConcentration.Height, True, False, True)
        End If

    End Sub

    ''' <summary>
    ''' Constrained version of the interval-ratio graph. Its title has no run number, and in save
    ''' mode it needs the right-click key CEESIntervalRatio_Factor before it sets bm.
    ''' </summary>
    Public Sub UpdateCEESIntervalRatioGraph(ByVal j As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As System.Drawing.Bitmap = Nothing, Optional ByVal yMax As Single = -9999)

        'Note:  if yMax is set to -9999, user wants maximum y based on concentration graph
        If neverMind Then Exit Sub
        Dim title As String = "Constrained Error Estimation Interval Ratio Summary"
        title &= " - " & dtFactorNames.Rows(constrainedBaseRun - 1)(j - 1)
        If saveGraph Then
            If lastRightClick = "CEESIntervalRatio_Factor" Then
                bm = Graphs.DrawEESummaryGraph(title, "Species", "Ratio", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, j - 1, Main.pbxCEESRatio.Width, Main.pbxCEESRatio.Height, False)
            End If
            Exit Sub
        End If
        ' Draws directly into the constrained ratio picture box at its current size.
        Main.pbxCEESRatio.Image = Graphs.DrawEESummaryGraph(title, "Species", "Ratio", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, j - 1, Main.pbxCEESRatio.Width, Main.pbxCEESRatio.Height, False)

    End Sub

#End Region

End Module
