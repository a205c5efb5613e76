' Stand-in for the engine program me2gfP4_1345c4.exe (not the real engine): the fitting core that
' every run kind shares. It minimises Q = sum(((x - sum g*f) / s)^2) over G, F >= 0 (and within
' any bounds) by block coordinate descent: each sweep solves every row of G, then every column of
' F, as a small bounded least-squares problem. In robust mode a scaled residual e beyond alpha
' counts as 2*alpha*|e| - alpha^2 instead of e^2 (Q(robust)); the weights are renewed each sweep.
' Penalties (Fpeak and constraints) add mu * ((sum c*v - target) / scale)^2 terms (Q(aux)).
' After each G step the G columns are scaled to mean 1 and F carries the units; a factor's
' strength is the product of the scale factors applied to it.

''' <summary>One factor solution: G (samples x factors), F (factors x species) and its Q values.</summary>
Public Class Solution

    Public G As Double()(), F As Double()(), Strength As Double()
    Public Steps As Integer, Converged As Boolean
    Public QRobust, QTrue, QPenalty, LastChange, Seconds As Double

    Public Sub New(t As Integer, s As Integer, nf As Integer)
        G = NewMatrix(t, nf) : F = NewMatrix(nf, s)
        Strength = Enumerable.Repeat(1.0, nf).ToArray()
    End Sub

    Public ReadOnly Property QAux As Double
        Get
            Return QRobust + QPenalty
        End Get
    End Property

    Public Function Copy() As Solution
        Dim c = DirectCast(MemberwiseClone(), Solution)
        c.G = G.Select(Function(r) r.ToArray()).ToArray()
        c.F = F.Select(Function(r) r.ToArray()).ToArray()
        c.Strength = Strength.ToArray()
        Return c
    End Function

    ''' <summary>Puts the factors in a new order: new factor n = old factor order(n).</summary>
    Public Sub Reorder(order As Integer())
        G = G.Select(Function(r) order.Select(Function(o) r(o)).ToArray()).ToArray()
        F = order.Select(Function(o) F(o)).ToArray()
        Strength = order.Select(Function(o) Strength(o)).ToArray()
    End Sub

End Class

''' <summary>The penalty ((sum of Coef * element - Target) / Scale)^2 on elements of G and F.</summary>
Public Class Penalty

    Public ReadOnly IsG As New List(Of Boolean), Index As New List(Of Integer), Factor As New List(Of Integer), Coef As New List(Of Double)
    Public Target As Double, Scale As Double = 1

    ''' <summary>Adds the term coef * G(index, factor) or coef * F(factor, index).</summary>
    Public Sub Add(inG As Boolean, elementIndex As Integer, elementFactor As Integer, elementCoef As Double)
        IsG.Add(inG) : Index.Add(elementIndex) : Factor.Add(elementFactor) : Coef.Add(elementCoef)
    End Sub

    Public Function Element(sol As Solution, m As Integer) As Double
        Return If(IsG(m), sol.G(Index(m))(Factor(m)), sol.F(Factor(m))(Index(m)))
    End Function

    Public Function Value(sol As Solution) As Double
        Return Enumerable.Range(0, Coef.Count).Sum(Function(m) Coef(m) * Element(sol, m))
    End Function

End Class

