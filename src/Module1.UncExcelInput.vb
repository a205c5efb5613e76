' Loads uncertainty data from a spreadsheet workbook and fills the main form's site and column
' pickers for the concentration input. ReadUncExcel chooses a worksheet from the saved "uncSheet"
' setting, the only sheet, or a user dialog. It then either copies per-sample uncertainties after
' checking them against the loaded species, times and sample IDs, or computes them from
' per-species MDL and error-percent rows applied to the concentration matrix con. The result goes
' to unc and TotalUnc, and haveUncData is set last. The other routines fill, restore or clear the
' site list and the date/time and site combo boxes from header rows.
Partial Module Module1

    Public Sub ReadUncExcel(ByVal excelFilename As String, ByVal FirstLoad As Boolean)
        ' Cleared first so that every early Exit Sub below leaves it False; it becomes True only
        ' after unc is fully built.
        haveUncData = False
        Main.Cursor = Cursors.WaitCursor
        Dim worksheetNames() As String
        Dim j As Integer


        Dim spreadsheet As New Bytescout.Spreadsheet.Spreadsheet
        spreadsheet.RegistrationName = "YOUR_REGISTRATION_NAME"
        spreadsheet.RegistrationKey = "YOUR_REGISTRATION_KEY"

        Try
            ' A load failure is reported only on first load, and execution goes on to the Workbook
            ' check below, which decides whether to stop.
            spreadsheet.LoadFromFile(excelFilename)
        Catch ex As Exception
            If FirstLoad Then
                MsgBox("Unrecognizable file format, please select another file.", , Application.ProductName)
            End If
        End Try

        If IsNothing(spreadsheet.Workbook) OrElse spreadsheet.Workbook.Worksheets.Count = 0 Then
            MessageBox.Show("No worksheets were found.  Please check your workbook.")
            Main.pgbRuns.Value = 0
            Main.Cursor = Cursors.Default
            Exit Sub
        End If
        j = 0
        Dim uncSheetIndex As Integer = -1
        ReDim worksheetNames(spreadsheet.Workbook.Worksheets.Count - 1)
        ' Picks the sheet whose name equals the configured "uncSheet" value, or sheet 0 when the
        ' workbook has a single sheet. If nothing matches, uncSheetIndex stays -1 and j ends at
        ' Count once the loop completes.
        For j = 0 To spreadsheet.Workbook.Worksheets.Count - 1
            worksheetNames(j) = spreadsheet.Workbook.Worksheets(j).Name

            'If loading give sheet name from config
            If spreadsheet.Workbook.Worksheets.Count = 1 OrElse If(cfg.Item("uncSheet").Value = worksheetNames(j), True, False) Then
                uncSheetIndex = j
                Exit For
            End If
        Next

        If FirstLoad Then
            'If only 1 worksheet then it's checked marked based on loop above
            If uncSheetIndex = -1 AndAlso j > 1 AndAlso j = spreadsheet.Workbook.Worksheets.Count Then
                SelectWorksheet.Text = "Select Uncertainty Worksheet"
                SelectWorksheet.lstList.Items.Clear()
                For j = 0 To worksheetNames.Length - 1
                    ' The "$" is removed only for display, and the chosen list index still refers
                    ' to worksheetNames.
                    SelectWorksheet.lstList.Items.Add(worksheetNames(j).Replace("$", ""))
                Next
                SelectWorksheet.lstList.SelectedIndex = 0
                If SelectWorksheet.ShowDialog(Main) = System.Windows.Forms.DialogResult.Cancel Then
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
                j = SelectWorksheet.lstList.SelectedIndex
                If j = -1 Then
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                j = uncSheetIndex
            End If

            If spreadsheet.Workbook.Worksheets.Count = 1 AndAlso j = 1 Then
                j = 0 'single worksheet is the first worksheet
            End If

            ' Updated only on first load, so a later reload reuses the previously chosen index,
            ' and the workbook must still contain that sheet.
            selectedUncWorksheet = j
        End If

        ' Saving the chosen name lets the matching loop above find the same sheet on the next
        ' load.
        cfg.Item("uncSheet").Value = worksheetNames(selectedUncWorksheet)
        Main.lblUncWorksheetName.Text = "Uncertainty Worksheet:  " & cfg.Item("uncSheet").Value
        Main.lblUncWorksheetName.Visible = True

        Dim worksheet As Bytescout.Spreadsheet.Worksheet
        worksheet = spreadsheet.Workbook.Worksheets(selectedUncWorksheet)

        Dim row As Integer
        Dim speciesEndColumn As Integer = 0
        row = 0
        ' speciesEndColumn becomes the last column with a non-blank header in row 0, and any blank
        ' headers before it still fall inside the range.
        For j = row To worksheet.UsedRangeColumnMax
            If worksheet.Cell(0, j).ValueAsString.Trim.Length > 0 Then
                speciesEndColumn = j
            End If
        Next
        Dim sampleEndRow As Integer = 0
        ' Counts data rows from row 1 up to the first blank cell in column 0. Values in rows 1–10
        ' with row 11 blank give sampleEndRow = 10.
        For j = 1 To worksheet.UsedRangeRowMax
            If worksheet.Cell(j, 0).ValueAsString.Trim.Length = 0 Then Exit For
            sampleEndRow = j
        Next

        Dim offset
        offset = 0

        Dim speciesNames(speciesEndColumn) As String

        Dim col As Integer
        Dim speciesColumnIndex() As Integer
        ' speciesNames is sized to speciesEndColumn + 1 but not filled here, and the length of the
        ' returned index array becomes the uncertainty species count.
        speciesColumnIndex = GetSpeciesColumnIndex(speciesNames)
        Dim uncSpeciesCount
        uncSpeciesCount = speciesColumnIndex.Length

        Dim i As Integer
        Main.pgbRuns.Value = 0

        ' More than four data rows is read as a per-sample uncertainty matrix. Four or fewer
        ' select the MDL/error-percent layout, which reads only rows 1 and 2. For example, 200
        ' sample rows take the first branch, and a sheet holding only an MDL row and a percent row
        ' gives sampleEndRow = 2 and takes the second.
        If sampleEndRow > 4 Then ' meaning we have known uncertanties for each sample
            If species.Length <> speciesColumnIndex.Length Then
                MessageBox.Show("Number of species in uncertainty file does not match concentration file.")
                Main.pgbRuns.Value = 0
                Main.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not inputDataAnalyzed Then
                For j = 0 To speciesColumnIndex.Length - 1
                    ' Headers have "#" replaced by "." before comparison. Answering Yes ends the
                    ' name check for all remaining species.
                    If species(j).name <> worksheet.Cell(0, speciesColumnIndex(j)).ValueAsString.Replace("#", ".") AndAlso Not loadingFromConfig AndAlso FirstLoad Then
                        Dim dbResult = MessageBox.Show("Species names in uncertainty file do not match those in concentration file.  Do you wish to continue?", My.Application.Info.ProductName,
                                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If dbResult = Windows.Forms.DialogResult.No Then
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If

            i = 0
            ' The row count must equal the number of loaded times, because the per-row date check
            ' indexes allTimes with i.
            If allTimes.Length <> sampleEndRow Then
                MessageBox.Show("Please ensure that dates/times in uncertainty file match those in concentration file.", "PMFx", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Main.pgbRuns.Value = 0
                Main.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Rows are sized by the sampleID count, while the loop writes at most sampleEndRow
            ' rows.
            ReDim unc(sampleID.Length - 1, speciesColumnIndex.Length - 1)

            ' Advances once per accepted row, and since no row is skipped it stays equal to i.
            Dim filteredIndex As Object = 0
            For row = 1 To sampleEndRow
                If worksheet.Cell(row, 0).ValueAsString.Trim = "" Then
                    Exit For
                End If
                ' Progress as a percentage of rows read; row 50 of 200 shows 25.
                Main.pgbRuns.Value = CInt(row / sampleEndRow * 100)
                Application.DoEvents()

                ' The ID column in each row must match the concentration file's ID at the same
                ' position, compared as text.
                If haveIDs AndAlso sampleID(i) <> worksheet.Cell(row, idCol).ValueAsString Then
                    MessageBox.Show("Sample IDs in uncertainty file do not match those in concentration file.")
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If

                If haveDates Then
                    Dim timeIn As Date = Now()
                    Dim dtF As String = Main.cmbDateFormat.Text
                    Dim provider As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
                    ' Dates are compared only when there are no sample IDs, because matching IDs
                    ' were already checked above.
                    If haveDates And Not haveIDs Then
                        If dtF = "Automatic" Then
                            Try
                                Dim parsedTime As Date
                                ' Automatic mode tries the current culture first unless
                                ' isEuroFormat is set, then falls back to French day-first
                                ' parsing. If both fail, timeIn stays Now() and the comparison
                                ' below rejects the row.
                                If Date.TryParse(worksheet.Cell(row, dtCol).ValueAsString, parsedTime) And Not isEuroFormat Then
                                    timeIn = parsedTime
                                Else
                                    If Date.TryParse(worksheet.Cell(row, dtCol).ValueAsString, System.Globalization.CultureInfo.GetCultureInfo("fr-FR"),
                                      System.Globalization.DateTimeStyles.None, parsedTime) Then
                                        timeIn = parsedTime
                                    End If
                                End If

                            Catch ex1 As Exception
                                MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                                Main.pgbRuns.Value = 0
                                Main.Cursor = Cursors.Default
                                Exit Sub
                            End Try

                        Else
                            Try
                                ' Any other dropdown choice is used as an exact format string
                                ' under the invariant culture, and a mismatch throws and aborts
                                ' the load.
                                timeIn = Date.ParseExact(worksheet.Cell(row, dtCol).ValueAsString, dtF, provider)
                            Catch ex1 As Exception
                                MessageBox.Show("Cannot read the date field.  Please select the correct date format from the dropdown and reload the data.")
                                Main.pgbRuns.Value = 0
                                Main.Cursor = Cursors.Default
                                Exit Sub
                            End Try
                        End If
                        ' Times must be exactly equal, including the time of day.
                        If Date.Compare(allTimes(i), timeIn) <> 0 Then
                            MessageBox.Show("Dates/times in uncertainty file do not match those in concentration file.")
                            Main.pgbRuns.Value = 0
                            Main.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                End If

                For col = 0 To speciesColumnIndex.Length - 1
                    ' A cell passes if it equals missingValue, or if it is non-blank and
                    ' positive.
                    If (worksheet.Cell(row, speciesColumnIndex(col)).ValueAsDouble = missingValue OrElse (worksheet.Cell(row, speciesColumnIndex(col)).ValueAsString.Trim <> "" AndAlso worksheet.Cell(row, speciesColumnIndex(col)).ValueAsDouble > 0)) Then
                        ' A cell equal to missingValue is stored whatever its sign. Any other
                        ' blank, zero or negative cell aborts the whole load, leaving unc partly
                        ' filled and haveUncData False.
                        unc(filteredIndex, col) = worksheet.Cell(row, speciesColumnIndex(col)).ValueAsDouble
                    Else
                        MessageBox.Show("Null, zero, and negative uncertainty values are not permitted.  Please check your uncertainty worksheet.")
                        Main.pgbRuns.Value = 0
                        Main.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                filteredIndex = filteredIndex + 1
                i += 1
            Next
        Else ' meaning we have datalimit (MDL) and error fraction information in uncertainty file and no uncertainty information by sample
            ' This layout needs exactly one column per species, counted from the header row.
            If species.Length <> (speciesEndColumn + 1) Then
                MessageBox.Show("Species in uncertainty file do not match those in concentration file.")
                Main.pgbRuns.Value = 0
                Main.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim thisSpec As Object
            For j = 0 To speciesEndColumn
                thisSpec = worksheet.Cell(0, j).ValueAsString.Replace("#", ".")
                ' Compares the trimmed header, so surrounding spaces in the uncertainty sheet do
                ' not count as a mismatch.
                If species(j).name <> worksheet.Cell(0, j).ValueAsString.Replace("#", ".").Trim AndAlso Not loadingFromConfig AndAlso FirstLoad Then
                    Dim dbResult = MessageBox.Show("Species names in uncertainty file do not match those in concentration file.  Do you wish to continue?", My.Application.Info.ProductName,
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If dbResult = Windows.Forms.DialogResult.No Then
                        Main.pgbRuns.Value = 0
                        Main.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next

            ' VB array bounds make each array one element longer than con's column count, and only
            ' the first con.GetLength(1) entries are used.
            Dim MDL(con.GetLength(1)), ErrorFrac(con.GetLength(1)) As Double

            'here we have MDL and uncertainty percents
            For col = 0 To con.GetLength(1) - 1
                ' Sheet column col maps directly to species col. Row 1 holds the MDL and row 2 the
                ' error percentage.
                MDL(col) = worksheet.Cell(1, col).ValueAsDouble
                If MDL(col) <= 0 Then
                    MessageBox.Show("Zero and negative MDL values are not permitted.  Please check your worksheet.")
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Converts a percentage to a fraction, so 10 becomes 0.1. Zero is allowed and
                ' leaves only the MDL term below.
                ErrorFrac(col) = worksheet.Cell(2, col).ValueAsDouble * 0.01
                If ErrorFrac(col) < 0 Then
                    MessageBox.Show("Negative error fraction values are not permitted.  Please check your worksheet.")
                    Main.pgbRuns.Value = 0
                    Main.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next

            ReDim unc(con.GetLength(0) - 1, con.GetLength(1) - 1)

            For i = 0 To con.GetLength(0) - 1
                ' Progress across sample rows of con, shown as a percentage.
                Main.pgbRuns.Value = CInt(i / (con.GetLength(0) - 1) * 100)
                Application.DoEvents()
                For j = 0 To con.GetLength(1) - 1
                    ' Adds the error-fraction term and half the MDL in quadrature. For ErrorFrac
                    ' 0.1, con 20 and MDL 2, the result is sqrt(2² + 1²) = sqrt(5) ≈ 2.236.
                    unc(i, j) = Math.Sqrt((ErrorFrac(j) * con(i, j)) ^ 2 + (0.5 * MDL(j)) ^ 2)
                Next
            Next
        End If

        Main.pgbRuns.Value = 0
        Main.Cursor = Cursors.Default

        ' Reached only when every check passed, so TotalUnc is assigned only from a completed unc.
        haveUncData = True
        TotalUnc = unc
    End Sub

    ''' <summary>
    ''' Disables the uncertainty inputs while the site list is built and re-enables them afterward,
    ''' even if building fails.
    ''' </summary>
    Public Sub PopulateSampleID()

        Main.txtUncData.Enabled = False
        Main.btnBrowseUnc.Enabled = False
        Main.btnLoadUnc.Enabled = False

        Main.SiteListAll.Checked = True
        Dim i As Integer = 0

        ' Collects each distinct OriginalSampleID value in first-seen order; A, A, B gives A, B.
        ' The list box itself is not cleared here.
        filteredSpecies.Clear()

        Try
            For Each di In OriginalSampleID
                If Not filteredSpecies.Contains(di) Then
                    filteredSpecies.Add(di)
                End If
            Next

            For Each di In filteredSpecies
                Main.SelectedSiteListBox.Items.Add(di)
            Next

            For i = 0 To Main.SelectedSiteListBox.Items.Count - 1
                Main.SelectedSiteListBox.SetItemChecked(i, True)
            Next

        Catch ex As Exception
            ' On failure the collection is emptied, but items already added to the list box
            ' remain.
            filteredSpecies.Clear()
        End Try

        Main.txtUncData.Enabled = True
        Main.btnBrowseUnc.Enabled = True
        Main.btnLoadUnc.Enabled = True

    End Sub

    ''' <summary>
    ''' Restores site check states from the comma-separated "selectedSites" setting and does nothing
    ''' when that setting is absent.
    ''' </summary>
    Public Sub loadSelectedSitesFromConfig()
        If IsNothing(cfg.Item("selectedSites")) Then
            Exit Sub
        Else
            'select sites checked
            Dim s() As String = cfg.Item("selectedSites").Value.Split(",")
            ' The "all sites" box is set by comparing counts only, not the names themselves.
            If s.Length = Main.SelectedSiteListBox.Items.Count Then
                Main.SiteListAll.Checked = True
            Else
                Main.SiteListAll.Checked = False
            End If
            For i = 0 To Main.SelectedSiteListBox.Items.Count - 1
                ' Membership is decided by exact text match against each list item.
                If s.Contains(Main.SelectedSiteListBox.Items(i)) Then
                    Main.SelectedSiteListBox.SetItemChecked(i, True)
                Else
                    Main.SelectedSiteListBox.SetItemChecked(i, False)
                End If
            Next
            ' These steps run only after the check states are restored, so each one sees the
            ' restored site selection.
            Call UpdateInputDataGrid()
            Call FilterSamples()
            Call GetSamples()
            Call ApplyMissingValuesWithoutUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first line as a header and picks its delimiter in the order tab, then pipe,
    ''' then comma. For example, "Date|Site|Pb" splits on "|".
    ''' </summary>
    Public Sub PopulateDropDowns(ByVal textFilename As String)

        Main.DateTimeComboBox.Enabled = False
        Main.DateTimeComboBox.Items.Clear()
        Main.SiteComboBox.Enabled = False
        Main.SiteComboBox.Items.Clear()

        Dim delim As Char
        ' Any exception is swallowed, leaving both combo boxes cleared and disabled.
        Try
            Using reader As New IO.StreamReader(textFilename)
            Dim line As String = ""
            delim = ControlChars.NullChar

            ' An empty file shows a message and exits, leaving both boxes cleared and disabled.
            If reader.Peek <> -1 Then
                line = reader.ReadLine()
                If line.Contains(ControlChars.Tab) Then
                    delim = ControlChars.Tab
                ElseIf line.Contains("|") Then
                    delim = "|"
                Else
                    delim = ","
                End If
            Else
                MessageBox.Show("No data found in concentration file.")
                Main.pgbRuns.Value = 0
                Main.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim fields As String() = line.Split(delim)

            ' The same header list goes into both boxes so the user can choose the date column and
            ' the site column.
            For Each fld As String In fields
                Main.DateTimeComboBox.Items.Add(fld)
                Main.SiteComboBox.Items.Add(fld)
            Next

            Main.DateTimeComboBox.Enabled = True
            Main.SiteComboBox.Enabled = True
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the uncertainty inputs, pickers and site list to a disabled, empty state and resets
    ''' the zoom state.
    ''' </summary>
    Public Sub ResetDropDowns()
        Main.txtUncData.Enabled = False
        Main.btnBrowseUnc.Enabled = False
        Main.btnLoadUnc.Enabled = False

        Main.DateTimeComboBox.Enabled = False
        Main.DateTimeComboBox.Items.Clear()
        Main.SiteComboBox.Enabled = False
        Main.SiteComboBox.Items.Clear()
        Main.SelectedSiteListBox.Items.Clear()
        Main.SelectedSiteListBox.Enabled = False
        Main.SiteListAll.Checked = False
        Module1.zoomMinIndex = 0
        Module1.zoomMode = False
    End Sub

    ''' <summary>
    ''' Fills both combo boxes from row 0 of the worksheet, up to the last non-blank header. Blank
    ''' headers before that point are added as empty entries, and both boxes are left disabled.
    ''' </summary>
    Public Sub PopulateDropDownsFromExcel(ByVal worksheet As Bytescout.Spreadsheet.Worksheet)
        'Get header names
        Main.DateTimeComboBox.Enabled = False
        Main.DateTimeComboBox.Items.Clear()
        Main.SiteComboBox.Enabled = False
        Main.SiteComboBox.Items.Clear()

        Dim startColumn As Integer = 0
        Dim columnNames() As String
        Dim i
        i = 0
        Dim endColumn As Integer = 0
        For i = startColumn To worksheet.UsedRangeColumnMax
            If worksheet.Cell(0, i).ValueAsString.Trim.Length > 0 Then endColumn = i
        Next
        ReDim columnNames(endColumn)
        For i = startColumn To endColumn
            columnNames(i) = worksheet.Cell(0, i).ValueAsString
        Next

        For Each fld In columnNames
            Main.DateTimeComboBox.Items.Add(fld)
            Main.SiteComboBox.Items.Add(fld)
        Next
    End Sub

End Module
