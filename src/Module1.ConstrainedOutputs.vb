Imports System.IO

Partial Module Module1

#Region "Constrained outputs"

    ''' <summary>
    ''' Writes outFolder\outFileQual_Gcon_diagnostics.txt (tab-separated), which the Constrained
    ''' Diagnostics tab loads: the run summary, the constraints and expressions, the run table with
    ''' dQ against the base run, the constrained profiles and the regression diagnostics.
    ''' </summary>
    Public Sub WriteConstrainedDiagTxt()
        ' Every field is separated by a tab, so the file splits into columns when it is loaded.
        Dim de As String = vbTab
        ' numBaseFactors is stored as text, and CInt throws if it is not numeric. The count sets
        ' the number of columns in the profile table below.
        Dim numFactors As Integer = CInt(cfg("numBaseFactors").Value)
        ' The writer is opened with default options, so an existing file with the same name is
        ' overwritten.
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
        ' Each constraint row is written in table order, with its dQ taken as stored.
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
        ' Only the first constrained result is reported.
        With constrained(0)
            ' The percentage is dQ divided by Q, times 100. For example, dQ 12.5 and Q 500 give
            ' 2.50. Division is floating-point, so a Q of 0 yields Infinity or NaN rather than an
            ' error.
            sw.WriteLine(String.Format("{0:F1}", .dqRobust) & de & String.Format("{0:F1}", .qRobust) & de & String.Format("{0:F2}", .dqRobust / .qRobust * 100) & de & _
                         String.Format("{0:F1}", .qAux) & de & String.Format("{0:F1}", .qTrue) & de & If(.converged, "Yes", "No") & de & .numSteps)
        End With
        sw.WriteLine()

        sw.WriteLine("Factor Profiles (conc. of species) from the Constrained Run")
        sw.WriteLine()
        sw.Write("Species")
        For k As Integer = 0 To numFactors - 1
            ' constrainedBaseRun is 1-based, so its factor-name row is at index constrainedBaseRun
            ' - 1. The headings follow the same column order k as speciesFactors.
            sw.Write(de & dtFactorNames.Rows(constrainedBaseRun - 1)(k).ToString)
        Next k
        sw.WriteLine()
        For j As Integer = 0 To numModSpecies - 1
            sw.Write(modSpeciesNames(j))
            For k As Integer = 0 To numFactors - 1
                ' "E" writes scientific notation with six decimals by default, so 123.45 becomes
                ' 1.234500E+002.
                sw.Write(de & Format(constrained(0).speciesFactors(j, k), "E"))
            Next k
            sw.WriteLine()
        Next j

        ' The regression diagnostics are appended through the same writer, so this call must come
        ' before Close.
        WriteRegressionDiagnosticsTxt(sw, constrained, 0, True)
        ' Close flushes the buffered text to the file.
        sw.Close()
    End Sub

    ''' <summary>
    ''' Fills the Constrained Bootstrap Summary tab with the bootstrap settings, the run table and
    ''' the mapping of bootstrap factors to the factors of the constrained base run.
    ''' </summary>
    Public Sub UpdateConstrainedBootSummaryTab()
        ' The summary text is built in memory and then shown in a single assignment.
        Dim tw As New StringWriter
        ' There is one factor name for each index from 0 to numBaseFactors - 1, all read from the
        ' constrained base run's row of dtFactorNames.
        WriteBootSummary(tw, "", "**** Bootstrap Summary of the Constrained Run (Base Run #" & constrainedBaseRun & ") ****", "bootstrap", _
                         cfg("txtNumConstrainedBootRuns").Value, cfg("txtConstrainedBootBlockSize").Value, cfg("txtConstrainedBootRandomSeed").Value, _
                         cfg("txtConstrainedMinCorr").Value, constrainedBoot, numConstrainedBootRunsConverged, Enumerable.Range(0, CInt(cfg("numBaseFactors").Value)).Select(Function(f) CStr(dtFactorNames.Rows(constrainedBaseRun - 1)(f))).ToArray, ConstrainedBootBaseFactorMatrix)
        Main.txtConstrainedBSSummary.Text = tw.ToString
    End Sub

#End Region

End Module
