' Saves program settings to an application-style configuration file and loads them back, using the
' shared cfg settings collection as the working copy. Grid and table contents are flattened into
' "~"-joined strings under single keys, and rebuilt later by splitting and regrouping the pieces.
' SaveConfig first runs each Store routine to refresh cfg from the form, then copies every cfg
' entry into the file. ReadConfig makes cfg the file's own settings, adds defaults for missing
' keys, then runs the Get routines to push values back into the form, so cfg must be loaded before
' any Get routine runs.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Bytescout.Spreadsheet
Imports System.IO

Partial Module Module1

    Sub GetFactorColors()
        ' Val gives 0 for text that is not numeric, so a zero, negative or unparsable factor count
        ' leaves factorColors untouched.
        If Val(cfg.Item("numBaseFactors").Value) <= 0 Then
            Exit Sub
        End If

        ' ReDim without Preserve throws away any colors assigned before, so every slot starts
        ' empty.
        ReDim factorColors(CDbl(cfg.Item("numBaseFactors").Value) - 1)

        If IsNothing(cfg.Item("factorColors")) OrElse cfg.Item("factorColors").Value = "" Then
            Dim i As Short
            For i = 0 To CDbl(cfg.Item("numBaseFactors").Value) - 1
                ' The palette repeats every 20 factors: i = 20 gives 20 Mod 20 + 1 = 1, so the
                ' 21st factor is Red again.
                Select Case i Mod 20 + 1
                    Case 1
                        factorColors(i) = Drawing.Color.Red
                    Case 2
                        factorColors(i) = Drawing.Color.Blue
                    Case 3
                        factorColors(i) = Drawing.Color.Green
                    Case 4
                        factorColors(i) = Drawing.Color.Gold
                    Case 5
                        factorColors(i) = Drawing.Color.DarkOrange
                    Case 6
                        factorColors(i) = Drawing.Color.Cyan
                    Case 7
                        factorColors(i) = Drawing.Color.Violet
                    Case 8
                        factorColors(i) = Drawing.Color.DarkRed
                    Case 9
                        factorColors(i) = Drawing.Color.MediumPurple
                    Case 10
                        factorColors(i) = Drawing.Color.SteelBlue
                    Case 11
                        factorColors(i) = Drawing.Color.Purple
                    Case 12
                        factorColors(i) = Drawing.Color.Aqua
                    Case 13
                        factorColors(i) = Drawing.Color.SkyBlue
                    Case 14
                        factorColors(i) = Drawing.Color.Magenta
                    Case 15
                        factorColors(i) = Drawing.Color.Brown
                    Case 16
                        factorColors(i) = Drawing.Color.YellowGreen
                    Case 17
                        factorColors(i) = Drawing.Color.MediumBlue
                    Case 18
                        factorColors(i) = Drawing.Color.Lime
                    Case 19
                        factorColors(i) = Drawing.Color.LightYellow
                    Case 20
                        factorColors(i) = Drawing.Color.SeaGreen
                End Select
            Next i
        Else

        End If


    End Sub

    Sub StoreExpressions()
        Dim idx As Short = 0
        ' Each grid row takes three slots (expression, dQ, contribution), so two rows need 6 slots
        ' with indexes 0 to 5.
        Dim exprStr(Main.dgvExpressions.Rows.Count * 3 - 1) As String
        For Each gr As DataGridViewRow In Main.dgvExpressions.Rows

            exprStr(idx) = Convert.ToString(gr.Cells("dgvcExpression").Value).Trim
            idx += 1
            exprStr(idx) = Convert.ToString(gr.Cells("dgvcdQ").Value).Trim
            idx += 1

            ' An unset contribution cell is stored as "False" so that every row always writes
            ' exactly three pieces.
            If IsNothing(gr.Cells("dgvcContribution").Value) Then
                exprStr(idx) = CStr(False)
            Else
                exprStr(idx) = gr.Cells("dgvcContribution").Value.ToString.Trim
            End If
            idx += 1
        Next gr

        ' For example, two rows give "a~1~True~b~2~False"; zero rows give an empty string.
        Dim exprConcatStr As String = Join(exprStr, "~")
        ' The old entry is removed first so Add does not merge the new text with an existing value
        ' for the same key.
        cfg.Remove("expressions")
        cfg.Add("expressions", exprConcatStr)
    End Sub

    Sub GetExpressions()
        If IsNothing(cfg.Item("expressions")) Then Exit Sub

        Dim exprStr As String = cfg.Item("expressions").Value

        Dim exprArr() As String = exprStr.Split("~")

        Main.dgvExpressions.Rows.Clear()

        Dim idx As Short = 0
        Dim expr(2) As String
        For Each piece As String In exprArr
            expr(idx) = piece
            ' Pieces are grouped in threes; after the third piece a row is added and idx is set to
            ' -1 so the increment below restarts it at 0. A trailing group with fewer than three
            ' pieces adds no row.
            If (idx + 1) Mod 3 = 0 Then
                ' A blank contribution is read back as "False", matching what StoreExpressions
                ' writes for an unset cell.
                If expr(2) = "" Then expr(2) = CStr(False)
                ' The two extra empty strings fill the grid's remaining columns.
                Main.dgvExpressions.Rows.Add({expr(0), expr(1), expr(2), "", ""})
                idx = -1
            End If

            idx += 1
        Next


    End Sub
    Sub StoreConstraints()
        Dim idx As Short = 0
        ' One slot per cell, laid out row by row.
        Dim eqConstraintStr(constraints.Rows.Count * constraints.Columns.Count - 1) As String
        For Each dr As DataRow In constraints.Rows
            For j As Short = 0 To constraints.Columns.Count - 1
                ' The slot is row index times column count plus column, so with 4 columns, row 1,
                ' column 2 lands in slot 6.
                eqConstraintStr(idx * constraints.Columns.Count + j) = dr(j).ToString.Trim
            Next j
            idx += 1
        Next

        Dim constraintConcatStr As String = Join(eqConstraintStr, "~")
        cfg.Remove("constraints")
        cfg.Add("constraints", constraintConcatStr)
    End Sub

    Sub GetConstraints()
        If IsNothing(cfg.Item("constraints")) Then Exit Sub

        Dim eqConstraintStr As String = cfg.Item("constraints").Value

        Dim eqConstraintArr() As String = eqConstraintStr.Split("~")

        ' Clear removes the rows but keeps the column layout, which sets the group size used
        ' below.
        constraints.Clear()

        Dim idx As Short = 0
        Dim eqConstraint(constraints.Columns.Count - 1) As String
        For Each piece As String In eqConstraintArr
            eqConstraint(idx) = piece
            ' A row is built only when a full set of pieces, one per column, has been read.
            If (idx + 1) Mod constraints.Columns.Count = 0 Then

                Dim newRow As DataRow = constraints.NewRow
                For j As Short = 0 To constraints.Columns.Count - 1
                    ' Empty pieces become DBNull so that empty cells go back to being null in the
                    ' table.
                    newRow(j) = IIf(eqConstraint(j) = "", DBNull.Value, eqConstraint(j))
                Next j
                constraints.Rows.Add(newRow)
                idx = -1
            End If

            idx += 1
        Next

        ' The grid is bound to the table again so it shows the rebuilt rows.
        Main.dgvConstraints.DataSource = constraints
    End Sub

    Sub SaveConfig(ByVal configFilename As String)

        ' Every Store routine must run before the file is written, because only entries in cfg
        ' reach the file.
        StoreCats()
        StoreSamples()
        StoreFactorNames()
        StoreExpressions()
        StoreConstraints()
        StoreSelectedSites()

        Main.SaveFpeakInput()

        cfg.Remove("dateFormat")
        cfg.Add("dateFormat", Main.cmbDateFormat.Text)

        ' The text box is parsed with Val, so text that is not numeric is saved as 0.
        missingValue = Val(Main.txtMissingValue.Text)
        cfg.Remove("missingValue")
        cfg.Add("missingValue", CStr(missingValue))

        excludeMVSamples = Main.optExcludeMVSamples.Checked
        cfg.Remove("excludeMVSamples")
        cfg.Add("excludeMVSamples", CStr(excludeMVSamples))


        Dim cfgWriter As Configuration.Configuration
        Dim configFileMap As New Configuration.ExeConfigurationFileMap
        configFileMap.ExeConfigFilename = configFilename
        cfgWriter = Configuration.ConfigurationManager.OpenMappedExeConfiguration(configFileMap, Configuration.ConfigurationUserLevel.None)

        ' Clearing first makes the file hold exactly the keys now in cfg, so a key removed from
        ' cfg is also dropped from the file.
        cfgWriter.AppSettings.Settings.Clear()
        For Each elem As Configuration.KeyValueConfigurationElement In cfg
            cfgWriter.AppSettings.Settings.Add(elem.Key, elem.Value)
        Next
        cfgWriter.Save()

    End Sub

    Sub ReadConfig(ByVal configFilename As String)
        ' Any failure while opening or applying the file is shown as a message and does not stop
        ' the program.
        Try

            Dim cfgWriter As Configuration.Configuration
            Dim configFileMap As New Configuration.ExeConfigurationFileMap
            configFileMap.ExeConfigFilename = configFilename
            cfgWriter = Configuration.ConfigurationManager.OpenMappedExeConfiguration(configFileMap, Configuration.ConfigurationUserLevel.None)

            ' cfg now refers to the opened file's settings collection, so later Store calls and
            ' SaveConfig work on that collection.
            cfg = cfgWriter.AppSettings.Settings

            If IsNothing(cfg.Item("EMU")) Then
                cfg.Remove("EMU")
                cfg.Add("EMU", CStr(0))
            End If
            ' Defaults are added only for missing keys, so older files still open with a value for
            ' every setting the program reads.
            If IsNothing(cfg.Item("outFolder")) Then cfg.Add("outFolder", "")
            If IsNothing(cfg.Item("outFileQual")) Then cfg.Add("outFileQual", "out")
            If IsNothing(cfg.Item("numBaseRuns")) Then cfg.Add("numBaseRuns", CStr(3))
            If IsNothing(cfg.Item("baseRandomSeed")) Then cfg.Add("baseRandomSeed", CStr(0))
            If IsNothing(cfg.Item("numBaseFactors")) Then cfg.Add("numBaseFactors", CStr(3))
            If IsNothing(cfg.Item("numBootRuns")) Then cfg.Add("numBootRuns", CStr(20))
            If IsNothing(cfg.Item("minCorr")) Then cfg.Add("minCorr", CStr(0))
            If IsNothing(cfg.Item("bootBlockSize")) Then cfg.Add("bootBlockSize", CStr(0))
            If IsNothing(cfg.Item("chkOutputLowestQ")) Then cfg.Add("chkOutputLowestQ", CStr(1))
            If IsNothing(cfg.Item("concSheet")) Then cfg.Add("concSheet", "")
            If IsNothing(cfg.Item("uncSheet")) Then cfg.Add("uncSheet", "")
            If IsNothing(cfg.Item("chkOverwriteWarning")) Then cfg.Add("chkOverwriteWarning", CStr(1))

            ' Without loaded data, factor names and colors are rebuilt from the settings before
            ' the Get routines run.
            If haveConData = False Then
                RebuildFactorNames()
                UpdateFactorNamesGrid()
                GetFactorColors()
            End If

            ' these will read each entry from the configuration file and add it to the appropriate form controls.
            GetCats()
            GetSamples()
            GetFactorNames()
            GetFactorColors()
            GetExpressions()
            GetConstraints()
            GetNotes()


        Catch ex As Exception
            ' The exception text is shown first, followed by a hint that the file may not be
            ' valid.
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "Invalid configuration file?")
        End Try

    End Sub

End Module
