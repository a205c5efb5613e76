Imports System.Configuration
Imports Extreme.Statistics

Partial Module Module1

    Public Sub UpdateConstraintsTab()
        'update the species and factors listboxes on the base run constraint GUI tab 

        Dim runNumber As Integer
        Dim modSpecNum As Integer
        Dim iRow As DataGridViewRow

        'clear the listboxes
        Main.lstExpFactor.Items.Clear()
        Main.lstMBFactor.Items.Clear()
        Main.lstRatioFactor.Items.Clear()

        ' Val gives 0 for empty or non-numeric text, which fails the run check below and leaves
        ' the factor lists empty.
        runNumber = CInt(Val(Main.txtSelectedConstrainedBaseRun.Text)) 'should be current selected base run in constraints tab
        If dtFactorNames.Rows.Count > 0 AndAlso runNumber >= 1 Then 'then we have constraints to run
            For modSpecNum = 1 To cfg("numBaseFactors").Value
                ' Rows are zero-based while run and factor numbers start at 1.
                Main.lstExpFactor.Items.Add(dtFactorNames.Rows(runNumber - 1).Item(modSpecNum - 1) & "")
                Main.lstMBFactor.Items.Add(dtFactorNames.Rows(runNumber - 1).Item(modSpecNum - 1))
                Main.lstRatioFactor.Items.Add(dtFactorNames.Rows(runNumber - 1).Item(modSpecNum - 1))
            Next
            'all listboxes
            Main.lstExpFactor.SelectedIndex = 0
        End If

        Main.lstExpElement.Items.Clear()
        Main.lstMBSpecies.Items.Clear()
        Main.lstRatioSpecies1.Items.Clear()
        Main.lstRatioSpecies2.Items.Clear()
        For modSpecNum = 0 To numModSpecies - 1
            Main.lstExpElement.Items.Add(modSpeciesNames(modSpecNum))
            Main.lstMBSpecies.Items.Add(modSpeciesNames(modSpecNum))
            Main.lstRatioSpecies1.Items.Add(modSpeciesNames(modSpecNum))
            Main.lstRatioSpecies2.Items.Add(modSpeciesNames(modSpecNum))
        Next

        'if base results are loaded then update the % dQ columns of the base constraints datagridviews in the constraints tab
        If haveBaseResults = True AndAlso runNumber >= 1 Then
            ' The flag stays raised only while these cells are rewritten in code and is lowered
            ' once both grids are done.
            neverMind = True
            For Each iRow In Main.dgvExpressions.Rows
                ' runNumber is at least 1 here, because the condition on this block requires it.
                ' Example: a dQ of 12.5 against a qRobust of 500 shows as "2.50".
                iRow.Cells("dgvcPercentdQ").Value = Format((iRow.Cells("dgvcdQ").Value / base(runNumber - 1).qRobust) * 100, "0.00")
            Next
            For Each iRow In Main.dgvConstraints.Rows
                ' Non-numeric dQ cells show NA instead of being divided.
                If IsNumeric(iRow.Cells("dQ").Value) = True Then
                    iRow.Cells("dgvcPctdQ").Value = Format((iRow.Cells("dQ").Value / base(runNumber - 1).qRobust) * 100, "0.00")
                Else
                    iRow.Cells("dgvcPctdQ").Value = "NA"
                End If
            Next
            neverMind = False
        End If
    End Sub

    Public Sub CalcDDP()
        'Cacluate the displacement disributional %ile (typically 90th and 95th %iles) for each factor
        'save the results in the DDPn array for each species where n is the %ile.  First index is for numBaseFactors
        Dim i, j As Integer
        ' One buffer is reused for every species and factor; the inner loop overwrites all
        ' numBootRuns entries before each percentile.
        Dim diff(CDbl(cfg("numBootRuns").Value) - 1) As Double
        Dim myVariable As NumericalVariable
        Dim bootRunNum As Integer
        For i = 0 To numModSpecies - 1
            ' ReDim without Preserve wipes earlier DDP values, and all three DDP routines write
            ' into the same species arrays, so the most recent call overwrites the others.
            ReDim species(i).ddp90th(CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim species(i).ddp95th(CDbl(cfg("numBaseFactors").Value) - 1)
            For j = 0 To cfg("numBaseFactors").Value - 1
                ' A zero base factor would make the division below undefined, so that factor gets
                ' -999 instead of a ratio.
                If base(selectedBootBaseRun - 1).speciesFactors(i, j) <> 0 Then
                    For bootRunNum = 0 To cfg("numBootRuns").Value - 1
                        'calculate the difference between each bootstrap run factor and the chosen base run factor
                        diff(bootRunNum) = Math.Abs(base(selectedBootBaseRun - 1).speciesFactors(i, j) - boot(bootRunNum).speciesFactors(i, j))
                    Next
                    myVariable = New NumericalVariable(diff)
                    ' The percentile of absolute displacements is scaled by the base value. For
                    ' example, a base of 0.20 with a 90th percentile displacement of 0.05 stores
                    ' 0.25.
                    species(i).ddp90th(j) = Stats.Percentile(myVariable, 90) / base(selectedBootBaseRun - 1).speciesFactors(i, j)
                    species(i).ddp95th(j) = Stats.Percentile(myVariable, 95) / base(selectedBootBaseRun - 1).speciesFactors(i, j)
                Else
                    species(i).ddp90th(j) = -999
                    species(i).ddp95th(j) = -999
                End If
            Next
        Next
    End Sub

    Public Sub CalcConstrainedDDP()
        'Cacluate the displacement disributional %ile (typically 90th and 95th %iles) for each factor
        'save the results in the DDPn array for each species where n is the %ile.  First index is for numBaseFactors
        Dim i, j As Integer
        ' The constrained bootstrap count is read from its own setting, so this buffer can differ
        ' in length from the one used in CalcDDP.
        Dim diff(CDbl(cfg("txtNumConstrainedBootRuns").Value) - 1) As Double
        Dim myVariable As NumericalVariable
        Dim bootRunNum As Integer
        For i = 0 To numModSpecies - 1
            ReDim species(i).ddp90th(CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim species(i).ddp95th(CDbl(cfg("numBaseFactors").Value) - 1)
            For j = 0 To cfg("numBaseFactors").Value - 1
                ' This uses the constrained base run instead of the bootstrap tab's selected run.
                If base(constrainedBaseRun - 1).speciesFactors(i, j) <> 0 Then
                    For bootRunNum = 0 To cfg("txtNumConstrainedBootRuns").Value - 1
                        'calculate the difference between each bootstrap run factor and the chosen base run factor
                        diff(bootRunNum) = Math.Abs(base(constrainedBaseRun - 1).speciesFactors(i, j) - constrainedBoot(bootRunNum).speciesFactors(i, j))
                    Next
                    myVariable = New NumericalVariable(diff)

                    species(i).ddp90th(j) = Stats.Percentile(myVariable, 90) / base(constrainedBaseRun - 1).speciesFactors(i, j)
                    species(i).ddp95th(j) = Stats.Percentile(myVariable, 95) / base(constrainedBaseRun - 1).speciesFactors(i, j)
                Else
                    species(i).ddp90th(j) = -999
                    species(i).ddp95th(j) = -999
                End If
            Next
        Next
    End Sub

    Public Sub CalcFpeakDDP()
        'Cacluate the displacement disributional %ile (typically 90th and 95th %iles) for each factor
        'save the results in the DDPn array for each species where n is the %ile.  First index is for numBaseFactors
        Dim i, j As Integer
        Dim diff(CDbl(cfg("txtNumFpeakBootRuns").Value) - 1) As Double
        Dim myVariable As NumericalVariable
        Dim bootRunNum As Integer
        For i = 0 To numModSpecies - 1
            ReDim species(i).ddp90th(CDbl(cfg("numBaseFactors").Value) - 1)
            ReDim species(i).ddp95th(CDbl(cfg("numBaseFactors").Value) - 1)
            For j = 0 To cfg("numBaseFactors").Value - 1
                ' This uses the Fpeak base run and the Fpeak bootstrap results.
                If base(selectedFpeakBaseRun - 1).speciesFactors(i, j) <> 0 Then
                    For bootRunNum = 0 To cfg("txtNumFpeakBootRuns").Value - 1
                        'calculate the difference between each bootstrap run factor and the chosen base run factor
                        diff(bootRunNum) = Math.Abs(base(selectedFpeakBaseRun - 1).speciesFactors(i, j) - fpeakBoot(bootRunNum).speciesFactors(i, j))
                    Next
                    myVariable = New NumericalVariable(diff)
                    species(i).ddp90th(j) = Stats.Percentile(myVariable, 90) / base(selectedFpeakBaseRun - 1).speciesFactors(i, j)
                    species(i).ddp95th(j) = Stats.Percentile(myVariable, 95) / base(selectedFpeakBaseRun - 1).speciesFactors(i, j)
                Else
                    species(i).ddp90th(j) = -999
                    species(i).ddp95th(j) = -999
                End If
            Next
        Next
    End Sub

    Public Sub UpdateFpDiagnosticsTab()
        'Updates the Fpeak diagnostics tab with tab-separated table of fpeak, dQ, and other stopping diagnostic info
        Dim myTabStops As Integer()
        ' Nothing is loaded until Fpeak results exist.
        If haveFpeakResults = False Then Exit Sub

        ' The file name is built as outFolder\outFileQual_Fpeak_diagnostics.txt.
        Main.rtbFpeakDiag.LoadFile(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Fpeak_diagnostics.txt", RichTextBoxStreamType.PlainText)

        ' Tab stops are in pixels: the first column is 150 wide and each later column is 90 wide,
        ' giving seven stops.
        myTabStops = {150, 240, 330, 420, 510, 600, 690}
        ' Selecting everything applies the tab stops to every line. The selection is then
        ' collapsed back to the start.
        Main.rtbFpeakDiag.SelectAll()
        Main.rtbFpeakDiag.SelectionTabs = myTabStops
        Main.rtbFpeakDiag.Select(0, 0)
        ' The text is already in the control, so the file can be deleted unless TXT output was
        ' requested.
        If outputFileType <> FileType.TXT Then Kill(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Fpeak_diagnostics.txt")
    End Sub

    Public Sub UpdateConstrainedDiagnosticsTab()
        'Updates the constrained diagnostics tab with the tab-separated table from the Gcon diagnostics file
        Dim myTabStops As Integer()
        If haveConstrainedResults = False Then Exit Sub

        ' Unlike the Fpeak file, this diagnostics file is never deleted after loading.
        Main.rtbConstrainedDiag.LoadFile(cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_Gcon_diagnostics.txt", RichTextBoxStreamType.PlainText)
        myTabStops = {150, 240, 330, 420, 510, 600, 690}
        Main.rtbConstrainedDiag.SelectAll()
        Main.rtbConstrainedDiag.SelectionTabs = myTabStops
        Main.rtbConstrainedDiag.Select(0, 0)
    End Sub
End Module
