' Handles a graph context menu's Save As, Print and Floating Window commands, along with the list
' and mouse events that feed it. Right-button MouseDown handlers store a tag in lastRightClick
' naming the graph that was clicked. The save handler reads that tag together with the
' GraphEachSpecies and GraphEachFactor check states. It either writes the picture under the menu
' (cmsGraph.SourceControl) or redraws one image per species or factor and writes each into cfg's
' outFolder, with file names prefixed by outFileQual. Left-button MouseDown on the profile and
' contributions graphs sets shared drag fields (mouseIsDown, mouseDownX/Y, currentMousePoint,
' lastMousePoint) and clips the cursor, for use by the class's other mouse handlers.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    'these three values are Used for SpeciesProfile and FactorContributions graphs - which variable to change on MouseMove

#Region "Menu handlers"


    ''' <summary>
    ''' One handler serves all four Save As items; sender is passed to SaveExtension and SaveFormat,
    ''' so the clicked item decides both the file extension and the image format. Nothing happens
    ''' until some graph has been right-clicked and has set lastRightClick.
    ''' </summary>
    Private Sub SaveAsTIFFToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsTIFFToolStripMenuItem.Click, SaveAsGIFToolStripMenuItem.Click, SaveAsBMPToolStripMenuItem.Click, SaveAsPNGToolStripMenuItem.Click
        If IsNothing(lastRightClick) Then
            Exit Sub
        End If

        ' Batch path: each species index from 0 to modSpecies.Length - 1 is redrawn through
        ' UpdateOPScatterPlot, and a file is written only when image is not Nothing after the
        ' call.
        If GraphEachSpecies.Checked AndAlso lastRightClick.Contains("OPScatterPlot") Then 'save each individually (not just last picture)
            Dim fileName As String
            Dim numFactors As Integer
            Dim image As Bitmap
            Dim imageFile As System.IO.Stream

            Me.Cursor = Cursors.WaitCursor

            image = Nothing
            For numFactors = 0 To modSpecies.Length - 1
                UpdateOPScatterPlot(currentRun, numFactors, True, image)
                If Not IsNothing(image) Then
                    fileName = ""
                    ' For example, outFolder C:\out, outFileQual run1 and species SO4 give
                    ' C:\out\run1_OPScatterPlot_SO4 followed by whatever SaveExtension returns for
                    ' the clicked item.
                    fileName = cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_" & "OPScatterPlot_" & modSpeciesNames(numFactors) & SaveExtension(sender)
                    ' FileMode.Create replaces any existing file of the same name, so saving twice
                    ' overwrites without asking.
                    imageFile = System.IO.File.Open(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    image.Save(imageFile, SaveFormat(sender))
                    imageFile.Close()
                End If
            Next

            Me.Cursor = Cursors.Default

        ElseIf GraphEachSpecies.Checked AndAlso lastRightClick.Contains("OPTimeSeries") Then 'save each individually (not just last picture)
            Dim fileName As String
            Dim numSpecies As Integer
            Dim image As Bitmap
            Dim imageFile As System.IO.Stream

            Me.Cursor = Cursors.WaitCursor

            image = Nothing
            For numSpecies = 0 To modSpecies.Length - 1
                UpdateOPTimeSeries(currentRun, numSpecies, True, image)
                If Not IsNothing(image) Then
                    fileName = ""
                    fileName = cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_" & "OPTimeSeries_" & modSpeciesNames(numSpecies) & SaveExtension(sender)
                    imageFile = System.IO.File.Open(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    image.Save(imageFile, SaveFormat(sender))
                    imageFile.Close()
                End If
            Next

            Me.Cursor = Cursors.Default
        Else

            ' Single-picture path: it is taken unless factor batching is on and the tag mentions
            ' Factor. It saves exactly what the menu's source picture box shows.
            If Not GraphEachFactor.Checked Or Not lastRightClick.Contains("Factor") Then

                Dim pbx As PictureBox
                Dim image As Bitmap
                Dim imageFileName As String
                Dim imageFile As System.IO.Stream
                Dim curFactor As String

                ' SourceControl is the control the context menu was opened on; the code treats it
                ' as a PictureBox.
                pbx = cmsGraph.SourceControl
                image = pbx.Image

                'sometimes the picture box is still blank - in particular for runs without Base data
                If IsNothing(image) Then
                    Exit Sub
                End If

                curFactor = ""
                ' Tags ending in Factor get the current factor number in the default name, e.g.
                ' BSPercentage_Factor with currentFactor 3 suggests run1_BSPercentage_Factor3 plus
                ' the extension.
                If lastRightClick.EndsWith("Factor") Then
                    curFactor = currentFactor.ToString
                End If
                ' InputBox returns an empty string on Cancel, and also when the user clears the
                ' box; the next check treats both as cancel, so no file is created.
                imageFileName = InputBox("File name to save " & SaveFormat(sender).ToString.ToUpper & " to?", "DORRINIX", cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_" & lastRightClick & curFactor & SaveExtension(sender)) 'default file name
                If imageFileName.Trim = "" Then
                    Exit Sub 'cancel was pressed
                End If
                Me.Cursor = Cursors.WaitCursor

                imageFile = System.IO.File.Open(imageFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                image.Save(imageFile, SaveFormat(sender))
                imageFile.Close()

                Me.Cursor = Cursors.Default
            Else

                ' Factor batch path: every factor's graph of the clicked kind is redrawn and
                ' written under a generated name, without prompting.
                Me.Cursor = Cursors.WaitCursor

                Dim image As Bitmap
                Dim fileName As String
                Dim numFactors As Integer

                image = Nothing
                If lastRightClick.Contains("Factor") Then
                    ' The loop runs from 0 to numBaseFactors inclusive, so 4 factors give 5
                    ' passes. Profile, contributions and EES cases skip pass 0, while the box plot
                    ' cases also draw for pass 0.
                    For numFactors = 0 To CType(cfg.Item("numBaseFactors").Value, Integer)
                        Select Case lastRightClick
                            Case "SpeciesProfile_Factor"
                                If numFactors > 0 Then
                                    UpdateFactorProfileGraph(currentRun, numFactors, True, image)
                                End If
                            Case "FactorContributions_Factor"
                                If numFactors > 0 Then
                                    UpdateFactorContributionsGraph(currentRun, numFactors, True, image)
                                End If
                            ' These tags match but redraw nothing. image is therefore never set
                            ' for them, and no files are written.
                            Case "YearlyContributions_Factor", "SeasonalContributions_Factor", "WDWEContributions_Factor"
                            Case "BSPercentage_Factor", "BSConcentration_Factor"
                                ' Box plot cases are called for pass 0 too; a file from that pass
                                ' gets U in place of a factor number.
                                UpdateBootBoxPlotGraphs(selectedBootBaseRun, numFactors, True, image)
                            Case "BaseBSDISPPercentage_Factor", "BaseBSDISPConcentration_Factor"
                                UpdateBaseBSDISPBoxPlotGraphs(selectedBootBaseRun, numFactors, True, image)
                                ' A second call with currentFactor, False and Nothing follows each
                                ' batch draw. This makes the currently selected factor's graph the
                                ' last one drawn for this kind.
                                UpdateBaseBSDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
                            Case "BaseDISPPercentage_Factor", "BaseDISPConcentration_Factor"
                                UpdateBaseDISPBoxPlotGraphs(selectedBootBaseRun, numFactors, True, image)
                                UpdateBaseDISPBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
                            Case "FpeakSpeciesProfile_Factor"
                                If numFactors > 0 Then
                                    UpdateFpFactorProfileGraph(selectedFpeakBaseRun, numFactors, True, image)
                                End If
                            Case "FpeakFactorContributions_Factor"
                                If numFactors > 0 Then
                                    UpdateFpFactorContributionsGraph(selectedFpeakBaseRun, numFactors, True, image)
                                End If
                            Case "FpeakBSPercentage_Factor", "FpeakBSConcentration_Factor"
                                UpdateFpeakBootBoxPlotGraphs(selectedFpeakBaseRun, numFactors, True, image)
                            Case "ConstrainedSpeciesProfile_Factor"
                                If numFactors > 0 Then
                                    UpdateConstrainedFactorProfileGraph(constrainedBaseRun, numFactors, True, image)
                                End If
                            Case "ConstrainedFactorContributions_Factor"
                                If numFactors > 0 Then
                                    UpdateConstrainedFactorContributionsGraph(constrainedBaseRun, numFactors, True, image)
                                End If
                            Case "ConstrainedBSPercentage_Factor", "ConstrainedBSConcentration_Factor"
                                UpdateConstrainedBootBoxPlotGraphs(constrainedBaseRun, numFactors, True, image)
                            Case "EESConcentration_Factor"
                                If numFactors > 0 Then
                                    UpdateEESConcentrationGraph(numFactors, True, image)
                                End If
                            Case "EESRatio_Factor"
                                ' The ratio comes from the text box, or is -9999 when the text is
                                ' not numeric. IIf evaluates both branches, which is harmless here
                                ' because Val accepts any text.
                                Dim ratio As Single = IIf(IsNumeric(tttbIRMax.Text), Val(tttbIRMax.Text), -9999)
                                If numFactors > 0 Then
                                    UpdateEESIntervalRatioGraph(numFactors, True, image, ratio)
                                End If
                            Case "CEESConcentration_Factor"
                                If numFactors > 0 Then
                                    UpdateCEESConcentrationGraph(numFactors, True, image)
                                End If
                            Case "CEESRatio_Factor"
                                ' Same fallback as the EES ratio case, but it reads the
                                ' constrained text box.
                                Dim ratio As Single = IIf(IsNumeric(tttbCIRMax.Text), Val(tttbCIRMax.Text), -9999)
                                If numFactors > 0 Then
                                    UpdateCEESIntervalRatioGraph(numFactors, True, image, ratio)
                                End If
                        End Select

                        ' image persists across passes, so after the first successful draw each
                        ' later pass also writes a file.
                        If Not IsNothing(image) Then
                            fileName = ""
                            ' For example, tag FactorContributions_Factor on pass 2 gives
                            ' run1_FactorContributions_Factor2, and pass 0 gives
                            ' run1_FactorContributions_FactorU.
                            If numFactors > 0 Then
                                fileName = cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_" & lastRightClick & numFactors & SaveExtension(sender)
                            Else
                                fileName = cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_" & lastRightClick & "U" & SaveExtension(sender)
                            End If
                            Dim imageFile As System.IO.Stream
                            imageFile = System.IO.File.Open(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                            image.Save(imageFile, SaveFormat(sender))
                            imageFile.Close()
                        End If
                    Next
                Else
                    Dim curFactor As String
                    Dim imageFileName As String
                    Dim pbx As PictureBox
                    Dim imageFile As System.IO.Stream

                    curFactor = ""
                    If lastRightClick.EndsWith("Factor") Then
                        curFactor = currentFactor.ToString
                    End If
                    imageFileName = InputBox("File name to save " & SaveFormat(sender).ToString.ToUpper & " to?", "DORRINIX", cfg.Item("outFolder").Value & "\" & cfg.Item("outFileQual").Value & "_" & lastRightClick & curFactor & SaveExtension(sender))
                    If imageFileName.Trim = "" Then
                        Exit Sub 'cancel was pressed
                    End If

                    pbx = cmsGraph.SourceControl
                    image = pbx.Image
                    imageFile = System.IO.File.Open(imageFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    image.Save(imageFile, SaveFormat(sender))
                    imageFile.Close()
                End If

                Me.Cursor = Cursors.Default

            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints to the default printer in landscape with no print dialog; any exception from Print is
    ''' shown in a message box instead of propagating.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Dim doc As New System.Drawing.Printing.PrintDocument
        AddHandler doc.PrintPage, AddressOf Me.Print_PrintPage
        doc.DefaultPageSettings.Landscape = True
        Try
            doc.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "DORRINIX - Printing Error")
        End Try

    End Sub

    ''' <summary>
    ''' Draws the context menu's current picture on one page; if the picture box has no image, the
    ''' page stays blank.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim pbx As PictureBox = cmsGraph.SourceControl

        If IsNothing(pbx.Image) Then
            Exit Sub
        End If
        Dim bmp As Bitmap = pbx.Image
        If IsNothing(bmp) Then
            Exit Sub
        End If
        ' The image starts 50 units from the left, is stretched to the page width minus 150, keeps
        ' its pixel height and is centred vertically. With page height 850 and a 400-pixel bitmap,
        ' the top is 425 - 200 = 225.
        Dim recF As New RectangleF(50, e.PageBounds.Top + e.PageBounds.Height / 2 - bmp.Height / 2, e.PageBounds.Width - 150, bmp.Height)
        e.Graphics.DrawImage(bmp, recF)
    End Sub

    ''' <summary>
    ''' Opens a Floater window showing the image under the context menu, owned by this form.
    ''' </summary>
    Private Sub FloatingWindowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FloatingWindowToolStripMenuItem.Click
        If IsNothing(cmsGraph.SourceControl) Then
            Exit Sub
        End If
        ' Static keeps the counter across calls, so windows are named floater1, floater2 and so
        ' on. The counter also advances when the method exits early for a missing image.
        Static floaterNum As Integer = 0
        Dim floaterFrame As New Floater       'with the added high-res graphs in the new designer, we want to simply display the active picture, not a resized fullscreen graph
        floaterNum += 1
        floaterFrame.Name = "floater" & floaterNum
        ' The window title is taken from the parent of the clicked picture box, such as the tab
        ' page that holds it.
        floaterFrame.Text = cmsGraph.SourceControl.Parent.Text
        Dim pbx As PictureBox = cmsGraph.SourceControl
        Dim image As Bitmap = pbx.Image
        If IsNothing(image) Then
            Exit Sub
        End If
        floaterFrame.pbxGraph.Image = image
        floaterFrame.Show(Me)
    End Sub


