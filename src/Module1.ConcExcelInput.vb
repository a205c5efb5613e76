' Loads a concentration worksheet from an Excel workbook into the module's shared arrays and
' flags. ReadConExcel picks a worksheet, finds the data extent, detects the date and ID columns
' and any units row, and then fills the per-sample and per-species arrays row by row. Any
' validation failure shows a message, resets the progress bar and cursor, and returns with
' haveConData still False. When FirstLoad is True the worksheet is chosen and the dropdowns are
' refilled; otherwise the earlier selectedConWorksheet is reused. A successful load sets
' haveConData and points the total* arrays at the freshly read data.
Imports System.IO
Imports System.Data.OleDb
Imports System.Configuration

Partial Module Module1

    ''' <summary>
    ''' Reads the specified concentration Excel file
    ''' </summary>
    Public Sub ReadConExcel(ByVal excelFilename As String, ByVal FirstLoad As Boolean)

        ' Every result flag is cleared before anything is read, so a load that exits early never
        ' leaves results from earlier data marked as available.
        haveConData = False
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        Dim dateFmt As String = Main.cmbDateFormat.Text
        Dim ic As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

        Main.pgbRuns.Value = 0
        Main.Cursor = Cursors.WaitCursor

        Dim q As Integer

        Dim spreadsheet As New Bytescout.Spreadsheet.Spreadsheet()
        spreadsheet.RegistrationName = "licensee@company.example"
        spreadsheet.RegistrationKey = "YOUR-REGISTRATION-KEY"

        ' A load failure is caught here and only reported on the first load; the check below then
        ' catches the missing or empty workbook and exits.
        Try
            spreadsheet.LoadFromFile(excelFilename)
        Catch ex As Exception
            If FirstLoad Then MsgBox("Unrecognizable file format, please select another file.", MsgBoxStyle.OkOnly, Application.ProductName)
        End Try
        If IsNothing(spreadsheet.Workbook) OrElse spreadsheet.Workbook.Worksheets.Count = 0 Then
            MessageBox.Show("No worksheets were found.  Please check your workbook.")
            Main.pgbRuns.Value = 0
            Main.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim sheetIndex As Integer = 0
        Dim foundSheet As Integer = -1
        ' One name slot is kept per worksheet so the dialog below can list them all and the chosen
        ' name can be written back to the config.
        Dim sheetNames(spreadsheet.Workbook.Worksheets.Count - 1) As String
        For sheetIndex = 0 To spreadsheet.Workbook.Worksheets.Count - 1
            sheetNames(sheetIndex) = spreadsheet.Workbook.Worksheets(sheetIndex).Name
            ' A workbook with one sheet is taken as is; otherwise the sheet whose name matches the
            ' stored "concSheet" setting is chosen.
            If spreadsheet.Workbook.Worksheets.Count = 1 OrElse cfg("concSheet").Value = sheetNames(sheetIndex) Then
                foundSheet = sheetIndex
                Exit For
            End If
        Next
        If FirstLoad Then
            ' sheetIndex equals the sheet count only when the loop ran to the end without a match,
            ' and a value above 1 means there were several sheets to choose from.
            If foundSheet = -1 AndAlso sheetIndex > 1 AndAlso sheetIndex = spreadsheet.Workbook.Worksheets.Count Then
                SelectWorksheet.Text = "Select Concentration Worksheet"
                SelectWorksheet.lstList.Items.Clear()
                For q = 0 To sheetNames.Length - 1
                    ' Names are shown with "$" removed, while sheetNames keeps the full names for
                    ' the lookup at the end of this block.
                    SelectWorksheet.lstList.Items.Add(sheetNames(q).Replace("$", ""))
                Next
                SelectWorksheet.lstList.SelectedIndex = 0
                If SelectWorksheet.ShowDialog(Main) = Windows.Forms.DialogResult.Cancel Then
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
                q = SelectWorksheet.lstList.SelectedIndex
                If q = -1 Then
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                q = foundSheet
            End If

            If spreadsheet.Workbook.Worksheets.Count = 1 AndAlso q = 1 Then q = 0
            selectedConWorksheet = q
        End If
        ' On a reload (FirstLoad False) selectedConWorksheet still holds the earlier choice, so
        ' the same sheet is read again and its name is stored back in the config.
        cfg("concSheet").Value = sheetNames(selectedConWorksheet)
        Main.lblConcWorksheetName.Text = "Concentration Worksheet:  " + cfg("concSheet").Value
        Main.lblConcWorksheetName.Visible = True

        Dim xlWorksheet As Bytescout.Spreadsheet.Worksheet
        xlWorksheet = spreadsheet.Workbook.Worksheets(selectedConWorksheet)

        If FirstLoad Then PopulateDropDownsFromExcel(xlWorksheet)

        Dim xlRow As Integer
        Dim xlCol As Integer
        Dim i As Integer = 0
        Dim j As Integer = 0


        Dim lastCol As Integer = 0
        ' lastCol becomes the rightmost column with a non-empty header in row 0, so empty headers
        ' between named columns do not cut the range short.
        For xlCol = 0 To xlWorksheet.UsedRangeColumnMax
            Dim objSearchValue As String = xlWorksheet.Cell(0, xlCol).ValueAsString.Trim
            If objSearchValue.Length > 0 Then lastCol = xlCol
        Next

        Dim lastRow As Integer = 0
        ' Row 0 holds the headers; lastRow is the last row before the first empty cell in column
        ' 0. For example, if rows 1 to 12 are filled and row 13 is empty, lastRow is 12 and later
        ' rows are ignored.
        For xlRow = 1 To xlWorksheet.UsedRangeRowMax
            Dim objSearchValue As String = xlWorksheet.Cell(xlRow, 0).ValueAsString.Trim
            If objSearchValue.Length = 0 Then Exit For
            lastRow = xlRow
        Next


        '''''''''''''''''''''''
        'Read in header names
        '''''''''''''''''''''''

        haveDates = False
        haveIDs = False
        isEuroFormat = False

        Dim headerCol As Object = 0
        Dim headerValues(lastCol) As String

        ' See if dates exist
        For headerCol = 0 To lastCol
            ' Row index 2 is sampled for every column because it is a data row whether or not row
            ' 1 holds units.
            headerValues(headerCol) = xlWorksheet.Cell(2, headerCol).ValueAsString
            ' In automatic mode a non-numeric cell containing "/" or "-" is tried first with the
            ' current culture and then with fr-FR, which reads day before month; only a fr-FR
            ' match sets isEuroFormat. If several columns qualify, the last one becomes dtCol.
            If dateFmt = "Automatic" Then
                If Not IsNumeric(xlWorksheet.Cell(2, headerCol).ValueAsString) Then
                    If xlWorksheet.Cell(2, headerCol).ValueAsString.Contains("/") Or xlWorksheet.Cell(2, headerCol).ValueAsString.Contains("-") Then
                        Dim tmpDate As Date
                        If Date.TryParse(xlWorksheet.Cell(2, headerCol).ValueAsString, tmpDate) Then
                            dtCol = headerCol
                            haveDates = True
                        ElseIf Date.TryParse(xlWorksheet.Cell(2, headerCol).ValueAsString, System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), Globalization.DateTimeStyles.None, tmpDate) Then
                            dtCol = headerCol
                            haveDates = True
                            isEuroFormat = True
                        End If

                    End If
                End If
            Else
                Try
                    If Not IsNumeric(xlWorksheet.Cell(2, headerCol).ValueAsString) Then
                        If xlWorksheet.Cell(2, headerCol).ValueAsString.Contains("/") Or xlWorksheet.Cell(2, headerCol).ValueAsString.Contains("-") Then
                            Dim tmpDate As Date
                            ' With an explicit format the cell must match dateFmt exactly under
                            ' the invariant culture; any mismatch throws and ends the load.
                            tmpDate = DateTime.ParseExact(xlWorksheet.Cell(2, headerCol).ValueAsString, dateFmt, ic)
                            dtCol = headerCol
                            haveDates = True
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Cannot read the date field.  Please check your date format.")
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End Try
            End If
        Next


        ' Now, if there are dates, see if there's also date, it has IDs
        For headerCol = 0 To lastCol
            If haveDates Then
                If Not IsNumeric(xlWorksheet.Cell(2, headerCol).ValueAsString) And headerCol <> dtCol Then
                    idCol = headerCol
                    haveIDs = True

                End If
            Else
                ' no dates, so any column which has a label which is not a number
                ' is assumed to be an ID
                If Not IsNumeric(xlWorksheet.Cell(2, headerCol).ValueAsString) Then
                    idCol = headerCol
                    haveIDs = True

                End If
            End If

        Next

        ' Allow users to select the date or site columns if there are any in the spreadsheet 
        If Not Main.DateTimeComboBox.SelectedIndex = -1 Then
            dtCol = Main.DateTimeComboBox.SelectedIndex
            haveDates = True
        End If
        If Not Main.SiteComboBox.SelectedIndex = -1 Then
            idCol = Main.SiteComboBox.SelectedIndex
            haveIDs = True
        End If

        If haveDates Then
            Main.DateTimeComboBox.SelectedIndex = dtCol
        Else
            Main.DateTimeComboBox.SelectedIndex = -1
            Main.DateTimeComboBox.Text = String.Empty
            ' With no date column the date dropdown is cleared and disabled. It is enabled again
            ' only after a successful load.
            Main.DateTimeComboBox.Enabled = False
        End If
        If haveIDs Then
            Main.SiteComboBox.SelectedIndex = idCol
        Else
            Main.SiteComboBox.SelectedIndex = -1
            Main.SiteComboBox.Text = String.Empty

        End If


        '''''''''''''''''''''''''''
        'Create array of pollutant names and get array lengths
        '''''''''''''''''''''''''''

        speciesColumnArray = GetSpeciesColumnIndex(headerValues)
        Dim m = speciesColumnArray.Length
        ReDim species(m - 1)

        ' Get Data Record Type by sampling the values in the date column if it's been detected.

        If haveDates Then
            ' Every data row in the date column is checked, and one value that parses only under
            ' fr-FR is enough to make the reading loop below prefer the day-first culture for all
            ' rows.
            For xlRow = 1 To lastRow
                Dim tmpdate As Date

                If Date.TryParse(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, tmpdate) Then

                ElseIf Date.TryParse(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), Globalization.DateTimeStyles.None, tmpdate) Then
                    isEuroFormat = True
                End If

            Next

        End If

        For j = 0 To speciesColumnArray.Length - 1
            If xlWorksheet.Cell(0, j).ValueAsString.Trim.Length > 0 Then
                ' Species names come from the header row at each species column, with "#" replaced
                ' by ".".
                species(j).name = xlWorksheet.Cell(0, speciesColumnArray(j)).ValueAsString.Replace("#", ".")
                lastCol = j
            End If
        Next

        '''''''''''''''''''''''''''
        'Read in concentrations and sampleIDs
        '''''''''''''''''''''''''''

        i = 0
        numModTimes = 0
        haveTimes = False
        unorderedDates = False
        duplicateDates = False
        haveUnits = False
        ' The string is converted to a Date implicitly, so the first sample's date is compared
        ' against 1 January 1900 in the ordering check.
        Dim prevDate As Date = "1/1/1900"
        Dim foundMV As Boolean = False
        Dim foundBlank As Boolean = False

        Main.pgbRuns.Value = 0

        For xlRow = 1 To lastRow
            If xlWorksheet.Cell(xlRow, 0).ValueAsString.Trim = "" Then Exit For
            ' Progress is the share of rows read: for example, row 5 of 20 sets 25.
            Main.pgbRuns.Value = xlRow / lastRow * 100

            ' The first row is treated as a units row when its first three cells are all
            ' non-numeric. One slot is then dropped from every sample array: with lastRow = 10,
            ' rows 2 to 10 give 9 samples, at indices 0 to 8.
            If (i = 0 AndAlso Not IsNumeric(xlWorksheet.Cell(xlRow, 0).ValueAsString) AndAlso Not IsNumeric(xlWorksheet.Cell(xlRow, 1).ValueAsString) AndAlso Not IsNumeric(xlWorksheet.Cell(xlRow, 2).ValueAsString)) Then

                haveUnits = True

                ReDim allTimes(lastRow - 2)
                ReDim modSample(lastRow - 2)
                ReDim mvSample(lastRow - 2)
                ReDim sampleID(lastRow - 2)
                ReDim sampleDT(lastRow - 2)
                ReDim sampleIDDT(lastRow - 2)
                ReDim selSample(lastRow - 2)

                ReDim con(lastRow - 2, speciesColumnArray.Length - 1)
                ReDim mv(lastRow - 2, speciesColumnArray.Length - 1)

                For k As Integer = 0 To speciesColumnArray.Length - 1
                    ' The units row supplies each species' units from the same columns as the
                    ' species names.
                    species(k).units = xlWorksheet.Cell(xlRow, speciesColumnArray(k)).ValueAsString
                Next

                ReDim totalAllTimes(allTimes.Length - 1)
                ReDim totalModSample(modSample.Length - 1)
                ReDim totalMvSample(mvSample.Length - 1)
                ReDim totalSampleID(sampleID.Length - 1)
                ReDim totalSampleDT(sampleDT.Length - 1)
                ReDim totalSampleIDDT(sampleIDDT.Length - 1)
                ReDim totalSelSample(selSample.Length - 1)

                ReDim TotalCon(lastRow - 1, speciesColumnArray.Length - 1)
            ElseIf (i = 0 And haveUnits = False) Then
                haveUnits = False

                ReDim allTimes(lastRow - 1)
                ReDim modSample(lastRow - 1)
                ReDim mvSample(lastRow - 1)
                ReDim sampleID(lastRow - 1)
                ReDim sampleDT(lastRow - 1)
                ReDim sampleIDDT(lastRow - 1)
                ReDim selSample(lastRow - 1)

                ReDim con(lastRow - 1, speciesColumnArray.Length - 1)
                ReDim mv(lastRow - 1, speciesColumnArray.Length - 1)

                ReDim totalAllTimes(allTimes.Length - 1)
                ReDim totalModSample(modSample.Length - 1)
                ReDim totalMvSample(mvSample.Length - 1)
                ReDim totalSampleID(sampleID.Length - 1)
                ReDim totalSampleDT(sampleDT.Length - 1)
                ReDim totalSampleIDDT(sampleIDDT.Length - 1)
                ReDim totalSelSample(selSample.Length - 1)

                ReDim TotalCon(lastRow - 1, speciesColumnArray.Length - 1)
            End If

            ' The units row itself is skipped: it falls to the Else branch, which sets foundBlank.
            ' From then on foundBlank lets later rows through even while i is still 0.
            If (Not (i = 0 And haveUnits = True)) Or (foundBlank = True) Then

                If haveIDs And haveDates Then
                    sampleID(i) = xlWorksheet.Cell(xlRow, idCol).ValueAsString
                    If dateFmt = "Automatic" Then
                        Try
                            Dim parsedDate As Date
                            ' Once isEuroFormat is set the current-culture parse result is
                            ' ignored, so an ambiguous value such as 03/04 is read day-first for
                            ' every row.
                            If Date.TryParse(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, parsedDate) And Not isEuroFormat Then
                                sampleDT(i) = parsedDate
                            ElseIf Date.TryParse(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), Globalization.DateTimeStyles.None, parsedDate) Then
                                sampleDT(i) = parsedDate
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End Try
                    Else
                        Try
                            sampleDT(i) = DateTime.ParseExact(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, dateFmt, ic)
                        Catch ex As Exception
                            MessageBox.Show("Cannot read the date field.  Please check your date format.")
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End Try
                    End If

                    ' Any non-zero time of day counts as a time, so a value such as 00:30 is
                    ' labelled with its time.
                    If sampleDT(i).TimeOfDay <> TimeSpan.Zero Then
                        haveTimes = True
                        sampleIDDT(i) = sampleID(i) + " - " +
                            Format(sampleDT(i), dateFormat + " " + timeFormat)
                    Else
                        sampleIDDT(i) = sampleID(i) + " - " +
                            Format(sampleDT(i), dateFormat)
                    End If
                ElseIf haveIDs Then
                    sampleID(i) = xlWorksheet.Cell(xlRow, idCol).ValueAsString
                Else

                    ' With no ID column, samples get generated IDs ID1, ID2, and so on, in row
                    ' order.
                    sampleID(i) = "ID" + (i + 1).ToString
                End If

                If haveDates And Not haveIDs Then
                    If dateFmt = "Automatic" Then
                        Try
                            Dim parsedTime As Date
                            If Date.TryParse(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, parsedTime) Then
                                allTimes(i) = parsedTime
                            ElseIf Date.TryParse(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), Globalization.DateTimeStyles.None, parsedTime) Then
                                allTimes(i) = parsedTime
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End Try
                    Else
                        Try
                            allTimes(i) = DateTime.ParseExact(xlWorksheet.Cell(xlRow, dtCol).ValueAsString, dateFmt, ic)
                        Catch ex As Exception
                            MessageBox.Show("Cannot read the date field.  Please check your date format.")
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End Try
                    End If

                    ' The order check compares each date with the previous row's date, so one step
                    ' backwards anywhere marks the whole set as unordered.
                    If allTimes(i) < prevDate Then unorderedDates = True
                    If allTimes(i).TimeOfDay <> TimeSpan.Zero Then haveTimes = True
                    prevDate = allTimes(i)
                Else
                    ' When dates are absent, or are held in sampleDT because IDs exist, allTimes
                    ' gets consecutive days starting today, so sample i falls i days after today
                    ' and these values never repeat.
                    allTimes(i) = DateAdd(DateInterval.Day, i, Today)
                End If

                For j = 0 To speciesColumnArray.Length - 1
                    ' Each species cell in a data row must be non-empty and numeric; either
                    ' failure shows a message and returns before haveConData is set.
                    If Not xlWorksheet.Cell(xlRow, speciesColumnArray(j)).ValueAsString.Trim = "" Then

                        ' A cell whose text is not a number ends the load, and haveConData
                        ' stays False.
                        If Not IsNumeric(xlWorksheet.Cell(xlRow, speciesColumnArray(j)).ValueAsString) Then
                            MessageBox.Show("Non-numeric concentration values are not permitted.  Please check your concentration worksheet.")
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        con(i, j) = xlWorksheet.Cell(xlRow, speciesColumnArray(j)).ValueAsDouble

                        ' nm counts the values per species that are not equal to missingValue.
                        If con(i, j) <> missingValue Then species(j).nm += 1
                    Else
                        MessageBox.Show("Null concentration values are not permitted.  Please check your concentration worksheet for empty cells.")
                        Main.pgbRuns.Value = 0
                        Main.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Only values below -900 or above 9000, other than missingValue itself, raise
                    ' the null-code warning.
                    If con(i, j) <> missingValue AndAlso (con(i, j) < -900 OrElse con(i, j) > 9000) Then foundMV = True
                Next j
                ' Every stored row starts out included in the model count and not selected.
                modSample(i) = True
                numModTimes += 1
                selSample(i) = False
                i += 1

            Else
                foundBlank = True
            End If
        Next

        If foundMV = True AndAlso Not loadingFromConfig Then
            ' The warning only informs the user; loading continues, and it is not shown when
            ' loading from a configuration.
            MessageBox.Show("A value above 9000 or below -900 has been detected in your dataset.  These values are often used as null codes, but may be real data.  Please check your input data.")
        End If

        ' A sorted copy is used so that equal date/times end up next to each other. The
        ' firstSorted flag skips the first element, whose comparison would otherwise be made
        ' against the leftover prevDate from the reading loop.
        Dim allTimesArray() As DateTime = CType(allTimes.Clone(), DateTime())
        Dim duplicateQueue As New Queue
        Array.Sort(allTimesArray)
        Dim firstSorted As Boolean = True
        For Each p As DateTime In allTimesArray
            If Not firstSorted AndAlso p = prevDate Then
                ' The queue keeps each repeated date/time once. For example, times 3, 1, 3, 2 sort
                ' to 1, 2, 3, 3, and 3 is queued a single time.
                If Not duplicateQueue.Contains(prevDate) Then
                    duplicateQueue.Enqueue(prevDate)
                End If
                duplicateDates = True
            End If
            prevDate = p
            firstSorted = False
        Next

        ' Unordered dates only trigger a notice, and loading continues.
        If Not inputDataAnalyzed And unorderedDates AndAlso Not loadingFromConfig Then
            MsgBox("Please note that input concentration dates are not in sort order and so" + vbCrLf +
                   "are unsuitable for display in the factor contributions time series graph.")
        End If
        ' Duplicate date/times end the load only when no ID column exists, because then the dates
        ' alone identify the samples; the message lists each duplicate on its own line.
        If Not inputDataAnalyzed And duplicateDates AndAlso Not loadingFromConfig And Not haveIDs Then
            Dim message As String = "Please note that input concentration data contain duplicate date/times which are not allowed.  Please modify the input data:" & vbCrLf & vbCrLf
            While duplicateQueue.Count > 0
                message &= duplicateQueue.Dequeue() & vbCrLf
            End While
            MsgBox(message)
            Main.pgbRuns.Value = 0
            Main.Cursor = Cursors.Default
            Exit Sub
        End If

        ' haveConData is set only here, after every check has passed.
        haveConData = True

        ' Array assignment copies references, so after these lines each total* array and its
        ' working array are the same object, and a change made through either name is seen through
        ' both.
        OriginalSampleID = sampleID

        totalAllTimes = allTimes
        totalModSample = modSample
        totalMvSample = mvSample
        totalSampleID = sampleID
        totalSampleDT = sampleDT
        totalSampleIDDT = sampleIDDT
        totalSelSample = selSample
        TotalCon = con

        Main.DateTimeComboBox.Enabled = True

        ' The site dropdown stays usable only when an ID column was found or chosen.
        If haveIDs Then
            Main.SiteComboBox.Enabled = True
        Else
            Main.SiteComboBox.Enabled = False
        End If

        Main.pgbRuns.Value = 0
        Main.Cursor = Cursors.Default
    End Sub


End Module
