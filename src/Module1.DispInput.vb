' Reads the fixed-width text results of DISP and bootstrap-DISP runs from files in the
' application's startup folder into module arrays, and echoes header lines into text boxes.
' ReadDISPData and ReadConstrainedDISPData parse the same DISPres1.txt layout into the disp and
' constrainedDISP sets: a status line, per-factor swap counts, then four species-by-factor tables
' with fixed field widths. ReadBSDISPData parses BSDISPres1.txt and stores each bootstrap case's
' four tables in bsDisp(1) onward. It then reduces those cases into percentile summaries and
' interval ratios held in bsDisp(0). Every reader sizes its arrays from numModSpecies and
' cfg("numBaseFactors").Value, so both must be set before the call and must match the file's row
' and column counts.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Object
Imports System.Configuration
Imports Bytescout.Spreadsheet

Partial Module Module1

#Region "File Names and Read/Write Data"

    ''' <summary>
    ''' Rebuilds dispErrorCode, dispDQ, dispSwaps and disp(0) from DISPres1.txt and replaces crtl's
    ''' text with the file's header lines. Lines are consumed in a fixed order, so one extra or
    ''' missing line in the file shifts every later table. A short line makes Substring throw, and a
    ''' missing line makes ReadLine return Nothing; either error propagates after the Finally closes
    ''' the reader.
    ''' </summary>
    Public Sub ReadDISPData(ByVal crtl As System.Windows.Forms.TextBox)
        Dim i, j, k, n, o, p, t, x, y, ss As Integer

        Dim fileReader As System.IO.StreamReader
        Dim tempstring As String
        Dim rootName As String

        rootName = Application.StartupPath & "\DISPres1.txt"
        ' The StreamReader constructor throws if the file is absent from the startup folder.
        fileReader = New System.IO.StreamReader(rootName)

        tempstring = fileReader.ReadLine()  'skip 1

        tempstring = fileReader.ReadLine()

        Try
        ' Status line: columns 0-7 hold the error code and columns 8-19 the DQ value. Val returns
        ' 0 for a blank or non-numeric field instead of throwing.
        dispErrorCode = Val(tempstring.Substring(0, 8).Trim)
        dispDQ = Val(tempstring.Substring(8, 12).Trim)

        ' Clearing first replaces any earlier run's text, and each later header line is appended
        ' with CR-LF, so the box mirrors the file's opening lines.
        With crtl
            .Clear()
            .Text = tempstring & vbCrLf
        End With

        '***************
        tempstring = fileReader.ReadLine()
        ' One swap count per base factor in 5-column fields: factor j occupies columns 5j to 5j+4,
        ' so factor 3 is read from columns 15-19.
        ReDim dispSwaps(0 To cfg("numBaseFactors").Value - 1)
        For j = 0 To cfg("numBaseFactors").Value - 1
            dispSwaps(j) = Val(tempstring.Substring(j * 5, 5).Trim)
        Next
        crtl.Text = crtl.Text & tempstring & vbCrLf
        '***************
        tempstring = fileReader.ReadLine()
        ' This line and the next two are only echoed to the text box; nothing is parsed from them.
        crtl.Text = crtl.Text & tempstring & vbCrLf

        '***************
        tempstring = fileReader.ReadLine()
        crtl.Text = crtl.Text & tempstring & vbCrLf

        '***************
        tempstring = fileReader.ReadLine()
        crtl.Text = crtl.Text & tempstring & vbCrLf

        ' ReDim discards earlier contents and leaves a single element whose four tables are
        ' numModSpecies rows by numBaseFactors columns; the loops below fill every cell.
        ReDim disp(0 To 0)
        ReDim disp(0).fifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim disp(0).ninetyfifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim disp(0).fifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim disp(0).ninetyfifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)

        '***************
        tempstring = fileReader.ReadLine()
        ' Two lines precede each table and are read only to advance the reader to its first data
        ' row.
        tempstring = fileReader.ReadLine()

        For k = 0 To numModSpecies - 1 'for 5% max results

            tempstring = fileReader.ReadLine()
            For n = 0 To cfg("numBaseFactors").Value - 1

                ' Fields are 14 columns wide from column 0, so factor n spans columns 14n to
                ' 14n+13; factor 2 is columns 28-41. Unlike Val, CDbl throws on a field that is
                ' not a number.
                disp(0).fifthPercentile(k, n) = CDbl(tempstring.Substring(n * 14, 14))
            Next n
        Next k
        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine() ' should say 95th max percent

        For o = 0 To numModSpecies - 1 'for 95% max results
            tempstring = fileReader.ReadLine()
            For p = 0 To cfg("numBaseFactors").Value - 1
                disp(0).ninetyfifthPercentile(o, p) = CDbl(tempstring.Substring(p * 14, 14))
            Next 'base factor
        Next 'species

        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine() ' should say 5th minimum percent

        For t = 0 To numModSpecies - 1 'for 5% max results
            tempstring = fileReader.ReadLine()
            For x = 0 To cfg("numBaseFactors").Value - 1
                ' The two percent tables use 10-column fields instead of 14, so factor 2 is
                ' columns 20-29 here.
                disp(0).fifthPercentilePercent(t, x) = CDbl(tempstring.Substring(x * 10, 10))
            Next x
        Next t
        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine() ' should say 95th max percent

        For y = 0 To numModSpecies - 1 'for 95% max results
            tempstring = fileReader.ReadLine()
            For ss = 0 To cfg("numBaseFactors").Value - 1
                disp(0).ninetyfifthPercentilePercent(y, ss) = CDbl(tempstring.Substring(ss * 10, 10))
            Next 'base factor
        Next 'species


        Finally
            ' Runs whether parsing finished or threw, releasing the file; values assigned before
            ' an error stay in place.
            fileReader.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same parse as ReadDISPData, line for line, but it stores into constrainedDispErrorCode,
    ''' constrainedDispDQ, constrainedDispSwaps and constrainedDISP(0). It opens the same
    ''' DISPres1.txt, so it loads whatever that file holds at call time, and a format change must be
    ''' made in both readers.
    ''' </summary>
    Public Sub ReadConstrainedDISPData(ByVal crtl As System.Windows.Forms.TextBox)
        Dim i, j, k, n, o, p, t, x, y, ss As Integer

        Dim fileReader As System.IO.StreamReader
        Dim tempstring As String
        Dim rootName As String

        rootName = Application.StartupPath & "\DISPres1.txt"
        fileReader = New System.IO.StreamReader(rootName)

        tempstring = fileReader.ReadLine()  'skip 1

        tempstring = fileReader.ReadLine()

        Try
        constrainedDispErrorCode = Val(tempstring.Substring(0, 8).Trim)
        constrainedDispDQ = Val(tempstring.Substring(8, 12).Trim)

        With crtl
            .Clear()
            .Text = tempstring & vbCrLf
        End With

        '***************
        tempstring = fileReader.ReadLine()
        ReDim constrainedDispSwaps(0 To cfg("numBaseFactors").Value - 1)
        For j = 0 To cfg("numBaseFactors").Value - 1
            constrainedDispSwaps(j) = Val(tempstring.Substring(j * 5, 5).Trim)
        Next
        crtl.Text = crtl.Text & tempstring & vbCrLf
        '***************
        tempstring = fileReader.ReadLine()
        crtl.Text = crtl.Text & tempstring & vbCrLf

        '***************
        tempstring = fileReader.ReadLine()
        crtl.Text = crtl.Text & tempstring & vbCrLf

        '***************
        tempstring = fileReader.ReadLine()
        crtl.Text = crtl.Text & tempstring & vbCrLf

        ReDim constrainedDISP(0 To 0)
        ReDim constrainedDISP(0).fifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim constrainedDISP(0).ninetyfifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim constrainedDISP(0).fifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim constrainedDISP(0).ninetyfifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)

        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine()

        For k = 0 To numModSpecies - 1 'for 5% max results

            tempstring = fileReader.ReadLine()
            For n = 0 To cfg("numBaseFactors").Value - 1

                constrainedDISP(0).fifthPercentile(k, n) = CDbl(tempstring.Substring(n * 14, 14))
            Next n
        Next k
        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine() ' should say 95th max percent

        For o = 0 To numModSpecies - 1 'for 95% max results
            tempstring = fileReader.ReadLine()
            For p = 0 To cfg("numBaseFactors").Value - 1
                constrainedDISP(0).ninetyfifthPercentile(o, p) = CDbl(tempstring.Substring(p * 14, 14))
            Next 'base factor
        Next 'species

        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine() ' should say 5th minimum percent

        For t = 0 To numModSpecies - 1 'for 5% max results
            tempstring = fileReader.ReadLine()
            For x = 0 To cfg("numBaseFactors").Value - 1
                ' The percent tables switch to 10-column fields here as well.
                constrainedDISP(0).fifthPercentilePercent(t, x) = CDbl(tempstring.Substring(x * 10, 10))
            Next x
        Next t
        '***************
        tempstring = fileReader.ReadLine()
        tempstring = fileReader.ReadLine() ' should say 95th max percent

        For y = 0 To numModSpecies - 1 'for 95% max results
            tempstring = fileReader.ReadLine()
            For ss = 0 To cfg("numBaseFactors").Value - 1
                constrainedDISP(0).ninetyfifthPercentilePercent(y, ss) = CDbl(tempstring.Substring(ss * 10, 10))
            Next 'base factor
        Next 'species


        Finally
            fileReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads BSDISPres1.txt into bsDisp and writes the header lines into Main.txtBaseBSDISPSummary.
    ''' Elements 1 onward each hold one bootstrap case read from the file. Element 0 is never read
    ''' from the file; it receives the cross-case percentiles computed at the end.
    ''' </summary>
    Public Sub ReadBSDISPData()
        Dim numBootCases As Integer
        Dim i, j, k, n, o, p, t, x, y, ss As Integer

        Dim fileReader As System.IO.StreamReader

        fileReader = New System.IO.StreamReader(Application.StartupPath & "\BSDISPres1.txt")

        Dim tempstring As String
        Main.txtBaseBSDISPSummary.Clear()
        tempstring = fileReader.ReadLine
        ' The summary line holds 9-column fields at offsets 0, 10, 20 and 30, with one gap column
        ' between them; the last field runs to the end of the line.
        bsDispNumCases = Val(tempstring.Substring(0, 9).Trim)
        bsDispDQ = Val(tempstring.Substring(10, 9).Trim)
        bsDispNumDQ = Val(tempstring.Substring(20, 9).Trim)
        bsDispNumSwapsBF = Val(tempstring.Substring(30, 9).Trim)
        bsDispNumSwapsD = Val(tempstring.Substring(40).Trim)
        Main.txtBaseBSDISPSummary.Text = tempstring & vbCrLf

        ' The case count is parsed again from the first 10 columns, which covers the same 9-column
        ' field plus the gap column after it.
        numBootCases = Val(tempstring.Substring(0, 10).Trim)

        ' With fewer than 3 cases, each percentile series below would have fewer than 2 values.
        ' The reader is closed before the early return, and bsDisp is left untouched with its
        ' previous contents.
        If numBootCases < 3 Then
            MsgBox("Not enough BS-DISP runs.  Try running more bootstraps.", MsgBoxStyle.Information, "IXDEZO PMF")
            neverMind = True
            fileReader.Close()
            Exit Sub
        End If

        '***************
        tempstring = fileReader.ReadLine()

        ' Per-factor swap counts use the same 5-column layout as the DISP readers.
        ReDim bsDispSwaps(0 To cfg("numBaseFactors").Value - 1)
        For j = 0 To cfg("numBaseFactors").Value - 1
            bsDispSwaps(j) = Val(tempstring.Substring(j * 5, 5).Trim)
        Next

        Main.txtBaseBSDISPSummary.Text = Main.txtBaseBSDISPSummary.Text & tempstring & vbCrLf
        '***************
        tempstring = fileReader.ReadLine()
        Main.txtBaseBSDISPSummary.Text = Main.txtBaseBSDISPSummary.Text & tempstring & vbCrLf

        '***************
        tempstring = fileReader.ReadLine() ' 0 swaps..
        Main.txtBaseBSDISPSummary.Text = Main.txtBaseBSDISPSummary.Text & tempstring & vbCrLf

        '***************
        tempstring = fileReader.ReadLine() ' blank
        Main.txtBaseBSDISPSummary.Text = Main.txtBaseBSDISPSummary.Text & tempstring & vbCrLf

        '*****************************
        tempstring = fileReader.ReadLine() ' blank

        ' Index 0 is for the summary and indexes 1 to numBootCases-1 are for the cases, so the
        ' file must hold numBootCases-1 case blocks after the skipped tables.
        ReDim bsDisp(0 To numBootCases - 1)

        ' Skips four tables of numModSpecies rows, each followed by two lines; with 20 species
        ' that is 4 × 22 = 88 lines. The final two reads also consume the heading of the first
        ' case's table, so the case loop starts on a data row.
        For n = 1 To 4
            For o = 0 To numModSpecies - 1
                tempstring = fileReader.ReadLine()  'species                    Factor 1         Factor 2         Factor 3         Factor 4

            Next 'base factor
            tempstring = fileReader.ReadLine()  'blank
            tempstring = fileReader.ReadLine()  'should say 95th maximum percent

        Next n
        For p = 1 To numBootCases - 1
            ReDim bsDisp(p).fifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
            ReDim bsDisp(p).ninetyfifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)

            ReDim bsDisp(p).fifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
            ReDim bsDisp(p).ninetyfifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)

            ReDim bsDisp(p).baseFactorMatch(0 To cfg("numBaseFactors").Value - 1)

            For i = 0 To numModSpecies - 1
                tempstring = fileReader.ReadLine()
                '1st run match to bs              Factor 1         Factor 2         Factor 3     Factor 4""
                For j = 0 To cfg("numBaseFactors").Value - 1
                    ' Each row begins with a 13-column label, and factor j is read from 13 columns
                    ' starting at 14j+13. Factor 0 is therefore columns 13-25 and factor 1 is
                    ' columns 27-39, skipping one column between fields. All four case tables
                    ' share this layout.
                    bsDisp(p).fifthPercentile(i, j) = CDbl(tempstring.Substring(j * 14 + 13, 13))
                Next

            Next 'base factor
            tempstring = fileReader.ReadLine() ' blank
            tempstring = fileReader.ReadLine() 'should say 95th max percents

            For x = 0 To numModSpecies - 1
                tempstring = fileReader.ReadLine()
                'species                     Factor 1         Factor 2         Factor 3         Factor 4

                For y = 0 To cfg("numBaseFactors").Value - 1
                    bsDisp(p).ninetyfifthPercentile(x, y) = CDbl(tempstring.Substring(y * 14 + 13, 13))
                Next

            Next 'species
            tempstring = fileReader.ReadLine() ' blank
            tempstring = fileReader.ReadLine() ' 5% min %change

            For t = 0 To numModSpecies - 1

                tempstring = fileReader.ReadLine()
                For ss = 0 To cfg("numBaseFactors").Value - 1
                    bsDisp(p).fifthPercentilePercent(t, ss) = CDbl(tempstring.Substring(ss * 14 + 13, 13))
                Next
            Next 'species
            tempstring = fileReader.ReadLine() 'blank
            tempstring = fileReader.ReadLine() 'should say 95th max percent?

            For j = 0 To numModSpecies - 1
                tempstring = fileReader.ReadLine()
                'omit first column, start with 1st base factor  
                For k = 0 To cfg("numBaseFactors").Value - 1
                    bsDisp(p).ninetyfifthPercentilePercent(j, k) = CDbl(tempstring.Substring(k * 14 + 13, 13))

                Next
            Next 'species
            ' These two reads end each case block and consume the heading of the next case's first
            ' table. Each block is therefore 4×numModSpecies+8 lines.
            tempstring = fileReader.ReadLine() ' blank
            tempstring = fileReader.ReadLine()
            '***************
        Next 'bootstrap

        fileReader.Close()

        ReDim bsDisp(0).fifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).twentyfifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).fiftiethPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).seventyfifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).ninetyfifthPercentile(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).fifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).ninetyfifthPercentilePercent(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)
        ReDim bsDisp(0).intervalRatio(0 To numModSpecies - 1, 0 To cfg("numBaseFactors").Value - 1)

        'sort the data and get the percentiles
        For i = 0 To numModSpecies - 1
            ' For each species and factor, the values are gathered across bootstrap indexes 1 and up
            ' and reduced to one percentile each.
            For k = 0 To cfg("numBaseFactors").Value - 1

                ' Gathers one value per case (indexes 1 to numBootCases-1) into a zero-based array
                ' of numBootCases-1 entries; with 5 cases it holds 4 values.
                Dim arrBsData(0 To numBootCases - 2) As Double
                For j = 1 To numBootCases - 1
                    arrBsData(j - 1) = bsDisp(j).ninetyfifthPercentile(i, k)
                Next
                Dim twBsData As Extreme.Statistics.NumericalVariable
                twBsData = New Extreme.Statistics.NumericalVariable(arrBsData)
                ' The summary's 95th value is the 95th percentile, across cases, of each case's
                ' ninetyfifthPercentile. The 5th value below likewise comes from the cases'
                ' fifthPercentile values.
                bsDisp(0).ninetyfifthPercentile(i, k) = twBsData.GetPercentile(95)

                ReDim arrBsData(0 To numBootCases - 2)
                For j = 1 To numBootCases - 1
                    arrBsData(j - 1) = bsDisp(j).fifthPercentile(i, k)
                Next
                Dim fivBsData As Extreme.Statistics.NumericalVariable
                fivBsData = New Extreme.Statistics.NumericalVariable(arrBsData)
                bsDisp(0).fifthPercentile(i, k) = fivBsData.GetPercentile(5)

                ReDim arrBsData(0 To numBootCases - 2)
                For j = 1 To numBootCases - 1
                    arrBsData(j - 1) = bsDisp(j).ninetyfifthPercentilePercent(i, k)
                Next
                Dim ninPvBsData As Extreme.Statistics.NumericalVariable
                ninPvBsData = New Extreme.Statistics.NumericalVariable(arrBsData)
                bsDisp(0).ninetyfifthPercentilePercent(i, k) = ninPvBsData.GetPercentile(95)

                ReDim arrBsData(0 To numBootCases - 2)
                For j = 1 To numBootCases - 1
                    arrBsData(j - 1) = bsDisp(j).fifthPercentilePercent(i, k)
                Next
                Dim fivPvBsData As Extreme.Statistics.NumericalVariable
                fivPvBsData = New Extreme.Statistics.NumericalVariable(arrBsData)
                bsDisp(0).fifthPercentilePercent(i, k) = fivPvBsData.GetPercentile(5)

                ReDim arrBsData(0 To numBootCases - 2)
                For j = 1 To numBootCases - 1
                    arrBsData(j - 1) = bsDisp(j).fifthPercentile(i, k)
                Next
                Dim twfBsData As Extreme.Statistics.NumericalVariable
                twfBsData = New Extreme.Statistics.NumericalVariable(arrBsData)
                ' The 25th percentile is taken over the cases' fifthPercentile values and the 75th
                ' over their ninetyfifthPercentile values, so all four summary percentiles draw on
                ' those two series.
                bsDisp(0).twentyfifthPercentile(i, k) = twfBsData.GetPercentile(25)

                ReDim arrBsData(0 To numBootCases - 2)
                For j = 1 To numBootCases - 1
                    arrBsData(j - 1) = bsDisp(j).ninetyfifthPercentile(i, k)
                Next
                Dim svnBsData As Extreme.Statistics.NumericalVariable
                svnBsData = New Extreme.Statistics.NumericalVariable(arrBsData)
                bsDisp(0).seventyfifthPercentile(i, k) = svnBsData.GetPercentile(75)

                'for each base factor, calculate the interval ratio
                If bsDisp(0).seventyfifthPercentile(i, k) - bsDisp(0).twentyfifthPercentile(i, k) <> 0 Then
                    ' The 5-95 spread divided by the 25-75 spread, made positive: with 95th 12,
                    ' 5th 2, 75th 10 and 25th 4, the ratio is |10/6| ≈ 1.67.
                    bsDisp(0).intervalRatio(i, k) = Math.Abs((bsDisp(0).ninetyfifthPercentile(i, k) - bsDisp(0).fifthPercentile(i, k)) / (bsDisp(0).seventyfifthPercentile(i, k) - bsDisp(0).twentyfifthPercentile(i, k)))
                Else
                    ' -999 marks a zero 25-75 spread, where the ratio is undefined; readers of
                    ' intervalRatio must treat it as a flag, not a ratio.
                    bsDisp(0).intervalRatio(i, k) = -999
                End If
            Next

        Next

    End Sub

#End Region

End Module
