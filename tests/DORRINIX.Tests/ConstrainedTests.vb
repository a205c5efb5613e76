Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class ConstrainedTests
    ''' <summary>
    ''' After base runs on data made from three known factors (data\base), the first species of
    ''' factor 1 is pulled down with "Toggle Constraints" on the profile of the constrained base
    ''' run, and the Run button of the Constraints tab refits that run: the run table shows dQ
    ''' against the base run and the constrained profile holds less of the species.
    ''' </summary>
    <Fact>
    Public Sub PullDownOnProfileLowersSpeciesInConstrainedRun()
        OnUI(Sub()
                 Dim f = MainForm
                 If Not haveBaseResults Then RunBaseRuns(3, "constrained")
                 constraints.Clear()
                 f.dgvExpressions.Rows.Clear()
                 ToggleConstraints(f, f.pbxSpeciesProfile, selectedSpeciesIndex, CShort(1))
                 Assert.Equal(1, f.dgvConstraints.Rows.Count)

                 ShowConstraintsTab(f)
                 Click(f.btnStartConstrainedRuns)

                 Assert.True(haveConstrainedResults)
                 Dim baseRun As baseResultsType = base(constrainedBaseRun - 1)
                 Assert.Equal(1, f.dgvConstrainedRuns.Rows.Count)
                 Assert.Equal(constrained(0).qRobust - baseRun.qRobust, CDbl(f.dgvConstrainedRuns(0, 0).Value), 0)
                 Assert.True(constrained(0).speciesFactors(0, 0) < baseRun.speciesFactors(0, 0))
             End Sub)
    End Sub

    ''' <summary>
    ''' A ratio made in the expression builder is a profile expression. The configuration keeps its
    ''' contribution flag as "False"; moreparams.txt must still count it as an F pull (the engine
    ''' reads the first numgpulls lines as G lines).
    ''' </summary>
    <Fact>
    Public Sub RatioExpressionCountsAsProfilePullAfterConfigurationRoundTrip()
        OnUI(Sub()
                 Dim f = MainForm
                 If Not haveBaseResults Then RunBaseRuns(3, "constrained")
                 constraints.Clear()
                 f.dgvExpressions.Rows.Clear()
                 f.txtRatioValue.Text = "2"
                 AddRatioExpression(f)
                 Dim factorName As String = f.lstRatioFactor.Text
                 StoreExpressions()
                 GetExpressions()

                 Click(f.btnStartConstrainedRuns)

                 Assert.Equal("[" & factorName & "|" & modSpeciesNames(0) & "]-2*[" & factorName & "|" & modSpeciesNames(1) & "]=0", f.dgvExpressions(0, 0).Value)
                 Dim counts As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "moreparams.txt"))(1).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                 Assert.Equal({"0", "1"}, counts.Take(2))
             End Sub)
    End Sub

    ''' <summary>
    ''' Three samples of factor 1 toggled on the contributions graph are edited to "Pull to Value" 3,
    ''' "Define Limits" 0.5/2 and "Define Limits" with its value left "NA", and a ratio expression
    ''' follows: moreparams.txt gives the limits in the AA matrices (0/0 for "NA") and the expression
    ''' line its own target 0, not the pull's.
    ''' </summary>
    <Fact>
    Public Sub TimeLimitsAndPullTargetReachOnlyTheirOwnLines()
        OnUI(Sub()
                 Dim f = MainForm
                 If Not haveBaseResults Then RunBaseRuns(3, "constrained")
                 constraints.Clear()
                 f.dgvExpressions.Rows.Clear()
                 ToggleConstraints(f, f.pbxFactorContributions, selectedSampleIndex, 2, 5, 7)
                 constraints.Rows(0)("Type") = "Pull to Value"
                 constraints.Rows(0)("DisplayValue") = "3"
                 constraints.Rows(1)("Type") = "Define Limits"
                 constraints.Rows(1)("DisplayValue") = "0.5/2"
                 constraints.Rows(2)("Type") = "Define Limits"
                 AddRatioExpression(f)

                 Click(f.btnStartConstrainedRuns)

                 Dim lines As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "moreparams.txt"))
                 Dim tokens = Function(n As Integer) lines(n).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                 Assert.Equal({"-22", "3"}, {tokens(2)(0), tokens(2)(2)})
                 Assert.Equal("0", tokens(3)(2))
                 Dim aa As Integer = Array.IndexOf(lines, "/AA fkey")
                 Assert.Equal({"-1", "0.5", "2"}, {tokens(aa + 1)(5), tokens(aa + 5)(5), tokens(aa + 9)(5)})
                 Assert.Equal({"-1", "0", "0"}, {tokens(aa + 1)(7), tokens(aa + 5)(7), tokens(aa + 9)(7)})
             End Sub)
    End Sub

    ''' <summary>
    ''' A number of constrained bootstrap runs that is not a number is refused with the program's
    ''' message before anything starts, and the bootstrap group stays enabled.
    ''' </summary>
    <Fact>
    Public Sub ConstrainedBootstrapRefusesRunCountThatIsNotANumber()
        OnUI(Sub()
                 Dim f = MainForm
                 If Not haveBaseResults Then RunBaseRuns(3, "constrained")
                 ShowConstraintsTab(f)
                 If Not haveConstrainedResults Then Click(f.btnStartConstrainedRuns)
                 f.txtNumConstrainedBootRuns.Text = "abc"
                 Try
                     Dim messages = WithMessages(Sub() Click(f.btnStartConstrainedBootRuns))

                     Assert.Equal({"Number of bootstraps must be a positive integer"}, messages)
                     Assert.False(runInProgress)
                     Assert.True(f.gbxConstrainedBootstrapping.Enabled)
                 Finally
                     f.txtNumConstrainedBootRuns.Text = "20"
                 End Try
             End Sub)
    End Sub

    ' A right click sends the control WM_CONTEXTMENU, which opens its menu with the control as source.
    Private Shared Sub RightClick(c As Control)
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim pt As Drawing.Point = c.PointToScreen(New Drawing.Point(10, 10))
        wndProc.Invoke(c, {Message.Create(c.Handle, &H7B, c.Handle, New IntPtr(pt.X Or (pt.Y << 16)))})
    End Sub

    ' "Toggle Constraints" on factor 1 of the constrained base run for the given points of a graph.
    Private Shared Sub ToggleConstraints(f As DORRINIX.Main, graph As PictureBox, selected As ArrayList, ParamArray points() As Object)
        Click(f.btnAddConstraints)
        currentFactor = 1
        selected.Clear()
        selected.AddRange(points)
        RightClick(graph)
        f.tsmiEnableConstraint.PerformClick()
        f.cmsGraph.Close()
    End Sub

    ' The expression builder's ratio of the first two species in the first factor, at the value in
    ' its box.
    Private Sub AddRatioExpression(f As DORRINIX.Main)
        ShowConstraintsTab(f)
        f.optRatio.Checked = True
        f.lstRatioFactor.SelectedIndex = 0
        f.lstRatioSpecies1.SelectedIndex = 0
        f.lstRatioSpecies2.SelectedIndex = 1
        Click(f.btnRatioAddExpression)
    End Sub

    ' Buttons click only while their tab page is shown.
    Private Sub ShowConstraintsTab(f As DORRINIX.Main)
        f.tcMain.SelectedTab = f.tpgRotationalTools
        f.tcRotationalTools.SelectedTab = f.tpgGControls
        f.tcConstraints.SelectedTab = f.tpgConstrainedRun
    End Sub
End Class
