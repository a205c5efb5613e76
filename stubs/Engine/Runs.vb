' Stand-in for the engine program me2gfP4_1345c4.exe (not the real engine): the run kinds. Base
' runs fit from seeded random starts. Every other kind starts from block baseRun of
' PMF_ab_base.dat; the Fpeak kinds first rotate and refit it, the constrained kinds first refit it
' with the pulls and bounds of moreparams.txt. Then Fpeak and Constrained write that solution,
' the bootstrap kinds refit it on each resample, DISP displaces it and BS-DISP displaces the refit
' of each resample.

''' <summary>The DISP ranges of F found around one solution.</summary>
Public Class DispResult

    Public MinF, MaxF, MinFraction, MaxFraction As Double()()
    Public Swaps As Integer()
    Public Q0, Decrease As Double
    Public Decreases, Fits, DisplacedSpecies, ErrorCode As Integer

    Public Sub New(sol As Solution)
        MinF = sol.Copy().F : MaxF = sol.Copy().F
        MinFraction = Fractions(sol) : MaxFraction = Fractions(sol)
        ReDim Swaps(sol.F.Length - 1)
    End Sub

    ''' <summary>Widens the ranges by an accepted displaced solution.</summary>
    Public Sub Include(sol As Solution)
        Dim fr = Fractions(sol)
        For n = 0 To sol.F.Length - 1
            For j = 0 To sol.F(n).Length - 1
                MinF(n)(j) = Min(MinF(n)(j), sol.F(n)(j)) : MaxF(n)(j) = Max(MaxF(n)(j), sol.F(n)(j))
                MinFraction(n)(j) = Min(MinFraction(n)(j), fr(n)(j)) : MaxFraction(n)(j) = Max(MaxFraction(n)(j), fr(n)(j))
            Next
        Next
        Fits += 1
    End Sub

    ''' <summary>F(factor, species) as a fraction of the species total over the factors.</summary>
    Private Shared Function Fractions(sol As Solution) As Double()()
        Dim totals = Enumerable.Range(0, sol.F(0).Length).Select(Function(j) sol.F.Sum(Function(row) row(j))).ToArray()
        Return sol.F.Select(Function(row) row.Select(Function(v, j) If(totals(j) > 0, v / totals(j), 0)).ToArray()).ToArray()
    End Function

End Class

Module Runs

    Private Const MaxSweeps As Integer = 3000, Tolerance As Double = 0.000001
    ' Fpeak pulls every element towards the rotated solution with a scale of this share of its
    ' G column or F row mean.
    Private Const FpeakScale As Double = 0.25

    Public Sub Execute(ini As Settings)
        Dim x As Double()() = Nothing, u As Double()() = Nothing
        ReadData(ini, x, u)
        Dim sig = x.Select(Function(row, i) row.Select(Function(v, j) u(i)(j) + ini.Emu * Abs(v)).ToArray()).ToArray()
        Dim smallest = sig.SelectMany(Function(r) r).Where(Function(v) v > 0).DefaultIfEmpty(1).Min()
        For Each row In sig
            For j = 0 To row.Length - 1 : row(j) = If(row(j) > 0, row(j), smallest) : Next
        Next
        Dim model As New Model(x, sig, ini.NF) With {.Robust = ini.Robust, .AlphaPos = ini.AlphaPos, .AlphaNeg = ini.AlphaNeg}
        Log(String.Format(Inv, "{0} run: T={1} S={2} F={3} EMU={4} robust={5} output {6}", ini.Kind, ini.T, ini.S, ini.NF, ini.Emu, ini.Robust, ini.Root))
        If ini.Kind = "Base" Then
            RunBase(ini, model)
            Return
        End If

        Dim start = ReadDatBlock(ini.BaseFile, ini.BaseRun, ini.T, ini.S, ini.NF)
        Dim family = If(ini.Kind.StartsWith("Fpeak"), "Fpeak", If(ini.Kind.StartsWith("Constrained"), "Constrained", "Base"))
        If family = "Fpeak" Then start = FitFpeak(model, start, ini.FpeakStrength)
        If family = "Constrained" Then start = FitConstrained(model, start)
        If family <> "Base" Then Log(RunText(0, start))

        Select Case ini.Kind.Substring(If(family = "Base", 0, family.Length))
            Case ""
                RunFinished()
                WriteReport({start})
                WriteDat(ini.Root & ".dat", {start}, ini.Root)
                WriteRsd(ini.Root & ".rsd", model, {start}, False)
            Case "Boot"
                Dim boots = Bootstrap(model, start, ReadCounts(ini))
                WriteReport(boots)
                WriteDat(ini.Root & ".dat", {start}.Concat(boots).ToList(), ini.Root)
                WriteRsd(ini.Root & ".rsd", model, {start}, False)
                WriteBootSummary(start, boots)
            Case "DISP"
                If family = "Base" Then model.Fit(start, MaxSweeps, Tolerance)
                Dim flags = If(ini.DispSpecies, Enumerable.Repeat(True, ini.S).ToArray())
                Dim d = Displace(model, start, flags, ini.DispDQ, 5, True)
                Log(String.Format(Inv, "DISP: largest decrease in Q {0:F4}, swaps {1}", d.Decrease, String.Join(" ", d.Swaps)))
                WriteDisp(d, ini.DispDQ)
            Case "BSDISP"
                If family = "Base" Then model.Fit(start, MaxSweeps, Tolerance)
                RunBsDisp(ini, model, start)
        End Select
    End Sub

    Private Function RunText(run As Integer, sol As Solution) As String
        Return String.Format(Inv, "run {0}: {1} steps, Q(robust) {2:F3}, Q(aux) {3:F3}, Q(true) {4:F3}, {5}", run, sol.Steps,
                             sol.QRobust, sol.QAux, sol.QTrue, If(sol.Converged, "converged", "step limit reached"))
    End Function

    ''' <summary>Base runs from seeded random starts; optionally in the factor order of the lowest-Q run.</summary>
    Private Sub RunBase(ini As Settings, model As Model)
        Dim rng As New Random(ini.Seed)
        Dim means = Transpose(model.X).Select(Function(c) Max(c.Average(Function(v) Max(v, 0)), 1.0E-12)).ToArray()
        Dim sols As New List(Of Solution)
        For r = 1 To ini.RunCount
            Dim sol As New Solution(model.T, model.S, model.NF)
            For Each row In sol.G
                For n = 0 To model.NF - 1 : row(n) = 0.1 + 0.9 * rng.NextDouble() : Next
            Next
            For Each row In sol.F
                For j = 0 To model.S - 1 : row(j) = (0.1 + 0.9 * rng.NextDouble()) * means(j) / (0.55 * model.NF) : Next
            Next
            model.Fit(sol, MaxSweeps, Tolerance)
            sols.Add(sol)
            Log(RunText(r, sol))
            RunFinished()
        Next
        If ini.Resort Then
            Dim best = sols.OrderBy(Function(s) If(s.Converged, 0, 1)).ThenBy(Function(s) s.QRobust).First()
            For Each sol In sols
                Dim match = MatchFactors(best, sol), order(model.NF - 1) As Integer
                For a = 0 To model.NF - 1 : order(match(a)) = a : Next
                sol.Reorder(order)
            Next
        End If
        WriteReport(sols)
        WriteDat(ini.Root & ".dat", sols, ini.Root)
        WriteRsd(ini.Root & ".rsd", model, sols, True)
    End Sub

    ''' <summary>Rotates start by the Fpeak strength and refits it with pulls towards the rotation.</summary>
    Private Function FitFpeak(model As Model, start As Solution, strength As Double) As Solution
        Dim r = FpeakRotation(strength, model.NF, False), inverse = FpeakRotation(strength, model.NF, True)
        Dim target = start.Copy()
        target.G = Multiply(start.G, r).Select(Function(row) row.Select(Function(v) Max(v, 0)).ToArray()).ToArray()
        target.F = Multiply(inverse, start.F).Select(Function(row) row.Select(Function(v) Max(v, 0)).ToArray()).ToArray()
        model.Normalize(target)
        For n = 0 To model.NF - 1
            Dim factor = n
            Dim gScale = Max(FpeakScale * target.G.Average(Function(row) row(factor)), 1.0E-12)
            Dim fScale = Max(FpeakScale * target.F(n).Average(), 1.0E-12)
            For i = 0 To model.T - 1 : AddFpeakPull(model, True, i, n, target.G(i)(n), gScale) : Next
            For j = 0 To model.S - 1 : AddFpeakPull(model, False, j, n, target.F(n)(j), fScale) : Next
        Next
        Dim sol = target.Copy()
        model.Fit(sol, MaxSweeps, Tolerance)
        Log(String.Format(Inv, "Fpeak strength {0}: {1} pulls", strength, model.Penalties.Count))
        Return sol
    End Function

    Private Sub AddFpeakPull(model As Model, inG As Boolean, index As Integer, factor As Integer, target As Double, scale As Double)
        Dim p As New Penalty With {.Target = target, .Scale = scale}
        p.Add(inG, index, factor, 1)
        model.Penalties.Add(p)
    End Sub

    ''' <summary>
    ''' Refits start with the bounds and pulls of moreparams.txt. One multiplier mu on all pulls is
    ''' searched (steps of 10, then halving on a log scale) so that Q(robust) rises above that of
    ''' the unpulled refit by no more than the sum of the pulls' dQ limits.
    ''' </summary>
    Private Function FitConstrained(model As Model, start As Solution) As Solution
        Dim dQ = ReadMoreParams("moreparams.txt", model, start)
        Dim ok = start.Copy()
        model.Mu = 0
        model.Fit(ok, MaxSweeps, Tolerance)
        Dim q0 = ok.QRobust, muOk = 0.0, muBad = Double.NaN, mu = 1.0
        Dim tryMu = Function(m As Double) As Boolean
                        model.Mu = m
                        Dim sol = ok.Copy()
                        model.Fit(sol, MaxSweeps, Tolerance)
                        If sol.QRobust - q0 > dQ Then muBad = m : Return False
                        muOk = m : ok = sol
                        Return True
                    End Function
        If model.Penalties.Count > 0 AndAlso dQ > 0 Then
            For k = 1 To 16
                If tryMu(mu) Then
                    If Not Double.IsNaN(muBad) OrElse mu >= 100000000.0 Then Exit For
                    mu *= 10
                Else
                    If muOk > 0 OrElse mu <= 0.00000001 Then Exit For
                    mu /= 10
                End If
            Next
            For k = 1 To 6
                If muOk = 0 OrElse Double.IsNaN(muBad) Then Exit For
                tryMu(Sqrt(muOk * muBad))
            Next
        ElseIf model.Penalties.Count > 0 Then
            tryMu(1)
        End If
        model.Mu = muOk
        model.Evaluate(ok)
        Log(String.Format(Inv, "constrained: {0} pulls, dQ limit {1}, Q(robust) unpulled {2:F3}, mu {3:G4}", model.Penalties.Count, dQ, q0, muOk))
        Return ok
    End Function

    ''' <summary>Refits start on each resample; G keeps every sample in the original order.</summary>
    Private Function Bootstrap(model As Model, start As Solution, counts As List(Of Double())) As List(Of Solution)
        Dim boots As New List(Of Solution)
        For b = 0 To counts.Count - 1
            model.Counts = counts(b)
            Dim sol = start.Copy()
            model.Fit(sol, MaxSweeps, Tolerance)
            boots.Add(sol)
            Log("bootstrap " & RunText(b + 1, sol))
            RunFinished()
        Next
        model.Counts = Enumerable.Repeat(1.0, model.T).ToArray()
        Return boots
    End Function

    ''' <summary>
    ''' DISP: each F element of the flagged species is held at lower, then higher values (first the
    ''' bound or a doubling step, then bisection) while the rest is refitted, as long as Q(aux) rises
    ''' by at most dQmax. Every accepted refit widens the ranges. A factor whose G column matches
    ''' another start factor after the largest displacement counts as a swap.
    ''' </summary>
    Private Function Displace(model As Model, start As Solution, flags As Boolean(), dQmax As Double, steps As Integer,
                              report As Boolean) As DispResult
        Dim d As New DispResult(start) With {.Q0 = model.Evaluate(start), .DisplacedSpecies = flags.Count(Function(f) f)}
        For j = 0 To model.S - 1
            If Not flags(j) Then Continue For
            For n = 0 To model.NF - 1
                Dim v0 = start.F(n)(j), span = Max(v0, 0.1 * start.F(n).Average())
                For Each direction In {-1, 1}
                    Dim okSol = start, okV = v0, badV = Double.NaN
                    Dim limit = If(direction < 0, Max(model.FLo(j)(n), 0), model.FHi(j)(n))
                    If direction < 0 AndAlso v0 > limit Then
                        If TryDisplaced(model, d, okSol, j, n, limit, dQmax) Then okV = limit Else badV = limit
                    ElseIf direction > 0 AndAlso span > 0 Then
                        For k = 1 To 10
                            Dim v = Min(v0 + span * 2 ^ (k - 1), limit)
                            If v <= okV Then Exit For
                            If Not TryDisplaced(model, d, okSol, j, n, v, dQmax) Then badV = v : Exit For
                            okV = v
                        Next
                    End If
                    For k = 1 To steps
                        If Double.IsNaN(badV) Then Exit For
                        Dim v = (okV + badV) / 2
                        If TryDisplaced(model, d, okSol, j, n, v, dQmax) Then okV = v Else badV = v
                    Next
                    Dim match = MatchFactors(start, okSol)
                    For m = 0 To model.NF - 1
                        If match(m) <> m Then d.Swaps(m) += 1
                    Next
                Next
                If report Then RunFinished()
            Next
        Next
        d.ErrorCode = If(d.Decrease < -dQmax, 1, 0)
        Return d
    End Function

    ''' <summary>Refits sol with F(n, j) held at v; on acceptance sol becomes the refit.</summary>
    Private Function TryDisplaced(model As Model, d As DispResult, ByRef sol As Solution, j As Integer, n As Integer,
                                  v As Double, dQmax As Double) As Boolean
        Dim lo = model.FLo(j)(n), hi = model.FHi(j)(n)
        Dim trial = sol.Copy()
        trial.F(n)(j) = v
        model.FLo(j)(n) = v : model.FHi(j)(n) = v
        model.Fit(trial, 60, 0.00001)
        model.FLo(j)(n) = lo : model.FHi(j)(n) = hi
        Dim dQ = trial.QAux - d.Q0
        d.Decrease = Min(d.Decrease, dQ)
        If dQ < -0.01 Then d.Decreases += 1
        If dQ > dQmax Then Return False
        d.Include(trial)
        sol = trial
        Return True
    End Function

    ''' <summary>
    ''' BS-DISP: the start solution is case 0; each resample is refitted from it and displaced. A
    ''' case is rejected when its refit swapped factors or DISP found a decrease in Q beyond dQmax.
    ''' </summary>
    Private Sub RunBsDisp(ini As Settings, model As Model, start As Solution)
        Dim flags = If(ini.DispSpecies, New Boolean(ini.S - 1) {})
        Dim cases As New List(Of DispResult) From {New DispResult(start)}
        Dim swaps(ini.NF - 1) As Integer, decrease = 0.0, decreases = 0, swapsBestFit = 0, swapsDisp = 0, rejected = 0
        Dim counts = ReadCounts(ini)
        For b = 0 To counts.Count - 1
            model.Counts = counts(b)
            Dim sol = start.Copy()
            model.Fit(sol, MaxSweeps, Tolerance)
            Dim match = MatchFactors(start, sol)
            Dim swapped = Enumerable.Range(0, ini.NF).Where(Function(m) match(m) <> m).ToList()
            For Each m In swapped : swaps(m) += 1 : Next
            If swapped.Count > 0 Then swapsBestFit += 1
            Dim d = Displace(model, sol, flags, ini.DispDQ, 4, False)
            For m = 0 To ini.NF - 1 : swaps(m) += d.Swaps(m) : Next
            If d.Swaps.Sum() > 0 Then swapsDisp += 1
            If d.Decreases > 0 Then decreases += 1
            decrease = Min(decrease, d.Decrease)
            If swapped.Count > 0 OrElse d.ErrorCode <> 0 Then rejected += 1 Else cases.Add(d)
            Log(String.Format(Inv, "BS-DISP case {0}: {1}, {2}", b + 1, RunText(b + 1, sol), If(cases.Last() Is d, "accepted", "rejected")))
            RunFinished()
        Next
        model.Counts = Enumerable.Repeat(1.0, model.T).ToArray()
        WriteBsDisp(cases, decrease, decreases, swapsBestFit, swapsDisp, swaps, ini.DispDQ, rejected)
    End Sub

End Module
