Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Data Files Tab: configuration"

    Private Sub btnLoadLastConfig_Click(sender As Object, e As EventArgs) Handles btnLoadLastConfig.Click
        ' btnSaveConfig_Click always refreshes DORRINIX.cfg, and its configFile names the file saved
        ' last. It is read on its own, so cfg is left alone when that file is gone.
        Dim configFileMap As New Configuration.ExeConfigurationFileMap
        configFileMap.ExeConfigFilename = Application.StartupPath & "\DORRINIX.cfg"
        Dim lastSaved As Configuration.KeyValueConfigurationElement = Configuration.ConfigurationManager.OpenMappedExeConfiguration(configFileMap, Configuration.ConfigurationUserLevel.None).AppSettings.Settings("configFile")
        If IsNothing(lastSaved) OrElse Not File.Exists(lastSaved.Value) Then
            MsgBox("User-specified configuration file not found")
            Exit Sub
        End If
        txtConfigFile.Text = lastSaved.Value
        LoadConfig(e)
    End Sub

    Private Sub btnNewConfig_Click(sender As Object, e As EventArgs) Handles btnNewConfig.Click
        ' An empty cfg makes RestoreFromCfg reset the form to its defaults. It repaints first, and
        ' CheckStatus would then add a key; with loaded cleared it changes nothing.
        loaded = False
        cfg.Clear()
        lastConcFile = Nothing
        RestoreFromCfg(e)
        ' A file that is not there leaves cfg with the defaults ReadConfig adds, as at a start
        ' without DORRINIX.cfg; later handlers read those keys.
        ReadConfig(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".cfg"))
        loaded = True
        CheckStatus()
    End Sub

    Private Sub btnSaveConfigAs_Click(sender As Object, e As EventArgs) Handles btnSaveConfigAs.Click
        If Not txtConfigFile.Text.Contains("\") Then
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Data"
        Else
            SaveFileDialog1.InitialDirectory = txtConfigFile.Text.Substring(0, InStrRev(txtConfigFile.Text, "\"))
        End If
        SaveFileDialog1.Title = "Save Configuration File As"
        SaveFileDialog1.FileName = txtConfigFile.Text.Substring(txtConfigFile.Text.LastIndexOf("\") + 1)
        SaveFileDialog1.CheckFileExists = False
        SaveFileDialog1.Filter = "all files (*.*)|*.*|cfg files (*.cfg)|*.cfg"
        SaveFileDialog1.FilterIndex = 2
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        txtConfigFile.Text = SaveFileDialog1.FileName
        btnSaveConfig_Click(sender, e)
    End Sub

    Private Sub btnEditConfig_Click(sender As Object, e As EventArgs) Handles btnEditConfig.Click
        If Not File.Exists(txtConfigFile.Text) Then
            MsgBox("User-specified configuration file not found")
            Exit Sub
        End If
        ' The file opens in the editor the system has for it; without one the system's reason is shown.
        Try
            Process.Start(txtConfigFile.Text)
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtOutputFolder_Leave(sender As Object, e As EventArgs) Handles txtOutputFolder.Leave
        ' A bare folder name is taken as relative to the default output folder, as in
        ' btnBrowseOutput_Click.
        If txtOutputFolder.Text.Trim.Length <> 0 AndAlso Not txtOutputFolder.Text.Contains("\") AndAlso Not Path.IsPathRooted(txtOutputFolder.Text.Trim) Then
            txtOutputFolder.Text = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\IXDEZO PMF\Output\" & txtOutputFolder.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' The two options form a radio pair, so both raise this; beginTime follows optBeginTime.
    ''' </summary>
    Private Sub optBeginTime_CheckedChanged(sender As Object, e As EventArgs) Handles optBeginTime.CheckedChanged, optEndTime.CheckedChanged
        If Not loaded Then Exit Sub
        beginTime = optBeginTime.Checked
        cfg.Remove("beginTime")
        cfg.Add("beginTime", beginTime)
        dirtyCfgData = True
    End Sub

    Private Sub chkOutputLowestQ_CheckedChanged(sender As Object, e As EventArgs) Handles chkOutputLowestQ.CheckedChanged
        If Not loaded Then Exit Sub
        cfg.Remove("chkOutputLowestQ")
        cfg.Add("chkOutputLowestQ", chkOutputLowestQ.Checked)
        dirtyCfgData = True
    End Sub

    ''' <summary>
    ''' Load does what Enter does in the text box, and names a file that is not there.
    ''' </summary>
    Private Sub btnLoadConc_Click(sender As Object, e As EventArgs) Handles btnLoadConc.Click
        If Not File.Exists(txtConcData.Text) Then
            MsgBox("Cannot find concentration file:" & vbCrLf & vbCrLf & txtConcData.Text)
            Exit Sub
        End If
        txtConcData_KeyUp(txtConcData, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Sub btnLoadUnc_Click(sender As Object, e As EventArgs) Handles btnLoadUnc.Click
        If Not File.Exists(txtUncData.Text) Then
            MsgBox("Cannot find uncertainty file:" & vbCrLf & vbCrLf & txtUncData.Text)
            Exit Sub
        End If
        txtUncData_KeyUp(txtUncData, New KeyEventArgs(Keys.Enter))
    End Sub

#End Region

#Region "Input data tabs"

    Private Sub lstCSPXAxis_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCSPXAxis.SelectedIndexChanged, lstCSPYAxis.SelectedIndexChanged
        UpdateConcentrationScatterPlot(False, Nothing)
    End Sub

    Private Sub chkLogScale_CheckedChanged(sender As Object, e As EventArgs) Handles chkLogScale.CheckedChanged
        UpdateConcentrationTimeSeries(False, Nothing)
    End Sub

    Private Sub clbSpecies_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbSpecies.ItemCheck
        ' The check changes after this event, so the time series is redrawn by the page's Paint.
        tpgConcentrationTimeSeries.Invalidate()
    End Sub

    Private Sub btnClearSelections_Click(sender As Object, e As EventArgs) Handles btnClearSelections.Click
        For i As Integer = 0 To clbSpecies.Items.Count - 1
            clbSpecies.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' A left click on the time series selects the sample of the nearest point; with Ctrl it is
    ''' added to or taken from the selection. Exclude and Restore then act on the selection.
    ''' </summary>
    Private Sub pbxCTimeSeries_MouseUp(sender As Object, e As MouseEventArgs) Handles pbxCTimeSeries.MouseUp
        If e.Button <> MouseButtons.Left OrElse clbSpecies.CheckedIndices.Count = 0 Then Exit Sub
        Dim nearest As Integer = -1
        Dim dNear As Double = 999999
        ' Points at (0,0) are unused entries, as in pbxFactorContributions_MouseMove.
        For i As Integer = 0 To currentGraphData.Length - 1
            If Not (currentGraphData(i).x = 0 And currentGraphData(i).y = 0) Then
                Dim d As Double = Math.Sqrt((currentGraphData(i).x - e.X) ^ 2 + (currentGraphData(i).y - e.Y) ^ 2)
                If d < dNear Then
                    dNear = d
                    nearest = currentGraphData(i).dataIndex
                End If
            End If
        Next
        If nearest = -1 Then Exit Sub

        Dim wasSelected As Boolean = selSample(nearest)
        If Not My.Computer.Keyboard.CtrlKeyDown Then Array.Clear(selSample, 0, selSample.Length)
        selSample(nearest) = Not wasSelected
        idxMinSelTime = Array.IndexOf(selSample, True)
        idxMaxSelTime = Array.LastIndexOf(selSample, True)
        btnRemoveSamples.Enabled = True
        btnIncludeSamples.Enabled = True
        ' The page's Paint redraws the graph and shows the selection in the status bar.
        tpgConcentrationTimeSeries.Invalidate()
    End Sub

    ''' <summary>
    ''' Exclude takes the selected samples out of the model data and Restore puts them back. The
    ''' results no longer match the model data, so they are dropped.
    ''' </summary>
    Private Sub btnRemoveSamples_Click(sender As Object, e As EventArgs) Handles btnRemoveSamples.Click, btnIncludeSamples.Click
        For i As Integer = 0 To selSample.Length - 1
            If selSample(i) Then modSample(i) = sender Is btnIncludeSamples
        Next
        StoreSamples()
        ApplyMissingValues()
        haveBaseResults = False
        haveBootResults = False
        haveBaseDISPResults = False
        haveBaseBSDISPResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        dirtyCfgData = True
        CheckStatus()
        tpgConcentrationTimeSeries.Invalidate()
    End Sub

    Private Sub btnUnsort_Click(sender As Object, e As EventArgs) Handles btnUnsort.Click
        ' Sorting with a comparer clears the sorted column, so UpdateInputDataGrid no longer sorts
        ' again; the rows go back to the order of the species in the file.
        dgvInputData.Sort(Comparer(Of DataGridViewRow).Create(Function(a, b) LookupSpeciesName(a.Cells(0).Value) - LookupSpeciesName(b.Cells(0).Value)))
    End Sub

#End Region

End Class
