Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the admin check comes first, then Init, the saved page references and
    ''' the configuration; loaded and dirtyCfgData are set last so that the TextChanged handlers,
    ''' which return while loaded is False, do not mark the configuration dirty while it is being
    ''' filled in.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every run writes its working files into the startup folder.
        If Not AdminUser() Then
            ' Closing here leaves Init and the configuration load unrun.
            Me.Close()
            Exit Sub
        End If

        Init(e)

        ' CheckStatus removes these pages and inserts them again from these fields.
        hdntpgBaseModel = tpgModelExecution
        hdntpgRotationalTools = tpgRotationalTools
        hdntpgConcentrationUncertainty = tpgConcentrationUncertainty
        hdntpgConcentrationScatterPlot = tpgConcentrationScatterPlot
        hdntpgConcentrationTimeSeries = tpgConcentrationTimeSeries
        hdntpgDataExceptions = tpgDataExceptions
        hdntpgBaseModelResults = tpgBaseModelResults
        hdntpgBaseBootstrapResults = tpgBaseModelBootstrapResults
        hdntpgBaseBSDISPResults = tpgBaseModelBSDISPResults
        hdntpgBaseDISPSummary = tpgBaseModelDISPResults
        hdntpgBaseEESummary = tpgBaseEESummary
        hdntpgFpeakProfilesContributions = tpgFpeakProfilesContribs
        hdntpgFpeakFactorFingerprints = tpgFpeakFactorFingerprints
        hdntpgFpeakGSpacePlot = tpgFpeakGSpace
        hdntpgFpeakPieChart = tpgFpeakFactorContributions
        hdntpgFpeakDiagnostics = tpgFpeakDiag
        hdntpgFpeakBootstrapBoxPlots = tpgFpeakBootstrapBoxPlots
        hdntpgFpeakBootstrapSummary = tpgFpeakBootstrapSummary
        hdntpgConstrainedProfilesContributions = tpgConstrainedProfilesContributions
        hdntpgConstrainedFactorFingerprints = tpgConstrainedFactorFingerprints
        hdntpgConstrainedGSpacePlot = tpgConstrainedGSpacePlot
        hdntpgConstrainedPieChart = tpgConstrainedFactorContributions
        hdntpgConstrainedDiagnostics = tpgConstrainedDiagnostics
        hdntpgConstrainedBootstrapBoxPlots = tpgConstrainedBootstrapBoxPlots
        hdntpgConstrainedBootstrapSummary = tpgConstrainedBootstrapSummary
        hdntpgConstrainedBSDISPBoxPlots = tpgConstrainedBSDISPBoxPlots
        hdntpgConstrainedBSDISPSummary = tpgConstrainedBSDISPSummary
        hdntpgConstrainedDISPSummary = tpgConstrainedDISPSummary
        hdntpgConstrainedEESummary = tpgConstrainedEESummary

        ' The settings saved last; an absent file leaves only the defaults.
        Dim startCfg As String = Application.StartupPath & "\DORRINIX.cfg"
        ReadConfig(startCfg)
        ' Without a configFile entry the startup file itself becomes the configuration file, so
        ' the next line can load it when it exists.
        If IsNothing(cfg("configFile")) Then cfg.Add("configFile", startCfg)
        If File.Exists(cfg("configFile").Value) Then LoadConfig(e)
        ' OpenUncFile restores the selected sites only while this flag is set, so it is cleared
        ' before any later, manual load of data files.
        loadingFromConfig = False

        loaded = True
        currentSubTab = "tpgDataFiles"
        dirtyCfgData = False
        CheckStatus()

    End Sub

    ''' <summary>
    ''' The path in the text box must exist, but the file read is the one stored under uncFile;
    ''' either check failing returns without reading anything.
    ''' </summary>
    Sub OpenUncFile()
        If Not File.Exists(txtUncData.Text) Then Exit Sub
        If IsNothing(cfg("uncFile")) Then Exit Sub

        Dim uncFileName As String = cfg("uncFile").Value.ToLower
        ' The name is lowercased first, so DATA.XLS and book.xlsx both go to the Excel reader and
        ' anything else goes to the text reader.
        If uncFileName.EndsWith("xls") Or uncFileName.EndsWith("xlsx") Then
            ReadUncExcel(cfg("uncFile").Value, True)
        Else
            ReadUncText(cfg("uncFile").Value)
            ' A text file has no worksheet, so its label is hidden.
            lblUncWorksheetName.Visible = False
        End If

        ' The post-load work runs once both files are in.
        If haveConData And haveUncData Then
            UpdateSpeciesLists()
            If loadingFromConfig Then loadSelectedSitesFromConfig()
            ApplyMissingValues()
            UpdateBaseDISPSpeciesGrid()
            UpdateConstrainedDISPSpeciesGrid()
        End If

        ' Cleared after the load so that loading the file does not count as an unsaved edit.
        uncDataDirty = False
        CheckStatus()
    End Sub

    Private Sub btnLoadConfig_Click(sender As Object, e As EventArgs) Handles btnLoadConfig.Click
        ' A name typed in the browse dialog that does not exist yet becomes a new configuration file.
        If File.Exists(txtConfigFile.Text) Then
            LoadConfig(e)
        Else
            btnSaveConfig_Click(sender, e)
        End If
    End Sub

    Private Sub btnSaveNotes_Click(sender As Object, e As EventArgs) Handles btnSaveNotes.Click
        ' The inverse of GetNotes. It runs on every exit, so an unset output folder is skipped quietly.
        If IsNothing(cfg("outFolder")) OrElse IsNothing(cfg("outFileQual")) Then Exit Sub
        If cfg("outFolder").Value = "" OrElse Not Directory.Exists(cfg("outFolder").Value) Then Exit Sub
        ' With a qualifier of run1 the notes go to run1_rotational_comments.txt in the output
        ' folder, overwriting any earlier file.
        File.WriteAllText(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_rotational_comments.txt", txtNotes.Text)
    End Sub

    ''' <summary>
    ''' Inverts the time axis of DrawTimeSeriesGraph: the time at xPixel, clamped to the window shown,
    ''' as the nearest modelled time.
    ''' </summary>
    Function FindNearestTime(xPixel As Single, leftPixel As Single, rightPixel As Single) As Date
        ' Without zoom, the first and last modelled times bound the axis.
        Dim tMin As Double = modTimes(0).ToOADate
        Dim tMax As Double = modTimes(numModeledTimes - 1).ToOADate
        If zoomMode Then
            tMin = zoomMinTime.ToOADate
            tMax = zoomMaxTime.ToOADate
        End If
        ' Linear map from pixel to OLE date: with leftPixel 65, rightPixel 465 and xPixel 265 the
        ' point is halfway, so t = tMin + 0.5 * (tMax - tMin).
        Dim t As Double = tMin + (xPixel - leftPixel) / (rightPixel - leftPixel) * (tMax - tMin)
        ' A drag that ends past the plot edge gives the window's end time, not a time outside it.
        t = Math.Max(tMin, Math.Min(tMax, t))

        ' A linear scan over all modelled times; because the test is strict, a tie keeps the
        ' earlier time.
        Dim nearest As Integer = 0
        For i As Integer = 1 To numModeledTimes - 1
            If Math.Abs(modTimes(i).ToOADate - t) < Math.Abs(modTimes(nearest).ToOADate - t) Then nearest = i
        Next
        Return modTimes(nearest)
    End Function

End Class
