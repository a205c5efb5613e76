Imports System.IO

Partial Module Module1

#Region "CUScatterPlot"
    ''' <summary>
    ''' Draws the uncertainty of one species against its concentration over the modelled,
    ''' non-missing samples. With saveGraph the image goes to bm; otherwise to the picture box.
    ''' </summary>
    Public Sub UpdateCUScatterPlot(ByVal speciesIndex As Integer, Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim names(0) As String
        Dim xar(), yar(), zar() As Single
        Dim xMin, xMax, yMin, yMax As Single
        Dim xStr, yStr As String
        Dim i, modCnt As Integer

        If speciesIndex < 0 Or species Is Nothing OrElse speciesIndex > species.Length - 1 Then Exit Sub
        If unc Is Nothing OrElse unc.GetLength(1) <> con.GetLength(1) Then Exit Sub

        names(0) = species(speciesIndex).name
        ' The arrays are sized for every sample and trimmed after filtering, so the index `i` of a
        ' sample and its plotted position `modCnt` can differ.
        ReDim xar(con.GetLength(0) - 1)
        ReDim yar(con.GetLength(0) - 1)
        ReDim zar(con.GetLength(0) - 1)
        ' `currentGraphData` is filled in step with `xar`/`yar`, so plotted point k maps back to
        ' its sample's time and ID.
        ReDim currentGraphData(xar.Length - 1)

        modCnt = 0
        ' Keeps only samples that are modelled and not missing. For example, with 5 samples where
        ' sample 1 is unmodelled and sample 3 is missing, `modCnt` ends at 3 and the points come
        ' from samples 0, 2 and 4, in that order.
        For i = 0 To xar.Length - 1
            If modSample(i) = False Then Continue For
            If mvSample(i) = True Then Continue For
            xar(modCnt) = con(i, speciesIndex)
            yar(modCnt) = unc(i, speciesIndex)
            currentGraphData(modCnt).xSpecies = speciesIndex
            currentGraphData(modCnt).ySpecies = speciesIndex
            currentGraphData(modCnt).xValue = xar(modCnt)
            currentGraphData(modCnt).yValue = yar(modCnt)
            currentGraphData(modCnt).dateTime = allTimes(i)
            currentGraphData(modCnt).sampleID = sampleID(i)
            modCnt += 1
        Next
        ' If no sample qualifies, `modCnt` is 0 and these become empty arrays. The maxima then
        ' stay 0, and the plot is cleared below.
        ReDim Preserve xar(modCnt - 1)
        ReDim Preserve yar(modCnt - 1)
        ReDim Preserve zar(modCnt - 1)
        ReDim Preserve currentGraphData(modCnt - 1)

        ' Starting the bounds at 0 keeps zero inside both axis ranges, even when all values are
        ' positive.
        xMin = 0.0 : xMax = 0.0 : yMin = 0.0 : yMax = 0.0
        For i = 0 To modCnt - 1
            xMin = Math.Min(xMin, xar(i)) : xMax = Math.Max(xMax, xar(i))
            yMin = Math.Min(yMin, yar(i)) : yMax = Math.Max(yMax, yar(i))
        Next
        ' A species with no positive values gives no plot.
        If xMax <= 0.0 Or yMax <= 0.0 Then
            ' Both outputs are cleared, so neither a saved nor a shown graph keeps a stale image.
            bm = Nothing
            Main.pbxCUScatterPlot.Image = Nothing
            Exit Sub
        End If
        ' Pads each range by 2%. For example, xMin -4 and xMax 50 become -4.08 and 51. `Math.Abs`
        ' makes a negative minimum move further down, and a minimum of 0 stays 0.
        xMin -= Math.Abs(0.02F * xMin) : xMax += 0.02F * xMax
        yMin -= Math.Abs(0.02F * yMin) : yMax += 0.02F * yMax

        xStr = "Concentration"
        yStr = "Uncertainty"
        If haveUnits = True Then
            xStr &= " (" & species(speciesIndex).units & ")"
            yStr &= " (" & species(speciesIndex).units & ")"
        End If

        If saveGraph = True Then
            ' `zar` is passed as it was allocated, all zeros.
            bm = Graphs.DrawScatterPlotGraph(names, xStr, xar, xMin, xMax, yStr, yar, yMin, yMax, "z", zar, 0, 0, Main.pbxCUScatterPlot.Width, Main.pbxCUScatterPlot.Height, False)
        Else
            Main.pbxCUScatterPlot.Image = Graphs.DrawScatterPlotGraph(names, xStr, xar, xMin, xMax, yStr, yar, yMin, yMax, "z", zar, 0, 0, Main.pbxCUScatterPlot.Width, Main.pbxCUScatterPlot.Height, False)
            pointBox = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Writes the spread of each species' factor value across the base runs, as CalcBaseRunStats
    ''' leaves it: concentration, percent of species sum and percent of the total variable.
    ''' </summary>
    Public Sub WriteRunComparisonTxt()
        ' The workbook formats are skipped here. `WriteBaseXls` switches the type to TXT before
        ' calling this routine.
        If outputFileType = FileType.XLS Or outputFileType = FileType.XLSX Then Exit Sub
        Dim d As String = If(outputFileType = FileType.CSV, ",", vbTab)
        ' Each table is paired with a title by position, so the two arrays must keep the same
        ' order.
        Dim tables()(,) As runStatsType = {baseRunStatsConc, baseRunStatsPSS, baseRunStatsPTV}
        Dim titles() As String = {"Concentration", "Percent of Species Sum", "Percent of Total Variable"}
        Using sw As New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_run_comparison." & If(d = ",", "csv", "txt"))
            For t As Integer = 0 To 2
                ' Columns of each table are factors. Every factor gets its own block with a title
                ' line, a header and one row per species, followed by a blank line.
                For f As Integer = 0 To tables(t).GetLength(1) - 1
                    sw.WriteLine(titles(t) & " of Factor " & (f + 1) & " across " & cfg("numBaseRuns").Value & " Base Runs")
                    sw.WriteLine(Join({"Species", "Lowest Q Run", "Min", "25th", "Median", "75th", "Max", "Mean", "Std Dev", "RSD (Mean)", "RSD (Lowest Q Run)"}, d))
                    For s As Integer = 0 To numModSpecies - 1
                        With tables(t)(s, f)
                            ' The ten values follow the header's order after "Species" and are
                            ' written in "E" (scientific) format.
                            sw.WriteLine(modSpeciesNames(s) & d & Join((New Double() {.lowestQ, .min, .p25th, .p50th, .p75th, .max, .mean, .stdDev, .rsdPctMean, .rsdPctLowestQ}).Select(Function(v) Format(v, "E")).ToArray, d))
                        End With
                    Next
                    sw.WriteLine()
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Workbook output of the base runs: the profiles, contributions, residuals and run comparison
    ''' that the text writers write, one sheet each, in outFolder\outFileQual_base.
    ''' </summary>
    Public Sub WriteBaseXls()
        Dim savedType As FileType = outputFileType
        ' Forces the text writers to produce tab-separated `.txt` files, which are then copied
        ' into the workbook.
        outputFileType = FileType.TXT
        Try
            WriteProfileTxt()
            WriteContribTxt()
            WriteResidTxt()
            WriteRunComparisonTxt()
        Finally
            ' The `Finally` block restores the caller's file type, even if a writer throws.
            outputFileType = savedType
        End Try
        Dim stem As String = cfg("outFolder").Value & "\" & cfg("outFileQual").Value
        ' The file names must match the ones the text writers create. Each file is paired with a
        ' sheet name by position.
        CopyTextToXls({stem & "_profiles.txt", stem & "_contributions.txt", stem & "_residuals.txt", stem & "_run_comparison.txt"}, {"Profiles", "Contributions", "Residuals", "Run Comparison"}, "_base")
    End Sub

End Module
