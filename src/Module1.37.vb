Imports System.IO

Partial Module Module1

#Region "Constrained outputs"

    ''' <summary>
    ''' Writes outFolder\outFileQual_Gcon_diagnostics.txt (tab-separated), which the Constrained
    ''' Diagnostics tab loads: the run summary, the constraints and expressions, the run table with
    ''' dQ against the base run, the constrained profiles and the regression diagnostics.
    ''' </summary>
    Public Sub WriteConstrainedDiagTxt()
        Dim de As String = vbTab
        Dim numFactors As Integer = CInt(cfg("numBaseFactors").Value)
        Dim sw As New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Gcon_diagnostics.txt")

        sw.WriteLine("**** Analysis Summary ****")
        sw.WriteLine()
        sw.WriteLine("Time of run: " & de & Format(Now(), dateFormat & " " & timeFormat))
        sw.WriteLine("Concentration file: " & de & cfg("concFile").Value)
        sw.WriteLine("Uncertainty file: " & de & cfg("uncFile").Value)
        sw.WriteLine("Configuration file: " & de & Main.txtConfigFile.Text)
        sw.WriteLine()

        sw.WriteLine("**** Constrained Run Summary ****")
        sw.WriteLine()
        sw.WriteLine("Base model run number:" & de & constrainedBaseRun)
        sw.WriteLine("Number of factors:" & de & numFactors)
        sw.WriteLine("Extra modeling uncertainty (%):" & de & cfg("EMU").Value)
        sw.WriteLine()
        sw.WriteLine("Constraints:")
        sw.WriteLine("Factor" & de & "Element" & de & "Type" & de & "Value" & de & "dQ")
        For Each row As DataRow In constraints.Rows
            sw.WriteLine(String.Join(de, {row("FactorName").ToString, row("Element").ToString, row("Type").ToString, row("DisplayValue").ToString, row("dQ").ToString}))
        Next
        sw.WriteLine()
        sw.WriteLine("Expressions:")
        sw.WriteLine("Expression" & de & "dQ")
        For Each row As DataGridViewRow In Main.dgvExpressions.Rows
            sw.WriteLine(row.Cells("dgvcExpression").Value & de & row.Cells("dgvcdQ").Value)
        Next
        sw.WriteLine()
        sw.WriteLine("dQ(Robust)" & de & "Q(Robust)" & de & "% dQ(Robust)" & de & "Q(Aux)" & de & "Q(True)" & de & "Converged" & de & "# Steps")
        With constrained(0)
            sw.WriteLine(String.Format("{0:F1}", .dqRobust) & de & String.Format("{0:F1}", .qRobust) & de & String.Format("{0:F2}", .dqRobust / .qRobust * 100) & de & _
                         String.Format("{0:F1}", .qAux) & de & String.Format("{0:F1}", .qTrue) & de & If(.converged, "Yes", "No") & de & .numSteps)
        End With
        sw.WriteLine()

        sw.WriteLine("Factor Profiles (conc. of species) from the Constrained Run")
        sw.WriteLine()
        sw.Write("Species")
        For k As Integer = 0 To numFactors - 1
            sw.Write(de & dtFactorNames.Rows(constrainedBaseRun - 1)(k).ToString)
        Next k
        sw.WriteLine()
        For j As Integer = 0 To numModSpecies - 1
            sw.Write(modSpeciesNames(j))
            For k As Integer = 0 To numFactors - 1
                sw.Write(de & Format(constrained(0).speciesFactors(j, k), "E"))
            Next k
            sw.WriteLine()
        Next j

        WriteRegressionDiagnosticsTxt(sw, constrained, 0, True)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Fills the Constrained Bootstrap Summary tab with the bootstrap settings, the run table and
    ''' the mapping of bootstrap factors to the factors of the constrained base run.
    ''' </summary>
    Public Sub UpdateConstrainedBootSummaryTab()
        Dim numFactors As Integer = CInt(cfg("numBaseFactors").Value)
        Dim tw As New StringWriter

        tw.WriteLine("**** Bootstrap Summary of the Constrained Run (Base Run #" & constrainedBaseRun & ") ****")
        tw.WriteLine()
        tw.WriteLine("Number of bootstrap runs:".PadRight(32) & cfg("txtNumConstrainedBootRuns").Value)
        tw.WriteLine("Number of converged runs:".PadRight(32) & numConstrainedBootRunsConverged)
        tw.WriteLine("Block size:".PadRight(32) & cfg("txtConstrainedBootBlockSize").Value)
        tw.WriteLine("Bootstrap random seed:".PadRight(32) & cfg("txtConstrainedBootRandomSeed").Value)
        tw.WriteLine("Min. Correlation R-Value:".PadRight(32) & cfg("txtConstrainedMinCorr").Value)
        tw.WriteLine()
        tw.WriteLine("Bootstrap run summary table:")
        tw.WriteLine("Run #".PadLeft(12) & "Q(Robust)".PadLeft(12) & "Q(True)".PadLeft(12) & "Converged".PadLeft(12) & "# Steps".PadLeft(12))
        For b As Integer = 0 To constrainedBoot.Length - 1
            tw.WriteLine(CStr(b + 1).PadLeft(12) & String.Format("{0,12:F1}{1,12:F1}", constrainedBoot(b).qRobust, constrainedBoot(b).qTrue) & _
                         If(constrainedBoot(b).converged, "Yes", "No").PadLeft(12) & CStr(constrainedBoot(b).numSteps).PadLeft(12))
        Next b
        tw.WriteLine()
        tw.WriteLine("Mapping of bootstrap factors to base factors (converged runs only):")
        tw.Write("".PadRight(16))
        For f As Integer = 0 To numFactors - 1
            tw.Write(dtFactorNames.Rows(constrainedBaseRun - 1)(f).ToString.PadLeft(14))
        Next f
        tw.WriteLine("Unmapped".PadLeft(14))
        For bf As Integer = 0 To numFactors - 1
            Dim mapSum As Integer = 0
            tw.Write(("Boot Factor " & (bf + 1)).PadRight(16))
            For f As Integer = 0 To numFactors - 1
                tw.Write(CStr(ConstrainedBootBaseFactorMatrix(bf, f)).PadLeft(14))
                mapSum += ConstrainedBootBaseFactorMatrix(bf, f)
            Next f
            tw.WriteLine(CStr(numConstrainedBootRunsConverged - mapSum).PadLeft(14))
        Next bf
        Main.txtConstrainedBSSummary.Text = tw.ToString
    End Sub

#End Region

End Module
