Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class GraphMenuTests
    Private Shared Sub PressEnter(handlerName As String)
        GetType(DORRINIX.Main).GetMethod(handlerName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MainForm, {MainForm, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' After base runs, the graph menu's "Save as PNG" with "Save All Factors" checked, on the
    ''' profile graph (as its right click leaves it), writes one readable PNG per factor.
    ''' </summary>
    <Fact>
    Public Sub SaveAsPngWritesEachFactorProfile()
        Dim dataFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "base"))
        Dim outFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "graphs" & Guid.NewGuid().ToString("N"))).FullName
        OnUI(Sub()
                 Dim f = MainForm
                 f.txtConcData.Text = Path.Combine(dataFolder, "conc.csv")
                 PressEnter("txtConcData_KeyUp")
                 f.txtUncData.Text = Path.Combine(dataFolder, "unc.csv")
                 PressEnter("txtUncData_KeyUp")
                 f.txtOutputFolder.Text = outFolder
                 f.txtOutputFileQualifier.Text = "graphs"
                 f.txtNumBaseRuns.Text = "2"
                 f.txtNumBaseFactors.Text = "3"
                 f.tcMain.SelectedTab = f.tpgModelExecution
                 f.tcModelExecution.SelectedTab = f.tpgBaseModelRuns
                 f.btnStartBaseRuns.PerformClick()
                 Assert.True(haveBaseResults)

                 lastRightClick = "SpeciesProfile_Factor"
                 f.GraphEachFactor.Checked = True
                 Try
                     f.SaveAsPNGToolStripMenuItem.PerformClick()
                 Finally
                     f.GraphEachFactor.Checked = False
                 End Try
             End Sub)

        For factor As Integer = 1 To 3
            Using graph = System.Drawing.Image.FromFile(Path.Combine(outFolder, "graphs_SpeciesProfile_Factor" & factor & ".png"))
                Assert.Equal(System.Drawing.Imaging.ImageFormat.Png.Guid, graph.RawFormat.Guid)
                Assert.True(graph.Width > 0)
            End Using
        Next
    End Sub
End Class
