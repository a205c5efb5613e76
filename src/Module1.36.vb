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
        Dim numFactors As Integer = CInt(cfg("numBaseFactors").Value)
        Dim tw As New StringWriter

        tw.WriteLine("**** Fpeak Bootstrap Summary of Fpeak Strength " & valFpeak(currentFpeak).ToString & " from Base Run #" & selectedFpeakBaseRun & " ****")
        tw.WriteLine()
        tw.WriteLine("Number of bootstrap runs:".PadRight(32) & cfg("txtNumFpeakBootRuns").Value)
        tw.WriteLine("Number of converged runs:".PadRight(32) & numFpeakBootRunsConverged)
        tw.WriteLine("Block size:".PadRight(32) & cfg("txtFpeakBootBlockSize").Value)
        tw.WriteLine("Bootstrap random seed:".PadRight(32) & cfg("txtFpeakBootRandomSeed").Value)
        tw.WriteLine("Min. Correlation R-Value:".PadRight(32) & cfg("txtFpeakMinCorr").Value)
        tw.WriteLine()
        tw.WriteLine("Bootstrap run summary table:")
        tw.WriteLine("Run #".PadLeft(12) & "Q(Robust)".PadLeft(12) & "Q(True)".PadLeft(12) & "Converged".PadLeft(12) & "# Steps".PadLeft(12))
        For b As Integer = 0 To fpeakBoot.Length - 1
            tw.WriteLine(CStr(b + 1).PadLeft(12) & String.Format("{0,12:F1}", fpeakBoot(b).qRobust) & String.Format("{0,12:F1}", fpeakBoot(b).qTrue) &
                         If(fpeakBoot(b).converged, "Yes", "No").PadLeft(12) & CStr(fpeakBoot(b).numSteps).PadLeft(12))
        Next b
        tw.WriteLine()
        tw.WriteLine("Mapping of Fpeak bootstrap factors to base factors (converged runs only):")
        tw.Write("".PadRight(16))
        For f As Integer = 0 To numFactors - 1
            tw.Write(CStr(dtFactorNames.Rows(selectedFpeakBaseRun - 1)(f)).PadLeft(14))
        Next f
        tw.WriteLine("Unmapped".PadLeft(14))
        For bf As Integer = 0 To numFactors - 1
            Dim mapSum As Integer = 0
            tw.Write(("Boot Factor " & (bf + 1)).PadRight(16))
            For f As Integer = 0 To numFactors - 1
                tw.Write(CStr(FpeakBootBaseFactorMatrix(bf, f)).PadLeft(14))
                mapSum += FpeakBootBaseFactorMatrix(bf, f)
            Next f
            tw.WriteLine(CStr(numFpeakBootRunsConverged - mapSum).PadLeft(14))
        Next bf

        Main.txtFpeakBSSummary.Text = tw.ToString
    End Sub

End Module
