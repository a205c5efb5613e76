' Draws the concentration scatter plot and four time-series graphs: species concentrations, plus
' factor contributions from a base run, an Fpeak run and a constrained run. Each routine reads
' shared module state (con, allTimes or modTimes, species, the sample masks, the zoom window and
' the selected run indices). It builds the axis limits, labels and data arrays and passes them to
' Graphs.DrawScatterPlotGraph or Graphs.DrawTimeSeriesGraph. When saveGraph is True, the bitmap is
' returned through bm and the form's picture box is left alone; otherwise the picture box gets the
' image and pointBox is reset. Every routine rebuilds currentGraphData, and the time-series
' routines clear graphDirty whether they draw or find nothing to show.
Partial Module Module1

    ' All times corresponding to data in Con and (if loaded) Unc
    ' The concentration and uncertainty for a sample at a specific time. Con and Unc(number of timestamps, number of species)
    ' The base run used when calculating Fpeak.
#Region "Graphs"


#Region "CScatterPlot"
    ''' <summary>
    ''' Plots one selected species against another for every sample that is in the model and not
    ''' flagged by mvSample, and fits a least-squares line through those points. With saveGraph True
    ''' the bitmap goes to bm; otherwise it replaces pbxCScatterPlot.Image. Either way, the fitted
    ''' equation is shown in the status strip.
    ''' </summary>
    Public Sub UpdateConcentrationScatterPlot(Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim t As Integer
        Dim xa As Extreme.Statistics.NumericalVariable
        Dim ya As Extreme.Statistics.NumericalVariable
        Dim regressionModel As Extreme.Statistics.SimpleRegressionModel
        Dim regLine As Extreme.Mathematics.Curves.Line
        Dim slope As Extreme.Statistics.Parameter
        Dim intercept As Extreme.Statistics.Parameter
        Dim names() As String

        Dim xSpeciesIndex As Integer
        Dim ySpeciesIndex As Integer
        Dim xar() As Single
        Dim xMin As Single
        Dim xMax As Single
        Dim xu() As Double
        Dim xCnt As Integer
        Dim yar() As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim yu() As Double
        Dim yCnt As Integer
        Dim yErr() As Single
        Dim errMin As Single
        Dim errMax As Single
        Dim i As Integer
        Dim modCnt As Integer
        Dim xStr As String
        Dim yStr As String
        Dim pointColor As Color

        ' Both axis lists need a selection; SelectedIndex is -1 when nothing is chosen.
        If My.Forms.Main.lstCSPXAxis.SelectedIndex <> -1 AndAlso My.Forms.Main.lstCSPYAxis.SelectedIndex <> -1 Then
            t = 0
        Else
            t = 1
        End If
        ' t is an Integer tested as a condition, so any nonzero value (here 1, meaning a selection
        ' is missing) leaves before any array is sized.
        If t Then
            Exit Sub
        End If

        xSpeciesIndex = My.Forms.Main.lstCSPXAxis.SelectedIndex
        ySpeciesIndex = My.Forms.Main.lstCSPYAxis.SelectedIndex
        ReDim names(0)
        ' The series name reads as "Y/X", using the list captions.
        names(0) = My.Forms.Main.lstCSPYAxis.Text & "/" & My.Forms.Main.lstCSPXAxis.Text

        ' All work arrays start at one slot per timestamp (row of con) and are trimmed to the
        ' number of kept samples after the loop.
        ReDim xu(con.GetLength(0) - 1)
        ReDim yu(con.GetLength(0) - 1)
        ReDim xar(con.GetLength(0) - 1)
        ReDim yar(con.GetLength(0) - 1)
        ReDim yErr(con.GetLength(0) - 1)
        xCnt = 0
        ' The lower axis limit stays at zero unless the species has negative values; then it is
        ' pushed 2% further down, e.g. conMin -5 gives -5.1.
        xMin = 0.0
        If species(xSpeciesIndex).conMin < 0.0 Then
            xMin = CSng(species(xSpeciesIndex).conMin + (0.02 * species(xSpeciesIndex).conMin))
        End If
        ' The upper limit is conMax plus 2%, e.g. conMax 10 gives 10.2; a conMax of zero or below
        ' makes this at most zero, which triggers the exit below.
        xMax = CSng(species(xSpeciesIndex).conMax + (0.02 * species(xSpeciesIndex).conMax))
        yCnt = 0
        yMin = 0.0
        If species(ySpeciesIndex).conMin < 0.0 Then
            yMin = CSng(species(ySpeciesIndex).conMin + (0.02 * species(ySpeciesIndex).conMin))
        End If
        yMax = CSng(species(ySpeciesIndex).conMax + (0.02 * species(ySpeciesIndex).conMax))

        ' No error bars are drawn: yErr stays all zeros and its range is 0 to 0.
        errMin = 0.0
        errMax = 0.0
        ' ReDim without Preserve discards the previous graph's point records; they are refilled
        ' below for the scatter points.
        ReDim currentGraphData(yar.Length - 1)
        ' With a non-positive upper limit on either axis there is no usable range, so the image
        ' and the ByRef bitmap are cleared.
        If xMax <= 0.0 Or yMax <= 0.0 Then
            bm = Nothing
            My.Forms.Main.pbxCScatterPlot.Image = Nothing
            Exit Sub
        End If
        modCnt = 0
        ' Kept samples are packed into the front of the arrays, so index modCnt is the point
        ' number and not the original sample row. For example, if only rows 0 and 3 qualify, they
        ' land in slots 0 and 1.
        For i = 0 To yar.Length - 1
            If modSample(i) = False Then Continue For
            If mvSample(i) = True Then Continue For
            xu(modCnt) = con(i, xSpeciesIndex)
            yu(modCnt) = con(i, ySpeciesIndex)
            xar(modCnt) = con(i, xSpeciesIndex)
            yar(modCnt) = con(i, ySpeciesIndex)
            ' Each point keeps its species indices, values, timestamp and sample ID, so a click on
            ' the plot can be matched back to the sample it came from.
            currentGraphData(modCnt).xSpecies = xSpeciesIndex
            currentGraphData(modCnt).ySpecies = ySpeciesIndex
            currentGraphData(modCnt).xValue = xar(modCnt)
            currentGraphData(modCnt).yValue = yar(modCnt)
            currentGraphData(modCnt).dateTime = allTimes(i)
            currentGraphData(modCnt).sampleID = sampleID(i)

            modCnt += 1
        Next
        ' ReDim Preserve trims every array to the kept count, so the regression and the plot see
        ' only included samples.
        ReDim Preserve xu(modCnt - 1)
        ReDim Preserve yu(modCnt - 1)
        ReDim Preserve xar(modCnt - 1)
        ReDim Preserve yar(modCnt - 1)
        ReDim Preserve currentGraphData(modCnt - 1)

        ' The regression works on Double copies (xu, yu), while the plot uses Single copies (xar,
        ' yar) of the same values.
        xa = New Extreme.Statistics.NumericalVariable("x", xu)
        ya = New Extreme.Statistics.NumericalVariable("y", yu)
        ' y is the dependent variable and x the independent one, so the fit predicts the Y-axis
        ' species from the X-axis species.
        regressionModel = New Extreme.Statistics.SimpleRegressionModel(ya, xa)
        Try
            regressionModel.Compute()
        Catch ex As Exception
            MessageBox.Show("Insufficient data to calculate regression.")
            My.Forms.Main.pgbRuns.Value = 0
            My.Forms.Main.Cursor = Cursors.Default
            My.Forms.Main.tcMain.SelectedIndex = 0
            My.Forms.Main.tcInputData.SelectedIndex = 0
            My.Forms.Main.tcModelExecution.SelectedIndex = 0
            Exit Sub
        End Try

        regLine = regressionModel.GetRegressionLine()
        ' Parameter 1 is used as the slope and parameter 0 as the intercept; both are shown with
        ' five decimals, e.g. slope 0.5 and intercept 1.2 give "y = 0.50000x + 1.20000".
        slope = regressionModel.Parameters(1)
        intercept = regressionModel.Parameters(0)
        currentRegressionLine = "y = " & String.Format("{0:F5}", slope.Value) & "x + " & String.Format("{0:F5}", intercept.Value)
        ' Status labels 1 to 3 are blanked, label 4 carries the equation, and labels 5 and 6 are
        ' hidden.
        My.Forms.Main.tssl1.ForeColor = Color.Black
        My.Forms.Main.tssl1.Text = ""
        My.Forms.Main.tssl1.Visible = True
        My.Forms.Main.tssl2.ForeColor = Color.Black
        My.Forms.Main.tssl2.Text = ""
        My.Forms.Main.tssl2.Visible = True
        My.Forms.Main.tssl3.ForeColor = Color.Black
        My.Forms.Main.tssl3.Text = ""
        My.Forms.Main.tssl3.Visible = True
        My.Forms.Main.tssl4.ForeColor = Color.Black
        My.Forms.Main.tssl4.Text = currentRegressionLine
        My.Forms.Main.tssl4.Visible = True
        My.Forms.Main.tssl5.Visible = False
        My.Forms.Main.tssl6.Visible = False

        xStr = ""
        yStr = ""
        ' When units are loaded, each axis title gets the species' units in parentheses.
        If haveUnits = True Then
            xStr = My.Forms.Main.lstCSPXAxis.Text & " (" & species(xSpeciesIndex).units & ")"
            yStr = My.Forms.Main.lstCSPYAxis.Text & " (" & species(ySpeciesIndex).units & ")"
        Else
            xStr = My.Forms.Main.lstCSPXAxis.Text
            yStr = My.Forms.Main.lstCSPYAxis.Text
        End If

        If saveGraph = True Then
            ' The trailing True with the slope and intercept values asks the drawing routine for
            ' the fitted line; "z" and the zero error arrays go with the unused error series.
            bm = Graphs.DrawScatterPlotGraph(names, xStr, xar, xMin, xMax, yStr, yar, yMin, yMax, "z", yErr, errMin, errMax, My.Forms.Main.pbxCScatterPlot.Width, My.Forms.Main.pbxCScatterPlot.Height, True, CSng(slope.Value), CSng(intercept.Value), Nothing, Nothing, Nothing)

        Else
            My.Forms.Main.pbxCScatterPlot.Image = Graphs.DrawScatterPlotGraph(names, xStr, xar, xMin, xMax, yStr, yar, yMin, yMax, "z", yErr, errMin, errMax, My.Forms.Main.pbxCScatterPlot.Width, My.Forms.Main.pbxCScatterPlot.Height, True, CSng(slope.Value), CSng(intercept.Value), Nothing, Nothing, Nothing)
            ' pointBox is cleared only when the image is shown on screen, not when a bitmap is
            ' produced for saving.
            pointBox = False
        End If

        Exit Sub
    End Sub
#End Region

#Region "CTimeSeries"
    ''' <summary>
    ''' Plots concentration against time for every species checked in clbSpecies, one series per
    ''' species. Only samples that are in the model and not flagged by mvSample are marked in
    ''' modMask. The y range covers all non-missing values of the plotted species.
    ''' </summary>
    Public Sub UpdateConcentrationTimeSeries(Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim t As Integer
        Dim sp As Integer
        Dim ysName As String
        Dim mask As Boolean
        Dim logScale As Boolean
        Dim modMask() As Boolean
        Dim names() As String
        Dim seriesTimes() As Date
        Dim xtitle As String
        Dim xmin As Date
        Dim xmax As Date

        Dim colorArray() As Color
        Dim yData(,) As Double
        Dim yMinv As Double
        Dim yMaxv As Double

        Dim lineStyle() As Boolean
        Dim symbols() As Boolean
        Dim ysUnits() As Boolean
        Dim labels() As String
        Dim ysName2 As String
        Dim sp1 As Integer
        Dim i As Integer


        ' With no species checked, the picture is cleared and marked up to date.
        If My.Forms.Main.clbSpecies.CheckedItems.Count = 0 Then
            My.Forms.Main.pbxCTimeSeries.Image = Nothing
            graphDirty = False
            Exit Sub
        End If

        ReDim names(0)
        names(0) = "Species Concentrations"
        seriesTimes = allTimes
        xtitle = "Sample Number (click on data point to display sample information in status bar below)"
        ' The x range defaults to the first and last timestamps and is replaced by the zoom window
        ' when zoom mode is on.
        xmin = seriesTimes(0)
        xmax = seriesTimes(allTimes.Length - 1)

        If zoomMode = True Then
            xmin = zoomMinTime
            xmax = zoomMaxTime
        End If

        ' yData has one column per checked species, in the order of CheckedIndices.
        ReDim yData(allTimes.Length - 1, My.Forms.Main.clbSpecies.CheckedItems.Count - 1)
        yMinv = 0.0
        ' yMaxv starts at -99999 as a sentinel; if it and yMinv are still 0 and -99999 after the
        ' scan, no non-missing value was found. yMinv starts at 0, so the axis always includes
        ' zero.
        yMaxv = -99999.0
        ' labels has one more slot than there are checked species: slot 0 collects the units text
        ' and slots 1 to n hold the series names.
        ReDim labels(My.Forms.Main.clbSpecies.CheckedItems.Count)
        ' There are twenty series colours here.
        colorArray = {Color.Red, Color.Blue, Color.Green, Color.Brown, Color.DarkOrange, Color.Cyan, Color.Violet, _
                      Color.DarkRed, Color.MediumPurple, Color.LightYellow, Color.SeaGreen, Color.Aqua, Color.SkyBlue, _
                      Color.Magenta, Color.Gold, Color.YellowGreen, Color.SteelBlue, Color.Lime, Color.MediumBlue, _
                      Color.Purple}

        ' Every series is drawn with lines, symbols and units turned on.
        ReDim lineStyle(My.Forms.Main.clbSpecies.CheckedItems.Count)
        ReDim symbols(My.Forms.Main.clbSpecies.CheckedItems.Count)
        ReDim ysUnits(My.Forms.Main.clbSpecies.CheckedItems.Count)
        For i = 0 To My.Forms.Main.clbSpecies.CheckedItems.Count
            lineStyle(i) = True
            symbols(i) = True
            ysUnits(i) = True
        Next
        ' sp1 ends up as 8640 and is passed through unchanged to DrawTimeSeriesGraph.
        sp1 = 1440
        sp1 = sp1 * 6
        ' currentGraphData is resized to one record per time per species plus one, clearing the
        ' previous contents; this routine does not fill it.
        ReDim currentGraphData(seriesTimes.Length * My.Forms.Main.clbSpecies.CheckedItems.Count)
        i = 0
        ysName = ""
        For Each sp In My.Forms.Main.clbSpecies.CheckedIndices
            For t = 0 To allTimes.Length - 1
                ' Values pass through CSng, so they are rounded to single precision before being
                ' stored and before being compared with missingValue.
                yData(t, i) = CSng(con(t, sp))
                mask = yData(t, i) <> missingValue
                If mask = True Then
                    If yData(t, i) < yMinv Then yMinv = yData(t, i)
                    If yData(t, i) > yMaxv Then yMaxv = yData(t, i)
                End If
            Next
            ' i is incremented before the label is written, so species k (counting from 1) gets
            ' labels(k), while yData used column k-1.
            i += 1

            ysName2 = ""
            ' Category 1 adds " (weak)" and category 2 adds " (bad)" to the label.
            If species(sp).category = 1 Then
                ysName2 = " (weak)"
            ElseIf species(sp).category = 2 Then
                ysName2 = " (bad)"
            End If
            If haveUnits = True Then
                labels(i) = species(sp).name & " (" & species(sp).units & ")" & ysName2
                ' The units are appended to labels(0) only when they differ from the previous
                ' species' units. For example, checking three species in ug/m3, ug/m3 and ng/m3
                ' appends "(ug/m3)" once and then "(ng/m3)".
                If species(sp).units <> ysName Then
                    labels(0) = labels(0) & " (" & species(sp).units & ")" & ysName2
                End If
                ysName = species(sp).units
            Else
                labels(i) = species(sp).name & ysName2
            End If
        Next

        If yMinv = 0.0 And yMaxv = -99999.0 Then
            My.Forms.Main.pbxCTimeSeries.Image = Nothing
            graphDirty = False
            Exit Sub
        End If

        ' The top of the axis is raised by 10% above the largest value, e.g. 50 becomes 55.
        yMaxv = yMaxv * 1.1
        ' modMask has one extra element, which stays False, and marks only samples that are in the
        ' model and not flagged by mvSample.
        ReDim modMask(allTimes.Length)
        For t = 0 To allTimes.Length - 1
            If modSample(t) = True Then
                If mvSample(t) = False Then modMask(t) = True
            End If
        Next

        ' Log scaling comes from the form checkbox; the factor graphs below always pass False.
        logScale = My.Forms.Main.chkLogScale.Checked
        If saveGraph = True Then
            bm = Graphs.DrawTimeSeriesGraph(names, seriesTimes, xtitle, xmin, xmax, modMask, selSample, sp1, yData, labels, colorArray, _
                                "Concentration", yMinv, yMaxv, "Concentration", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxCTimeSeries.Width, My.Forms.Main.pbxCTimeSeries.Height, logScale)
        Else
            My.Forms.Main.pbxCTimeSeries.Image = Graphs.DrawTimeSeriesGraph(names, seriesTimes, xtitle, xmin, xmax, modMask, selSample, sp1, yData, labels, colorArray, _
                                "Concentration", yMinv, yMaxv, "Concentration", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxCTimeSeries.Width, My.Forms.Main.pbxCTimeSeries.Height, logScale)
            graphDirty = False
            pointBox = False
        End If
        Exit Sub

    End Sub

#End Region

#Region "BFTimeSeries"
    ''' <summary>
    ''' Plots the normalized factor contributions over the model times for base run currentRun
    ''' (counted from 1), one series per factor, coloured with factorColors. Every time point is
    ''' marked selected. The title records whether the run converged.
    ''' </summary>
    Public Sub UpdateFactorTimeSeries(Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim numSpecies As Byte
        Dim symbols() As Boolean
        Dim ysUnits() As Boolean
        Dim lineStyle() As Boolean
        Dim seriesTimes() As Date
        Dim names() As String
        Dim ysName As String
        Dim xmin As Date, xmax As Date

        Dim yData(,) As Double
        Dim yMinv As Double
        Dim yMaxv As Double
        Dim labels() As String
        Dim i As Integer, j As Integer, tt As Integer
        Dim s1 As Integer
        Dim selMask() As Boolean

        ReDim names(0)

        names(0) = "Factor Contributions (avg = 1) " & "from Base Run #" & currentRun

        ' The title gets exactly one of the two convergence suffixes, chosen from the run's
        ' converged flag.
        If base(currentRun - 1).converged = True Then names(0) = names(0) & " (Convergent Run)"
        If base(currentRun - 1).converged = False Then names(0) = names(0) & " (Non-Convergent Run)"

        ' The factor count from the configuration is stored in a Byte, and it sets the number of
        ' columns, labels and style flags.
        numSpecies = cfg("numBaseFactors").Value
        ' Factor graphs use modTimes (the model samples) rather than allTimes, so row tt of
        ' timeFactors lines up with modTimes(tt).
        seriesTimes = modTimes
        ysName = ""
        xmin = seriesTimes(0)
        xmax = seriesTimes(modTimes.Length - 1)
        If zoomMode = True Then
            xmin = zoomMinTime
            xmax = zoomMaxTime
        End If
        ReDim yData(modTimes.Length - 1, numSpecies - 1)
        yMinv = 0.0
        yMaxv = -99999.0
        ReDim labels(numSpecies - 1)
        ReDim lineStyle(numSpecies - 1)
        ReDim symbols(numSpecies - 1)
        ReDim ysUnits(numSpecies - 1)
        For i = 0 To numSpecies - 1
            lineStyle(i) = True
            symbols(i) = True
            ysUnits(i) = True
        Next

        s1 = 1440
        s1 = s1 * 6
        ' currentGraphData is resized to one record per time per factor plus one; its previous
        ' contents are discarded and it is not filled here.
        ReDim currentGraphData(seriesTimes.Length * numSpecies)


        ysName = ""
        For j = 0 To numSpecies - 1
            For tt = 0 To modTimes.Length - 1
                ' Contributions are read as stored in the run's timeFactors, without the
                ' single-precision rounding used for concentrations.
                yData(tt, j) = base(currentRun - 1).timeFactors(tt, j)
                If yData(tt, j) <> missingValue Then
                    If yData(tt, j) < yMinv Then yMinv = yData(tt, j)
                    If yData(tt, j) > yMaxv Then yMaxv = yData(tt, j)
                End If
            Next

            ' Factor labels come from the factor-name table row for this run, one column per
            ' factor.
            labels(j) = dtFactorNames.Rows(currentRun - 1)(j)
        Next
        ' Same sentinel test as the concentration graph: nothing non-missing means an empty
        ' picture.
        If yMinv = 0.0 And yMaxv = -99999.0 Then
            My.Forms.Main.pbxBFTimeSeries.Image = Nothing
            graphDirty = False
            Exit Sub
        End If

        yMaxv = yMaxv * 1.1
        ' Every time point is marked as selected, so no sample is drawn as excluded; the extra
        ' last element stays False.
        ReDim selMask(modTimes.Length)

        For tt = 0 To modTimes.Length - 1
            selMask(tt) = True
        Next

        If saveGraph = True Then
            ' ysName is still empty, so the x-axis title is blank for factor graphs.
            bm = Graphs.DrawTimeSeriesGraph(names, seriesTimes, ysName, xmin, xmax, selMask, selSample, s1, yData, labels, factorColors, _
            "Normalized Contribution", yMinv, yMaxv, "Normalized Contribution", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxBFTimeSeries.Width, My.Forms.Main.pbxBFTimeSeries.Height, False)
        Else
            My.Forms.Main.pbxBFTimeSeries.Image = Graphs.DrawTimeSeriesGraph(names, seriesTimes, ysName, xmin, xmax, selMask, selSample, s1, yData, labels, factorColors, _
            "Normalized Contribution", yMinv, yMaxv, "Normalized Contribution", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxBFTimeSeries.Width, My.Forms.Main.pbxBFTimeSeries.Height, False)
            graphDirty = False
            pointBox = False
        End If

        Exit Sub

    End Sub

#End Region

#Region "FpFTimeSeries"
    ''' <summary>
    ''' Plots factor contributions for the Fpeak run selected by currentFpeak, in the same way as
    ''' the base-run graph. It does nothing until haveFpeakResults is set.
    ''' </summary>
    Public Sub UpdateFpFactorTimeSeries(Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)
        Dim numSpecies As Byte
        Dim symbols() As Boolean
        Dim ysUnits() As Boolean
        Dim lineStyle() As Boolean
        Dim seriesTimes() As Date
        Dim names() As String
        Dim ysName As String
        Dim xmin As Date
        Dim xmax As Date

        Dim yData(,) As Double
        Dim yMinv As Double
        Dim yMaxv As Double
        Dim labels() As String
        Dim i As Integer
        Dim j As Integer
        Dim tt As Integer
        Dim s1 As Integer
        Dim selMask() As Boolean

        ' Without Fpeak results, the routine returns and leaves the existing picture untouched.
        If haveFpeakResults = False Then Exit Sub

        ReDim names(0)
        ' The title shows the Fpeak strength from valFpeak(currentFpeak) with one decimal, e.g.
        ' 0.5 gives "0.5", while the data below is read from fpeak(currentFpeak - 1).
        names(0) = "Factor Contributions (avg = 1) - Fpeak = " & Format(valFpeak(currentFpeak), "0.0")

        numSpecies = cfg("numBaseFactors").Value
        seriesTimes = modTimes
        ysName = ""
        xmin = seriesTimes(0)
        xmax = seriesTimes(modTimes.Length - 1)
        If zoomMode = True Then
            xmin = zoomMinTime
            xmax = zoomMaxTime
        End If
        ReDim yData(modTimes.Length - 1, numSpecies - 1)
        yMinv = 0.0
        yMaxv = -99999.0
        ReDim labels(numSpecies - 1)
        ReDim lineStyle(numSpecies - 1)
        ReDim symbols(numSpecies - 1)
        ReDim ysUnits(numSpecies - 1)
        For i = 0 To numSpecies - 1
            lineStyle(i) = True
            symbols(i) = True
            ysUnits(i) = True
        Next

        s1 = 1440
        s1 = s1 * 6
        ReDim currentGraphData(seriesTimes.Length * numSpecies)

        ysName = ""
        For j = 0 To numSpecies - 1
            For tt = 0 To modTimes.Length - 1
                ' Contribution rows follow modTimes, as in the base-run graph.
                yData(tt, j) = fpeak(currentFpeak - 1).timeFactors(tt, j)
                If yData(tt, j) <> missingValue Then
                    If yData(tt, j) < yMinv Then yMinv = yData(tt, j)
                    If yData(tt, j) > yMaxv Then yMaxv = yData(tt, j)
                End If
            Next

            ' Labels are taken from the base run that the Fpeak run was computed from, not from
            ' currentRun.
            labels(j) = dtFactorNames.Rows(selectedFpeakBaseRun - 1)(j)
        Next
        If yMinv = 0.0 And yMaxv = -99999.0 Then
            My.Forms.Main.pbxFpFTimeSeries.Image = Nothing
            graphDirty = False
            Exit Sub
        End If

        yMaxv = yMaxv * 1.1
        ReDim selMask(modTimes.Length)

        For tt = 0 To modTimes.Length - 1
            selMask(tt) = True
        Next

        If saveGraph = True Then
            bm = Graphs.DrawTimeSeriesGraph(names, seriesTimes, ysName, xmin, xmax, selMask, selSample, s1, yData, labels, factorColors, _
                    "Normalized Contribution", yMinv, yMaxv, "Normalized Contribution", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxFpFTimeSeries.Width, My.Forms.Main.pbxFpFTimeSeries.Height, False)
        Else
            My.Forms.Main.pbxFpFTimeSeries.Image = Graphs.DrawTimeSeriesGraph(names, seriesTimes, ysName, xmin, xmax, selMask, selSample, s1, yData, labels, factorColors, _
                    "Normalized Contribution", yMinv, yMaxv, "Normalized Contribution", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxFpFTimeSeries.Width, My.Forms.Main.pbxFpFTimeSeries.Height, False)
            graphDirty = False
            pointBox = False
        End If

        Exit Sub

    End Sub

#End Region

#Region "CFTimeSeries"
    ''' <summary>
    ''' Plots the factor contributions of the constrained run, held in constrained(0), with the same
    ''' layout, scaling and output handling as the other factor graphs. There is no check that
    ''' constrained results exist.
    ''' </summary>
    Public Sub UpdateCFactorTimeSeries(Optional ByVal saveGraph As Boolean = False, Optional ByRef bm As Bitmap = Nothing)

        Dim numSpecies As Byte
        Dim symbols() As Boolean
        Dim ysUnits() As Boolean
        Dim lineStyle() As Boolean
        Dim seriesTimes() As Date
        Dim names() As String
        Dim ysName As String
        Dim xmin As DateTime
        Dim xmax As DateTime

        Dim yData(,) As Double
        Dim yMinv As Double
        Dim yMaxv As Double
        Dim labels() As String
        Dim i As Integer
        Dim j As Integer
        Dim tt As Integer
        Dim s1 As Integer
        Dim selMask() As Boolean

        ReDim names(0)
        ' Unlike the base-run title, this title carries no run number or convergence status.
        names(0) = "Factor Contributions (avg = 1)"

        numSpecies = cfg("numBaseFactors").Value
        seriesTimes = modTimes
        ysName = ""
        ' The x limits follow the same rule as the other graphs: first and last model times unless
        ' zoom mode supplies a window.
        xmin = seriesTimes(0)
        xmax = seriesTimes(modTimes.Length - 1)
        If zoomMode = True Then
            xmin = zoomMinTime
            xmax = zoomMaxTime
        End If
        ReDim yData(modTimes.Length - 1, numSpecies - 1)
        yMinv = 0.0
        yMaxv = -99999.0
        ReDim labels(numSpecies - 1)
        ReDim lineStyle(numSpecies - 1)
        ReDim symbols(numSpecies - 1)
        ReDim ysUnits(numSpecies - 1)
        For i = 0 To numSpecies - 1
            lineStyle(i) = True
            symbols(i) = True
            ysUnits(i) = True
        Next

        s1 = 1440
        s1 = s1 * 6
        ReDim currentGraphData(seriesTimes.Length * numSpecies)

        ysName = ""
        For j = 0 To numSpecies - 1
            For tt = 0 To modTimes.Length - 1
                ' Only the first constrained result is ever plotted.
                yData(tt, j) = constrained(0).timeFactors(tt, j)
                If yData(tt, j) <> missingValue Then
                    If yData(tt, j) < yMinv Then yMinv = yData(tt, j)
                    If yData(tt, j) > yMaxv Then yMaxv = yData(tt, j)
                End If
            Next

            ' Factor names come from the row of the base run the constraints were applied to.
            labels(j) = dtFactorNames.Rows(constrainedBaseRun - 1)(j)
        Next
        If yMinv = 0.0 And yMaxv = -99999.0 Then
            My.Forms.Main.pbxCFTimeSeries.Image = Nothing
            graphDirty = False
            Exit Sub
        End If

        ' The top of the axis gets 10% headroom above the largest contribution.
        yMaxv = yMaxv * 1.1
        ReDim selMask(modTimes.Length)

        For tt = 0 To modTimes.Length - 1
            selMask(tt) = True
        Next

        ' The same drawing call serves both saving and display; only the display path updates
        ' pbxCFTimeSeries and resets graphDirty and pointBox.
        If saveGraph = True Then
            bm = Graphs.DrawTimeSeriesGraph(names, seriesTimes, ysName, xmin, xmax, selMask, selSample, s1, yData, labels, factorColors, _
                    "Normalized Contribution", yMinv, yMaxv, "Normalized Contribution", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxCFTimeSeries.Width, My.Forms.Main.pbxCFTimeSeries.Height, False)
        Else
            My.Forms.Main.pbxCFTimeSeries.Image = Graphs.DrawTimeSeriesGraph(names, seriesTimes, ysName, xmin, xmax, selMask, selSample, s1, yData, labels, factorColors, _
                    "Normalized Contribution", yMinv, yMaxv, "Normalized Contribution", yMinv, yMaxv, lineStyle, symbols, ysUnits, My.Forms.Main.pbxCFTimeSeries.Width, My.Forms.Main.pbxCFTimeSeries.Height, False)
            graphDirty = False
            pointBox = False
        End If

        Exit Sub

    End Sub

#End Region

#End Region
End Module
