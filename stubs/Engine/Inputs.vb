' Stand-in for the engine program me2gfP4_1345c4.exe (not the real engine): readers of the files
' the GUI writes. The fields read are listed at the top of Program.vb.

''' <summary>The settings of iniParams.txt.</summary>
Public Class Settings

    Public T, S, NF As Integer
    Public Emu As Double
    Public Robust As Boolean = True
    Public AlphaPos As Double = 4, AlphaNeg As Double = 4
    Public RunCount As Integer = 1, BaseRun As Integer = 1
    Public Seed As Integer
    Public DataFile As String = "PMFData.txt", BaseFile As String = "PMF_ab_base.dat", Root As String = "PMF_ab_base"
    Public Kind As String
    Public Resort As Boolean
    Public FpeakStrength As Double
    Public DispSpecies As Boolean()
    Public DispDQ As Double = 4

    Private ReadOnly values As New Dictionary(Of String, String)
    Private Shared ReadOnly headers As String() = {"robust", "seed1", "n1", "main data file", "naming for output",
        "contrun", "doresort", "runtype", "dispspecies", "dispdq"}

    Public Sub New(path As String)
        Dim lines = File.ReadAllLines(path)
        For i = 0 To lines.Length - 2
            If Not lines(i).StartsWith("/") Then Continue For
            Dim words = lines(i).TrimStart("/"c).Trim().ToLowerInvariant()
            Dim key = headers.FirstOrDefault(Function(h) words.StartsWith(h))
            Dim value = lines(i + 1)
            If key IsNot Nothing AndAlso Not value.StartsWith("/") AndAlso value.Trim().Length > 0 AndAlso
                Not values.ContainsKey(key) Then values(key) = value
        Next

        Dim dims = Text.RegularExpressions.Regex.Split(Need("n1").Trim(), ",\s+")
        If dims.Length < 5 Then dims = Need("n1").Split(","c)
        T = CInt(Number(dims(0))) : S = CInt(Number(dims(1))) : NF = CInt(Number(dims(2))) : Emu = Number(dims(4))
        If T < 1 OrElse S < 1 OrElse NF < 1 Then Throw New InvalidDataException("iniParams.txt: bad sizes in the n1 line")

        If values.ContainsKey("robust") Then
            Dim r = Numbers(values("robust"))
            Robust = r(0) <> 0 : AlphaPos = r(1) : AlphaNeg = r(2) : RunCount = CInt(r(4)) : BaseRun = CInt(r(5))
        End If
        If values.ContainsKey("seed1") Then
            Dim seedLong = 0L
            For Each v In Numbers(values("seed1")) : seedLong = (seedLong * 100 + CLng(Abs(v))) Mod Integer.MaxValue : Next
            Seed = CInt(seedLong)
        End If
        If values.ContainsKey("main data file") Then
            Dim names = Quoted(values("main data file"))
            If names.Count > 0 Then DataFile = names(0)
            If names.Count > 1 Then BaseFile = names(1)
        End If
        If values.ContainsKey("naming for output") Then Root = Quoted(values("naming for output")).FirstOrDefault()
        If String.IsNullOrEmpty(Root) Then Root = "PMF_ab_base"
        Dim contrun = If(values.ContainsKey("contrun"), Numbers(values("contrun")), {0.0, 0.0})
        Dim resortLine = If(values.ContainsKey("doresort"), Numbers(values("doresort")), {1.0, 1.0, 0.0})
        Resort = resortLine.Length > 1 AndAlso resortLine(1) = 1
        If resortLine.Length > 2 Then FpeakStrength = resortLine(2)
        If values.ContainsKey("dispspecies") Then
            DispSpecies = Numbers(values("dispspecies")).Select(Function(v) v <> 0).ToArray()
            If DispSpecies.Length <> S Then Throw New InvalidDataException("iniParams.txt: dispspecies needs " & S & " flags")
        End If
        If values.ContainsKey("dispdq") Then DispDQ = Numbers(values("dispdq"))(0)

        Kind = If(values.ContainsKey("runtype"), values("runtype").Trim(), KindFromNames(contrun))
        Dim known = {"Base", "Boot", "DISP", "BSDISP", "Fpeak", "FpeakBoot", "Constrained", "ConstrainedBoot", "ConstrainedDISP", "ConstrainedBSDISP"}
        Kind = known.FirstOrDefault(Function(k) String.Equals(k, Kind, StringComparison.OrdinalIgnoreCase))
        If Kind Is Nothing Then Throw New InvalidDataException("iniParams.txt: unknown run type")
    End Sub

    ''' <summary>The run kind when / runtype is absent: from the output root, then the flags.</summary>
    Private Function KindFromNames(contrun As Double()) As String
        Dim name = Root.ToLowerInvariant()
        Dim prefix = If(name.Contains("constrained") OrElse File.Exists("moreparams.txt"), "Constrained", "")
        If name.Contains("bsdisp") Then Return prefix & "BSDISP"
        If name.Contains("disp") Then Return prefix & "DISP"
        If name.Contains("fpeak") Then Return If(name.Contains("boot"), "FpeakBoot", "Fpeak")
        If name.Contains("constrained") Then Return If(name.Contains("boot"), "ConstrainedBoot", "Constrained")
        If name.Contains("boot") Then Return "Boot"
        If name.EndsWith("base") OrElse contrun(0) = 0 Then Return "Base"
        If contrun.Length > 1 AndAlso contrun(1) = 1 Then Return prefix & "Boot"
        Return If(FpeakStrength <> 0, "Fpeak", "Constrained")
    End Function

    Private Function Need(key As String) As String
        If Not values.ContainsKey(key) Then Throw New InvalidDataException("iniParams.txt: no value line under / " & key)
        Return values(key)
    End Function

    Private Shared Function Quoted(line As String) As List(Of String)
        Return line.Split("'"c).Where(Function(p, i) i Mod 2 = 1).ToList()
    End Function

    ''' <summary>A number in invariant culture; a decimal comma is accepted too.</summary>
    Public Shared Function Number(token As String) As Double
        Return Double.Parse(token.Trim().Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Public Shared Function Numbers(line As String) As Double()
        Return line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf Number).ToArray()
    End Function

End Class

Module Inputs

    ''' <summary>Reads PMFData.txt: T x S concentrations, then T x S uncertainties.</summary>
    Public Sub ReadData(ini As Settings, ByRef x As Double()(), ByRef u As Double()())
        Dim values As New List(Of Double)
        For Each line In File.ReadLines(ini.DataFile)
            If Not line.StartsWith("/") Then values.AddRange(Settings.Numbers(line))
        Next
        If values.Count < 2 * ini.T * ini.S Then
            Throw New InvalidDataException(ini.DataFile & " holds " & values.Count & " numbers, expected " & 2 * ini.T * ini.S)
        End If
        x = NewMatrix(ini.T, ini.S) : u = NewMatrix(ini.T, ini.S)
        For i = 0 To ini.T - 1
            For j = 0 To ini.S - 1
                x(i)(j) = values(i * ini.S + j)
                u(i)(j) = values((ini.T + i) * ini.S + j)
            Next
        Next
    End Sub

    ''' <summary>Reads BSCounts.txt: one line of T draw counts per resample.</summary>
    Public Function ReadCounts(ini As Settings) As List(Of Double())
        Dim result As New List(Of Double())
        If Not File.Exists("BSCounts.txt") Then
            Dim rng As New Random(ini.Seed)
            For b = 1 To Max(1, (ini.RunCount - 1) \ 2)
                Dim c(ini.T - 1) As Double
                For k = 1 To ini.T : c(rng.Next(ini.T)) += 1 : Next
                result.Add(c)
            Next
            Log("BSCounts.txt is missing: drew " & result.Count & " resamples of single samples")
            Return result
        End If
        Dim lines = File.ReadLines("BSCounts.txt").Where(Function(l) Not l.StartsWith("/") AndAlso l.Trim().Length > 0).ToList()
        Dim head = lines(0).Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        Dim n = CInt(Settings.Number(head(0)))
        Dim values = lines.Skip(1).SelectMany(AddressOf Settings.Numbers).ToList()
        If CInt(Settings.Number(head(1))) <> ini.T OrElse values.Count < n * ini.T Then
            Throw New InvalidDataException("BSCounts.txt does not hold " & n & " lines of " & ini.T & " counts")
        End If
        For b = 0 To n - 1
            result.Add(values.Skip(b * ini.T).Take(ini.T).ToArray())
        Next
        Return result
    End Function

    ''' <summary>Reads run block number run (1-based) of a .dat file in the layout of Outputs.WriteDat.</summary>
    Public Function ReadDatBlock(path As String, run As Integer, t As Integer, s As Integer, nf As Integer) As Solution
        Dim lines = File.ReadAllLines(path)
        Dim first = 1 + (run - 1) * (t + s + 4)
        If run < 1 OrElse lines.Length < first + t + s + 4 Then Throw New InvalidDataException(path & " has no run " & run)
        Dim sol As New Solution(t, s, nf)
        Dim field = Function(line As String, n As Integer) Settings.Number(line.Substring(n * 14 + 2, 12))
        For n = 0 To nf - 1
            For i = 0 To t - 1 : sol.G(i)(n) = field(lines(first + 1 + i), n) : Next
            For j = 0 To s - 1 : sol.F(n)(j) = field(lines(first + t + 2 + j), n) : Next
            sol.Strength(n) = field(lines(first + t + s + 3), n)
        Next
        Return sol
    End Function

    ''' <summary>
    ''' Reads moreparams.txt into penalties and bounds of the model and returns the sum of the dQ
    ''' limits of the pulls. After the counts line (numGpulls numFpulls gkey fkey weights), each
    ''' non-"/" line up to the first "/3" line is "JTyp sumTf sumTv dQ (i1 i2 w)... 0". Lines before
    ''' numGpulls are G lines with triples (sample, factor, w), the rest F lines with triples
    ''' (factor, species, w), all 1-based; a line whose indices only fit the other matrix is moved
    ''' there. Each line becomes the quadratic pull ((sum w*v - target)/scale)^2 with target 0 for
    ''' JTyp -21 (pull down), v0 + 2*scale for -20 (pull up) and sumTv otherwise (-22, pull to value
    ''' or expression); v0 = the value in the start solution, scale = max(|v0|, |sumTf|). The
    ''' blocks "/AA fkey|flow|fhigh" (F lines of T values) and "/BB fkey|flow|fhigh" (S lines of F
    ''' values) set bounds: code -6 = 0, -5 = the start value, -1 = [flow, fhigh], 0 = none.
    ''' </summary>
    Public Function ReadMoreParams(path As String, model As Model, start As Solution) As Double
        If Not File.Exists(path) Then Return 0
        Dim lines = File.ReadAllLines(path)
        Dim rows As New List(Of Double())
        Dim numG = -1, i = 0
        While i < lines.Length AndAlso Not lines(i).StartsWith("/3")
            Dim line = lines(i).Trim()
            i += 1
            If line.Length = 0 OrElse line.StartsWith("/") Then Continue While
            If numG < 0 Then numG = CInt(Settings.Numbers(line)(0)) Else rows.Add(Settings.Numbers(line))
        End While
        Dim dQ = 0.0
        For r = 0 To rows.Count - 1
            dQ += AddPull(model, start, rows(r), r < numG)
        Next

        Dim blocks As New Dictionary(Of String, Double()())
        While i < lines.Length
            Dim head = lines(i).Trim().ToLowerInvariant()
            i += 1
            If Not (head.StartsWith("/aa") OrElse head.StartsWith("/bb")) Then Continue While
            Dim count = If(head.StartsWith("/aa"), model.NF, model.S)
            Dim block As New List(Of Double())
            While block.Count < count AndAlso i < lines.Length AndAlso Not lines(i).StartsWith("/")
                If lines(i).Trim().Length > 0 Then block.Add(Settings.Numbers(lines(i)))
                i += 1
            End While
            blocks(head.Replace(" ", "")) = block.ToArray()
        End While
        If blocks.ContainsKey("/aafkey") Then
            For n = 0 To model.NF - 1
                For t = 0 To model.T - 1
                    SetBound(blocks, "/aa", n, t, start.G(t)(n), model.GLo(t), model.GHi(t), n)
                Next
            Next
        End If
        If blocks.ContainsKey("/bbfkey") Then
            For j = 0 To model.S - 1
                For n = 0 To model.NF - 1
                    SetBound(blocks, "/bb", j, n, start.F(n)(j), model.FLo(j), model.FHi(j), n)
                Next
            Next
        End If
        Return dQ
    End Function

    Private Function AddPull(model As Model, start As Solution, row As Double(), isG As Boolean) As Double
        Dim terms = (row.Length - 5) \ 3
        If terms < 1 OrElse (row.Length - 5) Mod 3 <> 0 Then
            Log("moreparams.txt: ignored a line of " & row.Length & " numbers")
            Return 0
        End If
        Dim fits = Function(g As Boolean) Enumerable.Range(0, terms).All(Function(k)
                                                                            Dim a = CInt(row(4 + 3 * k)), b = CInt(row(5 + 3 * k))
                                                                            Return If(g, a >= 1 AndAlso a <= model.T AndAlso b >= 1 AndAlso b <= model.NF,
                                                                                      a >= 1 AndAlso a <= model.NF AndAlso b >= 1 AndAlso b <= model.S)
                                                                        End Function)
        If Not fits(isG) Then isG = Not isG
        If Not fits(isG) Then
            Log("moreparams.txt: ignored a line with indices outside the matrices")
            Return 0
        End If
        Dim p As New Penalty()
        For k = 0 To terms - 1
            Dim a = CInt(row(4 + 3 * k)) - 1, b = CInt(row(5 + 3 * k)) - 1
            If isG Then p.Add(True, a, b, row(6 + 3 * k)) Else p.Add(False, b, a, row(6 + 3 * k))
        Next
        Dim v0 = p.Value(start)
        p.Scale = Max(Max(Abs(v0), Abs(row(1))), 0.000001)
        Select Case CInt(row(0))
            Case -21 : p.Target = 0
            Case -20 : p.Target = v0 + 2 * p.Scale
            Case Else : p.Target = row(2)
        End Select
        model.Penalties.Add(p)
        Return Max(row(3), 0)
    End Function

    Private Sub SetBound(blocks As Dictionary(Of String, Double()()), prefix As String, r As Integer, c As Integer,
                         original As Double, lo As Double(), hi As Double(), n As Integer)
        Dim cell = Function(name As String) If(blocks.ContainsKey(prefix & name) AndAlso r < blocks(prefix & name).Length AndAlso
                                                c < blocks(prefix & name)(r).Length, blocks(prefix & name)(r)(c), 0.0)
        Select Case CInt(cell("fkey"))
            Case -6 : lo(n) = 0 : hi(n) = 0
            Case -5 : lo(n) = original : hi(n) = original
            Case -1
                lo(n) = Max(0, cell("flow"))
                hi(n) = Max(lo(n), cell("fhigh"))
        End Select
    End Sub

End Module
