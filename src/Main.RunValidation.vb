Option Explicit On

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' Returns True only if concentration and uncertainty data are loaded, the number of base runs
    ''' and of factors are whole numbers from 1 to 999 (factors fewer than the modeled species),
    ''' the extra modeling uncertainty is 0 to 25 %, the seed is at most 1000 unless Random Start
    ''' is checked, and an output folder is set.
    ''' </summary>
    Public Function ValidateBaseRunInput() As Boolean
        ValidateBaseRunInput = False

        Dim numSpecies As Integer = 0
        If haveConData And haveUncData Then
            For Each sp As speciesType In species
                If sp.category <> speciesCategory.Bad Then numSpecies += 1
            Next
        End If

        If Not (haveConData And haveUncData) Then
            MessageBox.Show("Please load concentration and uncertainty data")
        ElseIf Not IsWholeNumberIn(txtNumBaseRuns.Text, 1, 999) Then
            MessageBox.Show("Number of base runs must be an integer between 1 and 999")
            txtNumBaseRuns.Focus()
        ElseIf Not IsWholeNumberIn(txtNumBaseFactors.Text, 1, 999) OrElse Val(txtNumBaseFactors.Text) >= numSpecies Then
            MessageBox.Show("Number of factors must be an integer between 1 and 999, and less than the number of modeled species")
            txtNumBaseFactors.Focus()
        ElseIf Not IsNumeric(txtEMU.Text) OrElse Val(txtEMU.Text) < 0 OrElse Val(txtEMU.Text) > 25 Then
            MessageBox.Show("Extra Modeling Uncertainty must be a number between 0 and 25 %")
            txtEMU.Focus()
        ElseIf Not chkRandomStart.Checked AndAlso (Not IsNumeric(txtSeedNumber.Text) OrElse Val(txtSeedNumber.Text) > 1000) Then
            MessageBox.Show("Seed Number must be a number less than 1000")
            txtSeedNumber.Focus()
        ElseIf IsNothing(cfg("outFolder")) OrElse cfg("outFolder").Value.Trim.Length = 0 Then
            MessageBox.Show("Please select an output folder")
            txtOutputFolder.Focus()
        Else
            ValidateBaseRunInput = True
        End If
    End Function

    ''' <summary>
    ''' Returns True only if base results exist, the chosen base run is a whole number from 1 to
    ''' base.Length, the number of bootstraps is a positive whole number, the minimum correlation
    ''' is 0 to 1, the block size is a whole number from 1 to the number of modeled samples, and
    ''' the bootstrap seed is "Random" or a whole number.
    ''' </summary>
    Public Function ValidateBootRunInput() As Boolean
        ValidateBootRunInput = False

        ' The seed box is hidden; txtSeedNumber keeps the cfg key current.
        Dim seed As String = If(IsNothing(cfg("bootRandomSeed")), txtBootRandomSeed.Text, cfg("bootRandomSeed").Value)

        If Not haveBaseResults Then
            MessageBox.Show("Base runs must be completed before bootstrap runs")
        ElseIf Not IsWholeNumberIn(txtSelectedBootstrapBaseRun.Text, 1, base.Length) Then
            MessageBox.Show("Please select a Base Run number")
            txtSelectedBootstrapBaseRun.Focus()
        ElseIf Not IsWholeNumberIn(txtNumBootRuns.Text, 1, Integer.MaxValue) Then
            MessageBox.Show("Number of bootstraps must be a positive integer")
            txtNumBootRuns.Focus()
        ElseIf Not IsNumeric(txtMinCorr.Text) OrElse Val(txtMinCorr.Text) < 0 OrElse Val(txtMinCorr.Text) > 1 Then
            MessageBox.Show("Min. Correlation R-Value must be a number between 0 and 1")
            txtMinCorr.Focus()
        ElseIf Not IsWholeNumberIn(txtBootBlockSize.Text, 1, numModeledTimes) Then
            MessageBox.Show("Block size must be an integer between 1 and the number of modeled samples (" & numModeledTimes & ")")
            txtBootBlockSize.Focus()
        ElseIf Not (seed.ToLower = "rand" Or seed.ToLower = "random" Or IsWholeNumberIn(seed, -Integer.MaxValue, Integer.MaxValue)) Then
            MessageBox.Show("Bootstrap random seed must be Random or an integer")
        Else
            ValidateBootRunInput = True
        End If
    End Function

    ' Val(...) Mod 1 rejects fractions, so "2.5" fails.
    Private Function IsWholeNumberIn(ByVal text As String, ByVal min As Integer, ByVal max As Integer) As Boolean
        Return IsNumeric(text) AndAlso Val(text) Mod 1 = 0 AndAlso Val(text) >= min AndAlso Val(text) <= max
    End Function

    ''' <summary>
    ''' Nothing is checked here; ValidateBootRunInput runs first.
    ''' </summary>
    Public Sub SaveBootRunInput()
        'SaveBootRunInput stores data from the input window into global variables:
        selectedBootBaseRun = CInt(Val(txtSelectedBootstrapBaseRun.Text))

        cfg.Remove("numBootRuns")
        cfg.Add("numBootRuns", txtNumBootRuns.Text)
        cfg.Remove("minCorr")
        cfg.Add("minCorr", txtMinCorr.Text)
        cfg.Remove("bootBlockSize")
        cfg.Add("bootBlockSize", txtBootBlockSize.Text)
        ' txtSeedNumber keeps bootRandomSeed current; the hidden box only fills a missing key.
        If IsNothing(cfg("bootRandomSeed")) Then cfg.Add("bootRandomSeed", txtBootRandomSeed.Text)
    End Sub

End Class
