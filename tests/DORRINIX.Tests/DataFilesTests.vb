Imports DORRINIX.Module1

''' <summary>
''' The Data Files tab: input files typed and loaded with Load, a configuration saved, reset and
''' loaded back, and the species category buttons. Data: data\datafiles (four species, six days,
''' a missing Fe value on the fourth day).
''' </summary>
<Collection("MainForm")>
Public Class DataFilesTests
    Private Shared ReadOnly dataFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "datafiles"))

    ''' <summary>Types each path and presses its Load button, as the user does.</summary>
    Private Shared Sub LoadFiles(f As DORRINIX.Main, extension As String)
        f.tcMain.SelectedTab = f.tpgInputData
        f.tcInputData.SelectedTab = f.tpgDataFiles
        f.txtConcData.Text = Path.Combine(dataFolder, "conc." & extension)
        f.btnLoadConc.PerformClick()
        f.txtUncData.Text = Path.Combine(dataFolder, "unc." & extension)
        f.btnLoadUnc.PerformClick()
    End Sub

    <Fact>
    Public Sub LoadButtonsFillSpeciesGridAndLists()
        OnUI(Sub()
                 Dim f = MainForm
                 LoadFiles(f, "txt")

                 Assert.True(haveConData AndAlso haveUncData)
                 Assert.Equal({"SO4", "NO3", "OC", "Fe"}, f.dgvInputData.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
                 ' S/N of SO4 over the five samples kept: (9 + 9 + 8.44 + 8.66 + 9) / 5.
                 Assert.Equal("8.8", CStr(f.dgvInputData(2, 0).Value).Trim)
                 Assert.Equal(4, f.lstCSPXAxis.Items.Count)
                 Assert.Equal(5, numModTimes)
             End Sub)
    End Sub

    <Fact>
    Public Sub SavedConfigurationComesBackAfterResetAll()
        Dim cfgFile As String = Path.Combine(Path.GetTempPath(), "datafiles" & Guid.NewGuid().ToString("N") & ".cfg")
        OnUI(Sub()
                 Dim f = MainForm
                 LoadFiles(f, "csv")
                 f.txtOutputFolder.Text = Path.GetTempPath()
                 f.chkOutputLowestQ.Checked = False
                 f.optEndTime.Checked = True
                 SaveConfig(cfgFile)

                 f.btnNewConfig.PerformClick()
                 Assert.Equal("", f.txtConcData.Text)
                 Assert.False(haveConData)
                 f.txtNumBaseRuns.Text = "4"

                 f.txtConfigFile.Text = cfgFile
                 f.btnLoadConfig.PerformClick()
                 Assert.Equal(Path.Combine(dataFolder, "conc.csv"), f.txtConcData.Text)
                 Assert.Equal(Path.Combine(dataFolder, "unc.csv"), f.txtUncData.Text)
                 Assert.True(haveConData AndAlso haveUncData)
                 Assert.Equal(Path.GetTempPath(), f.txtOutputFolder.Text)
                 Assert.False(f.chkOutputLowestQ.Checked)
                 Assert.False(beginTime)
             End Sub)
    End Sub

    <Fact>
    Public Sub CategoryButtonsSetGridAndSavedCategories()
        OnUI(Sub()
                 Dim f = MainForm
                 LoadFiles(f, "csv")
                 f.tcInputData.SelectedTab = f.tpgConcentrationUncertainty
                 ' Each button moves the selection to the next species.
                 f.dgvInputData.CurrentCell = f.dgvInputData(0, 1)
                 f.btnWeak.PerformClick()
                 f.btnBad.PerformClick()
                 f.btnStrong.PerformClick()

                 Assert.Equal({"Strong", "Weak", "Bad", "Strong"}, f.dgvInputData.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
                 SaveConfig(Path.Combine(Path.GetTempPath(), "categories" & Guid.NewGuid().ToString("N") & ".cfg"))
                 Assert.Equal("0120", cfg("categories").Value)
             End Sub)
    End Sub
End Class
