Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class ErrorEstimationTests
    ''' <summary>
    ''' After base runs on data\base, 20 bootstrap runs with the suggested block size fill the
    ''' bootstrap summary; then DISP runs and BS-DISP runs of the two species ticked in the BS-DISP
    ''' grid fill their summaries and the error-estimation summary file.
    ''' </summary>
    <Fact>
    Public Sub BootstrapDispAndBsDispRunsFillTheirSummaries()
        OnUI(Sub()
                 Dim f = MainForm
                 Dim outFolder As String = RunBaseRuns(3, "ee")

                 f.txtNumBootRuns.Text = "20"
                 Click(f.btnSuggestBS)
                 Assert.True(CInt(f.txtBootBlockSize.Text) >= 1)
                 Click(f.btnStartBootRuns)
                 Assert.True(haveBootResults)
                 Assert.Contains("Mapping of bootstrap factors to base factors", f.txtBSSummary.Text)
                 Assert.True(File.Exists(Path.Combine(outFolder, "ee_profile_boot.txt")))

                 Click(f.btnStartDISPRuns)
                 Assert.True(haveBaseDISPResults)
                 Assert.Equal(3, dispSwaps.Length)
                 Assert.Equal(selectedBootBaseRun.ToString, f.txtSelectedDISPBaseRun.Text)

                 f.dgvBaseBSDISP(0, 0).Value = True
                 f.dgvBaseBSDISP(0, 2).Value = True
                 Dim ticked As String = CStr(f.dgvBaseBSDISP(1, 2).Value)
                 Assert.True(species(LookupSpeciesName(ticked)).baseDisplacement)
                 Click(f.btnStartBaseBSDISPRuns)
                 Assert.True(haveBaseBSDISPResults)
                 Assert.False(neverMind)
                 ' The quartiles lie between the 5th and 95th percentiles of the same displacements.
                 For s As Integer = 0 To numModSpecies - 1
                     For k As Integer = 0 To 2
                         Assert.InRange(bsDisp(0).twentyfifthPercentile(s, k), bsDisp(0).fifthPercentile(s, k), bsDisp(0).seventyfifthPercentile(s, k))
                         Assert.InRange(bsDisp(0).seventyfifthPercentile(s, k), bsDisp(0).twentyfifthPercentile(s, k), bsDisp(0).ninetyfifthPercentile(s, k))
                     Next
                 Next
                 Dim summary As String = File.ReadAllText(Path.Combine(outFolder, "ee_BaseErrorEstimationSummary.txt"))
                 Assert.Contains("BS-DISP Diagnostics", summary)
                 Assert.Contains("DISP Diagnostics", summary)
                 Assert.Contains(vbTab & ticked, summary)
             End Sub, 900)
    End Sub
End Class