#End Region

    ''' <summary>
    ''' Responds only to a real change of species: it returns at once while neverMind is set, or
    ''' when the selected name equals currentSpeciesName.
    ''' </summary>
    Private Sub lstSpecies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSpecies.SelectedIndexChanged
        If neverMind Then
            Exit Sub
        End If

        Dim curSpeciesName As String

        ' The list item is taken as the species name; currentSpeciesName is updated before the
        ' grid search so the loop compares against the new name.
        curSpeciesName = lstSpecies.Items(lstSpecies.SelectedIndex)
        'is this a new species?
        If curSpeciesName = currentSpeciesName Then
            Exit Sub
        End If
        currentSpeciesName = curSpeciesName
        'change grid - first find the species
        If curSpeciesName <> "Calculated Sum of All Species" Then
            Dim cnt As Integer = 0
            For Each row As DataGridViewRow In dgvResiduals.Rows
                If row.Cells(0).Value = currentSpeciesName Then
                    row.Selected = True
                    ' Rows past index 14 are scrolled to the top of the grid, e.g. a match at row
                    ' 20 sets FirstDisplayedScrollingRowIndex to 20. Earlier rows scroll the grid
                    ' back to row 0, unless it reports -1 for no displayed rows.
                    If cnt > 14 Then 'show the top of the selected row
                        dgvResiduals.FirstDisplayedScrollingRowIndex = cnt
                    ElseIf Not dgvResiduals.FirstDisplayedScrollingRowIndex = -1 Then
                        dgvResiduals.FirstDisplayedScrollingRowIndex = 0
                    End If
                    Exit For
                End If
                cnt = cnt + 1
            Next
        End If
        UpdateCurrentSpecies()
    End Sub

    ''' <summary>
    ''' Splits the tab's client area into two stacked picture boxes after reserving 25 pixels. A
    ''' client height of 625 gives (625 - 25) / 2 = 300, so each box is 300 high and the second
    ''' starts at y 300.
    ''' </summary>
    Private Sub tpgBoxPlots_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpgBaseBootstrapBoxPlots.ClientSizeChanged
        'We want to make 2 graphs inside the picture boxes added in the Designer
        pbxBootBoxPlot0.Size = New Size(tpgBaseBootstrapBoxPlots.ClientRectangle.Width, (tpgBaseBootstrapBoxPlots.ClientRectangle.Height - 25) / 2)
        pbxBootBoxPlot1.Location = New Point(0, (tpgBaseBootstrapBoxPlots.ClientRectangle.Height - 25) / 2)
        pbxBootBoxPlot1.Size = New Size(tpgBaseBootstrapBoxPlots.ClientRectangle.Width, (tpgBaseBootstrapBoxPlots.ClientRectangle.Height - 25) / 2)
        'redraw the graphs on client size change
        If haveBootResults Then
            ' Boot box plots are redrawn at the new size only when bootstrap results exist.
            UpdateBootBoxPlotGraphs(selectedBootBaseRun, currentFactor, False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Sorts cells numerically when both parse as integers: "9" versus "10" gives -1, so 9 comes
    ''' first, unlike text order. If either value fails to parse, Handled stays False and the grid
    ''' falls back to its default comparison.
    ''' </summary>
    Private Sub dgvBaseRuns_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvBaseRuns.SortCompare
        ' Try to sort based on the cells in the current column.
        Dim value1, value2 As Single
        If Not Integer.TryParse(e.CellValue1.ToString, value1) Then Exit Sub
        If Not Integer.TryParse(e.CellValue2.ToString, value2) Then Exit Sub
        If value1 = value2 Then
            e.SortResult = 0
        ElseIf value2 > value1 Then
            e.SortResult = -1
        Else
            e.SortResult = 1
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' CheckStatus runs before inputDataAnalyzed is set to True, so it still sees the flag's
    ''' previous value.
    ''' </summary>
    Private Sub tpgAnalyzeInputData_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckStatus()
        inputDataAnalyzed = True
    End Sub

    Private Sub pbxCUScatterPlot_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxCUScatterPlot.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The species name in the tag becomes part of the default file name when this graph is
            ' saved.
            lastRightClick = "CUScatterPlot_" & currentSpeciesName
        End If
    End Sub

    Private Sub pbxOPScatterPlot_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxOPScatterPlot.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "OPScatterPlot_" & currentSpeciesName
        End If
    End Sub

    Private Sub pbxHistogram_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxHistogram.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "ResidualHistogram_" & currentSpeciesName
        End If
    End Sub

    Private Sub pbxSpeciesProfile_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxSpeciesProfile.MouseDown

        Dim xExp As Integer
        Dim xOper As Double 'the full total of all factor contributions
        Dim factorFrac As Single 'the current factor's contribution divided by the total

        ' DrawReversibleFrame redraws the same rectangle to undo the frame left from an earlier
        ' drag, then clears graphDirty.
        If graphDirty Then
            ControlPaint.DrawReversibleFrame(currentRectangle, BackColor, FrameStyle.Thick)
            graphDirty = False
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' With showQQexp off, the tag ends in _Factor, which lets the factor batch save redraw
            ' every factor's profile.
            If showQQexp Then
                lastRightClick = "SpeciesProfile"
            Else
                lastRightClick = "SpeciesProfile_Factor"
            End If


        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Without Ctrl, a left click starts a new selection; with Ctrl held, it adds to or
            ' toggles the existing selection.
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                selectedSpeciesIndex.Clear()
            End If
            ' Converts the click x into a 1-based species slot, assuming a 65-pixel left margin
            ' and 130 pixels of total margin. With width 1130 and 10 species, each slot is 100
            ' wide; e.X 215 gives (150 + 50) / 1000 * 10 = 2, so species 2.
            mouseDownSpecies = CShort(((((e.X - 65) + ((pbxSpeciesProfile.Width - 130) / numProfileSpecies / 2)) / (pbxSpeciesProfile.Width - 130)) * numProfileSpecies))
            'if zoomed, adjust the click by adding the # of speciesProfileZoomMin -1
            If zoomModeProfiles Then
                ' When zoomed, the first visible species is zoomMinSpecies, so with zoomMinSpecies
                ' 5 a click on slot 2 becomes species 6.
                mouseDownSpecies = mouseDownSpecies + (zoomMinSpecies - 1)
            End If
            ' Valid indices run from 1 to modSpeciesNames.Length. A species already in the list is
            ' removed, so clicking it again toggles it off.
            If Not selectedSpeciesIndex.Contains(mouseDownSpecies) AndAlso mouseDownSpecies > 0 AndAlso mouseDownSpecies < modSpeciesNames.Length + 1 Then
                selectedSpeciesIndex.Add(mouseDownSpecies)
            Else
                selectedSpeciesIndex.Remove(mouseDownSpecies)
            End If
            If mouseDownSpecies > 0 AndAlso mouseDownSpecies < modSpeciesNames.Length + 1 Then
                factorFrac = 0
                xOper = 0
                ' Sums the species' values over all factors of run currentRun, which is 1-based,
                ' then takes currentFactor's share as a percentage. Values 2, 6 and 2 with
                ' currentFactor 2 give 6 / 10 * 100 = 60, shown as 60.0; a total of 0 or less
                ' shows 0.0.
                For i = 0 To cfg.Item("numBaseFactors").Value - 1
                    xOper = xOper + base(currentRun - 1).speciesFactors(mouseDownSpecies - 1, i)
                Next
                If xOper > 0 Then
                    factorFrac = base(currentRun - 1).speciesFactors(mouseDownSpecies - 1, currentFactor - 1) / xOper * 100
                End If
                ToolTip2.Active = True
                ToolTip2.ToolTipTitle = Format(factorFrac, "0.0")
                ToolTip2.SetToolTip(CType(sender, Control), "% of Species")
            End If
            ' Records the drag start for the other mouse handlers. The screen Y is pinned to one
            ' pixel below the point 40 pixels down the box, and the cursor is confined to the
            ' picture box.
            mouseIsDown = True
            mouseDownX = e.X
            mouseDownY = e.Y
            currentMousePoint = MousePosition
            xExp = 40
            currentMousePoint.Y = pbxSpeciesProfile.PointToScreen(New Point(0, xExp)).Y + 1
            lastMousePoint = currentMousePoint
            Cursor.Clip = pbxSpeciesProfile.RectangleToScreen(pbxSpeciesProfile.ClientRectangle)
        End If

    End Sub

    ''' <summary>
    ''' Sets the save tag as the species profile does, but a left click only records the drag start
    ''' and clips the cursor; there is no species hit test or Y pinning.
    ''' </summary>
    Private Sub pbxFactorContributions_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxFactorContributions.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If showQQexp Then
                lastRightClick = "FactorContributions"
            Else
                lastRightClick = "FactorContributions_Factor"
            End If

        End If
        If graphDirty Then
            ControlPaint.DrawReversibleFrame(currentRectangle, BackColor, FrameStyle.Thick)
            graphDirty = False
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then 'Allow resizing
            mouseIsDown = True
            mouseDownX = e.X
            mouseDownY = e.Y
            currentMousePoint = MousePosition
            lastMousePoint = currentMousePoint
            Cursor.Clip = pbxFactorContributions.RectangleToScreen(pbxFactorContributions.ClientRectangle)
        End If
    End Sub


    ''' <summary>
    ''' This tag and the next two are listed in the factor batch save but redraw nothing there, so
    ''' batch saving writes no files for them.
    ''' </summary>
    Private Sub pbxBP0_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxBP0.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "YearlyContributions_Factor"
        End If
    End Sub
    Private Sub pbxBP1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxBP1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "SeasonalContributions_Factor"
        End If
    End Sub
    Private Sub pbxBP2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxBP2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "WDWEContributions_Factor"
        End If
    End Sub

    ''' <summary>
    ''' The BS tags make the factor batch save redraw the boot box plots for every pass from 0 up to
    ''' numBaseFactors.
    ''' </summary>
    Private Sub pbxBootBoxPlot0_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxBootBoxPlot0.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "BSPercentage_Factor"
        End If
    End Sub
    Private Sub pbxBootBoxPlot1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxBootBoxPlot1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lastRightClick = "BSConcentration_Factor"
        End If
    End Sub
End Class
