' Reads fixed-width bootstrap output files from the application startup folder into the per-run
' arrays boot, constrainedBoot and fpeakBoot, with one reader for factors and one for residuals in
' each of three variants. It also writes a profile_boot report and refreshes three tabs on Main.
' Every reader sizes its arrays from numModeledTimes, numModSpecies and the cfg values, so these
' must be set before any call. Each outer run array must already have enough elements, because
' only the fields inside each element are ReDimmed. The residual readers also need modCon to be
' filled first.
Imports System.IO
Imports System.Math
Partial Module Module1

#Region "Data Input"
    ''' <summary>
    ''' Reads PMF_ab_boot.dat. It skips a header of two lines, then one line per modeled time, one
    ''' more line, one line per species and two more lines. After that it reads one block per
    ''' bootstrap run, numBootRuns blocks in all: time factors, then species factors, then a single
    ''' line of factor strengths.
    ''' </summary>
    Sub ReadPMFBootData()
        Dim sLine As String

        ' The file is opened from Application.StartupPath, so it must sit beside the executable or
        ' the constructor throws.
        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMF_ab_boot.dat")

        'read header
        sLine = sr.ReadLine() 'Comment
        sLine = sr.ReadLine() 'Comment

        'time factors
        For i = 0 To numModeledTimes - 1
            ' The content of each line is thrown away; this loop and the species loop below only
            ' move the reader past the header to the first bootstrap block.
            sLine = sr.ReadLine() 'time factor line
        Next i

        sLine = sr.ReadLine() 'comment 
        For j = 0 To numModSpecies - 1
            sLine = sr.ReadLine() 'Comment - species 
        Next j
        'begin reading bootstrap factors          

        sLine = sr.ReadLine() 'comment            
        sLine = sr.ReadLine() 'comment   
        'For each bootstrap run
        For b = 0 To CInt(cfg.Item("numBootRuns").Value - 1)
            ' ReDim without Preserve clears any values this run held before, so calling this again
            ' replaces the earlier results instead of merging with them.
            ReDim boot(b).timeFactors(numModeledTimes - 1, CInt(cfg.Item("numBaseFactors").Value - 1))
            ReDim boot(b).speciesFactors(numModSpecies - 1, CInt(cfg.Item("numBaseFactors").Value - 1))
            ReDim boot(b).factorStrength(CInt(cfg.Item("numBaseFactors").Value - 1))

            sLine = sr.ReadLine() 'comment       
            For i = 0 To numModeledTimes - 1
                ' Each run's time-factor block has exactly numModeledTimes lines, one per modeled
                ' time, after a single caption line.
                sLine = sr.ReadLine() 'read time factors
                'For each factor
                For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    ' Each factor has a 14-character field, and its value is the 12 characters
                    ' starting 2 into that field. For example, f = 0 reads characters 2 to 13 and
                    ' f = 2 reads characters 30 to 41. A line too short for numBaseFactors fields
                    ' makes Substring throw, and CDbl parses with the current culture.
                    boot(b).timeFactors(i, f) = CDbl(sLine.Substring(f * 14 + 2, 12))
                Next f
            Next i

            sLine = sr.ReadLine() 'comment
            For j = 0 To numModSpecies - 1
                sLine = sr.ReadLine()
                For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    boot(b).speciesFactors(j, f) = CDbl(sLine.Substring(f * 14 + 2, 12))
                Next f
            Next j

            ' Two caption lines come before the factor strengths, which all sit on one line using
            ' the same 14-character fields.
            sLine = sr.ReadLine() 'comment
            sLine = sr.ReadLine() 'comment
            For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                boot(b).factorStrength(f) = CDbl(sLine.Substring(f * 14 + 2, 12))
            Next f
        Next b

        sr.Close()
    End Sub
    ''' <summary>
    ''' Same layout and parsing as ReadPMFBootData, but it reads PMF_ab_ConstrainedBoot.dat into
    ''' constrainedBoot and takes its run count from the txtNumConstrainedBootRuns setting.
    ''' </summary>
    Sub ReadPMFConstrainedBootData()
        Dim sLine As String

        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMF_ab_ConstrainedBoot.dat")

        'read header
        sLine = sr.ReadLine() 'Comment
        sLine = sr.ReadLine() 'Comment

        'time factors
        For i = 0 To numModeledTimes - 1
            sLine = sr.ReadLine() 'time factor line
        Next i

        sLine = sr.ReadLine() 'comment 
        For j = 0 To numModSpecies - 1
            sLine = sr.ReadLine() 'Comment - species 
        Next j
        'begin reading bootstrap factors          

        sLine = sr.ReadLine() 'comment            
        sLine = sr.ReadLine() 'comment   
        'For each bootstrap run
        For b = 0 To CInt(cfg.Item("txtNumConstrainedBootRuns").Value - 1)
            ' The number of blocks read is set by txtNumConstrainedBootRuns, not numBootRuns, so
            ' constrainedBoot must hold that many elements.
            ReDim constrainedBoot(b).timeFactors(numModeledTimes - 1, CInt(cfg.Item("numBaseFactors").Value - 1))
            ReDim constrainedBoot(b).speciesFactors(numModSpecies - 1, CInt(cfg.Item("numBaseFactors").Value - 1))
            ReDim constrainedBoot(b).factorStrength(CInt(cfg.Item("numBaseFactors").Value - 1))

            sLine = sr.ReadLine() 'comment       
            For i = 0 To numModeledTimes - 1
                sLine = sr.ReadLine() 'read time factors
                'For each factor
                For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    constrainedBoot(b).timeFactors(i, f) = CDbl(sLine.Substring(f * 14 + 2, 12))
                Next f
            Next i

            sLine = sr.ReadLine() 'comment
            For j = 0 To numModSpecies - 1
                sLine = sr.ReadLine()
                For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    constrainedBoot(b).speciesFactors(j, f) = CDbl(sLine.Substring(f * 14 + 2, 12))
                Next f
            Next j

            sLine = sr.ReadLine() 'comment
            sLine = sr.ReadLine() 'comment
            For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                constrainedBoot(b).factorStrength(f) = CDbl(sLine.Substring(f * 14 + 2, 12))
            Next f
        Next b

        sr.Close()
    End Sub

    ''' <summary>
    ''' Same layout and parsing as ReadPMFBootData, applied to PMF_ab_FpeakBoot.dat and fpeakBoot,
    ''' with the run count from txtNumFpeakBootRuns.
    ''' </summary>
    Sub ReadPMFFpeakBootData()
        Dim sLine As String

        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMF_ab_FpeakBoot.dat")

        'read header
        sLine = sr.ReadLine() 'Comment
        sLine = sr.ReadLine() 'Comment

        'time factors
        For i = 0 To numModeledTimes - 1
            sLine = sr.ReadLine() 'time factor line
        Next i

        sLine = sr.ReadLine() 'comment 
        For j = 0 To numModSpecies - 1
            sLine = sr.ReadLine() 'Comment - species 
        Next j
        'begin reading bootstrap factors          

        sLine = sr.ReadLine() 'comment            
        sLine = sr.ReadLine() 'comment   
        'For each bootstrap run
        For b = 0 To CInt(cfg.Item("txtNumFpeakBootRuns").Value - 1)
            ReDim fpeakBoot(b).timeFactors(numModeledTimes - 1, CInt(cfg.Item("numBaseFactors").Value - 1))
            ReDim fpeakBoot(b).speciesFactors(numModSpecies - 1, CInt(cfg.Item("numBaseFactors").Value - 1))
            ReDim fpeakBoot(b).factorStrength(CInt(cfg.Item("numBaseFactors").Value - 1))

            sLine = sr.ReadLine() 'comment       
            For i = 0 To numModeledTimes - 1
                sLine = sr.ReadLine() 'read time factors
                'For each factor
                For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    fpeakBoot(b).timeFactors(i, f) = CDbl(sLine.Substring(f * 14 + 2, 12))
                Next f
            Next i

            sLine = sr.ReadLine() 'comment
            For j = 0 To numModSpecies - 1
                sLine = sr.ReadLine()
                For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    fpeakBoot(b).speciesFactors(j, f) = CDbl(sLine.Substring(f * 14 + 2, 12))
                Next f
            Next j

            sLine = sr.ReadLine() 'comment
            sLine = sr.ReadLine() 'comment
            For f = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                fpeakBoot(b).factorStrength(f) = CDbl(sLine.Substring(f * 14 + 2, 12))
            Next f
        Next b

        sr.Close()
    End Sub


    ''' <summary>
    ''' Fills only boot(0). It reads numModeledTimes lines of residuals, one separator line, then
    ''' numModeledTimes lines of scaled residuals, each with one column per modeled species.
    ''' </summary>
    Public Sub ReadPMFBootResiduals()
        Dim sLine As String
        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMF_ab_boot.rsd")

        sLine = ""

        ReDim boot(0).predicted(numModeledTimes - 1, numModSpecies - 1)
        ReDim boot(0).residuals(numModeledTimes - 1, numModSpecies - 1)
        ReDim boot(0).scaledResiduals(numModeledTimes - 1, numModSpecies - 1)
        For timeStart = 0 To numModeledTimes - 1
            sLine = sr.ReadLine 'read residuals
            For sp = 0 To numModSpecies - 1
                ' Residual fields are 14 characters wide from column 6, so species 0 is characters
                ' 6 to 19 and species 2 is 34 to 47. The substring is converted implicitly to the
                ' array's element type.
                boot(0).residuals(timeStart, sp) = sLine.Substring(6 + sp * 14, 14)
                ' The predicted value is taken as modCon minus the residual. For example, modCon
                ' 5.0 and residual 0.3 give 4.7, so modCon must cover every time and species index
                ' read here.
                boot(0).predicted(timeStart, sp) = modCon(timeStart, sp) - boot(0).residuals(timeStart, sp)
            Next sp
        Next timeStart

        ' A single line sits between the two blocks; it is skipped so the next loop starts on the
        ' first scaled-residual row.
        sLine = sr.ReadLine() 'read 1 blank line

        For timeStart = 0 To numModeledTimes - 1
            sLine = sr.ReadLine 'read scaled residuals
            For sp = 0 To numModSpecies - 1
                ' Scaled-residual fields are narrower, 9 characters from column 6, so species 1 is
                ' characters 15 to 23.
                boot(0).scaledResiduals(timeStart, sp) = sLine.Substring(6 + sp * 9, 9)
            Next sp
        Next timeStart

        sr.Close()

    End Sub
    ''' <summary>
    ''' Same two-block residual layout as ReadPMFBootResiduals, read from PMF_ab_ConstrainedBoot.rsd
    ''' into constrainedBoot(0).
    ''' </summary>
    Public Sub ReadPMFConstrainedBootResiduals()
        Dim sLine As String
        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMF_ab_ConstrainedBoot.rsd")

        sLine = ""

        ReDim constrainedBoot(0).predicted(numModeledTimes - 1, numModSpecies - 1)
        ReDim constrainedBoot(0).residuals(numModeledTimes - 1, numModSpecies - 1)
        ReDim constrainedBoot(0).scaledResiduals(numModeledTimes - 1, numModSpecies - 1)
        For timeStart = 0 To numModeledTimes - 1
            sLine = sr.ReadLine 'read residuals
            For sp = 0 To numModSpecies - 1
                constrainedBoot(0).residuals(timeStart, sp) = sLine.Substring(6 + sp * 14, 14)
                constrainedBoot(0).predicted(timeStart, sp) = modCon(timeStart, sp) - constrainedBoot(0).residuals(timeStart, sp)
            Next sp
        Next timeStart

        sLine = sr.ReadLine() 'read 1 blank line

        For timeStart = 0 To numModeledTimes - 1
            sLine = sr.ReadLine 'read scaled residuals
            For sp = 0 To numModSpecies - 1
                constrainedBoot(0).scaledResiduals(timeStart, sp) = sLine.Substring(6 + sp * 9, 9)
            Next sp
        Next timeStart

        sr.Close()

    End Sub
    ''' <summary>
    ''' Same two-block residual layout as ReadPMFBootResiduals, read from PMF_ab_FpeakBoot.rsd into
    ''' fpeakBoot(0).
    ''' </summary>
    Public Sub ReadPMFFpeakBootResiduals()
        Dim sLine As String
        Dim sr As New StreamReader(Application.StartupPath & "\" & "PMF_ab_FpeakBoot.rsd")

        sLine = ""

        ReDim fpeakBoot(0).predicted(numModeledTimes - 1, numModSpecies - 1)
        ReDim fpeakBoot(0).residuals(numModeledTimes - 1, numModSpecies - 1)
        ReDim fpeakBoot(0).scaledResiduals(numModeledTimes - 1, numModSpecies - 1)
        For timeStart = 0 To numModeledTimes - 1
            sLine = sr.ReadLine 'read residuals
            For sp = 0 To numModSpecies - 1
                fpeakBoot(0).residuals(timeStart, sp) = sLine.Substring(6 + sp * 14, 14)
                fpeakBoot(0).predicted(timeStart, sp) = modCon(timeStart, sp) - fpeakBoot(0).residuals(timeStart, sp)
            Next sp
        Next timeStart

        sLine = sr.ReadLine() 'read 1 blank line

        For timeStart = 0 To numModeledTimes - 1
            sLine = sr.ReadLine 'read scaled residuals
            For sp = 0 To numModSpecies - 1
                fpeakBoot(0).scaledResiduals(timeStart, sp) = sLine.Substring(6 + sp * 9, 9)
            Next sp
        Next timeStart

        sr.Close()

    End Sub

#End Region

    'this subroutine copies Bootstrap results to _profile_boot txt, csv file
    Public Sub WriteProfileBootTxt()
        Dim eol As String
        Dim sLine As String
        Dim lines As String()
        Dim wr As System.IO.StreamWriter
        Dim bootTotal As Integer
        Dim sr As System.IO.StreamReader

        ' Despite its name, eol is the field separator between columns, not a line ending. Any
        ' outputFileType other than csv or txt keeps a tab and the txt extension.
        eol = vbTab

        Dim ext As String = "txt"

        Select Case outputFileType
            Case FileType.csv
                eol = ","
                ext = "csv"
            Case FileType.txt
                eol = vbTab
                ext = "txt"
        End Select

        Dim errString As Integer
' Label for the retry loop. Choosing Retry reopens both files and writes the whole report again,
' because a new StreamWriter overwrites the output file.
Again:
        Try

            sLine = ""
            sr = New System.IO.StreamReader(System.Windows.Forms.Application.StartupPath & "\" & "pmf_bs.dat")
            ' The output name joins outFolder, outFileQual and the extension; for example, the
            ' qualifier site1 with csv output gives site1_profile_boot.csv.
            wr = New System.IO.StreamWriter(cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_profile_boot." & ext)

            wr.WriteLine("Mapping of bootstrap factors to base factors")
            wr.WriteLine()

            ' The leading separator leaves the first header cell empty, so the factor names line
            ' up over the count columns written below.
            wr.Write(eol)

            'output base factor names
            If userFactorNames Then
                For baseFact = 0 To CInt(cfg.Item("numBaseFactors").Value - 1)
                    ' Custom names come from the dtFactorNames row for selectedBootBaseRun, which
                    ' is 1-based, hence the -1. Factor indices here start at 0, while the generic
                    ' labels below start at 1.
                    wr.Write(dtFactorNames.Rows(selectedBootBaseRun - 1).Item(baseFact) & eol)
                Next
            Else
                For baseFact = 1 To CInt(cfg.Item("numBaseFactors").Value)
                    wr.Write("Base Factor " & baseFact.ToString & eol)
                Next
            End If

            wr.WriteLine("Unmapped")
            'count of each bootstrap factor per base factor
            For bf = 1 To CInt(cfg.Item("numBaseFactors").Value)
                ' For each bootstrap factor, the row holds its count against every base factor and
                ' then an Unmapped column equal to numBootRuns minus the row total. For example,
                ' 100 runs with counts 90, 5 and 0 give 5 unmapped.
                bootTotal = 0
                wr.Write("Boot Factor " & bf.ToString)
                For baseFact = 1 To CInt(cfg.Item("numBaseFactors").Value)
                    ' bootBaseFactorMatrix is indexed as (bootstrap factor, base factor), both
                    ' starting at 0.
                    wr.Write(eol & bootBaseFactorMatrix(bf - 1, baseFact - 1))

                    bootTotal += bootBaseFactorMatrix(bf - 1, baseFact - 1)
                Next

                wr.Write(eol & cfg.Item("numBootRuns").Value - bootTotal)
                wr.WriteLine() 'End Bootstrap factor line

            Next
            wr.WriteLine()
            wr.WriteLine()
            wr.WriteLine("Bootstrapping and Pulling Results.  Includes adjustment for measurement errors.")
            wr.WriteLine("There is a block of rows for each species.")
            wr.WriteLine("Columns are:  Original Factor, m Smallest Bootstraps, m Largest Bootstraps, Each Bootstrap")
            wr.WriteLine()
            Dim delimiters() As String = New String() {" "}
            ' Peek returns -1 only at the end of the stream, so every remaining line of pmf_bs.dat
            ' is copied.
            While (sr.Peek() <> -1)
                sLine = sr.ReadLine()
                ' Splitting on spaces with RemoveEmptyEntries turns any run of spaces into one
                ' break. Each token is then written followed by the separator, so every copied row
                ' ends with a trailing separator.
                lines = sLine.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                For i As Int16 = 0 To lines.Length - 1
                    wr.Write(lines(i) + eol)
                Next
                wr.WriteLine()

            End While
            wr.Close()
            sr.Close()

        Catch ex As Exception
            ' Both streams are closed before the message box appears, so their handles are
            ' released before the user retries.
            If sr IsNot Nothing Then sr.Close()
            If wr IsNot Nothing Then wr.Close()
            errString = MsgBox(ex.Message & vbCrLf & vbCrLf & _
                           "Please close all output files.", MsgBoxStyle.RetryCancel, Application.ProductName)
            ' Choosing Cancel leaves the routine without writing any further output.
            If errString = vbRetry Then
                GoTo Again
            End If

        End Try


    End Sub
    ''' <summary>
    ''' Refills the run combo with Run 1 to Run numBaseRuns and selects currentRun. It then
    ''' recomputes statistics for base and refreshes the statistics grid.
    ''' </summary>
    Public Sub UpdateOPScatterPlotTab()
        Dim i As Integer

        'make sure this is the tsp on top 
        Main.tscbOPScatterPlotRuns.Items.Clear()
        Main.tspOPScatterPlot.BringToFront()

        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)
            Main.tscbOPScatterPlotRuns.Items.Add("Run " & i.ToString)
        Next

        ' currentRun is 1-based, so subtracting 1 gives the combo index. Setting SelectedIndex
        ' raises the combo's SelectedIndexChanged event.
        Main.tscbOPScatterPlotRuns.SelectedIndex = currentRun - 1 'this should leave at selected base run.
        CalcBaseStats(base)

        UpdateBaseStatsGrid()
        ' Selecting the first row expects UpdateBaseStatsGrid to have left at least one row in
        ' dgvBaseStats.
        Main.dgvBaseStats.Rows(0).Selected = True
    End Sub


    ''' <summary>
    ''' Refills the residual-analysis run combo, selects currentRun, then refreshes the species
    ''' list, the histogram and the grid, in that order.
    ''' </summary>
    Public Sub UpdateResidualsAnalysisTab()

        'add/remove runs in combo
        Main.tscbResidualAnalysisRuns.Items.Clear()
        Main.tspResidAnal.BringToFront()
        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)
            Main.tscbResidualAnalysisRuns.Items.Add("Run " & i.ToString)
        Next

        Main.tscbResidualAnalysisRuns.SelectedIndex = currentRun - 1 'this should leave at selected base run.

        UpdateResidualAnalysisSpeciesList()
        UpdateScaledResidualsHistogram()
        UpdateScaledResidualsGrid()
        ' The row count is used as a Boolean, so it is nonzero only when rows exist and the first
        ' row is selected only then.
        If Main.dgvResiduals.Rows.Count Then Main.dgvResiduals.Rows(0).Selected = True
        'for dates vs IDs
        If haveIDs Or Not haveDates Then
            Main.optDatesBySpecies.Text = "IDs by Species"
            Main.optSpeciesByDates.Text = "Species by IDs"
        Else
            Main.optDatesBySpecies.Text = "Dates by Species"
            Main.optSpeciesByDates.Text = "Species by Dates"
        End If

    End Sub
    ''' <summary>
    ''' Refills the run combo and the factor combo on the profile/contributions tab, then selects
    ''' currentRun and currentFactor.
    ''' </summary>
    Public Sub UpdateProfileContributionsTab()
        Dim i As Integer

        Main.tspProfileContrib.BringToFront()

        'add/remove runs in combo
        Main.tscbPCRuns.Items.Clear()

        For i = 1 To CInt(cfg.Item("numBaseRuns").Value)
            Main.tscbPCRuns.Items.Add("Run " & i.ToString)
        Next

        Main.tscbPCRuns.SelectedIndex = currentRun - 1 'this should leave at selected base run.

        Main.tscbPCFactors.Items.Clear()
        For i = 1 To CInt(cfg.Item("numBaseFactors").Value)
            ' Factor names come from the dtFactorNames row for currentRun, so the list matches the
            ' run just selected above.
            Main.tscbPCFactors.Items.Add(dtFactorNames.Rows(currentRun - 1).Item(i - 1))
        Next

        ' currentFactor is 1-based, like currentRun, so 1 is subtracted to get the combo index.
        Main.tscbPCFactors.SelectedIndex = currentFactor - 1

    End Sub

End Module
