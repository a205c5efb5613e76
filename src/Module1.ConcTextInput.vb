' Loads a delimited text file of concentrations into module-level arrays and UI controls in two
' passes over the file. The first pass counts rows up to the first empty line, guesses the
' delimiter and the date and site ID column positions from the third line, and detects day-first
' dates. The second pass reads the header into species names, an optional units row, and then each
' data row into the ID, date, label and concentration arrays. It ends by checking date order and
' duplicates, and only then copies the working arrays into their total counterparts and sets
' haveConData.
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports System.IO
Imports System.Environment
Imports Bytescout
Imports Extreme.Numerics
Imports Extreme.Numerics.Random
Imports Extreme.Statistics
Imports Extreme.Statistics.Multivariate

Partial Module Module1

    'Control-wide Variables:

    Public Sub ReadConText(ByVal textFilename As String, ByVal firstLoad As Boolean)

        'Reads a text delimited file of concentrations and writes them to a Control created for that purpose

        Dim line As String
        Dim seps As Char
        Dim valuesStr() As String
        Dim lineCount, rowCount As Integer
        Dim valueCount, valueCountTotal As Object
        Dim selDateFormat As String
        Dim testDate As Date

        ' A new load clears every result flag first, so on failure they stay False together with
        ' haveConData.
        haveConData = False
        haveBaseResults = False
        haveBootResults = False
        haveFpeakResults = False
        haveConstrainedResults = False
        haveConstrainedBootResults = False
        Main.pgbRuns.Value = 0
        Main.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim lineReader As StreamReader = Nothing
        Dim newreader As StreamReader = Nothing

        Try

            line = ""
            seps = vbNullChar
            lineCount = 0
            ' Either "Automatic", which tries the current culture and then fr-FR, or an explicit
            ' pattern used with exact parsing.
            selDateFormat = Main.cmbDateFormat.Text
            haveDates = False
            haveIDs = False
            isEuroFormat = False

            'Count the number of lines
            lineReader = New StreamReader(textFilename)
            Dim enCA As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            ' Counts header, units and data lines up to the first line whose first field is empty.
            ' The second pass sizes its arrays from this count, so both passes must stop at the
            ' same place.
            While lineReader.Peek <> -1
                line = lineReader.ReadLine()
                valuesStr = line.Split(seps)
                If valuesStr(0) = "" Then
                    Exit While
                End If
                lineCount = lineCount + 1
                ' The third line is the first data row when a units row exists and the second data
                ' row otherwise, so the guess is always made from data.
                If lineCount = 3 Then 'Try to guess the delimiter
                    If line.Contains(vbTab) Then
                        seps = vbTab
                    ElseIf line.Contains("|") Then
                        seps = "|"
                    Else
                        seps = ","
                    End If
                    valuesStr = line.Split(seps)
                    'Try to guess the column locations of the date and site ID columns
                    haveDates = False
                    haveIDs = False
                    ' For each field that is not numeric and contains "/" or "-", the current
                    ' culture is tried first and fr-FR second. When several columns qualify, the
                    ' last one wins dtCol. An fr-FR-only match sets isEuroFormat.
                    For valueCount = 0 To valuesStr.Length - 1
                        'Does it look like a date?
                        If selDateFormat = "Automatic" Then
                            If Not IsNumeric(valuesStr(valueCount)) Then
                                If valuesStr(valueCount).Contains("/") Or (valuesStr(valueCount).Contains("-")) Then
                                    If (Date.TryParse(valuesStr(valueCount), testDate) = True) Then
                                        dtCol = valueCount
                                        haveDates = True
                                    ElseIf (Date.TryParse(valuesStr(valueCount), System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), System.Globalization.DateTimeStyles.None, testDate) = True) Then
                                        dtCol = valueCount
                                        haveDates = True
                                        isEuroFormat = True
                                    End If
                                End If
                            End If
                        Else
                            Try
                                ' Explicit formats are parsed with enCA, so the pattern alone
                                ' decides the field order.
                                If (valuesStr(valueCount).Contains("/") Or (valuesStr(valueCount).Contains("-"))) AndAlso DateTime.TryParseExact(valuesStr(valueCount), selDateFormat, enCA, System.Globalization.DateTimeStyles.None, testDate) Then
                                    dtCol = valueCount
                                    haveDates = True
                                End If
                            Catch ex As Exception
                                MessageBox.Show("Cannot read the date field.  Please check your date format.")
                                Main.pgbRuns.Value = 0
                                Main.Cursor = System.Windows.Forms.Cursors.Default
                                Exit Sub
                            End Try
                        End If
                    Next
                    ' The ID column is the last non-numeric column other than dtCol. For fields
                    ' "S1", "01/02/2020", "3.4", a date match in column 1 leaves idCol = 0.
                    For valueCount = 0 To valuesStr.Length - 1
                        If haveDates Then
                            If (Not IsNumeric(valuesStr(valueCount)) And valueCount <> dtCol) Then
                                idCol = valueCount
                                haveIDs = True
                            End If
                        ElseIf Not IsNumeric(valuesStr(valueCount)) Then
                            idCol = valueCount
                            haveIDs = True
                        End If
                    Next
                    'Select IDCol and DTCol if set from the config file
                    If Main.DateTimeComboBox.SelectedIndex <> -1 Then
                        dtCol = Main.DateTimeComboBox.SelectedIndex
                        haveDates = True
                    End If
                    If Main.SiteComboBox.SelectedIndex <> -1 Then
                        idCol = Main.SiteComboBox.SelectedIndex
                        haveIDs = True
                    End If
                    ' With no column found, the combo is cleared and disabled, so later loads
                    ' cannot offer a choice for it.
                    If haveDates Then
                        Main.DateTimeComboBox.SelectedIndex = dtCol
                    Else
                        Main.DateTimeComboBox.SelectedIndex = -1
                        Main.DateTimeComboBox.Text = String.Empty
                        Main.DateTimeComboBox.Enabled = False
                    End If
                    If haveIDs Then
                        Main.SiteComboBox.SelectedIndex = idCol
                    Else
                        Main.SiteComboBox.SelectedIndex = -1
                        Main.SiteComboBox.Text = String.Empty
                        Main.SiteComboBox.Enabled = False
                    End If
                End If
                ' In automatic mode every line from the third on is checked again. One date that
                ' fails the current culture but parses as fr-FR sets isEuroFormat for the whole
                ' file, and nothing in this pass clears it again.
                If selDateFormat = "Automatic" Then
                    If lineCount >= 3 Then 'Make sure we know the locations of the date and ID columns.
                        If haveDates Then
                            If line.Contains(vbTab) Then
                                seps = vbTab
                            ElseIf line.Contains("|") Then
                                seps = "|"
                            Else
                                seps = ","
                            End If
                            valuesStr = line.Split(seps)
                            If valuesStr(dtCol).Contains("/") Or (valuesStr(dtCol).Contains("-")) Then
                                If (Date.TryParse(valuesStr(dtCol), testDate) = True) Then
                                Else
                                    If (Date.TryParse(valuesStr(dtCol), System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), System.Globalization.DateTimeStyles.None, testDate) = True) Then
                                        isEuroFormat = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End While
            lineReader.Close()

            Dim tmp As Object = Main.DateTimeComboBox.SelectedIndex
            ' A second reader rewinds to the start of the file; the first pass has already
            ' consumed its reader.
            newreader = New StreamReader(textFilename)

            'Read the header row and create an array of species.
            If newreader.Peek <> -1 Then
                line = newreader.ReadLine()
            Else
                MessageBox.Show("No data found in concentration file.")
                Main.pgbRuns.Value = 0
                Main.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
            valuesStr = line.Split(seps)
            ' The returned array maps each species to its column in the header, and every later
            ' species lookup goes through it. species(i) pairs with column speciesColumnArray(i).
            speciesColumnArray = GetSpeciesColumnIndex(valuesStr)
            valueCountTotal = speciesColumnArray.Length()
            ReDim species(valueCountTotal - 1)
            For rowCount = 0 To speciesColumnArray.Length - 1
                species(rowCount).name = valuesStr(speciesColumnArray(rowCount))
            Next
            'Now get the data
            rowCount = 0
            numModTimes = 0
            haveTimes = False
            unorderedDates = False
            duplicateDates = False
            Dim prevDate As Date = "1/1/1900"
            Dim wasAdjusted As Boolean = False

            While newreader.Peek <> -1
                ' Progress is rows read over total counted lines. For example, 5 of 12 lines gives
                ' about 41.
                Main.pgbRuns.Value = (rowCount / lineCount) * 100
                System.Windows.Forms.Application.DoEvents()
                line = newreader.ReadLine()
                ' Lines of four characters or fewer after trimming are skipped without ending the
                ' read. A longer line whose first field is empty ends it, matching the first pass.
                If line.Trim.Length > 4 Then 'get to the end of concentration set
                    valuesStr = line.Split(seps)
                    If Not valuesStr(0) = "" Then
                        'If the first species measurement is not numeric,
                        'then this must be a line of units.
                        Dim isUnitsLine As Integer
                        ' The units row is recognised only on the first row after the header, by
                        ' its third field being non-numeric. A row with fewer than three
                        ' fields, or an empty third field, throws and ends in the generic format
                        ' message.
                        If (rowCount = 0) AndAlso (Not IsNumeric(valuesStr(2).Substring(0, 1))) AndAlso (Not IsNumeric(valuesStr(2))) Then
                            isUnitsLine = 1
                        Else
                            isUnitsLine = 0
                        End If
                        ' Arrays are sized to data rows only. For a header, a units row and 10
                        ' data rows, lineCount is 12 and ReDim(12 - 3) gives 10 elements. Without
                        ' units, lineCount is 11 and ReDim(11 - 2) also gives 10.
                        If isUnitsLine Then
                            haveUnits = True
                            ReDim allTimes(lineCount - 3)
                            ReDim modSample(lineCount - 3)
                            ReDim mvSample(lineCount - 3)
                            ReDim sampleID(lineCount - 3)
                            ReDim sampleDT(lineCount - 3)
                            ReDim sampleIDDT(lineCount - 3)
                            ReDim selSample(lineCount - 3)
                            ReDim con(lineCount - 3, speciesColumnArray.Length - 1)
                            ReDim mv(lineCount - 3, speciesColumnArray.Length - 1)
                            For speciesIndex As Integer = 0 To speciesColumnArray.Length - 1
                                species(speciesIndex).units = valuesStr(speciesColumnArray(speciesIndex))
                            Next
                            ' Having taken the units, the next line is read at once, so this pass
                            ' still stores a data row at index 0.
                            line = newreader.ReadLine()
                            valuesStr = line.Split(seps)
                            ReDim totalAllTimes(allTimes.Length - 1)
                            ReDim totalModSample(modSample.Length - 1)
                            ReDim totalMvSample(mvSample.Length - 1)
                            ReDim totalSampleID(sampleID.Length - 1)
                            ReDim totalSampleDT(sampleDT.Length - 1)
                            ReDim totalSampleIDDT(sampleIDDT.Length - 1)
                            ReDim totalSelSample(selSample.Length - 1)
                            ReDim TotalCon(con.Length - 1, speciesColumnArray.Length - 1)
                        ElseIf rowCount = 0 Then
                            haveUnits = False
                            ReDim allTimes(lineCount - 2)
                            ReDim modSample(lineCount - 2)
                            ReDim mvSample(lineCount - 2)
                            ReDim sampleID(lineCount - 2)
                            ReDim sampleDT(lineCount - 2)
                            ReDim sampleIDDT(lineCount - 2)
                            ReDim selSample(lineCount - 2)
                            ReDim con(lineCount - 2, speciesColumnArray.Length - 1)
                            ReDim TotalCon(lineCount - 2, speciesColumnArray.Length - 1)
                            ReDim mv(lineCount - 2, speciesColumnArray.Length - 1)
                            ReDim totalAllTimes(allTimes.Length - 1)
                            ReDim totalModSample(modSample.Length - 1)
                            ReDim totalMvSample(mvSample.Length - 1)
                            ReDim totalSampleID(sampleID.Length - 1)
                            ReDim totalSampleDT(sampleDT.Length - 1)
                            ReDim totalSampleIDDT(sampleIDDT.Length - 1)
                            ReDim totalSelSample(selSample.Length - 1)
                            ReDim TotalCon(con.Length - 1, speciesColumnArray.Length - 1)
                        End If
                        ' With both columns known, each row gets a label of ID and formatted date,
                        ' with the time added only when the date has one.
                        If haveIDs And haveDates Then
                            sampleID(rowCount) = valuesStr(idCol)
                            If selDateFormat = "Automatic" Then
                                Try
                                    ' TryParse does not throw, so a date that matches neither
                                    ' culture leaves sampleDT(rowCount) unchanged rather than
                                    ' stopping the load.
                                    If ((Date.TryParse(valuesStr(dtCol), testDate) = True) And (Not isEuroFormat)) Then
                                        sampleDT(rowCount) = testDate
                                    ElseIf (Date.TryParse(valuesStr(dtCol), System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), System.Globalization.DateTimeStyles.None, testDate) = True) Then
                                        sampleDT(rowCount) = testDate
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                                    Main.pgbRuns.Value = 0
                                    Main.Cursor = System.Windows.Forms.Cursors.Default
                                    Exit Sub
                                End Try
                            Else
                                Try
                                    ' ParseExact throws on a mismatch. The reader is closed and
                                    ' the sub returns before haveConData is set.
                                    sampleDT(rowCount) = DateTime.ParseExact(valuesStr(dtCol), selDateFormat, enCA)
                                Catch ex As Exception
                                    MessageBox.Show("Cannot read the date field.  Please check your date format.")
                                    newreader.Close()
                                    Main.pgbRuns.Value = 0
                                    Main.Cursor = System.Windows.Forms.Cursors.Default
                                    Exit Sub
                                End Try
                            End If
                            ' Any non-zero time of day counts as a time, so a value such as
                            ' 00:30 is formatted with its time.
                            If sampleDT(rowCount).TimeOfDay <> TimeSpan.Zero Then
                                haveTimes = True
                                sampleIDDT(rowCount) = sampleID(rowCount) & " - " & Format(sampleDT(rowCount), dateFormat & " " & timeFormat)
                            Else
                                sampleIDDT(rowCount) = sampleID(rowCount) & " - " & Format(sampleDT(rowCount), dateFormat)
                            End If
                        Else
                            ' Without a date column, rows keep their ID, or get a generated one:
                            ' rowCount 0 becomes "ID1", rowCount 1 becomes "ID2".
                            If haveIDs Then
                                sampleID(rowCount) = valuesStr(idCol)
                            Else
                                sampleID(rowCount) = "ID" & (rowCount + 1).ToString
                            End If
                        End If
                        'Marginal selection:
                        If haveDates And Not haveIDs Then
                            If selDateFormat = "Automatic" Then
                                Try
                                    If ((Date.TryParse(valuesStr(dtCol), testDate) = True) And (Not isEuroFormat)) Then
                                        allTimes(rowCount) = testDate
                                    ElseIf (Date.TryParse(valuesStr(dtCol), System.Globalization.CultureInfo.GetCultureInfo("fr-FR"), System.Globalization.DateTimeStyles.None, testDate) = True) Then
                                        allTimes(rowCount) = testDate
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                                    Main.pgbRuns.Value = 0
                                    Main.Cursor = System.Windows.Forms.Cursors.Default
                                    Exit Sub
                                End Try
                            Else
                                Try
                                    allTimes(rowCount) = DateTime.ParseExact(valuesStr(dtCol), selDateFormat, enCA)
                                Catch ex As Exception
                                    MessageBox.Show("Cannot read the date field.  Please check your date format.")
                                    newreader.Close()
                                    Main.pgbRuns.Value = 0
                                    Main.Cursor = System.Windows.Forms.Cursors.Default
                                    Exit Sub
                                End Try
                            End If
                            ' prevDate starts at 1/1/1900, so the first row is flagged only if it
                            ' is earlier than that date.
                            If allTimes(rowCount) < prevDate Then
                                unorderedDates = True
                            End If
                            If allTimes(rowCount).TimeOfDay <> TimeSpan.Zero Then
                                haveTimes = True
                            End If
                            prevDate = allTimes(rowCount)
                        Else
                            ' Synthetic dates are today plus the row index, which are strictly
                            ' increasing and distinct. These files therefore never trigger the
                            ' order or duplicate messages.
                            allTimes(rowCount) = DateAdd(DateInterval.Day, rowCount, Today)
                        End If
                        'Get the concentrations
                        For speciesIndex As Integer = 0 To speciesColumnArray.Length - 1
                            ' A field that is not numeric, including an empty one, stops the whole
                            ' load. Values equal to missingValue are stored but not counted in the
                            ' species' nm.
                            If IsNumeric(valuesStr(speciesColumnArray(speciesIndex))) Then
                                con(rowCount, speciesIndex) = CDbl(valuesStr(speciesColumnArray(speciesIndex)))
                                If Not con(rowCount, speciesIndex) = missingValue Then
                                    With species(speciesIndex)
                                        .nm = .nm + 1
                                    End With
                                End If
                            Else
                                MessageBox.Show("Null concentration values are not permitted.  Please check your data file.")
                                newreader.Close()
                                Main.pgbRuns.Value = 0
                                Main.Cursor = System.Windows.Forms.Cursors.Default
                                Exit Sub
                            End If
                            ' The flag is raised only for values below -900 or above 9000 that
                            ' differ from missingValue.
                            If con(rowCount, speciesIndex) = missingValue Or (con(rowCount, speciesIndex) >= -900 And con(rowCount, speciesIndex) <= 9000) Then
                            Else
                                wasAdjusted = True
                            End If
                        Next
                        ' Every row starts in the model, counted in numModTimes, and unselected.
                        modSample(rowCount) = True 'We'll want to start with everything selected
                        numModTimes = numModTimes + 1
                        selSample(rowCount) = False
                        rowCount = rowCount + 1
                    Else
                        Exit While
                    End If
                End If
            End While
            newreader.Close()

            ' This warning is only informational and the load continues. It is suppressed while
            ' loading from a config file.
            If wasAdjusted Then
                If Not loadingFromConfig Then
                    MessageBox.Show("A value above 9000 or below -900 has been detected in your dataset.  These values are often used as null codes, but may be real data.  Please check your input data.")
                End If
            End If

            'Check for record order needed for displaying the contributions
            Dim dateArray As Date() = CType(allTimes.Clone(), Date())
            Dim Arr As New Queue 'Queue is the best structure if you will remove objects from the beginning
            'of the structure and don't need to access them randomly.
            'Sort the array
            Array.Sort(dateArray)
            Dim firstDate As Boolean = True
            For Each p As Date In dateArray
                ' The first sorted date has no predecessor, so it is not compared.
                If (Not firstDate) AndAlso p = prevDate Then 'fires everytime the next date is the same as previous
                    If Not Arr.Contains(prevDate) Then
                        Arr.Enqueue(prevDate)
                    End If
                    duplicateDates = True
                End If
                prevDate = p
                firstDate = False
            Next
            ' Unordered dates only produce a notice. Both notices are skipped once
            ' inputDataAnalyzed is True or while loading from config.
            If (Not inputDataAnalyzed = True) And unorderedDates = True Then
                If Not loadingFromConfig Then
                    MsgBox("Please note that input concentration dates are not in sort order and so" & vbCrLf & "are unsuitable for display in the factor contributions time series graph.")
                End If
            End If
            ' Duplicate dates, unlike unordered ones, end the load before haveConData is set. When
            ' loading from config or after analysis, this check lets the data through.
            If (Not inputDataAnalyzed = True) And duplicateDates = True Then
                If Not loadingFromConfig Then
                    Dim errMessage As String = "Please note that input concentration data contain duplicate date/times which are not allowed.  Please modify the input data:" & vbCrLf & vbCrLf
                    ' Draining the queue lists each duplicated date on its own line of the
                    ' message.
                    While Arr.Count > 0
                        errMessage = errMessage & Arr.Dequeue & vbCrLf
                    End While
                    MsgBox(errMessage)
                    newreader.Close()
                    Main.pgbRuns.Value = 0
                    Main.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If

            newreader.Close()
            ' These are array assignments, so OriginalSampleID and the total arrays now refer to
            ' the same arrays as the working ones. The total arrays sized earlier are replaced,
            ' and a later write through either name is seen through both.
            OriginalSampleID = sampleID
            haveConData = True
            totalAllTimes = allTimes
            totalModSample = modSample
            totalMvSample = mvSample
            totalSampleID = sampleID
            totalSampleDT = sampleDT
            totalSampleIDDT = sampleIDDT
            totalSelSample = selSample
            TotalCon = con
        Catch ex As Exception
            If firstLoad Then
                Dim result As Integer = MsgBox("Unrecognizable file format, please select another file.", MsgBoxStyle.OkOnly, Application.ProductName)
            End If
        Finally
            ' Finally also runs after the Exit Sub and Return statements inside the Try, so both
            ' readers are closed on every path that opened them.
            If lineReader IsNot Nothing Then lineReader.Close()
            If newreader IsNot Nothing Then newreader.Close()
        End Try
        ' These resets are skipped by the early Exit Sub and Return paths inside the Try, which is
        ' why each of those paths resets the progress bar and cursor itself.
        Main.pgbRuns.Value = 0
        Main.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

End Module
