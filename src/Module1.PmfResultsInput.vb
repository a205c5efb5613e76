' Builds the parameter file for an external PMF run from a template, polls a status file for
' readiness, then parses that run's fixed-width output back into memory. WriteIniParam_Old chooses
' its replacement lines from runType, cfg and the selected-run globals, and the output name it
' writes determines which .dat and .rsd files the reader methods later open. The readers fill the
' base, fpeak and constrained result arrays, and the per-factor counts always come from
' cfg("numBaseFactors"). Each residual reader derives predicted values from modCon, so modCon must
' already hold the modeled concentrations, and the result arrays must already have one element per
' run.
Partial Module Module1

    ''' <summary>
    ''' Template lines that start with "/" or are blank are copied. Other lines are copied only by
    ''' the iniparamv and alowlim handlers, so a value line after any other header is dropped and
    ''' replaced by the line this method writes.
    ''' </summary>
    Public Sub WriteIniParam_Old()
        Dim line As String
        Dim sR As New System.IO.StreamReader(Application.StartupPath + "\iniParamsDefault.txt")
        Dim sW As New System.IO.StreamWriter(Application.StartupPath + "\iniParams.txt")
        Try
        line = ""
        While sR.Peek <> -1
            line = sR.ReadLine
            ' A header line passes both this test and the branch test below, so the header is
            ' written first and its replacement follows it.
            If line.StartsWith("/") Or line.Trim.Length = 0 Then sW.WriteLine(line) 'copy the line as-is if it's a comment or blank line
            If line.StartsWith("/ iniparamv") Then
                ' Reading the next template line here consumes it, so the loop never sees it, and
                ' it is copied unchanged.
                line = sR.ReadLine : sW.WriteLine(line)
            ElseIf line.StartsWith("/ robust") Then
                ' The fifth value is a run count and the sixth is a base-run index, both set by
                ' run type. A base run writes numBaseRuns followed by 0.
                Select Case runType
                    Case rnType.base : sW.WriteLine(String.Format("    1         4           4           20        {0}           0", cfg("numBaseRuns").Value.ToString))
                    ' The count is 2n+1 of the configured boot runs. For example, numBootRuns "50"
                    ' gives 101. CDbl throws on non-numeric config text.
                    Case rnType.boot : sW.WriteLine(String.Format("    1         4           4           20        " + "{0}         {1}", (2 * CDbl(cfg("numBootRuns").Value) + 1).ToString, selectedBootBaseRun.ToString))
                    Case rnType.fpeak : sW.WriteLine(String.Format("    1         4           4           20        " + "{0}         {1}", 1, selectedFpeakBaseRun.ToString))
                    Case rnType.constrainedBase : sW.WriteLine(String.Format("    1         4           4           20        " + "{0}         {1}", 1, constrainedBaseRun.ToString))
                    Case rnType.constrainedBoot : sW.WriteLine(String.Format("    1         4           4           20        " + "{0}         {1}", (2 * CDbl(cfg("txtNumConstrainedBootRuns").Value) + 1).ToString, constrainedBaseRun.ToString))
                End Select
            ElseIf line.StartsWith("/ bsinitfact") Then
                ' This line is the same for every run type.
                sW.WriteLine("    1         11      0")
            ElseIf line.StartsWith("/  contrun") Then
                ' The key has two spaces after the slash, so it must match the template exactly,
                ' as must "/  n1" and "/  numpf".
                Select Case runType
                    Case rnType.base : sW.WriteLine("     0     0       1.5       0             1")
                    Case rnType.boot, rnType.constrainedBoot : sW.WriteLine("     1     1       1.5       1             1")
                    Case rnType.fpeak : sW.WriteLine("     1     0       1.5       0             1")
                    Case rnType.constrainedBase : sW.WriteLine("     1     0       1.5       0             1")
                End Select

            ElseIf line.StartsWith("/ alowlim") Then
                line = sR.ReadLine : sW.WriteLine(line)

            ElseIf line.StartsWith("/ seed1") Then
                ' Five integers from 0 to 99 are written. A seed setting of "rand" or "random", in
                ' any case, uses an unseeded Random. Any other value must convert with CInt, and a
                ' fixed seed always reproduces the same five numbers.
                Dim rn As Random
                Dim constrainedboots As Boolean
                Select Case runType
                    Case rnType.base, rnType.fpeak, rnType.constrainedBase
                        constrainedboots = cfg("baseRandomSeed").Value.ToLower = "rand" Or cfg("baseRandomSeed").Value.ToLower = "random"
                        If constrainedboots Then
                            ' The 1 ms pause comes before each unseeded Random is created, which
                            ' puts clock time between successive instances.
                            Threading.Thread.Sleep(1)
                            rn = New Random
                            sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", {rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100)}))
                        Else
                            rn = New Random(CInt(cfg("baseRandomSeed").Value))
                            sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", {rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100)}))
                        End If

                    Case rnType.boot
                        constrainedboots = cfg("bootRandomSeed").Value.ToLower = "rand" Or cfg("bootRandomSeed").Value.ToLower = "random"
                        If constrainedboots Then
                            Threading.Thread.Sleep(1)
                            rn = New Random
                            sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", {rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100)}))
                        Else
                            rn = New Random(CInt(cfg("bootRandomSeed").Value))
                            sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", {rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100)}))
                        End If
                    Case rnType.constrainedBoot
                        constrainedboots = cfg("txtConstrainedBootRandomSeed").Value.ToLower = "rand" Or cfg("txtConstrainedBootRandomSeed").Value.ToLower = "random"
                        If constrainedboots Then
                            Threading.Thread.Sleep(1)
                            rn = New Random
                            sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", {rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100)}))
                        Else
                            rn = New Random(CInt(cfg("txtConstrainedBootRandomSeed").Value))
                            sW.WriteLine(String.Format("    {0}     {1}     {2}     {3}     {4} ", {rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100), rn.Next(100)}))
                        End If
                End Select
            ElseIf line.StartsWith("/  n1") Then
                ' The fifth value scales EMU to a fraction, for example EMU "10" gives 0.1. The
                ' time count written here is numModTimes, while the readers size their arrays with
                ' numModeledTimes.
                sW.WriteLine(String.Format("  {0},   {1},   {2},   {3},   {4},   {5}", numModTimes, numModSpecies, cfg("numBaseFactors").Value, 0, 0.01 * CDbl(cfg("EMU").Value), -12))

            ElseIf line.StartsWith("/  numpf") Then
                sW.WriteLine("    0        0         20      1.2      0.35      1.1     0.50")

            ElseIf line.StartsWith("/ main data file") Then
                ' The input data and output file names are fixed for every run type.
                sW.WriteLine("'PMFData.txt'    'PMF_ab_base.dat'")

            ElseIf line.StartsWith("/ naming for output") Then
                ' This base name sets the files the readers open later. An Fpeak run with
                ' currentFpeakRun 2 produces PMF_ab_Fpeak2, which ReadPMFFpeakData opens at loop
                ' index r = 1.
                Select Case runType
                    Case rnType.base : sW.WriteLine("'PMF_ab_base'")
                    Case rnType.boot : sW.WriteLine("'PMF_ab_boot'")
                    Case rnType.fpeak : sW.WriteLine("'PMF_ab_Fpeak" & currentFpeakRun & "'")
                    Case rnType.constrainedBase : sW.WriteLine("'PMF_ab_Constrained'")
                    Case rnType.constrainedBoot : sW.WriteLine("'PMF_ab_ConstrainedBoot'")
                End Select

            ElseIf line.StartsWith("/ doresort") Then
                Select Case runType
                    Case rnType.base : sW.WriteLine("    1         1        0")
                    Case rnType.boot, rnType.constrainedBoot : sW.WriteLine("    1         0        0")
                    ' Only Fpeak runs put a nonzero third value here, taken from valFpeak at the
                    ' current Fpeak run index.
                    Case rnType.fpeak : sW.WriteLine("    1         1         " + valFpeak(currentFpeakRun).ToString)
                    Case rnType.constrainedBase : sW.WriteLine("    1         0        0")
                End Select

            End If
        End While
        Finally
        ' Closing in Finally releases both files even if a config lookup or conversion throws
        ' partway. In that case iniParams.txt is left partly written.
        sR.Close()
        sW.Close()
        End Try
        ' The copy is made only after writing finishes without an exception, and it overwrites any
        ' earlier copy.
        IO.File.Copy(Application.StartupPath + "\iniParams.txt", Application.StartupPath + "\iniParams_copy.txt", True)
    End Sub

    ''' <summary>
    ''' Returns True only when the first line of pmfstatus.txt begins with " PMF=ready", including
    ''' the leading space. A missing file, an empty file or any read error returns False.
    ''' </summary>
    Public Function CheckRunStatus() As Boolean
        Try
            Dim sR As New System.IO.StreamReader(Application.StartupPath + "\pmfstatus.txt")
            Dim line As String
            line = sR.ReadLine
            If line IsNot Nothing AndAlso line.StartsWith(" PMF=ready") Then
                CheckRunStatus = True
            Else
                CheckRunStatus = False
            End If
            sR.Close()
        Catch ex As Exception
            CheckRunStatus = False
        End Try
    End Function

    ''' <summary>
    ''' The file has one leading line. Each run then has a header line, one line per modeled time, a
    ''' separator, one line per species, two more lines, and one line of factor strengths. Values
    ''' are 12 characters wide at offset t*14+2, so factor t = 2 is read from characters 30 to 41.
    ''' </summary>
    Public Sub ReadPMFBaseData()

        Dim sr As New IO.StreamReader(Application.StartupPath + "\PMF_ab_base.dat")
        Dim line As String
        line = sr.ReadLine
        Dim i As Integer, k As Integer, t As Integer
        For i = 0 To CDbl(cfg("numBaseRuns").Value) - 1
            ' ReDim rebuilds each run's arrays, so sumOfAllSpeciesMass starts at zero and the +=
            ' below sums only the current file.
            ReDim base(i).timeFactors(numModeledTimes - 1, CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim base(i).speciesFactors(numModSpecies - 1, CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim base(i).factorStrength(CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim base(i).sumOfAllSpeciesMass(CDbl(cfg("numBaseFactors").Value) - 1)
            ' This skips the run's header line before the time-factor rows.
            line = sr.ReadLine
            For k = 0 To numModeledTimes - 1
                line = sr.ReadLine
                For t = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                    base(i).timeFactors(k, t) = CDbl(line.Substring(t * 14 + 2, 12))
                Next
            Next
            ' This skips the separator between the time-factor block and the species-factor block.
            line = sr.ReadLine
            For k = 0 To numModSpecies - 1
                line = sr.ReadLine
                For t = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                    base(i).speciesFactors(k, t) = CDbl(line.Substring(t * 14 + 2, 12))
                    ' Each factor's total is the column sum of its species values over all
                    ' species.
                    base(i).sumOfAllSpeciesMass(t) += base(i).speciesFactors(k, t)
                Next
            Next
            ' Two lines are skipped so that the next read lands on the factor-strength row.
            line = sr.ReadLine
            line = sr.ReadLine
            For t = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                base(i).factorStrength(t) = CDbl(line.Substring(t * 14 + 2, 12))
            Next
        Next
        sr.Close()
    End Sub

    ''' <summary>
    ''' Reads one file per Fpeak run, numbered from 1, so r = 0 opens PMF_ab_Fpeak1.dat. Each file
    ''' holds a single run in the same layout as the base file.
    ''' </summary>
    Public Sub ReadPMFFpeakData()
        For r As Integer = 0 To numFpeakRuns - 1

            Dim sr As New IO.StreamReader(Application.StartupPath + "\PMF_ab_Fpeak" + (r + 1).ToString + ".dat")
            Dim line As String
            Dim k As Integer, t As Integer
            line = sr.ReadLine
            ReDim fpeak(r).timeFactors(numModeledTimes - 1, CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim fpeak(r).speciesFactors(numModSpecies - 1, CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim fpeak(r).factorStrength(CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim fpeak(r).sumOfAllSpeciesMass(CDbl(cfg("numBaseFactors").Value) - 1)
            line = sr.ReadLine
            For k = 0 To numModeledTimes - 1
                line = sr.ReadLine
                For t = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                    fpeak(r).timeFactors(k, t) = CDbl(line.Substring(t * 14 + 2, 12))
                Next
            Next
            line = sr.ReadLine
            For k = 0 To numModSpecies - 1
                line = sr.ReadLine
                For t = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                    fpeak(r).speciesFactors(k, t) = CDbl(line.Substring(t * 14 + 2, 12))
                    fpeak(r).sumOfAllSpeciesMass(t) += fpeak(r).speciesFactors(k, t)
                Next
            Next
            line = sr.ReadLine
            line = sr.ReadLine
            For t = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                fpeak(r).factorStrength(t) = CDbl(line.Substring(t * 14 + 2, 12))
            Next
            sr.Close()
        Next

    End Sub

    ''' <summary>
    ''' Reads the single constrained run into constrained(0), using the same leading line, blocks
    ''' and column offsets as the base reader.
    ''' </summary>
    Public Sub ReadPMFConstrainedData()
        Dim sr As New IO.StreamReader(Application.StartupPath + "\PMF_ab_Constrained.dat")
        Dim line As String
        Dim i As Integer, k As Integer
        line = sr.ReadLine
        ReDim constrained(0).timeFactors(numModeledTimes - 1, CDbl(cfg("numBaseFactors").Value) - 1)
        ReDim constrained(0).speciesFactors(numModSpecies - 1, CDbl(cfg("numBaseFactors").Value) - 1)
        ReDim constrained(0).factorStrength(CDbl(cfg("numBaseFactors").Value) - 1)
        ReDim constrained(0).sumOfAllSpeciesMass(CDbl(cfg("numBaseFactors").Value) - 1)
        line = sr.ReadLine
        For i = 0 To numModeledTimes - 1
            line = sr.ReadLine
            For k = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                constrained(0).timeFactors(i, k) = CDbl(line.Substring(k * 14 + 2, 12))
            Next
        Next
        line = sr.ReadLine
        For i = 0 To numModSpecies - 1
            line = sr.ReadLine
            For k = 0 To CDbl(cfg("numBaseFactors").Value) - 1
                constrained(0).speciesFactors(i, k) = CDbl(line.Substring(k * 14 + 2, 12))
                constrained(0).sumOfAllSpeciesMass(k) += constrained(0).speciesFactors(i, k)
            Next
        Next
        line = sr.ReadLine
        line = sr.ReadLine
        For k = 0 To CDbl(cfg("numBaseFactors").Value) - 1
            constrained(0).factorStrength(k) = CDbl(line.Substring(k * 14 + 2, 12))
        Next
        sr.Close()

    End Sub

    ''' <summary>
    ''' For each base run the file has one residual line per modeled time, a separator, one
    ''' scaled-residual line per time, and one trailing line. Residuals are 14 characters wide after
    ''' a 6-character prefix. Predicted is modCon minus the residual, so modCon must already be
    ''' filled for every time and species.
    ''' </summary>
    Public Sub ReadPMFBaseResiduals()
        Dim sr As New IO.StreamReader(Application.StartupPath + "\PMF_ab_base.rsd")
        Dim line As String = ""
        Dim i As Integer, k As Integer, p As Integer, t As Integer
        For i = 0 To CDbl(cfg("numBaseRuns").Value) - 1
            ReDim base(i).predicted(numModeledTimes - 1, numModSpecies - 1)
            ReDim base(i).residuals(numModeledTimes - 1, numModSpecies - 1)
            ReDim base(i).scaledResiduals(numModeledTimes - 1, numModSpecies - 1)
            For k = 0 To numModeledTimes - 1
                line = sr.ReadLine
                ' t counts positions on the continuation line and restarts at zero for every time
                ' row.
                t = 0
                For p = 0 To numModSpecies - 1
                    ' From species 200 on, the row continues on the next line with no prefix. For
                    ' example, p = 205 gives t = 5, which reads characters 70 to 83.
                    If p = 200 Then line = sr.ReadLine
                    If p >= 200 Then
                        base(i).residuals(k, p) = CDbl(line.Substring(t * 14, 14))
                        t += 1
                    Else
                        ' For the first 200 species the offset is 6 + p*14, so p = 0 reads
                        ' characters 6 to 19.
                        base(i).residuals(k, p) = CDbl(line.Substring(6 + p * 14, 14))
                    End If
                    base(i).predicted(k, p) = modCon(k, p) - base(i).residuals(k, p)
                Next
            Next
            ' This skips the separator between the residual block and the scaled-residual block.
            line = sr.ReadLine
            For k = 0 To numModeledTimes - 1
                line = sr.ReadLine
                t = 0
                For p = 0 To numModSpecies - 1
                    If p = 200 Then line = sr.ReadLine
                    If p >= 200 Then
                        ' Scaled values are 9 characters wide. Val returns 0 for text with no
                        ' leading number instead of throwing, unlike the CDbl used for residuals.
                        base(i).scaledResiduals(k, p) = Val(line.Substring(t * 9, 9))
                        t += 1
                    Else
                        ' For p = 3 this reads characters 33 to 41 of the first line.
                        base(i).scaledResiduals(k, p) = Val(line.Substring(6 + p * 9, 9))
                    End If
                Next
            Next
            ' Consumes the line after each run's scaled block, so the next run starts on its first
            ' residual row.
            line = sr.ReadLine
        Next
        sr.Close()

    End Sub

    ''' <summary>
    ''' Same block order as the base residual file, one file per Fpeak run. Each time row is read
    ''' from a single line without the 200-species continuation that the base reader handles.
    ''' </summary>
    Public Sub ReadPMFFpeakResiduals()
        For r As Integer = 0 To numFpeakRuns - 1

            Dim sr As New IO.StreamReader(Application.StartupPath + "\PMF_ab_Fpeak" + (r + 1).ToString + ".rsd")
            Dim line As String = ""
            Dim k As Integer, p As Integer
            ReDim fpeak(r).predicted(numModeledTimes - 1, numModSpecies - 1)
            ReDim fpeak(r).residuals(numModeledTimes - 1, numModSpecies - 1)
            ReDim fpeak(r).scaledResiduals(numModeledTimes - 1, numModSpecies - 1)
            For k = 0 To numModeledTimes - 1
                line = sr.ReadLine
                For p = 0 To numModSpecies - 1
                    fpeak(r).residuals(k, p) = CDbl(line.Substring(6 + p * 14, 14))
                    fpeak(r).predicted(k, p) = modCon(k, p) - fpeak(r).residuals(k, p)
                Next
            Next
            line = sr.ReadLine
            For k = 0 To numModeledTimes - 1
                line = sr.ReadLine
                For p = 0 To numModSpecies - 1
                    fpeak(r).scaledResiduals(k, p) = Val(line.Substring(6 + p * 9, 9))
                Next
            Next
            line = sr.ReadLine
            sr.Close()
        Next

    End Sub

    ''' <summary>
    ''' Reads the constrained run's residuals into constrained(0). The layout and single-line rows
    ''' are the same as in the Fpeak residual files.
    ''' </summary>
    Public Sub ReadPMFConstrainedResiduals()
        Dim sr As New IO.StreamReader(Application.StartupPath + "\PMF_ab_Constrained.rsd")
        Dim line As String = ""
        Dim k As Integer, p As Integer
        ReDim constrained(0).predicted(numModeledTimes - 1, numModSpecies - 1)
        ReDim constrained(0).residuals(numModeledTimes - 1, numModSpecies - 1)
        ReDim constrained(0).scaledResiduals(numModeledTimes - 1, numModSpecies - 1)
        For k = 0 To numModeledTimes - 1
            line = sr.ReadLine
            For p = 0 To numModSpecies - 1
                constrained(0).residuals(k, p) = CDbl(line.Substring(6 + p * 14, 14))
                constrained(0).predicted(k, p) = modCon(k, p) - constrained(0).residuals(k, p)
            Next
        Next
        line = sr.ReadLine
        For k = 0 To numModeledTimes - 1
            line = sr.ReadLine
            For p = 0 To numModSpecies - 1
                constrained(0).scaledResiduals(k, p) = Val(line.Substring(6 + p * 9, 9))
            Next
        Next
        line = sr.ReadLine
        sr.Close()

    End Sub

End Module
