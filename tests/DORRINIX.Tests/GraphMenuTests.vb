Imports DORRINIX.Module1

<Collection("MainForm")>
Public Class GraphMenuTests
    ''' <summary>
    ''' After base runs, the graph menu's "Save as PNG" with "Save All Factors" checked, on the
    ''' profile graph (as its right click leaves it), writes one readable PNG per factor; a larger
    ''' older file of the same name keeps none of its bytes after the new image.
    ''' </summary>
    <Fact>
    Public Sub SaveAsPngWritesEachFactorProfile()
        Dim outFolder As String = Nothing
        OnUI(Sub()
                 Dim f = MainForm
                 outFolder = RunBaseRuns(2, "graphs")
                 File.WriteAllBytes(Path.Combine(outFolder, "graphs_SpeciesProfile_Factor1.png"), New Byte(4000000) {})

                 lastRightClick = "SpeciesProfile_Factor"
                 f.GraphEachFactor.Checked = True
                 Try
                     f.SaveAsPNGToolStripMenuItem.PerformClick()
                 Finally
                     f.GraphEachFactor.Checked = False
                 End Try
             End Sub)

        For factor As Integer = 1 To 3
            Dim bytes As Byte() = File.ReadAllBytes(Path.Combine(outFolder, "graphs_SpeciesProfile_Factor" & factor & ".png"))
            Assert.Equal("IEND", Text.Encoding.ASCII.GetString(bytes, bytes.Length - 8, 4))
            Using graph = System.Drawing.Image.FromFile(Path.Combine(outFolder, "graphs_SpeciesProfile_Factor" & factor & ".png"))
                Assert.Equal(System.Drawing.Imaging.ImageFormat.Png.Guid, graph.RawFormat.Guid)
                Assert.True(graph.Width > 0)
            End Using
        Next
    End Sub
End Class
