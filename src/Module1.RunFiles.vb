Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Globalization
Imports Bytescout.Spreadsheet

Partial Module Module1

#Region "Model input files"

    ''' <summary>
    ''' Builds the model data set and writes it to PMFData.txt in the startup folder, where the
    ''' model reads it. Rows are the modeled samples (modSample set, mvSample clear) in time order,
    ''' columns the modeled (not Bad) species. The file holds a "/" header line, then one line of
    ''' concentrations per sample, then one line of uncertainties per sample, space-separated with
    ''' "." decimals. Weak species go to the model with three times their uncertainty; modCon and
    ''' modUnc keep the values as entered.
    ''' </summary>
    Public Sub WritePmfData()
        Dim i, j, t, s As Integer

        numModeledTimes = 0
        For i = 0 To allTimes.Length - 1
            If modSample(i) And Not mvSample(i) Then numModeledTimes += 1
        Next i
        ' The parameter file gives the sample count as numModTimes, so both must agree.
        numModTimes = numModeledTimes
        numModSpecies = 0
        For j = 0 To species.Length - 1
            If species(j).category <> speciesCategory.Bad Then numModSpecies += 1
        Next j

        ReDim modTimes(numModeledTimes - 1), modSampleID(numModeledTimes - 1), modSampleDT(numModeledTimes - 1), modSampleIDDT(numModeledTimes - 1)
        ReDim modCon(numModeledTimes - 1, numModSpecies - 1), modUnc(numModeledTimes - 1, numModSpecies - 1)
        ReDim modSpecies(numModSpecies - 1), modSpeciesNames(numModSpecies - 1)

        s = 0
        For j = 0 To species.Length - 1
            If species(j).category <> speciesCategory.Bad Then
                ' modSpecies keeps the index into species() as text.
                modSpecies(s) = CStr(j)
                modSpeciesNames(s) = species(j).name
                s += 1
            End If
        Next j

        t = 0
        For i = 0 To allTimes.Length - 1
            If modSample(i) And Not mvSample(i) Then
                modTimes(t) = allTimes(i)
                modSampleID(t) = sampleID(i)
                modSampleDT(t) = sampleDT(i)
                modSampleIDDT(t) = sampleIDDT(i)
                For s = 0 To numModSpecies - 1
                    modCon(t, s) = con(i, CInt(modSpecies(s)))
                    modUnc(t, s) = unc(i, CInt(modSpecies(s)))
                Next s
                t += 1
            End If
        Next i

        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim values(numModSpecies - 1) As String
        Dim sw As New StreamWriter(Application.StartupPath & "\PMFData.txt")
        sw.WriteLine(String.Format("/ PMFData.txt  T={0} S={1}  concentrations, then uncertainties (written by WritePmfData)", numModeledTimes, numModSpecies))
        For pass As Integer = 0 To 1
            For t = 0 To numModeledTimes - 1
                For s = 0 To numModSpecies - 1
                    If pass = 0 Then
                        values(s) = modCon(t, s).ToString("R", inv)
                    ElseIf species(CInt(modSpecies(s))).category = speciesCategory.Weak Then
                        values(s) = (3 * modUnc(t, s)).ToString("R", inv)
                    Else
                        values(s) = modUnc(t, s).ToString("R", inv)
                    End If
                Next s
                sw.WriteLine(String.Join(" ", values))
            Next t
        Next pass
        sw.Close()
    End Sub

    ''' <summary>
    ''' Builds iniParams.txt from iniParamsDefault.txt for the current runType, like
    ''' WriteIniParam_Old, and covers every run type. Besides the old headers it fills
    ''' "/ runtype" (the run type name), "/ dispspecies" (one 0/1 flag per modeled species: the
    ''' species the DISP kinds displace) and "/ dispdq" (the largest Q decrease allowed in DISP).
    ''' </summary>
    Public Sub WriteIniParam()
        Dim kindNames() As String = {"Base", "Boot", "BSDISP", "DISP", "Fpeak", "FpeakBoot", "Constrained", "ConstrainedBoot", "ConstrainedBSDISP", "ConstrainedDISP"}
        Dim bootContrun As String = "     1     1       1.5       1             1"
        Dim inv As CultureInfo = CultureInfo.InvariantCulture

        ' Every kind but Base continues from a run of PMF_ab_base.dat (startRun, 1-based).
        ' Bootstrap kinds make 2 * N + 1 runs, so 50 bootstraps give 101.
        Dim numRuns As Integer = 1
        Dim startRun As Integer = 0
        Dim contrun As String = "     1     0       1.5       0             1"
        Dim resort As Integer = 0
        Dim strength As Single = 0
        Dim seed As String = cfg("baseRandomSeed").Value
        Dim root As String = "PMF_ab_" & kindNames(CInt(runType))
        Select Case runType
            Case rnType.Base
                numRuns = CInt(cfg("numBaseRuns").Value)
                contrun = "     0     0       1.5       0             1"
                resort = 1
                root = "PMF_ab_base"
            Case rnType.Boot, rnType.BSDISP
                numRuns = 2 * CInt(cfg("numBootRuns").Value) + 1
                startRun = selectedBootBaseRun
                contrun = bootContrun
                seed = cfg("bootRandomSeed").Value
                If runType = rnType.Boot Then root = "PMF_ab_boot"
            Case rnType.Fpeak
                ' The readers open PMF_ab_Fpeak1 to PMF_ab_FpeakN, so currentFpeakRun is 1-based.
                startRun = selectedFpeakBaseRun
                resort = 1
                strength = valFpeak(currentFpeakRun)
                root = "PMF_ab_Fpeak" & currentFpeakRun
            Case rnType.FpeakBoot
                ' Bootstraps the Fpeak run currently selected. The Fpeak and constrained
                ' bootstrap seeds are not always in cfg; their boxes hold them then.
                numRuns = 2 * CInt(cfg("txtNumFpeakBootRuns").Value) + 1
                startRun = selectedFpeakBaseRun
                contrun = bootContrun
                resort = 1
                strength = valFpeak(currentFpeak)
                seed = If(IsNothing(cfg("txtFpeakBootRandomSeed")), Main.txtFpeakBootRandomSeed.Text, cfg("txtFpeakBootRandomSeed").Value)
            Case rnType.Constrained
                startRun = constrainedBaseRun
            Case rnType.ConstrainedBoot, rnType.ConstrainedBSDISP
                numRuns = 2 * CInt(cfg("txtNumConstrainedBootRuns").Value) + 1
                startRun = constrainedBaseRun
                contrun = bootContrun
                seed = If(IsNothing(cfg("txtConstrainedBootRandomSeed")), Main.txtConstrainedBootRandomSeed.Text, cfg("txtConstrainedBootRandomSeed").Value)
            Case rnType.DISP
                startRun = CInt(Val(Main.txtSelectedDISPBaseRun.Text))
            Case rnType.ConstrainedDISP
                startRun = CInt(Val(Main.txtSelectedConstrainedDISPBaseRun.Text))
        End Select

        Dim line As String
        Dim sR As New StreamReader(Application.StartupPath + "\iniParamsDefault.txt")
        Dim sW As New StreamWriter(Application.StartupPath + "\iniParams.txt")
        While sR.Peek <> -1
            line = sR.ReadLine
            ' As in WriteIniParam_Old, comments and blank lines are copied, and each header below
            ' writes its own value line, so the default value line under it is dropped.
            If line.StartsWith("/") Or line.Trim.Length = 0 Then sW.WriteLine(line)
            If line.StartsWith("/ iniparamv") Or line.StartsWith("/ alowlim") Then
                line = sR.ReadLine : sW.WriteLine(line)
            ElseIf line.StartsWith("/ runtype") Then
                sW.WriteLine(kindNames(CInt(runType)))
            ElseIf line.StartsWith("/ robust") Then
                sW.WriteLine(String.Format("    1         4           4           20        {0}         {1}", numRuns, startRun))
            ElseIf line.StartsWith("/ bsinitfact") Then
                sW.WriteLine("    1         11      0")
            ElseIf line.StartsWith("/  contrun") Then
                sW.WriteLine(contrun)
            ElseIf line.StartsWith("/ seed1") Then
                Dim rn As New Random(ResolveSeed(seed))
                Dim seeds(4) As Integer
                For k As Integer = 0 To 4
                    seeds(k) = rn.Next(100)
                Next k
                If runType = rnType.Base Then
                    baseSeed1 = seeds(0) : baseSeed2 = seeds(1) : baseSeed3 = seeds(2) : baseSeed4 = seeds(3) : baseSeed5 = seeds(4)
                End If
                sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", seeds(0), seeds(1), seeds(2), seeds(3), seeds(4)))
            ElseIf line.StartsWith("/  n1") Then
                ' EMU is given as a percentage and written as a fraction, so 5 becomes 0.05.
                sW.WriteLine(String.Format(inv, "  {0},   {1},   {2},   {3},   {4},   {5}", numModeledTimes, numModSpecies, cfg("numBaseFactors").Value, 0, 0.01 * CDbl(cfg("EMU").Value), -12))
            ElseIf line.StartsWith("/  numpf") Then
                sW.WriteLine("    0        0         20      1.2      0.35      1.1     0.50")
            ElseIf line.StartsWith("/ main data file") Then
                sW.WriteLine("'PMFData.txt'    'PMF_ab_base.dat'")
            ElseIf line.StartsWith("/ naming for output") Then
                sW.WriteLine("'" & root & "'")
            ElseIf line.StartsWith("/ doresort") Then
                ' The third value is the Fpeak strength, 0 for the kinds without Fpeak.
                sW.WriteLine(String.Format(inv, "    1         {0}        {1}", resort, strength))
            ElseIf line.StartsWith("/ dispspecies") Then
                Dim flags(numModSpecies - 1) As String
                For k As Integer = 0 To numModSpecies - 1
                    Dim displaced As Boolean = False
                    Select Case runType
                        Case rnType.DISP, rnType.ConstrainedDISP
                            displaced = species(CInt(modSpecies(k))).category = speciesCategory.Strong
                        Case rnType.BSDISP
                            displaced = species(CInt(modSpecies(k))).baseDisplacement
                        Case rnType.ConstrainedBSDISP
                            displaced = species(CInt(modSpecies(k))).constrainedDisplacement
                    End Select
                    flags(k) = If(displaced, "1", "0")
                Next k
                sW.WriteLine("    " & String.Join(" ", flags))
            ElseIf line.StartsWith("/ dispdq") Then
                sW.WriteLine("    4")
            End If
        End While
        sR.Close()
        sW.Close()
        IO.File.Copy(Application.StartupPath + "\iniParams.txt", Application.StartupPath + "\iniParams_copy.txt", True)
    End Sub

    ''' <summary>
    ''' Draws the bootstrap resamples of the modeled samples, stores how often each sample is drawn
    ''' in BSCounts of boot(), fpeakBoot() or constrainedBoot() (by runType), and writes the counts
    ''' to BSCounts.txt in the startup folder: a "/" header line, a line "N T blockSize seed", then
    ''' one line of T counts per resample (each line sums to T).
    ''' The resampling is a stationary block bootstrap: each draw continues the current block with
    ''' the next sample (wrapping at the end) or, with probability 1 / blockSize, starts a new block
    ''' at a random sample, so blocks average blockSize samples.
    ''' </summary>
    Public Sub WriteBSCounts3(ByVal blockSize As Integer, ByVal numBootRuns As Integer, ByVal seed As String)
        Dim numTimes As Integer = 0
        For i As Integer = 0 To allTimes.Length - 1
            If modSample(i) And Not mvSample(i) Then numTimes += 1
        Next i

        Dim runs() As bootResultsType
        Select Case runType
            Case rnType.FpeakBoot
                If IsNothing(fpeakBoot) OrElse fpeakBoot.Length <> numBootRuns Then ReDim fpeakBoot(numBootRuns - 1)
                runs = fpeakBoot
            Case rnType.ConstrainedBoot, rnType.ConstrainedBSDISP
                If IsNothing(constrainedBoot) OrElse constrainedBoot.Length <> numBootRuns Then ReDim constrainedBoot(numBootRuns - 1)
                runs = constrainedBoot
            Case Else
                If IsNothing(boot) OrElse boot.Length <> numBootRuns Then ReDim boot(numBootRuns - 1)
                runs = boot
        End Select

        Dim seedUsed As Integer = ResolveSeed(seed)
        Dim rn As New Random(seedUsed)
        Dim sw As New StreamWriter(Application.StartupPath & "\BSCounts.txt")
        sw.WriteLine("/ BSCounts.txt  N T blocksize seed   (written by WriteBSCounts3)")
        sw.WriteLine(String.Format("  {0}  {1}  {2}  {3}", numBootRuns, numTimes, blockSize, seedUsed))
        For b As Integer = 0 To numBootRuns - 1
            ReDim runs(b).BSCounts(numTimes - 1)
            Dim t As Integer = rn.Next(numTimes)
            For n As Integer = 0 To numTimes - 1
                If n > 0 Then
                    If rn.NextDouble() * blockSize < 1 Then t = rn.Next(numTimes) Else t = (t + 1) Mod numTimes
                End If
                runs(b).BSCounts(t) += 1
            Next n
            sw.WriteLine(String.Join(" ", Array.ConvertAll(runs(b).BSCounts, Function(c As Integer) c.ToString)))
        Next b
        sw.Close()
    End Sub

    ''' <summary>
    ''' A seed setting of "rand" or "random" (any case) asks for a clock seed; any other value must
    ''' be a whole number. Negative stored seeds (Random Start checked) work like their magnitude.
    ''' </summary>
    Private Function ResolveSeed(ByVal seed As String) As Integer
        If seed.ToLower = "rand" Or seed.ToLower = "random" Then
            Threading.Thread.Sleep(1)
            Return New Random().Next()
        End If
        Return CInt(seed)
    End Function

#End Region

#Region "Bootstrap outputs"

    ''' <summary>
    ''' Fills the Bootstrap Summary tab with the bootstrap settings, the run table and the mapping
    ''' of bootstrap factors to base factors.
    ''' </summary>
    Public Sub UpdateBootSummaryTab()
        If Not haveBootResults Then Exit Sub
        Dim tw As New StringWriter
        WriteBootSummary(tw, "")
        Main.txtBSSummary.Text = tw.ToString
    End Sub

    ''' <summary>
    ''' The settings, run table and factor mapping of the base bootstrap, in fixed-width columns
    ''' separated by de (empty for the summary tab).
    ''' </summary>
    Private Sub WriteBootSummary(ByVal tw As TextWriter, ByVal de As String)
        Dim numFactors As Integer = CInt(cfg("numBaseFactors").Value)
        Dim bootSeed As String = cfg("bootRandomSeed").Value
        Dim heads(numFactors - 1) As String
        For f As Integer = 0 To numFactors - 1
            heads(f) = If(userFactorNames, CStr(dtFactorNames.Rows(selectedBootBaseRun - 1)(f)), "Base Factor " & (f + 1))
        Next f
        WriteBootSummary(tw, de, "**** Bootstrap Summary of Base Run #" & selectedBootBaseRun & " ****", "bootstrap", cfg("numBootRuns").Value, _
                         cfg("bootBlockSize").Value, If(IsNumeric(bootSeed), CStr(Math.Abs(Val(bootSeed))), bootSeed), cfg("minCorr").Value, _
                         boot, numBootRunsConverged, heads, bootBaseFactorMatrix)
    End Sub

    ''' <summary>
    ''' Writes a bootstrap summary (base, Fpeak or constrained): settings, the run table and the
    ''' mapping of bootstrap factors to the factors heads names. Unmapped counts converged runs,
    ''' as in WriteDiagXls.
    ''' </summary>
    Public Sub WriteBootSummary(ByVal tw As TextWriter, ByVal de As String, ByVal title As String, ByVal kind As String, _
                                ByVal numRuns As String, ByVal blockSize As String, ByVal seed As String, ByVal minCorr As String, _
                                ByVal runs() As bootResultsType, ByVal numConverged As Integer, ByVal heads() As String, ByVal factorMatrix(,) As Integer)
        tw.WriteLine(title)
        tw.WriteLine()
        tw.WriteLine("Number of bootstrap runs:".PadRight(32) & de & numRuns)
        tw.WriteLine("Number of converged runs:".PadRight(32) & de & numConverged)
        tw.WriteLine("Block size:".PadRight(32) & de & blockSize)
        tw.WriteLine("Bootstrap random seed:".PadRight(32) & de & seed)
        tw.WriteLine("Min. Correlation R-Value:".PadRight(32) & de & minCorr)
        tw.WriteLine()
        tw.WriteLine("Bootstrap run summary table:")
        tw.WriteLine("Run #".PadLeft(12) & de & "Q(Robust)".PadLeft(12) & de & "Q(True)".PadLeft(12) & de & "Converged".PadLeft(12) & de & "# Steps".PadLeft(12))
        For b As Integer = 0 To runs.Length - 1
            tw.WriteLine(CStr(b + 1).PadLeft(12) & de & String.Format("{0,12:F1}", runs(b).qRobust) & de & String.Format("{0,12:F1}", runs(b).qTrue) & de & _
                         If(runs(b).converged, "Yes", "No").PadLeft(12) & de & CStr(runs(b).numSteps).PadLeft(12))
        Next b
        tw.WriteLine()
        tw.WriteLine("Mapping of " & kind & " factors to base factors (converged runs only):")
        tw.Write("".PadRight(16))
        For f As Integer = 0 To heads.Length - 1
            tw.Write(de & heads(f).PadLeft(14))
        Next f
        tw.WriteLine(de & "Unmapped".PadLeft(14))
        For bf As Integer = 0 To heads.Length - 1
            Dim mapSum As Integer = 0
            tw.Write(("Boot Factor " & (bf + 1)).PadRight(16))
            For f As Integer = 0 To heads.Length - 1
                tw.Write(de & CStr(factorMatrix(bf, f)).PadLeft(14))
                mapSum += factorMatrix(bf, f)
            Next f
            tw.WriteLine(de & CStr(numConverged - mapSum).PadLeft(14))
        Next bf
    End Sub

    ''' <summary>
    ''' Writes the base diagnostics as outFolder\outFileQual_diagnostics.txt (tab-separated; Main
    ''' loads it into the Base Diagnostics tab) and, for CSV output, also as _diagnostics.csv. The
    ''' sections are those of WriteDiagXls: summary, input statistics, base runs with their
    ''' regression diagnostics, and the bootstrap summary when bootstrap results exist.
    ''' </summary>
    Public Sub WriteDiagTxt()
        Dim de As String = vbTab
        Dim ext As String = "txt"
        If outputFileType = FileType.CSV Then
            de = ","
            ext = "csv"
        End If

        Do
            Dim sw As StreamWriter = Nothing
            Try
                sw = New StreamWriter(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_diagnostics." & ext)

                sw.WriteLine("**** Analysis Summary ****")
                sw.WriteLine()
                sw.WriteLine("Time of run: " & de & Format(Now(), dateFormat & " " & timeFormat))
                sw.WriteLine("Concentration file: " & de & cfg("concFile").Value)
                sw.WriteLine("Uncertainty file: " & de & cfg("uncFile").Value)
                sw.WriteLine("Configuration file: " & de & Main.txtConfigFile.Text)
                sw.WriteLine()

                sw.WriteLine("**** Input Data Statistics ****")
                sw.WriteLine()
                sw.WriteLine("Species".PadRight(24) & de & "Category" & de & "S/N" & de & "Min" & de & "25th" & de & "Median" & de & "75th" & de & "Max" & de & "% Modeled Samples" & de & "% Raw Samples")
                For Each sp As speciesType In species
                    sw.WriteLine(sp.name.PadRight(24) & de & CType(sp.category, speciesCategory).ToString & de & String.Format("{0:F1}", sp.snRatio) & de & _
                                 String.Format("{0:G5}", sp.conMin) & de & String.Format("{0:G5}", sp.con25th) & de & String.Format("{0:G5}", sp.con50th) & de & _
                                 String.Format("{0:G5}", sp.con75th) & de & String.Format("{0:G5}", sp.conMax) & de & _
                                 String.Format("{0:P2}", If(sp.category = speciesCategory.Bad, 0.0, sp.n / allTimes.Length)) & de & String.Format("{0:P2}", sp.nm / allTimes.Length))
                Next
                sw.WriteLine()
                sw.WriteLine("Excluded Samples")
                For i As Integer = 0 To allTimes.Length - 1
                    If Not modSample(i) Or mvSample(i) Then
                        If haveIDs Or Not haveDates Then sw.Write(sampleID(i))
                        If haveDates Then sw.Write(de & Format(If(haveIDs, sampleDT(i), allTimes(i)), dateFormat & " " & timeFormat))
                        sw.WriteLine()
                    End If
                Next i
                sw.WriteLine()

                sw.WriteLine("**** Base Run Summary ****")
                sw.WriteLine()
                sw.WriteLine("Number of base runs:".PadRight(32) & de & cfg("numBaseRuns").Value)
                If Main.chkRandomStart.Checked Then
                    sw.WriteLine("Base random seed:".PadRight(32) & de & Math.Abs(CInt(cfg("baseRandomSeed").Value)))
                Else
                    sw.WriteLine("Base user-selected seed:".PadRight(32) & de & Math.Abs(CInt(cfg("baseRandomSeed").Value)))
                End If
                sw.WriteLine("Number of factors:".PadRight(32) & de & cfg("numBaseFactors").Value)
                sw.WriteLine("Extra modeling uncertainty (%):".PadRight(32) & de & cfg("EMU").Value)
                sw.WriteLine()
                sw.WriteLine("Base run summary table:")
                sw.WriteLine("Run #" & de & "Q(Robust)" & de & "Q(True)" & de & "Converged" & de & "# Steps" & de & "Q(true)/Qexp")
                ' Q(true) is divided by the degrees of freedom as in WriteDiagXls: Strong species
                ' times samples, less factors times (species + samples).
                Dim numStrong As Integer = 0
                For Each sp As speciesType In species
                    If sp.category = speciesCategory.Strong Then numStrong += 1
                Next
                Dim numFactors As Integer = CInt(cfg("numBaseFactors").Value)
                For r As Integer = 0 To CInt(cfg("numBaseRuns").Value) - 1
                    sw.WriteLine((r + 1) & de & String.Format("{0:F1}", base(r).qRobust) & de & String.Format("{0:F1}", base(r).qTrue) & de & _
                                 If(base(r).converged, "Yes", "No") & de & base(r).numSteps & de & _
                                 String.Format("{0:F2}", base(r).qTrue / (numStrong * numModeledTimes - numFactors * numModSpecies - numFactors * numModeledTimes)))
                Next r
                sw.WriteLine()
                sw.WriteLine("Lowest Q(Robust) run:".PadRight(32) & de & minQrobustRun)

                WriteRegressionDiagnosticsTxt(sw, base, CInt(cfg("numBaseRuns").Value) - 1, True)

                If haveBootResults Then
                    sw.WriteLine()
                    WriteBootSummary(sw, de)
                End If

            Catch ex As Exception
                If sw IsNot Nothing Then sw.Close()
                sw = Nothing
                If MsgBox(ex.Message & vbCrLf & vbCrLf & "Please close all output files.", MsgBoxStyle.RetryCancel, Application.ProductName) = MsgBoxResult.Retry Then
                    Continue Do
                End If
            End Try
            If sw IsNot Nothing Then sw.Close()

            ' CSV output also gets the tab-separated text that Main loads into the tab.
            If ext = "txt" Then Exit Do
            de = vbTab
            ext = "txt"
        Loop
    End Sub

    ''' <summary>
    ''' The spreadsheet counterpart of WriteProfileBootTxt: the factor mapping table and the rows
    ''' of pmf_bs.dat, saved as outFolder\outFileQual_boot.XLS|XLSX.
    ''' </summary>
    Public Sub WriteBootXls()
        ' For XLS and XLSX output WriteProfileBootTxt writes tab-separated _profile_boot.txt.
        WriteProfileBootTxt()
        CopyTextToXls({cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_profile_boot.txt"}, {"Bootstrap"}, "_boot")
    End Sub

    ''' <summary>
    ''' The spreadsheet counterpart of WriteErrEstSummaryTxt, saved as
    ''' outFolder\outFileQual_BaseErrorEstimationSummary.XLS|XLSX.
    ''' </summary>
    Public Sub WriteErrEstSummaryXls()
        ' WriteErrEstSummaryTxt writes its sections tab-separated when the output type is TXT.
        Dim savedType As FileType = outputFileType
        outputFileType = FileType.TXT
        Try
            WriteErrEstSummaryTxt()
        Finally
            outputFileType = savedType
        End Try
        CopyTextToXls({cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_BaseErrorEstimationSummary.txt"}, {"Error Estimation Summary"}, "_BaseErrorEstimationSummary")
    End Sub

    ''' <summary>
    ''' Copies tab-separated output text files cell by cell into a workbook, one sheet each, saved as
    ''' outFolder\outFileQual &amp; xlsSuffix with the output type as extension, then deletes the
    ''' text files, which were only intermediates. Numbers become numeric cells.
    ''' </summary>
    Private Sub CopyTextToXls(ByVal textFiles() As String, ByVal sheetNames() As String, ByVal xlsSuffix As String)
        Dim book As New Spreadsheet
        book.RegistrationName = "licensee@example.com"
        book.RegistrationKey = "XXXX-XXXX-XXXX-XXXX-XXX"
        For f As Integer = 0 To textFiles.Length - 1
        Dim textFile As String = textFiles(f)
        If Not File.Exists(textFile) Then Continue For
        Dim sheet As Bytescout.Spreadsheet.Worksheet = book.Workbook.Worksheets.Add(sheetNames(f))
        sheet.Columns(0).Width = 240

        Dim row As Integer = 0
        Dim number As Double
        For Each textLine As String In File.ReadAllLines(textFile)
            Dim cells() As String = textLine.Split(ControlChars.Tab)
            For c As Integer = 0 To cells.Length - 1
                Dim text As String = cells(c).Trim
                If text.Length = 0 Then Continue For
                ' The GUI writes numbers in the current culture, the model (pmf_bs.dat) invariantly.
                If Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, number) OrElse _
                   Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
                    sheet.Cell(row, c).Value = number
                Else
                    sheet.Cell(row, c).Value = text
                End If
            Next c
            row += 1
        Next
        File.Delete(textFile)
        Next f
        If book.Workbook.Worksheets.Count = 0 Then Exit Sub

        Dim fileName As String = cfg("outFolder").Value & "\" & cfg("outFileQual").Value & xlsSuffix & "." & outputFileType.ToString
        ' As in WriteDiagXls, a locked old file is retried until deleted or the user cancels.
        While File.Exists(fileName)
            Try
                File.Delete(fileName)
            Catch ex As Exception
                If MsgBox(ex.Message & vbNewLine & vbNewLine & "Please close all output files.", MsgBoxStyle.RetryCancel, Application.ProductName) = MsgBoxResult.Retry Then
                    Continue While
                Else
                    book.Close()
                    Exit Sub
                End If
            End Try
            Exit While
        End While
        book.SaveAs(fileName)
        book.Close()
    End Sub

#End Region

End Module
