Imports DORRINIX.Module1

''' <summary>
''' The Data Files tab: input files typed and loaded with Load, a configuration saved, reset and
''' loaded back, the species category buttons, notes, the output folder, the site list, and
''' samples excluded on the time series. Data: data\datafiles (four species, six days, a missing
''' Fe value on the fourth day).
''' </summary>
<Collection("MainForm")>
Public Class DataFilesTests
    Private Shared ReadOnly dataFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "datafiles"))

    ''' <summary>Types each path (of data\datafiles unless another folder is given) and presses its Load button, as the user does.</summary>
    Private Shared Sub LoadFiles(f As DORRINIX.Main, extension As String, Optional folder As String = Nothing)
        If folder Is Nothing Then folder = dataFolder
        f.tcMain.SelectedTab = f.tpgInputData
        f.tcInputData.SelectedTab = f.tpgDataFiles
        f.txtConcData.Text = Path.Combine(folder, "conc." & extension)
        f.btnLoadConc.PerformClick()
        f.txtUncData.Text = Path.Combine(folder, "unc." & extension)
        f.btnLoadUnc.PerformClick()
    End Sub

    ''' <summary>Shows the first species on the concentration time series and clicks its point at index, as the user does.</summary>
    Private Shared Function ClickTimeSeriesPoint(f As DORRINIX.Main, index As Integer) As structCurrentGraph
        f.tcInputData.SelectedTab = f.tpgConcentrationTimeSeries
        f.clbSpecies.SetItemChecked(0, True)
        f.tpgConcentrationTimeSeries.Refresh()
        Dim point = currentGraphData(index)
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.pbxCTimeSeries, {New MouseEventArgs(MouseButtons.Left, 1, CInt(point.x), CInt(point.y), 0)})
        Return point
    End Function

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

        ' With a fixed date format, -999 in the first two samples is a value: the first sample is
        ' no units row, and no field of the third line is taken for a date.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "dateformat" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each name In {"conc", "unc"}
            Dim lines = File.ReadAllLines(Path.Combine(BaseData, name & ".csv"))
            For row = 1 To 2
                Dim fields = lines(row).Split(","c)
                fields(2) = "-999"
                lines(row) = String.Join(",", fields)
            Next
            File.WriteAllLines(Path.Combine(folder, name & ".csv"), lines)
        Next
        OnUI(Sub()
                 Dim f = MainForm
                 f.cmbDateFormat.Text = "M/d/yyyy H:m"
                 Dim messages = WithMessages(Sub() LoadFiles(f, "csv", folder))
                 f.cmbDateFormat.Text = "Automatic"
                 Assert.Empty(messages)
                 Assert.True(haveConData AndAlso haveUncData)
                 Assert.Equal(40, allTimes.Length)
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
                 ' As at a new start, only Begin Time is checked.
                 f.optEndTime.Checked = False

                 f.txtConfigFile.Text = cfgFile
                 f.btnLoadConfig.PerformClick()
                 Assert.Equal(Path.Combine(dataFolder, "conc.csv"), f.txtConcData.Text)
                 Assert.Equal(Path.Combine(dataFolder, "unc.csv"), f.txtUncData.Text)
                 Assert.True(haveConData AndAlso haveUncData)
                 Assert.Equal(Path.GetTempPath(), f.txtOutputFolder.Text)
                 Assert.False(f.chkOutputLowestQ.Checked)
                 Assert.False(beginTime)
                 Assert.True(f.optEndTime.Checked)

                 ' The same files after Reset All count as new ones and add the totalVar key again.
                 f.btnNewConfig.PerformClick()
                 LoadFiles(f, "csv")
                 Assert.NotNull(cfg("totalVar"))
                 Using picture As New Drawing.Bitmap(f.dgvInputData.Width, f.dgvInputData.Height)
                     f.dgvInputData.DrawToBitmap(picture, New Drawing.Rectangle(Drawing.Point.Empty, picture.Size))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub SavedNotesComeBackWhenTheConfigurationIsLoaded()
        Dim cfgFile As String = Path.Combine(Path.GetTempPath(), "notes" & Guid.NewGuid().ToString("N") & ".cfg")
        OnUI(Sub()
                 Dim f = MainForm
                 LoadFiles(f, "csv")
                 f.txtOutputFolder.Text = Path.GetTempPath()
                 f.txtOutputFileQualifier.Text = "notes" & Guid.NewGuid().ToString("N")
                 f.txtNotes.Text = "Factor 2 looks like road dust."
                 Click(f.btnSaveNotes)
                 SaveConfig(cfgFile)

                 f.txtNotes.Text = ""
                 f.txtConfigFile.Text = cfgFile
                 Click(f.btnLoadConfig)
                 Assert.Equal("Factor 2 looks like road dust.", f.txtNotes.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub OutputFolderKeepsAFullPathAndPutsABareNameUnderTheDefault()
        OnUI(Sub()
                 Dim f = MainForm
                 Dim leave = Sub() GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.txtOutputFolder, {EventArgs.Empty})
                 Dim fullPath As String = Path.Combine(Path.GetTempPath(), "pmf-out")
                 f.txtOutputFolder.Text = fullPath
                 leave()
                 Assert.Equal(fullPath, f.txtOutputFolder.Text)

                 f.txtOutputFolder.Text = "pmfout"
                 leave()
                 Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Output\pmfout", f.txtOutputFolder.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' data\sites: 80 samples, alternately of SiteA and SiteB. Unchecking SiteB leaves SiteA; the
    ''' Unselect/Select All box acts on its own click only. With no site checked the data pages and
    ''' the Base Model page stay removed until a site is checked again. A sample excluded while a
    ''' site is unchecked is the one that stays excluded when the site comes back.
    ''' </summary>
    <Fact>
    Public Sub UncheckingOneSiteKeepsTheOtherAndSelectAllActsOnItsClick()
        Dim sites As String = Path.Combine(Path.GetDirectoryName(dataFolder), "sites")
        OnUI(Sub()
                 Dim f = MainForm
                 ' The other tests' uncertainty file has no site column, so it is cleared first and last.
                 f.txtUncData.Text = ""
                 LoadFiles(f, "csv", sites)
                 Assert.Equal({"SiteA", "SiteB"}, f.SelectedSiteListBox.Items.Cast(Of String)())
                 Assert.Equal(80, numModTimes)

                 ' A click on SiteB unchecks and selects it.
                 f.SelectedSiteListBox.SetItemChecked(1, False)
                 f.SelectedSiteListBox.SelectedIndex = 1
                 Assert.Equal({"SiteA"}, f.SelectedSiteListBox.CheckedItems.Cast(Of String)())
                 Assert.Equal(40, numModTimes)
                 Assert.False(f.SiteListAll.Checked)

                 Click(f.SiteListAll)
                 Assert.Equal(2, f.SelectedSiteListBox.CheckedItems.Count)
                 Assert.Equal(80, numModTimes)
                 Click(f.SiteListAll)
                 Assert.Equal(0, f.SelectedSiteListBox.CheckedItems.Count)
                 ' The pages' Paint and Enter handlers run CheckStatus.
                 f.CheckStatus()
                 Assert.Equal({f.tpgDataFiles}, f.tcInputData.TabPages.Cast(Of TabPage)())
                 Assert.DoesNotContain(f.tpgModelExecution, f.tcMain.TabPages.Cast(Of TabPage)())
                 Click(f.SiteListAll)
                 Assert.Equal(2, f.SelectedSiteListBox.CheckedItems.Count)
                 f.CheckStatus()
                 Assert.Contains(f.tpgConcentrationUncertainty, f.tcInputData.TabPages.Cast(Of TabPage)())
                 Assert.Contains(f.tpgModelExecution, f.tcMain.TabPages.Cast(Of TabPage)())

                 ' The second SiteA sample, excluded while SiteB is unchecked, is the one that stays
                 ' excluded when SiteB comes back.
                 f.SelectedSiteListBox.SetItemChecked(1, False)
                 f.SelectedSiteListBox.SelectedIndex = 0
                 ClickTimeSeriesPoint(f, 1)
                 Click(f.btnRemoveSamples)
                 f.clbSpecies.SetItemChecked(0, False)
                 f.tcInputData.SelectedTab = f.tpgDataFiles
                 f.SelectedSiteListBox.SetItemChecked(1, True)
                 f.SelectedSiteListBox.SelectedIndex = 1
                 Assert.Equal(80, modSample.Length)
                 Assert.False(modSample(2))
                 Assert.True(modSample(1))
                 f.txtUncData.Text = ""
             End Sub)
    End Sub

    ''' <summary>
    ''' A click on a point of the concentration time series selects its sample; Exclude takes it out
    ''' of the modeled samples and Restore puts it back.
    ''' </summary>
    <Fact>
    Public Sub ExcludedSampleLeavesTheModelAndComesBackWithRestore()
        OnUI(Sub()
                 Dim f = MainForm
                 LoadFiles(f, "csv")
                 Dim point = ClickTimeSeriesPoint(f, 2)
                 Dim modeled = Function() Enumerable.Range(0, modSample.Length).Count(Function(i) modSample(i) AndAlso Not mvSample(i))
                 Assert.Equal(5, modeled())

                 Click(f.btnRemoveSamples)
                 Assert.False(modSample(point.dataIndex))
                 Assert.Equal(4, modeled())
                 Click(f.btnIncludeSamples)
                 Assert.Equal(5, modeled())
                 f.clbSpecies.SetItemChecked(0, False)
                 f.tcInputData.SelectedTab = f.tpgDataFiles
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
