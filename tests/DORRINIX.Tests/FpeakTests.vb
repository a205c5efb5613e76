<Collection("MainForm")>
Public Class FpeakTests

    ' Three sources over eight species in 40 daily samples, with 10 % uncertainty.
    Private Shared Function WriteData(folder As String) As String()
        Dim rng As New Random(7)
        Dim profiles = {New Double() {5, 3, 1, 0.2, 0.1, 0.5, 0.1, 2}, New Double() {0.1, 0.5, 4, 3, 0.2, 0.1, 1, 0.3}, New Double() {0.3, 0.1, 0.2, 1, 4, 3, 0.5, 0.1}}
        Dim con As New List(Of String) From {"Date,S1,S2,S3,S4,S5,S6,S7,S8"}
        Dim unc As New List(Of String)(con)
        For t = 0 To 39
            Dim g = {rng.NextDouble() + 0.2, rng.NextDouble() + 0.2, rng.NextDouble() + 0.2}
            Dim x = Enumerable.Range(0, 8).Select(Function(j) g(0) * profiles(0)(j) + g(1) * profiles(1)(j) + g(2) * profiles(2)(j)).ToArray()
            Dim day = New Date(2020, 1, 1).AddDays(t).ToString("yyyy-MM-dd")
            con.Add(day & "," & String.Join(",", x.Select(Function(v) v.ToString("F4", Globalization.CultureInfo.InvariantCulture))))
            unc.Add(day & "," & String.Join(",", x.Select(Function(v) (0.1 * v + 0.02).ToString("F4", Globalization.CultureInfo.InvariantCulture))))
        Next
        Dim files = {Path.Combine(folder, "con.csv"), Path.Combine(folder, "unc.csv")}
        File.WriteAllLines(files(0), con)
        File.WriteAllLines(files(1), unc)
        Return files
    End Function

    <Fact>
    Public Sub FpeakRunAfterBaseRunsFillsRunsGrid()
        Dim folder = Path.Combine(Path.GetTempPath(), "FpeakTest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim files = WriteData(folder)
        OnUI(Sub()
                 Dim f = MainForm
                 f.txtConcData.Text = files(0)
                 f.OpenConFile()
                 f.txtUncData.Text = files(1)
                 f.OpenUncFile()
                 f.txtOutputFolder.Text = Path.Combine(folder, "out")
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