''' <summary>The data, weights, penalties and bounds of one fit.</summary>
Public Class Model

    Public ReadOnly T, S, NF As Integer
    Public ReadOnly X, Sig As Double()()
    Public Counts As Double()                   ' how often each sample is drawn (bootstrap), else 1
    Public Robust As Boolean = True, AlphaPos As Double = 4, AlphaNeg As Double = 4
    Public ReadOnly Penalties As New List(Of Penalty)
    Public Mu As Double = 1
    Public ReadOnly GLo, GHi, FLo, FHi As Double()()   ' bounds by (sample, factor) and (species, factor)
    Private ReadOnly W As Double()()
    Private gPenalties, fPenalties As List(Of Penalty)()

    Public Sub New(data As Double()(), sigma As Double()(), factors As Integer)
        X = data : Sig = sigma : T = data.Length : S = data(0).Length : NF = factors
        Counts = Enumerable.Repeat(1.0, T).ToArray()
        W = NewMatrix(T, S)
        GLo = NewMatrix(T, NF) : FLo = NewMatrix(S, NF)
        GHi = NewMatrix(T, NF, Double.PositiveInfinity) : FHi = NewMatrix(S, NF, Double.PositiveInfinity)
    End Sub

    ''' <summary>Fits sol in place until Q(aux) falls by less than tol (relative) over 10 sweeps.</summary>
    Public Sub Fit(sol As Solution, maxSweeps As Integer, tol As Double)
        Dim clock = Stopwatch.StartNew()
        gPenalties = Enumerable.Range(0, T).Select(Function(i) New List(Of Penalty)).ToArray()
        fPenalties = Enumerable.Range(0, S).Select(Function(j) New List(Of Penalty)).ToArray()
        For Each p In Penalties
            For m = 0 To p.Coef.Count - 1
                Dim list = If(p.IsG(m), gPenalties, fPenalties)(p.Index(m))
                If Not list.Contains(p) Then list.Add(p)
            Next
        Next
        For i = 0 To T - 1
            For n = 0 To NF - 1 : sol.G(i)(n) = Min(Max(sol.G(i)(n), GLo(i)(n)), GHi(i)(n)) : Next
        Next
        Dim history As New List(Of Double) From {Evaluate(sol)}
        sol.Converged = False
        sol.Steps = maxSweeps
        For sweep = 1 To maxSweeps
            UpdateG(sol)
            Normalize(sol)
            UpdateF(sol)
            history.Add(Evaluate(sol))
            If sweep >= 10 Then
                sol.LastChange = (history(sweep - 10) - history(sweep)) / Max(Abs(history(sweep)), 1.0E-300)
                If sol.LastChange <= tol Then
                    sol.Converged = True : sol.Steps = sweep
                    Exit For
                End If
            End If
        Next
        sol.Seconds = clock.Elapsed.TotalSeconds
    End Sub

    ''' <summary>Sets the Q values of sol and the weights for the next sweep; returns Q(aux).</summary>
    Public Function Evaluate(sol As Solution) As Double
        Dim ft = Transpose(sol.F)
        Dim qRobust = 0.0, qTrue = 0.0
        For i = 0 To T - 1
            Dim gi = sol.G(i), c = Counts(i)
            For j = 0 To S - 1
                Dim fj = ft(j), m = 0.0
                For n = 0 To NF - 1 : m += gi(n) * fj(n) : Next
                Dim e = (X(i)(j) - m) / Sig(i)(j)
                Dim alpha = If(e >= 0, AlphaPos, AlphaNeg), size = Abs(e), weight = 1.0
                If Robust AndAlso size > alpha Then
                    weight = alpha / size
                    qRobust += c * (2 * alpha * size - alpha * alpha)
                Else
                    qRobust += c * e * e
                End If
                qTrue += c * e * e
                W(i)(j) = weight / (Sig(i)(j) * Sig(i)(j))
            Next
        Next
        sol.QRobust = qRobust : sol.QTrue = qTrue
        sol.QPenalty = Mu * Penalties.Sum(Function(p) ((p.Value(sol) - p.Target) / p.Scale) ^ 2)
        Return sol.QAux
    End Function

    ''' <summary>Residuals x - G*F of one solution.</summary>
    Public Function Residuals(sol As Solution) As Double()()
        Dim ft = Transpose(sol.F)
        Return Enumerable.Range(0, T).Select(Function(i) Enumerable.Range(0, S).Select(
            Function(j) X(i)(j) - Enumerable.Range(0, NF).Sum(Function(n) sol.G(i)(n) * ft(j)(n))).ToArray()).ToArray()
    End Function

    ''' <summary>Scales every G column to mean 1 and the F row by the same factor.</summary>
    Public Sub Normalize(sol As Solution)
        For n = 0 To NF - 1
            Dim mean = 0.0
            For i = 0 To T - 1 : mean += sol.G(i)(n) : Next
            mean /= T
            If mean <= 1.0E-300 OrElse Double.IsNaN(mean) OrElse Double.IsInfinity(mean) Then Continue For
            For i = 0 To T - 1 : sol.G(i)(n) /= mean : Next
            For j = 0 To S - 1 : sol.F(n)(j) *= mean : Next
            sol.Strength(n) *= mean
        Next
    End Sub

    Private Sub UpdateG(sol As Solution)
        Dim ft = Transpose(sol.F)
        Dim a = NewMatrix(NF, NF), b(NF - 1) As Double
        For i = 0 To T - 1
            Clear(a, b)
            Dim wi = W(i), xi = X(i)
            For j = 0 To S - 1
                Accumulate(a, b, ft(j), wi(j), xi(j))
            Next
            Mirror(a)
            AddPenalties(gPenalties(i), True, i, sol, a, b)
            Solve(a, b, sol.G(i), GLo(i), GHi(i))
        Next
    End Sub

    Private Sub UpdateF(sol As Solution)
        Dim a = NewMatrix(NF, NF), b(NF - 1) As Double, column(NF - 1) As Double
        For j = 0 To S - 1
            Clear(a, b)
            For i = 0 To T - 1
                Accumulate(a, b, sol.G(i), W(i)(j) * Counts(i), X(i)(j))
            Next
            Mirror(a)
            AddPenalties(fPenalties(j), False, j, sol, a, b)
            For n = 0 To NF - 1 : column(n) = sol.F(n)(j) : Next
            Solve(a, b, column, FLo(j), FHi(j))
            For n = 0 To NF - 1 : sol.F(n)(j) = column(n) : Next
        Next
    End Sub

    ''' <summary>Adds w * (x - v.y)^2 to the quadratic y'Ay - 2b'y (lower triangle of A only).</summary>
    Private Sub Accumulate(a As Double()(), b As Double(), v As Double(), w As Double, x As Double)
        If w = 0 Then Return
        For k = 0 To NF - 1
            Dim wv = w * v(k), ak = a(k)
            b(k) += wv * x
            For l = 0 To k : ak(l) += wv * v(l) : Next
        Next
    End Sub

    Private Sub Mirror(a As Double()())
        For k = 0 To NF - 1
            For l = k + 1 To NF - 1 : a(k)(l) = a(l)(k) : Next
        Next
    End Sub

    ''' <summary>Adds the penalties that hold elements of one G row or F column, the others fixed.</summary>
    Private Sub AddPenalties(list As List(Of Penalty), inG As Boolean, index As Integer, sol As Solution, a As Double()(), b As Double())
        Dim c(NF - 1) As Double
        For Each p In list
            Array.Clear(c, 0, NF)
            Dim rest = 0.0
            For m = 0 To p.Coef.Count - 1
                If p.IsG(m) = inG AndAlso p.Index(m) = index Then c(p.Factor(m)) += p.Coef(m) Else rest += p.Coef(m) * p.Element(sol, m)
            Next
            Dim w = Mu / (p.Scale * p.Scale)
            For k = 0 To NF - 1
                b(k) += w * c(k) * (p.Target - rest)
                For l = 0 To NF - 1 : a(k)(l) += w * c(k) * c(l) : Next
            Next
        Next
    End Sub

    ''' <summary>Minimises y'Ay - 2b'y within [lo, hi] by coordinate descent, starting from y.</summary>
    Private Shared Sub Solve(a As Double()(), b As Double(), y As Double(), lo As Double(), hi As Double())
        For pass = 1 To 10
            Dim change = 0.0, size = 0.0
            For k = 0 To y.Length - 1
                Dim value = y(k)
                If a(k)(k) > 0 Then
                    Dim r = b(k)
                    For l = 0 To y.Length - 1
                        If l <> k Then r -= a(k)(l) * y(l)
                    Next
                    value = r / a(k)(k)
                End If
                value = Min(Max(value, lo(k)), hi(k))
                change = Max(change, Abs(value - y(k))) : size = Max(size, Abs(value))
                y(k) = value
            Next
            If change <= 0.000001 * size Then Exit For
        Next
    End Sub

    Private Shared Sub Clear(a As Double()(), b As Double())
        For Each row In a : Array.Clear(row, 0, row.Length) : Next
        Array.Clear(b, 0, b.Length)
    End Sub

