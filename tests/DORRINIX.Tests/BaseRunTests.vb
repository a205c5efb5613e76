Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class BaseRunTests
    Private Shared Sub PressEnter(handlerName As String)
        GetType(DORRINIX.Main).GetMethod(handlerName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MainForm, {MainForm, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Five base runs of three factors on data made from three known factors (data\base), started
    ''' with the Run button; then a run picked on a result tab becomes the current run everywhere.
    ''' </summary>
    <Fact>
    Public Sub BaseRunsFillRunsGridAndFollowRunPicker()
        Dim dataFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "base"))
        Dim outFolder As String = Path.Combine(Path.GetTempPath(), "base" & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim f = MainForm
                 f.txtConcData.Text = Path.Combine(dataFolder, "conc.csv")
                 PressEnter("txtConcData_KeyUp")
                 f.txtUncData.Text = Path.Combine(dataFolder, "unc.csv")
                 PressEnter("txtUncData_KeyUp")
                 f.txtOutputFolder.Text = outFolder
                 f.txtOutputFileQualifier.Text = "base"
                 f.txtNumBaseRuns.Text = "5"
                 f.txtNumBaseFactors.Text = "3"
                 f.tcMain.SelectedTab = f.tpgModelExecution
                 f.tcModelExecution.SelectedTab = f.tpgBaseModelRuns
                 f.btnStartBaseRuns.PerformClick()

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
End Class
