<Collection("MainForm")>
Public Class FpeakTests
    ''' <summary>
    ''' After base runs on the data of the base-run test (three known factors), one Fpeak strength
    ''' is run with the Run button of the Fpeak tab: the runs grid shows it with dQ above the base
    ''' run, and the Fpeak result tabs appear.
    ''' </summary>
    <Fact>
    Public Sub FpeakRunAfterBaseRunsFillsRunsGrid()
        OnUI(Sub()
                 Dim f = MainForm
                 RunBaseRuns(3, "fpeak")

                 f.txtSelectedFpeakBaseRun.Text = "1"
                 f.chkFpeak1.Checked = True
                 f.txtFpeak1.Text = "0.5"
                 For Each box In {f.chkFpeak2, f.chkFpeak3, f.chkFpeak4, f.chkFpeak5}
                     box.Checked = False
                 Next
                 f.tcMain.SelectedTab = f.tpgRotationalTools
                 f.tcRotationalTools.SelectedTab = f.tpgFpeakRotation
                 f.tcFpeakRotation.SelectedTab = f.tpgFpeakModelRuns
                 Click(f.btnStartFpeakRuns)

                 Assert.True(DORRINIX.Module1.haveFpeakResults)
                 Assert.Equal(1, f.dgvFpeakRuns.Rows.Count)
                 Assert.Equal("0.5", CStr(f.dgvFpeakRuns(1, 0).Value))
                 Assert.True(CDbl(f.dgvFpeakRuns(2, 0).Value) > 0)
                 Assert.True(f.tcFpeakRotation.TabPages.Contains(f.tpgFpeakDiag))
             End Sub)
    End Sub

    ''' <summary>
    ''' After an Fpeak run (the one above, when no Fpeak results are left), clicking another species row of the Fpeak Factor Contributions
    ''' grid makes it the current species and redraws the Fpeak pie.
    ''' </summary>
    <Fact>
    Public Sub FpeakPieGridRowRedrawsPie()
        If Not DORRINIX.Module1.haveFpeakResults Then FpeakRunAfterBaseRunsFillsRunsGrid()
        OnUI(Sub()
                 Dim f = MainForm
                 f.tcFpeakRotation.SelectedTab = f.tpgFpeakFactorContributions
                 Dim row = f.dgvFpPieChart.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) <> DORRINIX.Module1.currentSpeciesName)
                 Dim before = f.pbxFpPieChart.Image
                 f.dgvFpPieChart.CurrentCell = row.Cells(0)

                 Assert.Equal(CStr(row.Cells(0).Value), DORRINIX.Module1.currentSpeciesName)
                 Assert.NotNull(f.pbxFpPieChart.Image)
                 Assert.NotSame(before, f.pbxFpPieChart.Image)
             End Sub)
    End Sub
End Class
