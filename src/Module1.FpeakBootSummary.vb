Option Strict Off
Option Explicit On

Imports System.IO

Partial Module Module1

    ''' <summary>
    ''' Fills the Fpeak Bootstrap Summary tab with the bootstrap settings, the run table and the
    ''' mapping of the Fpeak bootstrap factors to the factors of the Fpeak base run. Unmapped counts
    ''' converged runs, as in the base bootstrap summary.
    ''' </summary>
    Public Sub UpdateFpeakBootSummaryTab()
        If Not haveFpeakBootResults Then Exit Sub
        Dim tw As New StringWriter
        WriteBootSummary(tw, "", "**** Fpeak Bootstrap Summary of Fpeak Strength " & valFpeak(currentFpeak).ToString & " from Base Run #" & selectedFpeakBaseRun & " ****", _
                         "Fpeak bootstrap", cfg("txtNumFpeakBootRuns").Value, cfg("txtFpeakBootBlockSize").Value, cfg("txtFpeakBootRandomSeed").Value, _
                         cfg("txtFpeakMinCorr").Value, fpeakBoot, numFpeakBootRunsConverged, Enumerable.Range(0, CInt(cfg("numBaseFactors").Value)).Select(Function(f) CStr(dtFactorNames.Rows(selectedFpeakBaseRun - 1)(f))).ToArray, FpeakBootBaseFactorMatrix)
        Main.txtFpeakBSSummary.Text = tw.ToString
    End Sub

End Module
