' Draws a stacked graph image into one picture box and offers a right-click menu to pop out, copy,
' save or print whichever picture box opened that menu. The resize handler picks the Graphs
' routine from the window caption first, then from the module-level lastRightClick key, and reads
' shared results such as base, fpeak, constrained and the bootstrap arrays. The caption or
' lastRightClick must be set before the box is resized, because no drawing happens anywhere else
' here. Every menu handler works on ctxStackedGraphs.SourceControl, so all of them act on the
' control that was right-clicked, not always on pbxStackedGraphs.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Public Class StackedGraphs

    ''' <summary>
    ''' Redraws on every client size change so the bitmap is built at the box's current pixel width
    ''' and height. The six caption tests come before the lastRightClick tests, so a window with one
    ''' of those captions never looks at lastRightClick. If nothing matches, the old image stays.
    ''' </summary>
    Private Sub pbxStackedGraphs_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxStackedGraphs.ClientSizeChanged
        ' Until base results exist there is nothing to plot, so the current image is left
        ' untouched.
        If Not haveBaseResults Then Exit Sub

        If Me.Text = "Stacked Base Factor Profiles" Then
            pbxStackedGraphs.Image = Graphs.DrawStackedFingerprintGraphs(base, currentRun, "Base Factor Profiles", pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf Me.Text = "Stacked Base Factor Contributions" Then
            pbxStackedGraphs.Image = Graphs.DrawStackedTimeSeriesGraphs(base, currentRun, "Base Factor Contributions", pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf Me.Text = "Stacked Fpeak Factor Profiles" Then
            pbxStackedGraphs.Image = Graphs.DrawStackedFingerprintGraphs(fpeak, currentFpeak, "Fpeak Factor Profiles", pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf Me.Text = "Stacked Fpeak Factor Contributions" Then
            pbxStackedGraphs.Image = Graphs.DrawStackedTimeSeriesGraphs(fpeak, currentFpeak, "Fpeak Factor Contributions", pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf Me.Text = "Stacked Constrained Factor Profiles" Then
            ' Constrained results are always drawn for run 1, unlike base and Fpeak, which use the
            ' current run.
            pbxStackedGraphs.Image = Graphs.DrawStackedFingerprintGraphs(constrained, 1, "Constrained Factor Profiles", pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf Me.Text = "Stacked Constrained Factor Contributions" Then
            pbxStackedGraphs.Image = Graphs.DrawStackedTimeSeriesGraphs(constrained, 1, "Constrained Factor Contributions", pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf lastRightClick = "EESConcentration_Factor" Then
            ' Same call shape as the interval ratio branches, but with the concentration flags and
            ' no IRmax argument.
            pbxStackedGraphs.Image = Graphs.DrawStackedEESummaryGraph("Error Estimation Concentration Summary", "Species", "Concentration", modSpeciesNames, bs, bsDisp, DISP, -1, pbxStackedGraphs.Width, pbxStackedGraphs.Height, True, False, True)

        ElseIf lastRightClick = "EESRatio_Factor" Then
            ' Non-numeric text in the box gives -9999, otherwise Val parses it; for example "2.5"
            ' gives 2.5 and "abc" gives -9999.
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedEEIntervalRatioGraph("Error Estimation Interval Ratio Summary", "Species", "Interval Ratio", modSpeciesNames, bs, bsDisp, DISP, -1, pbxStackedGraphs.Width, pbxStackedGraphs.Height, True, False, False, IRmax)

        ElseIf lastRightClick = "CEESConcentration_Factor" Then
            pbxStackedGraphs.Image = Graphs.DrawStackedEESummaryGraph("Constrained EE Concentration Summary", "Species", "Concentration", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, -1, pbxStackedGraphs.Width, pbxStackedGraphs.Height, True, False, True)

        ElseIf lastRightClick = "CEESRatio_Factor" Then
            ' Same rule as above, but read from the constrained interval ratio box.
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbCIRMax.Text), Val(Main.tttbCIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedEEIntervalRatioGraph("Constrained EE Interval Ratio Summary", "Species", "Interval Ratio", modSpeciesNames, constrainedBS, constrainedBSDisp, constrainedDISP, -1, pbxStackedGraphs.Width, pbxStackedGraphs.Height, True, False, False, IRmax)

        ElseIf lastRightClick = "BSPercentage_Factor" Then
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            ' Percentage and concentration views differ only in the last two flags (True, False
            ' here, False, True below); with run 3 the title ends "- Run 3".
            pbxStackedGraphs.Image = Graphs.DrawStackedBoxAndOutlierGraph("Variability in Percentage of Species - Run " & currentRun.ToString, modSpeciesNames, pbxStackedGraphs.Width, pbxStackedGraphs.Height, True, False)

        ElseIf lastRightClick = "BSConcentration_Factor" Then
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedBoxAndOutlierGraph("Variability in Concentration of Species - Run " & currentRun.ToString, modSpeciesNames, pbxStackedGraphs.Width, pbxStackedGraphs.Height, False, True)

        ElseIf lastRightClick = "BaseDISPPercentage_Factor" Then
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedBaseDispPercentGraph(base, currentRun, "Variability in Percentage of Species - Run " & currentRun.ToString, pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf lastRightClick = "BaseDISPConcentration_Factor" Then
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedBaseDispConcGraph(base, currentRun, "Variability in Concentration of Species - Run " & currentRun.ToString, pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf lastRightClick = "BaseBSDISPPercentage_Factor" Then
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedBaseBSDispPercentGraph(base, currentRun, "Variability in Percentage of Species - Run " & currentRun.ToString, pbxStackedGraphs.Width, pbxStackedGraphs.Height)

        ElseIf lastRightClick = "BaseBSDISPConcentration_Factor" Then
            Dim IRmax As Single = IIf(IsNumeric(Main.tttbIRMax.Text), Val(Main.tttbIRMax.Text), -9999)
            pbxStackedGraphs.Image = Graphs.DrawStackedBaseBSDispConcGraph(base, currentRun, "Variability in Concentration of Species - Run " & currentRun.ToString, pbxStackedGraphs.Width, pbxStackedGraphs.Height)
        End If
    End Sub

    Private Sub FloatingWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FloatingWindowToolStripMenuItem.Click
        ' Static keeps the counter between clicks, so successive floaters are named floater1,
        ' floater2 and so on.
        Static fno As Integer = 0

        Dim floater As New Floater
        fno += 1
        floater.Name = "floater" & fno
        ' The floater's caption comes from the form or container that holds the clicked picture
        ' box.
        floater.Text = Me.ctxStackedGraphs.SourceControl.Parent.Text

        Dim p As PictureBox = ctxStackedGraphs.SourceControl
        Dim b As Bitmap = p.Image

        ' With no image yet, the floater is built but never shown.
        If IsNothing(b) Then
            Exit Sub
        Else
            ' The floater gets the same Bitmap object the picture box holds, not a redrawn one.
            floater.pbxGraph.Image = b
            floater.Show(Me)
        End If
    End Sub

    Private Sub CopyToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToClipboardToolStripMenuItem.Click
        Dim p As PictureBox = ctxStackedGraphs.SourceControl
        ' Puts the clicked box's current image on the clipboard in bitmap format.
        Clipboard.SetData(DataFormats.Bitmap, p.Image)
    End Sub
    ''' <summary>
    ''' The four save handlers share one pattern and differ only in prompt text, extension and
    ''' ImageFormat.
    ''' </summary>
    Private Sub SaveAsGIFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsGIFToolStripMenuItem.Click
        Dim p As PictureBox = ctxStackedGraphs.SourceControl
        Dim b As Bitmap = p.Image

        If IsNothing(b) Then Exit Sub

        Dim fullFileName As String = ""

        Dim lab As String = ""
        If p.Name = "pbxStackedGraphs" Then
            ' Drops the last six characters (the "Factor" ending) and adds "Stacked"; for example
            ' "EESRatio_Factor" becomes "EESRatio_Stacked". lastRightClick must therefore have at
            ' least six characters.
            lab = lastRightClick.Substring(0, lastRightClick.Length - 6) & "Stacked"
            ' The suggested path is outFolder, a backslash, outFileQual, an underscore and the
            ' label, which the user may edit.
            fullFileName = InputBox("File name to save GIF to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lab & ".gif")
        Else
            ' Other boxes keep the full key and add the current factor number; "EESRatio_Factor"
            ' with factor 2 suggests "..._EESRatio_Factor2.gif".
            If lastRightClick.EndsWith("Factor") Then lab = currentFactor.ToString
            fullFileName = InputBox("File name to save GIF to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lastRightClick & lab & ".gif")
        End If

        ' InputBox returns an empty string on Cancel, so a blank or all-space name means nothing
        ' is saved.
        If fullFileName.Trim = "" Then Exit Sub 'cancel

        Me.Cursor = Cursors.WaitCursor

        ' FileMode.Create replaces any existing file with that name; the stream is closed after
        ' Save so the file is released.
        Dim oStream As IO.Stream = IO.File.Open(fullFileName, IO.FileMode.Create, IO.FileAccess.Write)
        b.Save(oStream, ImageFormat.Gif)
        oStream.Close()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as the GIF handler, written as BMP.
    ''' </summary>
    Private Sub SaveAsBMPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsBMPToolStripMenuItem.Click
        Dim p As PictureBox = ctxStackedGraphs.SourceControl
        Dim b As Bitmap = p.Image

        If IsNothing(b) Then Exit Sub

        Dim fullFileName As String = ""

        Dim lab As String = ""
        If p.Name = "pbxStackedGraphs" Then
            ' Same six-character "Factor" trim as in the GIF handler.
            lab = lastRightClick.Substring(0, lastRightClick.Length - 6) & "Stacked"
            fullFileName = InputBox("File name to save BMP to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lab & ".bmp")
        Else
            If lastRightClick.EndsWith("Factor") Then lab = currentFactor.ToString
            fullFileName = InputBox("File name to save BMP to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lastRightClick & lab & ".bmp")
        End If

        If fullFileName.Trim = "" Then Exit Sub 'cancel
        Me.Cursor = Cursors.WaitCursor

        Dim oStream As IO.Stream = IO.File.Open(fullFileName, IO.FileMode.Create, IO.FileAccess.Write)
        b.Save(oStream, ImageFormat.Bmp)
        oStream.Close()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as the GIF handler, written as PNG.
    ''' </summary>
    Private Sub SaveAsPNGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsPNGToolStripMenuItem.Click
        Dim p As PictureBox = ctxStackedGraphs.SourceControl
        Dim b As Bitmap = p.Image

        If IsNothing(b) Then Exit Sub

        Dim fullFileName As String = ""

        Dim lab As String = ""
        If p.Name = "pbxStackedGraphs" Then
            lab = lastRightClick.Substring(0, lastRightClick.Length - 6) & "Stacked"
            fullFileName = InputBox("File name to save PNG to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lab & ".png")
        Else
            If lastRightClick.EndsWith("Factor") Then lab = currentFactor.ToString
            fullFileName = InputBox("File name to save PNG to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lastRightClick & lab & ".png")
        End If

        If fullFileName.Trim = "" Then Exit Sub 'cancel
        Me.Cursor = Cursors.WaitCursor

        Dim oStream As IO.Stream = IO.File.Open(fullFileName, IO.FileMode.Create, IO.FileAccess.Write)
        b.Save(oStream, ImageFormat.Png)
        oStream.Close()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as the GIF handler, written as TIFF with a ".tiff" default extension.
    ''' </summary>
    Private Sub SaveAsTIFFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsTIFFToolStripMenuItem.Click
        Dim p As PictureBox = ctxStackedGraphs.SourceControl
        Dim b As Bitmap = p.Image

        If IsNothing(b) Then Exit Sub

        Dim fullFileName As String = ""

        Dim lab As String = ""
        If p.Name = "pbxStackedGraphs" Then
            lab = lastRightClick.Substring(0, lastRightClick.Length - 6) & "Stacked"
            fullFileName = InputBox("File name to save TIFF to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lab & ".tiff")
        Else
            If lastRightClick.EndsWith("Factor") Then lab = currentFactor.ToString
            fullFileName = InputBox("File name to save TIFF to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & lastRightClick & lab & ".tiff")
        End If

        If fullFileName.Trim = "" Then Exit Sub 'cancel
        Me.Cursor = Cursors.WaitCursor

        Dim oStream As IO.Stream = IO.File.Open(fullFileName, IO.FileMode.Create, IO.FileAccess.Write)
        b.Save(oStream, ImageFormat.Tiff)
        oStream.Close()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prints straight to the default printer in landscape, with no print dialog; any failure from
    ''' Print is shown as a message box instead of being thrown.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Dim pd As New PrintDocument
        AddHandler pd.PrintPage, AddressOf Print_PrintPage
        pd.DefaultPageSettings.Landscape = True

        Try
            pd.Print()
        Catch x As Exception
            MsgBox(x.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "DORRINIX - Printing Error")
        End Try
    End Sub
    ''' <summary>
    ''' Prints a single page, because HasMorePages is never set, with the image centred on the page.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim p As PictureBox = ctxStackedGraphs.SourceControl

        ' The PictureBox.Image is checked and then checked again after the Bitmap conversion;
        ' either way an empty box draws nothing on the page.
        If IsNothing(p.Image) Then Exit Sub
        Dim b As Bitmap = p.Image
        If IsNothing(b) Then Exit Sub

        ' Centring uses the picture box's client size, not the bitmap's size. For a page 1100 by
        ' 850 and a box 800 by 600, x is 550 - 400 = 150 and y is 425 - 300 = 125, with the
        ' division results rounded into Integer.
        Dim x As Integer = e.PageBounds.Left + (e.PageBounds.Width / 2) - p.ClientSize.Width / 2
        Dim y As Integer = e.PageBounds.Top + (e.PageBounds.Height / 2) - p.ClientSize.Height / 2

        e.Graphics.DrawImage(b, New Point(x, y))
    End Sub

    Private Sub StackedGraphs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
