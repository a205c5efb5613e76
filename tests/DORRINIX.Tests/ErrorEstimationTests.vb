Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class ErrorEstimationTests
    Private Shared Sub PressEnter(handlerName As String)
        GetType(DORRINIX.Main).GetMethod(handlerName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MainForm, {MainForm, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' After base runs on data\base, 20 bootstrap runs with the suggested block size fill the
    ''' bootstrap summary; then DISP runs and BS-DISP runs of the two species ticked in the BS-DISP
    ''' grid fill their summaries and the error-estimation summary file.
    ''' </summary>
    <Fact>
    Public Sub BootstrapDispAndBsDispRunsFillTheirSummaries()
        Dim dataFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "base"))
        Dim outFolder As String = Path.Combine(Path.GetTempPath(), "ee" & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim f = MainForm
                 ' Under Mono a page re-inserted while it was selected stays hidden until another is picked.
                 f.tcMain.SelectedTab = f.tpgInputData
                 f.txtConcData.Text = Path.Combine(dataFolder, "conc.csv")
                 PressEnter("txtConcData_KeyUp")
                 f.txtUncData.Text = Path.Combine(dataFolder, "unc.csv")
                 PressEnter("txtUncData_KeyUp")
                 f.txtOutputFolder.Text = outFolder
                 f.txtOutputFileQualifier.Text = "ee"
                 f.chkOverwriteWarning.Checked = False
                 f.txtNumBaseRuns.Text = "3"
                 f.txtNumBaseFactors.Text = "3"
                 f.tcMain.SelectedTab = f.tpgModelExecution
                 f.tcModelExecution.SelectedTab = f.tpgBaseModelRuns
                 f.btnStartBaseRuns.PerformClick()
                 Assert.True(haveBaseResults)

                 f.txtNumBootRuns.Text = "20"
                 f.btnSuggestBS.PerformClick()
                 Assert.True(CInt(f.txtBootBlockSize.Text) >= 1)
                 f.btnStartBootRuns.PerformClick()
                 Assert.True(haveBootResults)
                 Assert.Contains("Mapping of bootstrap factors to base factors", f.txtBSSummary.Text)
                 Assert.True(File.Exists(Path.Combine(outFolder, "ee_profile_boot.txt")))

                 f.btnStartDISPRuns.PerformClick()
                 Assert.True(haveBaseDISPResults)
                 Assert.Equal(3, dispSwaps.Length)
                 Assert.Equal(selectedBootBaseRun.ToString, f.txtSelectedDISPBaseRun.Text)

                 f.dgvBaseBSDISP(0, 0).Value = True
                 f.dgvBaseBSDISP(0, 2).Value = True
                 Dim ticked As String = CStr(f.dgvBaseBSDISP(1, 2).Value)
                 Assert.True(species(LookupSpeciesName(ticked)).baseDisplacement)
                 f.btnStartBaseBSDISPRuns.PerformClick()
                 Assert.True(haveBaseBSDISPResults)
                 Assert.False(neverMind)
                 Dim summary As String = File.ReadAllText(Path.Combine(outFolder, "ee_BaseErrorEstimationSummary.txt"))
                 Assert.Contains("BS-DISP Diagnostics", summary)
                 Assert.Contains("DISP Diagnostics", summary)
                 Assert.Contains(vbTab & ticked, summary)
             End Sub, 900)
    End Sub
End Class
