Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class BaseRunTests
    ''' <summary>
    ''' Five base runs of three factors on data made from three known factors (data\base), started
    ''' with the Run button; then a run picked on a result tab becomes the current run everywhere.
    ''' </summary>
    <Fact>
    Public Sub BaseRunsFillRunsGridAndFollowRunPicker()
        OnUI(Sub()
                 Dim f = MainForm
                 Dim outFolder As String = RunBaseRuns(5, "base")

                 Assert.True(haveBaseResults)
                 Assert.Equal(5, f.dgvBaseRuns.Rows.Count)
                 Dim lowestQ As Double = f.dgvBaseRuns.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells(3).Value) = "Yes").Min(Function(r) CDbl(r.Cells(1).Value))
                 Assert.Equal(lowestQ, base(currentRun - 1).qRobust, 1)
                 Assert.Equal(currentRun, minQrobustRun)
                 For Each name In {"diagnostics", "profiles", "contributions", "residuals", "run_comparison"}
                     Assert.True(File.Exists(Path.Combine(outFolder, "base_" & name & ".txt")), name)
                 Next

                 f.tcModelExecution.SelectedTab = f.tpgBaseModelResults
                 f.tcBaseModelResults.SelectedTab = f.tpgProfilesContributions
                 Dim other As Integer = If(currentRun = 1, 2, 1)
                 f.tscbPCRuns.SelectedIndex = other - 1
                 Assert.Equal(other, currentRun)
                 Assert.Equal(other - 1, f.tscbBGSRuns.SelectedIndex)
                 Assert.Equal(other.ToString, f.txtSelectedBootstrapBaseRun.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' With workbook output the base runs write the _base workbook (profiles, contributions,
    ''' residuals, run comparison) beside the _diagnostics workbook.
    ''' </summary>
    <Fact>
    Public Sub WorkbookOutputWritesBaseAndDiagnosticsWorkbooks()
        OnUI(Sub()
                 Dim f = MainForm
                 f.optExcelXLSX.Checked = True
                 Try
                     Dim outFolder As String = RunBaseRuns(2, "book")
                     Dim book As New Bytescout.Spreadsheet.Spreadsheet()
                     book.LoadFromFile(Path.Combine(outFolder, "book_base.XLSX"))
                     Assert.Equal({"Profiles", "Contributions", "Residuals", "Run Comparison"}, Enumerable.Range(0, book.Workbook.Worksheets.Count).Select(Function(i) book.Workbook.Worksheets(i).Name))
                     Assert.Contains("book_diagnostics.xlsx", Directory.GetFiles(outFolder).Select(Function(p) Path.GetFileName(p).ToLower))
                     Assert.False(File.Exists(Path.Combine(outFolder, "book_profiles.txt")))
                 Finally
                     f.optTabDelimited.Checked = True
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Stop pressed during 200 base runs of four factors ends the engine: the program says the runs
    ''' were terminated, the run boxes are enabled again, and the next base runs complete.
    ''' </summary>
    <Fact>
    Public Sub StopDuringBaseRunsLeavesProgramReadyForNextRuns()
        OnUI(Sub()
                 Dim f = MainForm
                 PrepareBaseRuns(200, "stop")
                 f.txtNumBaseFactors.Text = "4"
                 Dim messages = WithMessages(Sub() Click(f.btnStartBaseRuns), Sub() If modelRunning Then Click(f.btnStopRuns))

                 Assert.Equal({"Base runs terminated before completion."}, messages)
                 Assert.False(haveBaseResults OrElse runInProgress OrElse modelRunning)
                 Assert.True(f.gbxBaseRuns.Enabled)
                 RunBaseRuns(3, "stop")
                 Assert.Equal(3, f.dgvBaseRuns.Rows.Count)
             End Sub)
    End Sub

    ''' <summary>
    ''' Base runs of two factors after runs of four: the Factor Names grid is bound again to the
    ''' rebuilt table and paints its two columns.
    ''' </summary>
    <Fact>
    Public Sub FewerFactorsThanBeforeLeaveFactorNamesGridPaintable()
        OnUI(Sub()
                 Dim f = MainForm
                 PrepareBaseRuns(2, "fewer")
                 For Each factors In {"4", "2"}
                     f.txtNumBaseFactors.Text = factors
                     Click(f.btnStartBaseRuns)
                 Next

                 Assert.Equal(2, f.dgvBaseRuns.Rows.Count)
                 Assert.Equal(2, f.dgvFactorNames.Columns.Count)
                 Using picture As New Drawing.Bitmap(f.dgvFactorNames.Width, f.dgvFactorNames.Height)
                     f.dgvFactorNames.DrawToBitmap(picture, New Drawing.Rectangle(Drawing.Point.Empty, picture.Size))
                 End Using
             End Sub)
    End Sub

    ''' <summary>
    ''' A species other than the first picked in the data grid before base runs, with the Obs/Pred
    ''' species list still empty as before the first runs: the runs complete and fill that list.
    ''' </summary>
    <Fact>
    Public Sub SpeciesPickedBeforeFirstRunsLeavesRunsComplete()
        OnUI(Sub()
                 Dim f = MainForm
                 PrepareBaseRuns(2, "picked")
                 f.dgvInputData.Rows(2).Selected = True
                 Assert.Equal(CStr(f.dgvInputData(0, 2).Value), currentSpeciesName)
                 f.lbSpecies.Items.Clear()
                 Click(f.btnStartBaseRuns)

                 Assert.Equal(2, f.dgvBaseRuns.Rows.Count)
                 Assert.Equal(modSpeciesNames.Take(numModSpecies), f.lbSpecies.Items.Cast(Of String)())
                 Assert.True(f.gbxBaseRuns.Enabled)
             End Sub)
    End Sub

    ''' <summary>
    ''' After base runs, the Aggregate Contributions sub-tab draws its yearly, seasonal and
    ''' weekday graphs of the current factor when it is first shown, before a factor is picked.
    ''' </summary>
    <Fact>
    Public Sub AggregateContributionsDrawnWhenShown()
        OnUI(Sub()
                 Dim f = MainForm
                 If Not haveBaseResults Then RunBaseRuns(3, "aggregate")
                 f.tcBaseModelResults.SelectedTab = f.tpgProfilesContributions
                 f.tcModelExecution.SelectedTab = f.tpgBaseModelResults
                 Dim before = {f.pbxBP0.Image, f.pbxBP1.Image, f.pbxBP2.Image}
                 f.tcBaseModelResults.SelectedTab = f.tpgAggregateContributions
                 Application.DoEvents()

                 For Each graph In {f.pbxBP0, f.pbxBP1, f.pbxBP2}
                     Assert.NotNull(graph.Image)
                     Assert.DoesNotContain(graph.Image, before)
                 Next
             End Sub)
    End Sub
End Class
