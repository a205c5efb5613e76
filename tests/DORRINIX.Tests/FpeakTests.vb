<Collection("MainForm")>
Public Class FpeakTests
    Private Shared Sub PressEnter(handlerName As String)
        GetType(DORRINIX.Main).GetMethod(handlerName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MainForm, {MainForm, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' After base runs on the data of the base-run test (three known factors), one Fpeak strength
    ''' is run with the Run button of the Fpeak tab: the runs grid shows it with dQ above the base
    ''' run, and the Fpeak result tabs appear.
    ''' </summary>
    <Fact>
    Public Sub FpeakRunAfterBaseRunsFillsRunsGrid()
        Dim dataFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "base"))
        Dim outFolder As String = Path.Combine(Path.GetTempPath(), "fpeak" & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim f = MainForm
                 f.txtConcData.Text = Path.Combine(dataFolder, "conc.csv")
                 PressEnter("txtConcData_KeyUp")
                 f.txtUncData.Text = Path.Combine(dataFolder, "unc.csv")
                 PressEnter("txtUncData_KeyUp")
                 f.txtOutputFolder.Text = outFolder
                 f.txtNumBaseRuns.Text = "2"
                 f.txtNumBaseFactors.Text = "3"
                 f.tcMain.SelectedTab = f.tpgModelExecution
                 f.tcModelExecution.SelectedTab = f.tpgBaseModelRuns
                 f.btnStartBaseRuns.PerformClick()
                 Assert.True(DORRINIX.Module1.haveBaseResults)

                 f.txtSelectedFpeakBaseRun.Text = "1"
                 f.chkFpeak1.Checked = True
                 f.txtFpeak1.Text = "0.5"
                 For Each box In {f.chkFpeak2, f.chkFpeak3, f.chkFpeak4, f.chkFpeak5}
                     box.Checked = False
                 Next
                 f.tcMain.SelectedTab = f.tpgRotationalTools
                 f.tcRotationalTools.SelectedTab = f.tpgFpeakRotation
                 f.tcFpeakRotation.SelectedTab = f.tpgFpeakModelRuns
                 f.btnStartFpeakRuns.PerformClick()

                 Assert.True(DORRINIX.Module1.haveFpeakResults)
                 Assert.Equal(1, f.dgvFpeakRuns.Rows.Count)
                 Assert.Equal("0.5", CStr(f.dgvFpeakRuns(1, 0).Value))
                 Assert.True(CDbl(f.dgvFpeakRuns(2, 0).Value) > 0)
                 Assert.True(f.tcFpeakRotation.TabPages.Contains(f.tpgFpeakDiag))
             End Sub)
    End Sub

End Class
