Imports DORRINIX.Module1

''' <summary>
''' Workbook input and the input statistics: a concentration and an uncertainty workbook are read
''' through the program's workbook readers, and the percentiles and the scatter plot's regression
''' are checked against values worked out by hand.
''' </summary>
<Collection("MainForm")>
Public Class InputStatisticsTests
    Private Shared ReadOnly a As Double() = {1, 2, 3, 4, 5, 6}
    Private Shared ReadOnly b As Double() = {2.1, 3.9, 6.2, 7.8, 10.1, 12.0}

    ''' <summary>
    ''' Writes a header row of Date, A and B, then six rows on consecutive days; value receives the
    ''' zero-based sample index and the column, 0 for A and 1 for B. The GUID keeps each run's file
    ''' separate.
    ''' </summary>
    Private Shared Function MakeWorkbook(name As String, value As Func(Of Integer, Integer, Double)) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), name & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim book As New Bytescout.Spreadsheet.Spreadsheet()
        Dim sheet = book.Workbook.Worksheets.Add(name)
        sheet.Cell(0, 0).Value = "Date"
        sheet.Cell(0, 1).Value = "A"
        sheet.Cell(0, 2).Value = "B"
        For r = 1 To 6
            sheet.Cell(r, 0).ValueAsDateTime = New Date(2021, 3, r)
            sheet.Cell(r, 1).Value = value(r - 1, 0)
            sheet.Cell(r, 2).Value = value(r - 1, 1)
        Next
        book.SaveAs(file)
        book.Close()
        Return file
    End Function

    <Fact>
    Public Sub WorkbooksGiveSpeciesPercentilesAndRegression()
        Dim conc = MakeWorkbook("conc", Function(i, j) If(j = 0, a(i), b(i)))
        ' Every uncertainty is 0.1, so the uncertainty workbook only has to load.
        Dim unc = MakeWorkbook("unc", Function(i, j) 0.1)
        OnUI(Sub()
                 Dim f = MainForm
                 f.txtConcData.Text = conc
                 f.btnLoadConc.PerformClick()
                 f.txtUncData.Text = unc
                 f.btnLoadUnc.PerformClick()

                 Assert.True(haveConData AndAlso haveUncData)
                 Assert.Equal({"A", "B"}, species.Select(Function(s) s.name))
                 ' Index 3 is the fourth data row, which shows the date column was read as dates.
                 Assert.Equal(New Date(2021, 3, 4), allTimes(3))
                 ' Linear interpolation at (n - 1) p / 100: rank 1.25 and 3.75 of 1..6.
                 Assert.Equal(2.25, species(0).con25th, 10)
                 ' Rank (6 - 1) * 50 / 100 = 2.5 falls between 3 and 4, giving 3.5.
                 Assert.Equal(3.5, species(0).con50th, 10)
                 Assert.Equal(4.75, species(0).con75th, 10)

                 ' Choosing A for x and B for y is what sets currentRegressionLine.
                 f.lstCSPXAxis.SelectedIndex = 0
                 f.lstCSPYAxis.SelectedIndex = 1
                 Dim mx = a.Average(), my = b.Average()
                 ' Least squares: Sxy / Sxx = 34.85 / 17.5 ≈ 1.99143, and the intercept is 7.01667
                 ' - 1.99143 * 3.5 ≈ 0.04667, so the expected text is "y = 1.99143x + 0.04667".
                 Dim slope = Enumerable.Range(0, 6).Sum(Function(i) (a(i) - mx) * (b(i) - my)) / a.Sum(Function(x) (x - mx) ^ 2)
                 Assert.Equal("y = " & String.Format("{0:F5}", slope) & "x + " & String.Format("{0:F5}", my - slope * mx), currentRegressionLine)
             End Sub)
    End Sub
End Class
