' Stand-in for the engine program me2gfP4_1345c4.exe (not the real engine). DORRINIX starts it with
' the one argument PMF_bs_6f8xx_sealed_GUI in its own folder and talks to it only through files
' there. It fits X ~ G*F with G, F >= 0 by weighted least squares (Fitting.vb) and writes the
' result files in the layouts of the GUI's readers (Outputs.vb). The argument is accepted and no
' script file is needed.
'
' Input fields read, so that the GUI-side writers can match (numbers in invariant culture):
'
' iniParams.txt: a value line is the line directly below its "/" header; a header followed by
' another "/" line or a blank line has no value. Headers are matched by their first words:
'   / robust             robustFlag alphaPos alphaNeg x runs baseRun: robustFlag 1 = robust mode,
'                        alphaPos/alphaNeg = outlier limits of the scaled residual (4 4), x unused,
'                        runs = R for Base (for the bootstrap kinds 2N+1, unused: N comes from
'                        BSCounts.txt), baseRun = 1-based block of PMF_ab_base.dat that every
'                        other kind starts from.
'   / seed1              five integers; they seed the random starts of the base runs.
'   /  n1                "T, S, F, 0, EMU, -12": modeled samples, modeled species, factors and EMU
'                        as a fraction (0.05 = 5 %); split at commas that are followed by blanks.
'   / main data file     'PMFData.txt'    'PMF_ab_base.dat' (data file, start-solution file).
'   / naming for output  'root': results go to root.dat and root.rsd.
'   /  contrun           flag1 flag2 ...: 1 = continue from baseRun, 1 = bootstrap (only used when
'                        / runtype is absent).
'   / doresort           d1 d2 strength: d2 = 1 puts the factors of every base run in the order of
'                        the lowest-Q run; strength = Fpeak strength (Fpeak and FpeakBoot).
'   / runtype            Base, Boot, DISP, BSDISP, Fpeak, FpeakBoot, Constrained, ConstrainedBoot,
'                        ConstrainedDISP or ConstrainedBSDISP. Absent: taken from the root name
'                        (PMF_ab_base, _boot, _Fpeak<n>, _FpeakBoot, _Constrained, _ConstrainedBoot,
'                        a name holding BSDISP or DISP), else from the contrun/doresort flags.
'   / dispspecies        S integers 0/1 (modeled-species order): the species displaced by DISP and
'                        BS-DISP. Absent: every species for DISP, none for BS-DISP.
'   / dispdq             dQmax of DISP and BS-DISP (default 4).
'
' PMFData.txt: lines starting with "/" are skipped; the rest holds 2*T*S numbers separated by
' blanks: T rows of S concentrations, then T rows of S uncertainties (rows = modeled samples,
' columns = modeled species, both in the GUI's order; Weak species already carry their x3). The
' model uncertainty is s = u + EMU*|x|; an s <= 0 is raised to the smallest positive s.
'
' BSCounts.txt (bootstrap and BS-DISP kinds): "/" lines skipped; first line "N T blockSize seed";
' then N*T integers, where line b holds how often modeled sample t is drawn in resample b. If the
' file is missing, plain resamples of single samples are drawn with the seed1 seeds.
'
' moreparams.txt (constrained kinds; absent = no constraints): see Inputs.ReadMoreParams.
' PMF_ab_base.dat: block baseRun, in the layout this program writes (Outputs.WriteDat).
Imports System.Threading

Module Program

    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private finishedRuns As Integer

    Function Main(args As String()) As Integer
        Dim clock = Stopwatch.StartNew()
        Thread.CurrentThread.CurrentCulture = Inv
        If Not File.Exists("iniParams.txt") Then Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Dim exitCode = 0
        WriteStatus("running", 0)
        Try
            Log("stand-in engine started, argument " & String.Join(" ", args))
            Runs.Execute(New Settings("iniParams.txt"))
            Log("finished, " & finishedRuns & " runs")
            WriteStatus("ready", finishedRuns + 1)
        Catch ex As Exception
            Log("stopped with an error: " & ex.Message)
            WriteStatus("error", finishedRuns)
            exitCode = 1
        End Try
        ' The GUI sets the affinity and priority of the process right after starting it, which
        ' fails once the process has exited, so it always lives for a few seconds.
        Dim remaining = 2500 - CInt(clock.ElapsedMilliseconds)
        If remaining > 0 Then Thread.Sleep(remaining)
        Return exitCode
    End Function

    ''' <summary>Counts one finished run in pmfstatus.txt, which drives the GUI's progress bar.</summary>
    Public Sub RunFinished()
        finishedRuns += 1
        WriteStatus("running", finishedRuns)
    End Sub

    ''' <summary>Line 1 = " PMF=" + state in [5,14) + count in [14,22), rewritten and closed each time.</summary>
    Private Sub WriteStatus(state As String, count As Integer)
        For attempt = 1 To 20
            Try
                File.WriteAllText("pmfstatus.txt", " PMF=" & state.PadRight(9) & count.ToString(Inv).PadLeft(8) & Environment.NewLine)
                Exit Sub
            Catch ex As IOException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Log(message As String)
        Try
            File.AppendAllText("ME2.LOG", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", Inv) & "  " & message & Environment.NewLine)
        Catch ex As IOException
        End Try
    End Sub

End Module
