' Reads a delimited uncertainty file into the shared unc and TotalUnc arrays, then summarises and
' displays the input data and the base-run results. A file with more than three lines is read as
' one uncertainty row per sample, matched column by column to the concentration species. A shorter
' file is read as one row of MDL values and one row of percent errors, and the uncertainty of each
' sample is computed from them. CalcInputStats turns con and unc into signal-to-noise and
' percentile figures for each species. UpdateInputDataGrid recomputes those figures, lists them,
' and rebuilds the displacement grids. UpdateBaseRunsGrid loads run results from PMFReport.txt and
' selects the converged run with the lowest robust Q.
Imports System.Globalization
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.IO.Path
Imports System.Windows.Forms.Application
Imports System.Security.Cryptography
Imports Extreme.Statistics
Imports Extreme.Statistics.Tests
Imports Excel = Bytescout.Spreadsheet

Partial Module Module1

#Region "Variables"




#End Region

#Region "Text input files"

    Public Sub ReadUncText(textFilename As String)
        ' Cleared first so it becomes True only when the whole read finishes; every early Exit Sub
        ' and the outer Catch leave it False.
        haveUncData = False
        Dim allFields() As String
        Dim bFields() As String
        Dim line As String
        Dim iLine As Integer
        Dim delims As Char
        Dim abbDates As String
        Dim colIndex() As Integer
        Dim i As Integer
        Dim stopReading As Boolean
        Dim j, n, k As Integer
        Dim haveTabs As Boolean
        Dim haveBars As Boolean
        Dim uncTime As Date
        Dim invariantculture As CultureInfo
        Dim sampleCount
        Dim readError As Boolean
        Dim erfrac() As Double
        Dim mdl() As Double
        Dim dateCheck As String
        Dim wrongDateFormat As String
        Dim unargreed As DialogResult
        Dim unastring() As String
        Dim goodDate As DateTime

        Main.pgbRuns.Value = 0

        iLine = 0



        Dim inReader As StreamReader = Nothing
        Dim inReader2 As StreamReader = Nothing
        Main.Cursor = Cursors.WaitCursor
        Try
            ' Two readers open the same file: inReader2 makes a counting pass, while inReader
            ' keeps its place after the header for the real read.
            inReader = New StreamReader(textFilename)
            inReader2 = New StreamReader(textFilename)

            line = ""

            'Reading in the data by line

            'First line is the header, need to diffentiate between different formats.

            'first read in the header line, and determine whether it is tab, bar or comma delimited.
            If inReader.Peek <> -1 Then
                line = inReader.ReadLine
            Else
                MessageBox.Show("No data found in uncertainty file.")
                inReader.Close()
                inReader2.Close()
                Main.pgbRuns.Value = 0
                Main.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The delimiter is chosen from the header line alone. A tab wins over a bar, and a bar
            ' wins over a comma, so "Date|SO4,NO3" splits on "|".
            delims = Nothing
            If line.Contains(vbTab) Then
                delims = vbTab
            ElseIf line.Contains("|") Then
                delims = "|"
            Else
                delims = ","
            End If

            allFields = line.Split(delims)
            ' colIndex gives the header column of each species in order, and its length is used as
            ' the species count from here on.
            colIndex = GetSpeciesColumnIndex(allFields)


            sampleCount = colIndex.Length

            'Count the Number of Samples in the Uncertainty File
            iLine = 0
            line = ""

            ' inReader2 starts at the header, so iLine counts the header plus every non-blank
            ' line. Counting stops at the first line whose first field is empty, including a fully
            ' empty line.
            While inReader2.Peek <> -1
                line = inReader2.ReadLine
                bFields = line.Split(delims)
                If bFields(0) = "" Then
                    'End of data - adjacent delimiter at the end
                    Exit While
                Else
                    'Count Number of Samples
                    If line.Trim.Length <> 0 Then
                        iLine = iLine + 1
                    End If
                End If


            End While
            inReader2.Close()

            ' With the header counted, more than three lines means per-sample rows. Three or fewer
            ' (header, MDL row, error row) means the old format, so header plus two rows gives
            ' iLine = 3 and takes the Else branch.
            If iLine > 3 Then

                ' The per-sample format needs exactly one uncertainty column per concentration
                ' species.
                If species.Length <> colIndex.Length Then
                    MessageBox.Show("Number of species in uncertainty file do not match the number of species in concentration file.")
                    inReader.Close()
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub

                End If
                ' Names are checked only before the input is analysed and never while loading from
                ' a configuration. The first mismatch asks once, and answering Yes skips checking
                ' the remaining names.
                If Not inputDataAnalyzed Then
                    For i = 0 To colIndex.Length - 1
                        If species(i).name <> allFields(colIndex(i)) AndAlso Not loadingFromConfig Then
                            unargreed = MessageBox.Show("Species names in uncertainty file do not match those in concentration file.  Do you wish to continue?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            If unargreed = Windows.Forms.DialogResult.No Then
                                inReader.Close()
                                Main.pgbRuns.Value = 0
                                Main.Cursor = Cursors.Default
                                Exit Sub
                            Else
                                Exit For
                            End If
                        End If
                    Next i

                End If


                i = 0
                uncTime = Now
                dateCheck = Main.cmbDateFormat.Text

                invariantculture = CultureInfo.InvariantCulture

                ' Rows are filled in file order through uIndex, so row k is taken to belong to the
                ' k-th concentration sample.
                ReDim unc(sampleID.Length - 1, colIndex.Length - 1)
                ReDim TotalUnc(sampleID.Length - 1, colIndex.Length - 1)

                Dim uIndex
                uIndex = 0
                While inReader.Peek <> -1
                    ' i counts data rows already stored; iLine comes from the counting pass, which
                    ' also counted the header.
                    Main.pgbRuns.Value = (i / iLine) * 100D
                    Application.DoEvents()
                    line = inReader.ReadLine

                    ' Lines of four or fewer non-space characters are skipped without using up a
                    ' row of unc or a time in allTimes.
                    If line.Trim.Length > 4 Then
                        'We have a line to process
                        bFields = line.Split(delims)

                        ' An empty first field ends the data here, matching where the counting
                        ' pass stopped.
                        If bFields(0) = "" Then

                            Exit While
                        End If
                        If haveDates Then

                            ' Dates are checked against the concentration file only when rows are
                            ' keyed by date rather than by sample ID.
                            If haveDates And Not haveIDs Then
                                'Parse the date of this line and check that it matches the concentration file

                                If dateCheck = "Automatic" Then
                                    Try
                                        ' Automatic mode tries the current culture unless
                                        ' isEuroFormat is set, and then tries fr-FR (day first).
                                        ' If both fail, uncTime keeps its earlier value and the
                                        ' comparison below reports the mismatch.
                                        If DateTime.TryParse(bFields(dtCol), goodDate) And Not isEuroFormat Then
                                            uncTime = goodDate
                                        ElseIf DateTime.TryParse(bFields(dtCol), System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), Globalization.DateTimeStyles.None, goodDate) Then
                                            uncTime = goodDate
                                        End If

                                    Catch ex As Exception
                                        MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")

                                        Main.pgbRuns.Value = 0
                                        Main.Cursor = Cursors.Default
                                        Exit Sub
                                    End Try
                                Else
                                    'try to set the date to the selected format.

                                    Try

                                        ' An explicit format is applied exactly, with the
                                        ' invariant culture, using the pattern text from the
                                        ' dropdown, for example "MM/dd/yyyy HH:mm".
                                        uncTime = DateTime.ParseExact(bFields(dtCol), dateCheck, invariantculture)
                                    Catch ex As Exception
                                        MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                                        inReader.Close()
                                        Main.pgbRuns.Value = 0
                                        Main.Cursor = Cursors.Default
                                        Exit Sub
                                    End Try
                                End If
                                ' An exact comparison against the i-th concentration time, so any
                                ' difference, even seconds, stops the load.
                                If allTimes(i) <> uncTime Then
                                    MessageBox.Show("Please ensure that Dates/times in uncertainty file match those in concentration file.", "PMFx", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    inReader.Close()
                                    Main.pgbRuns.Value = 0
                                    Main.Cursor = Cursors.Default
                                    Exit Sub
                                End If

                            End If

                        End If  'IF have dates...

                        ' Values are stored in species order through colIndex, so extra file
                        ' columns that are not species are ignored.
                        For j = 0 To colIndex.Length - 1
                            unc(uIndex, j) = bFields(colIndex(j))
                        Next j
                        uIndex += 1
                        i += 1
                    End If

                End While
            Else

                'Old style uncertainty file
                If species.Length <> (colIndex.Length + 1) Then

                    MessageBox.Show("Number of species in uncertainty file do not match those in concentration file.")
                    inReader.Close()
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Unlike the per-sample branch, this check compares header fields by position
                ' rather than through colIndex. It covers colIndex.Length + 1 entries.
                For i = 0 To colIndex.Length


                    If species(i).name <> allFields(i) Then
                        Dim unaResponse As DialogResult
                        unaResponse = MessageBox.Show("Species in uncertainty file do not match those in concentration file.  Do you wish to continue?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If unaResponse = Windows.Forms.DialogResult.No Then
                            inReader.Close()
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        Exit For
                    End If

                Next i

                'Second line is a series of MDL uncertainties specific to each species, and no need for sample ID
                'Each value is in the appropriate unit (i.e. the same as conc)
                'Each value corresponds to the appropriate column

                If inReader.Peek <> -1 Then
                    ' The second line holds one MDL per species, in concentration units and in
                    ' column order.
                    line = inReader.ReadLine
                Else
                    MessageBox.Show("Missing data in uncertainty file.")
                    inReader.Close()
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' Each MDL must be strictly positive; a single zero or negative value aborts the
                ' load.
                unastring = line.Split(delims)
                ReDim mdl(con.GetLength(1))

                For j = 0 To unastring.Length - 1
                    mdl(j) = unastring(j)
                    ' The field is converted to Double on assignment. Text that is not a number
                    ' throws, and the outer Catch reports it as an unrecognised format.
                    If mdl(j) <= 0 Then
                        MessageBox.Show("Zero and negative MDL values are not permitted.  Please check your data file.")
                        inReader.Close()
                        Main.pgbRuns.Value = 0
                        Main.Cursor = Cursors.Default
                        Exit Sub
                    End If

                Next j

                If inReader.Peek <> -1 Then
                    line = inReader.ReadLine
                Else
                    MessageBox.Show("Missing data in uncertainty file.")
                    inReader.Close()
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' The third line holds error fractions in percent, scaled by 0.01 so that 10
                ' becomes 0.10; zero is allowed but a negative value is not.
                unastring = line.Split(delims)

                ReDim erfrac(con.GetLength(1))

                For j = 0 To unastring.Length - 1
                    erfrac(j) = unastring(j) * 0.01
                    If erfrac(j) < 0 Then
                        MessageBox.Show("Negative error fraction values are not permitted.  Please check your data file.")
                        inReader.Close()
                        Main.pgbRuns.Value = 0
                        Main.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next j

                ' Here unc is sized from con, not from sampleID, because every sample gets a
                ' computed value.
                ReDim unc(con.GetLength(0) - 1, con.GetLength(1) - 1)
                For i = 0 To con.GetLength(0) - 1
                    Main.pgbRuns.Value = (i / (con.GetLength(0) - 1)) * 100
                    Application.DoEvents()
                    For j = 0 To con.GetLength(1) - 1
                        ' Uncertainty is sqrt((fraction*conc)^2 + (MDL/2)^2). For example,
                        ' fraction 0.10, conc 4 and MDL 2 give sqrt(0.16 + 1) ≈ 1.077.
                        unc(i, j) = Math.Sqrt(((erfrac(j) * con(i, j)) ^ 2) + ((0.5 * mdl(j)) ^ 2))
                    Next j
                Next

            End If

            inReader.Close()
            haveUncData = True
            ' Arrays are reference types, so TotalUnc now points to the same array as unc rather
            ' than a copy, and the array created by the earlier ReDim is dropped.
            TotalUnc = unc
        Catch mdlerr As Exception
            If inReader IsNot Nothing Then inReader.Close()
            If inReader2 IsNot Nothing Then inReader2.Close()
            MsgBox("Unrecognizable file format, please select another file.", MsgBoxStyle.OkOnly, Application.ProductName)
        End Try

        ' Reached after success, after the Catch, and after the aborts that do not use Exit Sub.
        Main.pgbRuns.Value = 0
        Main.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Computes signal-to-noise and range statistics for each species, using only samples with
    ''' modSample set and mvSample clear. It does nothing until both the concentration and
    ''' uncertainty data are loaded.
    ''' </summary>
    Public Sub CalcInputStats()
        If Not haveConData OrElse Not haveUncData Then
            Exit Sub

        End If
        Dim i, iRun, n, ncount As Integer
        Dim snSum As Double
        Dim bcon() As Double
        Dim bunc() As Double

        ' Setup Extreme.Statistics variables


        Dim eCon As NumericalVariable
        Dim eUnc As NumericalVariable

        Main.BringToFront()
        Main.pgbRuns.Style = ProgressBarStyle.Marquee
        numModTimes = 0
        ' numModTimes is the largest number of samples any species can contribute, so it sizes the
        ' buffers below.
        For i = 0 To allTimes.Length - 1
            If modSample(i) And Not mvSample(i) Then
                numModTimes += 1
            End If
        Next i

        For iRun = 0 To species.Length - 1
            Application.DoEvents()
            snSum = 0
            ncount = 0

            For n = 0 To allTimes.Length - 1
                If modSample(n) And Not mvSample(n) Then
                    ' A sample is left out for this species when either its concentration or its
                    ' uncertainty equals missingValue.
                    If con(n, iRun) = missingValue Or unc(n, iRun) = missingValue Then
                        'don't process the snr if concentration or uncertainty are at missing_value
                    Else
                        ' Each sample adds at most 10. For con = 30 and unc = 2, 30 >= 22 adds 10;
                        ' for con = 5 and unc = 2 it adds (5 - 2)/2 = 1.5; con <= unc adds 0.
                        If (con(n, iRun) >= 11 * unc(n, iRun)) Then
                            snSum = snSum + 10
                        ElseIf (con(n, iRun) > unc(n, iRun)) Then
                            snSum = snSum + (con(n, iRun) - unc(n, iRun)) / unc(n, iRun)
                        ElseIf (con(n, iRun) <= unc(n, iRun)) Then
                            snSum = snSum + 0
                        End If
                        ncount += 1
                    End If 'concentration or uncentainty are at missing_values

                End If ' If modSample
            Next n
            ' This is the mean contribution over the counted samples. If none were counted, 0/0 in
            ' Double arithmetic gives NaN.
            species(iRun).snRatio = snSum / ncount
            ReDim bcon(numModTimes - 1)
            ReDim bunc(numModTimes - 1)
            n = 0
            species(iRun).n = 0
            ' A second pass copies the same non-missing samples into the buffers. species.n counts
            ' only those whose mv flag is False for this species.
            For i = 0 To allTimes.Length - 1

                If (modSample(i) And Not mvSample(i)) Then
                    If con(i, iRun) = missingValue Or unc(i, iRun) = missingValue Then
                    Else
                        bcon(n) = con(i, iRun)
                        bunc(n) = unc(i, iRun)
                        n = n + 1
                        If mv(i, iRun) = False Then
                            species(iRun).n += 1
                        End If
                    End If
                End If
            Next i

            ' The buffers are trimmed to the values actually copied; with n = 0 they become empty,
            ' and the Else branch below runs.
            ReDim Preserve bcon(n - 1)
            ReDim Preserve bunc(n - 1)
            If n > 0 Then


                eCon = New NumericalVariable(bcon)
                eUnc = New NumericalVariable(bunc)
                ' Percentiles, minimum and maximum come from the Extreme.Statistics
                ' NumericalVariable built on the trimmed buffers.
                species(iRun).con25th = Stats.Percentile(eCon, 25)
                species(iRun).con50th = Stats.Percentile(eCon, 50)
                species(iRun).con75th = Stats.Percentile(eCon, 75)
                species(iRun).conMin = Stats.Min(eCon)
                species(iRun).conMax = Stats.Max(eCon)
                species(iRun).uncMin = Stats.Min(eUnc)
                species(iRun).uncMax = Stats.Max(eUnc)


            Else
                ' A species with no usable samples gets missingValue in every summary field
                ' instead of statistics.
                species(iRun).con25th = missingValue
                species(iRun).con50th = missingValue
                species(iRun).con75th = missingValue
                species(iRun).conMin = missingValue
                species(iRun).conMax = missingValue
                species(iRun).uncMin = missingValue
                species(iRun).uncMax = missingValue
            End If

        Next iRun
        Main.pgbRuns.Style = ProgressBarStyle.Blocks

    End Sub
    ''' <summary>
    ''' Rebuilds the input-data grid from freshly computed statistics. It keeps the user's sort and
    ''' reselects the current species, then refreshes the displacement grids that match runType.
    ''' </summary>
    Public Sub UpdateInputDataGrid()
        Dim cat As String
        Dim ssRow As DataGridViewRow
        Dim mySortColumn As Integer = -1
        Dim mySortOrder As SortOrder = SortOrder.Ascending
        Dim i As Integer
        Dim newRow As String()
        Dim newIndx As Integer

        Main.BringToFront()
        CalcInputStats()

        ' neverMind stays True while the grid is cleared and refilled, and it is reset on both
        ' exit paths.
        neverMind = True
        ' The sort column and order are saved before Rows.Clear so they can be applied again after
        ' the refill.
        If Not IsNothing(Main.dgvInputData.SortedColumn) Then
            mySortColumn = Main.dgvInputData.SortedColumn.Index
            mySortOrder = Main.dgvInputData.SortOrder
        End If
        Main.dgvInputData.Rows.Clear()

        If Not haveConData OrElse Not haveUncData Then
            neverMind = False
            Exit Sub

        Else


            cat = ""

            For i = 0 To species.Length - 1

                ' Category codes 0, 1 and 2 map to Strong, Weak and Bad. cat is not reset inside
                ' the loop, so any other code repeats the previous species' label.
                Select Case species(i).category
                    Case 0
                        cat = "Strong"
                    Case 1
                        cat = "Weak"
                    Case 2
                        cat = "Bad"
                End Select

                ' Percent columns divide by totalAllTimes.Length and use the P2 format, which
                ' multiplies by 100, so n = 45 of 50 shows "90.00 %". Bad species always show 0.
                newRow = {species(i).name, cat, String.Format("{0,9:F1}", species(i).snRatio), String.Format("{0,9:F5}", species(i).conMin), String.Format("{0,9:F5}", species(i).con25th), String.Format("{0,9:F5}", species(i).con50th), String.Format("{0,9:F5}", species(i).con75th), String.Format("{0,9:F5}", species(i).conMax), String.Format("{0,9:P2}", IIf(cat = "Bad", 0, (species(i).n / totalAllTimes.Length))), String.Format("{0,9:P2}", species(i).nm / totalAllTimes.Length)}
                Main.dgvInputData.Rows.Add(newRow)


            Next i
            'Preserve last column sorting
            If mySortColumn > -1 Then
                ' The saved order is inverted before Sort is called with the saved column.
                If mySortOrder = SortOrder.Descending Then
                    mySortOrder = SortOrder.Ascending
                Else
                    mySortOrder = SortOrder.Descending
                End If
                Main.dgvInputData.Sort(Main.dgvInputData.Columns(mySortColumn), mySortOrder)
            End If
            neverMind = False

            ' The row for currentSpeciesName is reselected. The grid scrolls to that row only when
            ' it lies past the sixteenth row; otherwise it returns to the top.
            If Not IsNothing(currentSpeciesName) Then
                newIndx = 0
                For Each ssRow In Main.dgvInputData.Rows
                    If ssRow.Cells(0).Value = currentSpeciesName Then
                        ssRow.Selected = True
                        If newIndx > 15 Then
                            Main.dgvInputData.FirstDisplayedScrollingRowIndex = newIndx
                        Else
                            If Main.dgvInputData.FirstDisplayedScrollingRowIndex <> -1 Then
                                Main.dgvInputData.FirstDisplayedScrollingRowIndex = 0
                            End If
                        End If

                        Exit For

                    End If
                    newIndx += 1
                Next ssRow
            End If
            ' Base runs refresh both displacement grids, bootstrap runs refresh only the base
            ' grid, and constrained bootstrap runs refresh only the constrained grid.
            If runType = rnType.Base Then
                UpdateBaseDISPSpeciesGrid()
                UpdateConstrainedDISPSpeciesGrid()
            ElseIf runType = rnType.Boot Then
                UpdateBaseDISPSpeciesGrid()
            ElseIf runType = rnType.ConstrainedBoot Then
                UpdateConstrainedDISPSpeciesGrid()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the base displacement grid and sets baseDisplacement to False for every species, so
    ''' it clears all earlier selections.
    ''' </summary>
    Public Sub UpdateBaseDISPSpeciesGrid()
        Dim indx As Integer
        Dim cat As String
        Dim newRow As String()

        Main.dgvBaseBSDISP.Rows.Clear()
        cat = ""
        For indx = 0 To species.Length - 1

            species(indx).baseDisplacement = False

            Select Case species(indx).category
                Case 0
                    cat = "Strong"
                Case 1
                    cat = "Weak"
                Case 2
                    cat = "Bad"
            End Select

            newRow = {species(indx).baseDisplacement, species(indx).name, cat, String.Format("{0,9:F1}", species(indx).snRatio)}
            Main.dgvBaseBSDISP.Rows.Add(newRow)

        Next indx

    End Sub
    ''' <summary>
    ''' Same as the base version, but for the constrained grid; it clears constrainedDisplacement on
    ''' every species.
    ''' </summary>
    Public Sub UpdateConstrainedDISPSpeciesGrid()
        Dim indx As Integer
        Dim cat As String
        Dim newRow As String()

        Main.dgvConstrainedBSDISP.Rows.Clear()
        cat = ""
        For indx = 0 To species.Length - 1

            species(indx).constrainedDisplacement = False

            Select Case species(indx).category
                Case 0
                    cat = "Strong"
                Case 1
                    cat = "Weak"
                Case 2
                    cat = "Bad"
            End Select

            newRow = {species(indx).constrainedDisplacement, species(indx).name, cat, String.Format("{0,9:F1}", species(indx).snRatio)}
            Main.dgvConstrainedBSDISP.Rows.Add(newRow)

        Next indx

    End Sub
    ''' <summary>
    ''' Reads one base run per line from PMFReport.txt in the startup folder, fills the grid, stores
    ''' each run's results in base, and picks the current run.
    ''' </summary>
    Public Sub UpdateBaseRunsGrid()

        Dim newRow As String()
        Dim value As String
        Dim values() As String
        Dim rCount As Integer
        Dim minq As Single
        Dim conv As String

        neverMind = True

        Dim runs As StreamReader = New StreamReader(System.Windows.Forms.Application.StartupPath & "\PMFReport.txt")

        Main.dgvBaseRuns.Rows.Clear()
        Application.DoEvents()

        value = ""
        Dim delimiters = New String() {" "}
        conv = ""
        rCount = 0
        ' minq starts high so the first converged run always becomes the best; runs that did not
        ' converge are never chosen.
        minq = 9999999
        Do While runs.Peek <> -1
            value = runs.ReadLine
            ' Lines starting with "/" are skipped and do not advance rCount, so rCount stays in
            ' step with base and the grid rows.
            If value.StartsWith("/") Then
                Continue Do
            End If
            ' Fields are separated by runs of spaces. Field 0 is the run number, 1 the step count,
            ' 2 the robust Q, 5 the true Q, and 9 a code where 4 means converged.
            values = value.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
            If Val(values(9)) = 4 Then
                conv = "Yes"
                base(rCount).converged = True
            Else
                conv = "No"
                base(rCount).converged = False
            End If
            'Changed column to q(robust) from q(total)
            newRow = {values(0), String.Format("{0:F1}", Val(values(2))), String.Format("{0:F1}", Val(values(5))), conv}

            Main.dgvBaseRuns.Rows.Add(newRow)
            ' Each new lower robust Q among converged runs selects its row in both dgvBaseRuns and
            ' dgvFactorNames and records its run number.
            If conv = "Yes" AndAlso Val(values(2)) < minq Then

                minQrobustRun = Val(values(0))
                minq = Val(values(2))
                Main.dgvBaseRuns.Rows(rCount).Selected = True
                Main.dgvFactorNames.Rows(rCount).Selected = True
                Main.dgvFactorNames.FirstDisplayedScrollingRowIndex = rCount
            End If
            base(rCount).qRobust = Val(values(2))
            base(rCount).qTrue = Val(values(5))
            base(rCount).numSteps = Val(values(1))
            rCount = rCount + 1
        Loop

        Main.dgvBaseRuns.ScrollBars = ScrollBars.None
        Main.dgvBaseRuns.ScrollBars = ScrollBars.Vertical
        Main.dgvBaseRuns.Update()
        Main.dgvBaseRuns.Refresh()

        Application.DoEvents()

        ' The row to scroll to is the best run's number minus 1, and the grid scrolls there only
        ' when that number is above 12.
        If minQrobustRun > 12 Then
            Main.dgvBaseRuns.FirstDisplayedScrollingRowIndex = minQrobustRun - 1
        Else
            If Main.dgvBaseRuns.FirstDisplayedScrollingRowIndex <> -1 Then
                Main.dgvBaseRuns.FirstDisplayedScrollingRowIndex = 0
            End If
        End If

        ' currentRun comes from the first column of the first selected row and is copied to the
        ' bootstrap, Fpeak and constrained text boxes.
        currentRun = Main.dgvBaseRuns(0, Main.dgvBaseRuns.SelectedRows.Item(0).Index).Value
        Main.txtSelectedBootstrapBaseRun.Text = currentRun.ToString
        Main.txtSelectedFpeakBaseRun.Text = currentRun.ToString
        Main.txtSelectedConstrainedBaseRun.Text = currentRun.ToString
        runs.Close()
        neverMind = False

    End Sub
#End Region

End Module
