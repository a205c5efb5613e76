' Builds moreparams.txt in the application folder from the constraints table and the expressions
' grid, then copies it to moreparams_copy.txt. One DataView is reused throughout: its RowFilter is
' first changed to count pulls and detect non-pull constraints, then cleared so every row can be
' walked once per output section. The sections come in a fixed order: a header of counts and keys,
' G pull lines for time-factor constraints and contribution expressions, F pull lines for species
' expressions and species constraints, and then, when present, the AA and BB code and limit
' matrices. Module state such as constraints, cfg, base, modTimes and modSpeciesNames is only read
' here.
Imports System.IO

Partial Module Module1

    ''' <summary>
    ''' Returns True after the file is closed and copied, and False when an F expression names a
    ''' factor or species that cannot be found, which leaves a partly written file and no fresh
    ''' copy.
    ''' </summary>
    Function WriteMoreParams() As Boolean

        ' gkey and fkey become 1 when any time-indexed or species-indexed constraint of a non-pull
        ' type exists, else 0; they decide whether the AA and BB matrix sections are written at
        ' the end.
        Dim gkey, fkey, numGpulls, numFpulls As Integer
        ' Written as the last value of the header line, under the numconstweights column.
        Const keyInput As Integer = 1000
        ' Only seeds dQ; every pull line takes dQ from its own row or grid cell before it is
        ' written.
        Const dqp As Single = 10 'delta q for pulls, set to an arbitrary number 10

        ' Setting the return value first makes both Exit Function calls below return False.
        WriteMoreParams = False

        ' The file is recreated on every call, so nothing from an earlier run survives.
        If File.Exists(Application.StartupPath & "\moreparams.txt") Then File.Delete((Application.StartupPath & "\moreparams.txt"))

        ' All sections go through this one writer, which is closed before the copy at the end and
        ' before each early exit.
        Dim streamMoreParams As New StreamWriter(Application.StartupPath & "\moreparams.txt")
        streamMoreParams.WriteLine("/numgpulls numfpulls  gkeyinput  fkeyinput  numconstweights")
        ' Each RowFilter assignment replaces the previous one, so each count below sees only its
        ' own filter.
        Dim dvMoreparams As New DataView(constraints)
        ' In a DataView filter a null SpeciesIndex fails ">= 0", so only species-indexed pulls are
        ' counted here as F pulls.
        dvMoreparams.RowFilter = "SpeciesIndex >= 0 AND (Type = 'Pull Down Maximally' OR " & _
                                 "Type = 'Pull Up Maximally' OR " & _
                                 "Type = 'Pull to Value')"

        numFpulls = dvMoreparams.Count

        ' Any species-indexed row that is not one of the three pull types turns fkey on.
        dvMoreparams.RowFilter = "SpeciesIndex >= 0 AND NOT (Type = 'Pull Down Maximally' OR " & _
                                "Type = 'Pull Up Maximally' OR " & _
                                "Type = 'Pull to Value')"

        fkey = CInt(IIf(dvMoreparams.Count > 0, 1, 0))

        ' Time-indexed pulls are counted as G pulls.
        dvMoreparams.RowFilter = "ModTimeIndex >= 0 AND (Type = 'Pull Down Maximally' OR " & _
                                      "Type = 'Pull Up Maximally' OR " & _
                                      "Type = 'Pull to Value')"

        numGpulls = dvMoreparams.Count

        dvMoreparams.RowFilter = "ModTimeIndex >= 0 AND NOT (Type = 'Pull Down Maximally' OR " & _
                                 "Type = 'Pull Up Maximally' OR " & _
                                 "Type = 'Pull to Value')"

        gkey = CInt(IIf(dvMoreparams.Count > 0, 1, 0))

        ' Rows with an expression count as G pulls when their contribution cell holds True and as F
        ' pulls otherwise. Rows with no expression are not counted.
        For Each rowExpressions As DataGridViewRow In Main.dgvExpressions.Rows
            If Not IsNothing(rowExpressions.Cells("dgvcExpression").Value) Then
                ' The contribution cell must be non-null, non-empty and convert to True; text that
                ' CBool cannot convert throws here.
                If Not IsNothing(rowExpressions.Cells("dgvcContribution").Value) AndAlso Not rowExpressions.Cells("dgvcContribution").Value = "" AndAlso CBool(rowExpressions.Cells("dgvcContribution").Value) Then
                    numGpulls += 1
                Else
                    numFpulls += 1
                End If
            End If
        Next

        ' Clearing the filter lets each later loop pick its own rows by testing SpeciesIndex and
        ' Type itself.
        dvMoreparams.RowFilter = ""
        ' Sorting by SpeciesIndex orders the lines within each section by species, with null
        ' indices first.
        dvMoreparams.Sort = "SpeciesIndex"
        ' Values line under the header, in the same column order: G count, F count, gkey, fkey,
        ' keyInput.
        streamMoreParams.WriteLine("  {0}        {1}          {2}          {3}          {4}", _
                                numGpulls, numFpulls, gkey, fkey, keyInput)

        Dim JTyp As Short = 0
        Dim sumTf As Single = 0.0F
        Dim sumTv As Single = 0.0F
        Dim dQ As Single = dqp

        ' First G section: one line per row with no species index whose Type starts with "Pull".
        For Each drV As DataRowView In dvMoreparams

            If IsDBNull(drV("SpeciesIndex")) AndAlso drV("Type").ToString.StartsWith("Pull") Then
                JTyp = 0
                sumTf = 0.0F
                sumTv = 0.0F
                dQ = CSng(drV("dQ"))
                Dim iBase As Short = 0
                Dim K As Short = 0
                Dim Weight As Single = 1.0F

                ' Codes -21, -20 and -22 mark pull down, pull up and pull to value; any other Type
                ' starting with "Pull" keeps JTyp 0 and writes nothing. Pull to Value with
                ' OriginalValue 5 and TargetValue 2 gives sumTf 3 and sumTv 2; Pull Down Maximally
                ' with OriginalValue -8 gives sumTf 4.
                Select Case drV("Type")
                    Case "Pull Down Maximally"
                        JTyp = -21
                        sumTf = Math.Abs(Val(drV("OriginalValue"))) / 2.0F
                        sumTv = 0.0F
                    Case "Pull Up Maximally"
                        JTyp = -20
                        sumTf = Math.Abs(Val(drV("OriginalValue")))
                        sumTv = 0.0F
                    Case "Pull to Value"
                        JTyp = -22
                        sumTf = Val(drV("OriginalValue")) - Val(drV("TargetValue"))
                        sumTv = CSng(Val(drV("TargetValue")))
                End Select

                ' Zero-based time and factor indices become one-based in the file, so ModTimeIndex
                ' 0 and FactorIndex 2 are written as 1 and 3.
                iBase = Val(drV("ModTimeIndex")) + 1
                K = Val(drV("FactorIndex")) + 1

                If JTyp <> 0 Then
                    ' Line layout: code, sumTf, sumTv, dQ, time, factor, a weight of 1 and a
                    ' trailing 0.
                    streamMoreParams.WriteLine(" {0}  {1}  {2}  {3}  {4}  {5}  {6} {7}", _
                                            JTyp, sumTf, sumTv, dQ, iBase, K, Weight, "0")
                End If
            End If

        Next

        'pull UP for expressions

        JTyp = -22 'units for expressions

        ' Second G section: one line per expression marked as a contribution, whose terms each
        ' name a factor at a modeled time.
        For Each rowExpressions As DataGridViewRow In Main.dgvExpressions.Rows
            If Not IsNothing(rowExpressions.Cells("dgvcContribution").Value) AndAlso Not rowExpressions.Cells("dgvcContribution").Value = "" AndAlso CBool(rowExpressions.Cells("dgvcContribution").Value) Then

                ' The dQ cell must hold a number once trimmed.
                dQ = CSng(rowExpressions.Cells("dgvcdQ").Value.ToString.Trim)

                Dim sExpression As String
                sExpression = rowExpressions.Cells("dgvcExpression").Value.ToString.Trim
                ' The expression is split while encoded, and each term goes through Decode before
                ' its bracketed parts are read.
                sExpression = Encode(sExpression)

                Dim preCalcs As String = ""
                Dim cCount As Byte = 0

                ' preCalcs holds one sign per term: an implicit "+" when the expression starts
                ' unsigned, then every "+" or "-" in order, so "2*a-b=..." gives "+-" and term k
                ' takes its sign from position k.
                If Not (sExpression.StartsWith("+") Or sExpression.StartsWith("-")) Then
                    preCalcs = "+"
                End If

                For Each c As Char In sExpression
                    If c = "+" Or c = "-" Then
                        preCalcs += c
                    End If
                Next

                ' Splitting on "=" as well leaves the right-hand side as the final element.
                Dim calcList As String() = sExpression.Split(New Char() {"+", "-", "="})

                ' Dropping that element keeps only the left-hand terms; an expression without "="
                ' would lose its last term instead.
                ReDim Preserve calcList(calcList.Length - 2) 'ignore last part after "="

                Dim newCalcList As String = ""
                sumTf = 0.0F
                sumTv = 0.0F

                For Each calc As String In calcList

                    Dim Weight As Single = 1.0F
                    Dim runIndex As Short = CShort(constrainedBaseRun - 1)
                    Dim factorIndex As Short = -1
                    Dim i As Integer = -1
                    Dim species As String = ""
                    ' A term is either a bare name or two parts joined by "*" with the number on
                    ' either side, so "2*x" and "x*2" both give weight 2.
                    Dim contributors As String() = calc.Split("*")

                    If contributors.Length > 1 Then 'there are coefs
                        If IsNumeric(contributors(0)) Then
                            Weight = Val(contributors(0))
                            species = contributors(1).Trim
                        Else
                            Weight = Val(contributors(1))
                            species = contributors(0).Trim
                        End If
                    Else
                        'no coef
                        species = contributors(0).Trim
                    End If

                    ' cCount advances once per term, keeping it aligned with that term's sign in
                    ' preCalcs.
                    If preCalcs.Substring(cCount, 1) = "-" Then
                        Weight *= -1
                    End If

                    species = Decode(species)

                    ' Splitting on "[", "|" and "]" puts the text between "[" and "|" in part 1,
                    ' matched to a factor name, and the text between "|" and "]" in part 2, a time
                    ' here and a species name in the F section.
                    Dim contrParts As String() = species.Split(New Char() {"[", "|", "]"})

                    Dim bFound As Boolean = False
                    ' Factor names come from the dtFactorNames row of the constrained base run;
                    ' constrainedBaseRun is one-based.
                    Dim drFactor As DataRow = dtFactorNames.Rows(runIndex)

                    For factorIndex = 0 To cfg("numBaseFactors").Value - 1
                        If contrParts(1) = drFactor(factorIndex) Then
                            bFound = True
                            Exit For
                        End If
                    Next

                    ' Part 2 is converted with CDate and compared with each entry of modTimes, so
                    ' it must parse as a date; i stops at the match.
                    For i = 0 To numModeledTimes - 1
                        If CDate(contrParts(2)) = modTimes(i) Then
                            Exit For
                        End If
                    Next

                    ' sumTf accumulates the weighted base-run time factor values, so weights 2 and
                    ' -1 give twice the first value minus the second.
                    sumTf += base(runIndex).timeFactors(i, factorIndex) * Weight

                    ' Each term adds a one-based time, one-based factor and signed weight to the
                    ' line.
                    newCalcList += i + 1 & "  " & factorIndex + 1 & "  " & Weight.ToString & "  "

                    cCount += 1
                Next

                ' Layout: -22, sumTf, sumTv of 0, dQ, the term triples and a trailing 0.
                streamMoreParams.WriteLine(" {0}  {1}  {2}  {3}  {4} {5}", _
                                        JTyp, sumTf, sumTv, dQ, newCalcList, "0")
            End If
        Next

        ' First F section: expressions not marked as contributions, whose terms name a factor and
        ' a species; parsing matches the section above.
        For Each rowExpressions As DataGridViewRow In Main.dgvExpressions.Rows
            If IsNothing(rowExpressions.Cells("dgvcContribution").Value) OrElse rowExpressions.Cells("dgvcContribution").Value = "" OrElse Not CBool(rowExpressions.Cells("dgvcContribution").Value) Then

                dQ = CSng(rowExpressions.Cells("dgvcdQ").Value.ToString.Trim)

                Dim sExpression As String
                sExpression = rowExpressions.Cells("dgvcExpression").Value.ToString.Trim
                sExpression = Encode(sExpression)

                Dim preCalcs As String = ""
                Dim cCount As Byte = 0

                If Not (sExpression.StartsWith("+") Or sExpression.StartsWith("-")) Then
                    preCalcs = "+"
                End If

                For Each c As Char In sExpression
                    If c = "+" Or c = "-" Then
                        preCalcs += c
                    End If
                Next

                Dim calcList As String() = sExpression.Split(New Char() {"+", "-", "="})

                ReDim Preserve calcList(calcList.Length - 2) 'ignore last part after "="

                Dim newCalcList As String = ""
                sumTf = 0.0F
                sumTv = 0.0F

                For Each calc As String In calcList

                    Dim Weight As Single = 1.0F
                    Dim runIndex As Short = CShort(constrainedBaseRun - 1)
                    Dim factorIndex As Short = -1
                    Dim i As Integer = -1
                    Dim species As String = ""
                    Dim contributors As String() = calc.Split("*")

                    If contributors.Length > 1 Then
                        If IsNumeric(contributors(0)) Then
                            Weight = Val(contributors(0))
                            species = contributors(1).Trim
                        Else
                            Weight = Val(contributors(1))
                            species = contributors(0).Trim
                        End If
                    Else
                        Weight = 1.0F
                        species = contributors(0).Trim
                    End If

                    If preCalcs.Substring(cCount, 1) = "-" Then
                        Weight *= -1
                    End If

                    species = Decode(species)

                    ' Here part 2 is looked up in modSpeciesNames instead of modTimes.
                    Dim contrParts As String() = species.Split(New Char() {"[", "|", "]"})

                    Dim bFound As Boolean = False
                    Dim drFactor As DataRow = dtFactorNames.Rows(runIndex)

                    For factorIndex = 0 To cfg("numBaseFactors").Value - 1
                        If contrParts(1) = drFactor(factorIndex) Then
                            bFound = True
                            Exit For
                        End If
                    Next

                    ' The loop only runs to the end when no name matched, leaving factorIndex equal to the
                    ' factor count.
                    If factorIndex = cfg("numBaseFactors").Value Then
                        MsgBox("Factor not found.  Please insure that all factors belong to this run.")
                        streamMoreParams.Close()
                        Exit Function
                    End If

                    For i = 0 To numModSpecies - 1
                        If contrParts(2) = modSpeciesNames(i) Then
                            Exit For
                        End If
                    Next

                    ' i reaches numModSpecies only when no species name matched; closing and
                    ' exiting returns False.
                    If i = numModSpecies Then
                        MsgBox("Species name not found while writing MoreParams file.")
                        streamMoreParams.Close()
                        Exit Function
                    End If

                    ' Uses the base-run species factor values, indexed by species then factor.
                    sumTf += base(runIndex).speciesFactors(i, factorIndex) * Weight

                    ' Triples here are factor, species, weight, the reverse order of the
                    ' time-factor triples above.
                    newCalcList += factorIndex + 1 & "  " & i + 1 & "  " & Weight.ToString & "  "

                    cCount += 1
                Next

                streamMoreParams.WriteLine(" {0}  {1}  {2}  {3}  {4} {5}", _
                                        JTyp, sumTf, sumTv, dQ, newCalcList, "0")
            End If
        Next

        'modification where the G pulls are now the pulls indicating modelable time like go to zero
        'and ade those associated with the FF array the f pulls, like copy time A to tIME B
        If numFpulls > 0 Then

            ' Second F section: one line per species-indexed pull row, with the same codes and
            ' sumTf and sumTv rules as the time-factor pulls. numFpulls includes expression
            ' counts, so this block can run with no such rows.
            For Each drV As DataRowView In dvMoreparams

                If Not IsDBNull(drV("SpeciesIndex")) AndAlso drV("Type").ToString.StartsWith("Pull") Then

                    JTyp = 0
                    sumTf = 0.0F
                    sumTv = 0.0F
                    dQ = CSng(drV("dQ"))
                    Dim [iF] As Short = 0
                    Dim iSp As Short = 0
                    Dim Weight As Single = 1.0F

                    Select Case drV("Type")
                        Case "Pull Down Maximally"
                            JTyp = -21
                            sumTf = Math.Abs(Val(drV("OriginalValue"))) / 2.0F
                            sumTv = 0.0F
                        Case "Pull Up Maximally"
                            JTyp = -20
                            sumTf = Math.Abs(Val(drV("OriginalValue")))
                            sumTv = 0.0F
                        Case "Pull to Value"
                            JTyp = -22
                            sumTf = Val(drV("OriginalValue")) - Val(drV("TargetValue"))
                            sumTv = CSng(Val(drV("TargetValue")))
                    End Select

                    ' One-based factor and species indices take the places of time and factor on
                    ' these lines.
                    [iF] = CShort(Val(drV("FactorIndex")) + 1)
                    iSp = CShort(Val(drV("SpeciesIndex")) + 1)

                    If JTyp <> 0 Then
                        streamMoreParams.WriteLine(" {0}  {1}  {2}  {3}  {4}  {5}  {6} {7}", _
                                                JTyp, sumTf, sumTv, dQ, [iF], iSp, Weight, "0")
                    End If
                End If

            Next
        End If

        'go to zero and define limits for f steps

        If gkey > 0 Then

            ' AA matrices are factors by modeled times; cells with no constraint keep code 0 and
            ' limits of 0.
            Dim LimNlow(cfg("numBaseFactors").Value - 1, numModTimes - 1) As Short
            Dim limLowValue(cfg("numBaseFactors").Value - 1, numModTimes - 1) As Single
            Dim limHighValue(cfg("numBaseFactors").Value - 1, numModTimes - 1) As Single

            For Each drV As DataRowView In dvMoreparams

                ' Only time-indexed non-pull constraints fill the AA matrices.
                If IsDBNull(drV("SpeciesIndex")) AndAlso Not drV("Type").ToString.StartsWith("Pull") Then

                    JTyp = 0

                    ' -6 sets to zero, -5 keeps the original value, -1 defines limits; other types
                    ' store 0.
                    Select Case drV("Type")
                        Case "Set to Zero" : JTyp = -6
                        Case "Set to Original Value" : JTyp = -5
                        Case "Define Limits" : JTyp = -1
                    End Select

                    Dim IB, IF1 As Short
                    ' Indices stay zero-based here because they address arrays, unlike the
                    ' one-based indices written on pull lines.
                    IB = CShort(Val(drV("ModTimeIndex"))) 'timestep
                    IF1 = CShort(Val(drV("FactorIndex"))) 'factor

                    ' A later row for the same factor and time overwrites an earlier code.
                    LimNlow(IF1, IB) = JTyp '/* code for change G pull */

                    ' Rows of other types still record their code but leave both limits at 0.
                    If JTyp = -1 AndAlso drV("DisplayValue").ToString.Contains("/") Then 'define limits

                        ' DisplayValue holds "low/high", so "0.5/2" gives a low of 0.5 and a high
                        ' of 2; without "/" (still "NA") both limits stay 0.
                        Dim lims As String = drV("DisplayValue").ToString.Trim
                        limLowValue(IF1, IB) = CSng(lims.Substring(0, lims.IndexOf("/")))
                        limHighValue(IF1, IB) = CSng(lims.Substring(lims.IndexOf("/") + 1))

                    End If
                End If

            Next

            ' Three blocks follow, each with one text line per factor and one value per modeled
            ' time: codes, low limits, high limits.
            streamMoreParams.WriteLine("/3 matrices defining the pulls on the AA matrix will follow")
            streamMoreParams.WriteLine("/AA fkey")

            For IF1 As Integer = 0 To cfg("numBaseFactors").Value - 1
                For IB As Integer = 0 To numModTimes - 1
                    streamMoreParams.Write(LimNlow(IF1, IB) & " ")
                Next
                streamMoreParams.WriteLine()
            Next

            streamMoreParams.WriteLine("/AA flow")

            For IF1 As Integer = 0 To cfg("numBaseFactors").Value - 1
                For IB As Integer = 0 To numModTimes - 1
                    streamMoreParams.Write(limLowValue(IF1, IB) & " ")
                Next
                streamMoreParams.WriteLine()
            Next

            streamMoreParams.WriteLine("/AA fhigh")

            For IF1 As Integer = 0 To cfg("numBaseFactors").Value - 1
                For IB As Integer = 0 To numModTimes - 1
                    streamMoreParams.Write(limHighValue(IF1, IB) & " ")
                Next
                streamMoreParams.WriteLine()
            Next

        End If

        'define limits for b array

        If fkey > 0 Then

            ' BB matrices are species by factors, filled from species-indexed non-pull rows.
            Dim LimNSlow(numModSpecies - 1, cfg("numBaseFactors").Value - 1) As Short
            Dim LimLowValue(numModSpecies - 1, cfg("numBaseFactors").Value - 1) As Single
            Dim LimHighValue(numModSpecies - 1, cfg("numBaseFactors").Value - 1) As Single

            'loop over work table, setting values and finding which ndx

            For Each drV As DataRowView In dvMoreparams

                ' Rows without a species index or of a pull type fall into the empty branch and
                ' are skipped.
                If IsDBNull(drV("SpeciesIndex")) OrElse drV("Type").ToString.StartsWith("Pull") Then

                Else
                    JTyp = 0

                    Select Case drV("Type") 'what type of pull
                        Case "Set to Zero" : JTyp = -6
                        Case "Set to Original Value" : JTyp = -5
                        Case "Define Limits" : JTyp = -1
                    End Select

                    Dim iF1, iSp As Short
                    iF1 = CShort(Val(drV("FactorIndex"))) 'the index of the factor/item of choice
                    iSp = CShort(Val(drV("SpeciesIndex"))) 'the index of the specie of choice

                    LimNSlow(iSp, iF1) = JTyp  '/* code for change G pull */

                    ' Unlike the AA limits, species limits come from the MinValue and MaxValue
                    ' columns, which must convert to Single.
                    If JTyp = -1 Then
                        LimLowValue(iSp, iF1) = CSng(drV("MinValue"))
                        LimHighValue(iSp, iF1) = CSng(drV("MaxValue"))
                    End If

                End If

            Next

            ' Same three-block layout as AA, one line per species with one value per factor.
            streamMoreParams.WriteLine("/3 matrices defining the pulls on the BB matrix will follow")
            streamMoreParams.WriteLine("/BB fkey")

            For iSp As Integer = 0 To numModSpecies - 1
                For iF1 As Integer = 0 To cfg("numBaseFactors").Value - 1
                    streamMoreParams.Write(LimNSlow(iSp, iF1) & " ")
                Next
                streamMoreParams.WriteLine()
            Next

            streamMoreParams.WriteLine("/BB flow")

            For iSp As Integer = 0 To numModSpecies - 1
                For iF1 As Integer = 0 To cfg("numBaseFactors").Value - 1
                    streamMoreParams.Write(LimLowValue(iSp, iF1) & " ")
                Next
                streamMoreParams.WriteLine()
            Next

            streamMoreParams.WriteLine("/BB fhigh")

            For iSp As Integer = 0 To numModSpecies - 1
                For iF1 As Integer = 0 To cfg("numBaseFactors").Value - 1
                    streamMoreParams.Write(LimHighValue(iSp, iF1) & " ")
                Next
                streamMoreParams.WriteLine()
            Next

        End If

        ' Closed before copying so the written contents are flushed to disk.
        streamMoreParams.Close()

        ' The copy overwrites any earlier moreparams_copy.txt and is made only when every section
        ' was written.
        File.Copy(Application.StartupPath + "\moreparams.txt", Application.StartupPath + "\moreparams_copy.txt", True)

        Return True

    End Function

End Module
