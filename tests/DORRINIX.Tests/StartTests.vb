''' <summary>
''' Checks the main form's state after it loads, run on the UI thread inside the MainForm xUnit test
''' collection.
''' </summary>
<Collection("MainForm")>
Public Class StartTests
    <Fact>
    Public Sub LoadShowsDataFilesTabAndRemovesResultTabs()
        OnUI(Sub()
                 Dim f = MainForm
                 Assert.True(CBool(Field("loaded")))
                 Assert.Equal("tpgInputData", f.tcMain.SelectedTab.Name)
                 Assert.Equal("tpgDataFiles", f.tcInputData.SelectedTab.Name)
                 ' Loading removes these tab pages from tcMain altogether, so the test checks that
                 ' the collection no longer contains them.
                 Assert.False(f.tcMain.TabPages.Contains(f.tpgModelExecution))
                 Assert.False(f.tcMain.TabPages.Contains(f.tpgBaseModelResults))
                 Assert.NotNull(DORRINIX.Module1.cfg("configFile"))
             End Sub)
    End Sub
End Class