End Class

Module Matrices

    Public Function NewMatrix(rows As Integer, columns As Integer, Optional value As Double = 0) As Double()()
        Return Enumerable.Range(0, rows).Select(Function(r) Enumerable.Repeat(value, columns).ToArray()).ToArray()
    End Function

    Public Function Transpose(m As Double()()) As Double()()
        Return Enumerable.Range(0, m(0).Length).Select(Function(c) m.Select(Function(r) r(c)).ToArray()).ToArray()
    End Function

    Public Function Multiply(a As Double()(), b As Double()()) As Double()()
        Return a.Select(Function(row) Enumerable.Range(0, b(0).Length).Select(
            Function(c) Enumerable.Range(0, row.Length).Sum(Function(k) row(k) * b(k)(c))).ToArray()).ToArray()
    End Function

    ''' <summary>
    ''' For each factor of sol, the factor of ref whose G column is most alike (cosine), taking the
    ''' most alike pairs first so that each ref factor is used once.
    ''' </summary>
    Public Function MatchFactors(ref As Solution, sol As Solution) As Integer()
        Dim nf = ref.Strength.Length
        Dim cosine = NewMatrix(nf, nf)
        For a = 0 To nf - 1
            For b = 0 To nf - 1
                Dim ab = 0.0, aa = 0.0, bb = 0.0
                For i = 0 To ref.G.Length - 1
                    ab += sol.G(i)(a) * ref.G(i)(b) : aa += sol.G(i)(a) ^ 2 : bb += ref.G(i)(b) ^ 2
                Next
                cosine(a)(b) = ab / Max(Sqrt(aa * bb), 1.0E-300)
            Next
        Next
        Dim match = Enumerable.Repeat(-1, nf).ToArray(), used(nf - 1) As Boolean
        For k = 1 To nf
            Dim bestA = -1, bestB = -1
            For a = 0 To nf - 1
                For b = 0 To nf - 1
                    If match(a) < 0 AndAlso Not used(b) AndAlso (bestA < 0 OrElse cosine(a)(b) > cosine(bestA)(bestB)) Then bestA = a : bestB = b
                Next
            Next
            match(bestA) = bestB : used(bestB) = True
        Next
        Return match
    End Function

    ''' <summary>
    ''' The Fpeak rotation exp(a*M) with M = (J - I)/(F - 1), J all ones, a = strength/2, and its
    ''' inverse exp(-a*M). G*R adds the other G columns to each column for a positive strength, and
    ''' inverse(R)*F subtracts the other F rows, so that F gets more zeros; a negative strength does
    ''' the reverse. The product G*F is unchanged.
    ''' </summary>
    Public Function FpeakRotation(strength As Double, nf As Integer, inverse As Boolean) As Double()()
        Dim a = If(inverse, -1, 1) * strength / 2, d = Max(nf - 1, 1)
        Dim r = NewMatrix(nf, nf, Exp(-a / d) * (Exp(a * nf / d) - 1) / nf)
        For n = 0 To nf - 1 : r(n)(n) += Exp(-a / d) : Next
        Return r
    End Function

End Module
