' Stand-in for the engine program me2gfP4_1345c4.exe (not the real engine): writers of the files
' the GUI reads, in the fixed-column layouts of its readers (invariant culture, "E" exponents of
' two digits, values below 1E-99 written as 0).

Module Outputs

    ''' <summary>v as "0.00000E+00", right-aligned in width characters.</summary>
    Public Function Sci(v As Double, width As Integer) As String
        If Double.IsNaN(v) OrElse Abs(v) < 1.0E-99 Then v = 0
        v = Max(Min(v, 9.9999E+99), -9.9999E+99)
        Return v.ToString("0.00000E+00", Inv).PadLeft(width)
    End Function

    ''' <summary>v with the given decimals, clipped to +-limit, right-aligned in width characters.</summary>
    Public Function Fixed(v As Double, width As Integer, decimals As Integer, limit As Double) As String
        If Double.IsNaN(v) Then v = 0
        Return Max(Min(v, limit), -limit).ToString("F" & decimals, Inv).PadLeft(width)
    End Function

    ''' <summary>
    ''' A factor file: one header line, then per solution a block of T+S+4 lines: run header, T G rows,
    ''' F header, S F rows (species x factor), a separator and the factor strengths. Every value sits
    ''' in a 14-character field whose last 12 characters the GUI parses.
    ''' </summary>
    Public Sub WriteDat(path As String, sols As IList(Of Solution), title As String)
        Dim row = Function(values As IEnumerable(Of Double)) String.Concat(values.Select(Function(v) "  " & Sci(v, 12)))
        Using w As New StreamWriter(path)
            w.WriteLine(" " & title & ": " & sols.Count & " blocks (stand-in engine)")
            For r = 0 To sols.Count - 1
                Dim sol = sols(r)
                w.WriteLine(" Run " & (r + 1) & "  G: " & sol.G.Length & " samples x " & sol.F.Length & " factors")
                For Each g In sol.G : w.WriteLine(row(g)) : Next
                w.WriteLine(" Run " & (r + 1) & "  F: " & sol.F(0).Length & " species x " & sol.F.Length & " factors")
                For Each f In Transpose(sol.F) : w.WriteLine(row(f)) : Next
                w.WriteLine(" Run " & (r + 1) & "  factor strengths")
                w.WriteLine(row(sol.Strength))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A residual file: per solution T rows of residuals ("%6d" + S x "%14.5E"), a blank line, T rows
    ''' of scaled residuals ("%6d" + S x "%9.3f") and a blank line. With wrap, species 200 and up
    ''' continue on a second line without the 6-character lead.
    ''' </summary>
    Public Sub WriteRsd(path As String, model As Model, sols As IList(Of Solution), wrap As Boolean)
        Using w As New StreamWriter(path)
            For Each sol In sols
                Dim res = model.Residuals(sol)
                For scaled = 0 To 1
                    For i = 0 To model.T - 1
                        Dim line As New Text.StringBuilder((i + 1).ToString(Inv).PadLeft(6))
                        For j = 0 To model.S - 1
                            If wrap AndAlso j = 200 Then w.WriteLine(line.ToString()) : line.Clear()
                            line.Append(If(scaled = 0, Sci(res(i)(j), 14), Fixed(res(i)(j) / model.Sig(i)(j), 9, 3, 9999.999)))
                        Next
                        w.WriteLine(line.ToString())
                    Next
                    w.WriteLine()
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' PMFReport.txt: a "/" header, then one line per solution: run steps Q(robust) Q(main) Q(aux)
    ''' Q(true) Q(penalty) relative change seconds code, code 4 = converged, 1 = step limit.
    ''' </summary>
    Public Sub WriteReport(sols As IList(Of Solution))
        Using w As New StreamWriter("PMFReport.txt")
            w.WriteLine("/  run  steps      Q(robust)        Q(main)         Q(aux)        Q(true)  Q(penalty)  dQ/Q(10)   seconds code")
            For r = 0 To sols.Count - 1
                Dim s = sols(r)
                w.WriteLine(String.Format(Inv, "{0,5} {1,6} {2} {3} {4} {5} {6} {7} {8} {9,3}", r + 1, s.Steps, Sci(s.QRobust, 14),
                    Sci(s.QRobust, 14), Sci(s.QAux, 14), Sci(s.QTrue, 14), Sci10(s.QPenalty), Sci10(s.LastChange), Sci10(s.Seconds),
                    If(s.Converged, 4, 1)))
            Next
        End Using
    End Sub

    Private Function Sci10(v As Double) As String
        If Double.IsNaN(v) OrElse Abs(v) < 1.0E-99 Then v = 0
        Return v.ToString("0.000E+00", Inv).PadLeft(10)
    End Function

    ''' <summary>
    ''' pmf_bs.dat: per species a block of F lines "start value, m smallest, m largest, every
    ''' bootstrap value" of F(species, factor), m = 5 % of the resamples (at least 1).
    ''' </summary>
    Public Sub WriteBootSummary(start As Solution, boots As IList(Of Solution))
        Dim m = Max(1, CInt(Round(0.05 * boots.Count)))
        Using w As New StreamWriter("pmf_bs.dat")
            For j = 0 To start.F(0).Length - 1
                For n = 0 To start.F.Length - 1
                    Dim factor = n, species = j
                    Dim values = boots.Select(Function(b) b.F(factor)(species)).ToList()
                    Dim sorted = values.OrderBy(Function(v) v).ToList()
                    Dim line = {start.F(n)(j)}.Concat(sorted.Take(m)).Concat(sorted.Skip(sorted.Count - m)).Concat(values)
                    w.WriteLine(String.Concat(line.Select(Function(v) " " & Sci(v, 12))))
                Next
            Next
        End Using
    End Sub

    ''' <summary>DISPres1.txt, as ReadDISPData reads it (8 + 4S + 6 lines).</summary>
    Public Sub WriteDisp(d As DispResult, dQmax As Double)
        Using w As New StreamWriter("DISPres1.txt")
            w.WriteLine(" DISP results (stand-in engine): error code, largest decrease in Q; swaps by factor")
            w.WriteLine(d.ErrorCode.ToString(Inv).PadLeft(8) & Fixed(d.Decrease, 12, 4, 999999.9999))
            w.WriteLine(String.Concat(d.Swaps.Select(Function(v) v.ToString(Inv).PadLeft(5))))
            w.WriteLine(String.Format(Inv, " dQmax = {0:F2}; {1} species displaced; {2} displaced fits accepted", dQmax, d.DisplacedSpecies, d.Fits))
            w.WriteLine(String.Format(Inv, " Q(robust) of the start solution = {0:F4}; {1} decreases in Q", d.Q0, d.Decreases))
            w.WriteLine(" Error code 0 = OK, 1 = a decrease in Q larger than dQmax (the start was no minimum)")
            Dim titles = {"DISP minimum of F(species, factor)", "DISP maximum of F(species, factor)",
                          "DISP minimum as a fraction of the species total", "DISP maximum as a fraction of the species total"}
            Dim tables = {d.MinF, d.MaxF, d.MinFraction, d.MaxFraction}
            For k = 0 To 3
                w.WriteLine()
                w.WriteLine(" " & titles(k))
                Dim amounts = k < 2
                For Each species In Transpose(tables(k))
                    w.WriteLine(String.Concat(species.Select(Function(v) If(amounts, Sci(v, 14), Fixed(v, 10, 5, 999.99999)))))
                Next
            Next
            w.WriteLine()
        End Using
    End Sub

    ''' <summary>BSDISPres1.txt, as ReadBSDISPData reads it: 6 lines, then 4 tables per case, case 0 first.</summary>
    Public Sub WriteBsDisp(cases As IList(Of DispResult), decrease As Double, decreases As Integer, swapsBestFit As Integer,
                           swapsDisp As Integer, swaps As Integer(), dQmax As Double, rejected As Integer)
        Dim titles = {"BS-DISP minimum of F", "BS-DISP maximum of F", "BS-DISP minimum fraction", "BS-DISP maximum fraction"}
        Using w As New StreamWriter("BSDISPres1.txt")
            w.WriteLine(String.Format(Inv, "{0,9} {1} {2,9} {3,9} {4,9}", cases.Count, Fixed(decrease, 9, 2, 99999.99), decreases, swapsBestFit, swapsDisp))
            w.WriteLine(String.Concat(swaps.Select(Function(v) v.ToString(Inv).PadLeft(5))))
            w.WriteLine(String.Format(Inv, " cases (start + accepted), largest decrease in Q, # decreases, # swaps in best fit, # swaps in DISP; dQmax = {0:F2}", dQmax))
            w.WriteLine(String.Format(Inv, " {0} bootstrap cases rejected (swaps in the best fit or a decrease in Q beyond dQmax)", rejected))
            w.WriteLine(" Case 0 is the start solution; rows are the modeled species in data order")
            w.WriteLine(" " & titles(0))
            For Each c In cases
                Dim tables = {c.MinF, c.MaxF, c.MinFraction, c.MaxFraction}
                For k = 0 To 3
                    Dim rows = Transpose(tables(k))
                    For j = 0 To rows.Length - 1
                        w.WriteLine(("sp" & (j + 1)).PadRight(13) & String.Concat(rows(j).Select(Function(v) Sci(v, 13) & " ")))
                    Next
                    w.WriteLine()
                    w.WriteLine(" " & titles((k + 1) Mod 4))
                Next
            Next
        End Using
    End Sub

End Module
