Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Graph and Text Menus"

    ''' <summary>
    ''' The image format of the graph menu's Save As item that was clicked; SaveAsTIFFToolStripMenuItem_Click
    ''' handles all four items.
    ''' </summary>
    Private Function SaveFormat(ByVal sender As Object) As ImageFormat
        If sender Is SaveAsGIFToolStripMenuItem Then Return ImageFormat.Gif
        If sender Is SaveAsBMPToolStripMenuItem Then Return ImageFormat.Bmp
        If sender Is SaveAsPNGToolStripMenuItem Then Return ImageFormat.Png
        Return ImageFormat.Tiff
    End Function

    ''' <summary>The file extension of SaveFormat, for example ".png".</summary>
    Private Function SaveExtension(ByVal sender As Object) As String
        Return "." & SaveFormat(sender).ToString.ToLower
    End Function

    ''' <summary>
    ''' Appends the graph and the point under the mouse (what the status bar shows) to the notes of
    ''' the Fpeak Rotation &amp; Notes tab; the item is offered on the Fpeak G-Space plot.
    ''' </summary>
    Private Sub tsmiAddToNotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiAddToNotes.Click
        Dim note As String = cmsGraph.SourceControl.Parent.Text & " (Fpeak = " & valFpeak(currentFpeak).ToString & ")"
        For Each lbl As ToolStripStatusLabel In New ToolStripStatusLabel() {tssl1, tssl2, tssl3, tssl4, tssl5, tssl6}
            If lbl.Available Then note &= "; " & lbl.Text.Trim
        Next
        If txtNotes.Text <> "" AndAlso Not txtNotes.Text.EndsWith(vbCrLf) Then txtNotes.AppendText(vbCrLf)
        txtNotes.AppendText(note & vbCrLf)
    End Sub

    ''' <summary>
    ''' Mono's text boxes show their own Cut/Copy/Paste menu instead of their ContextMenuStrip until
    ''' ContextMenu is set, even to Nothing (on .NET this changes nothing), so the data exceptions get cmsText.
    ''' </summary>
    Private Sub UseTextMenu(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtDataExceptions.ContextMenu = Nothing
    End Sub

    ''' <summary>Saves the text box that opened the text menu (the data exceptions) to a file.</summary>
    Private Sub SaveToAFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToAFileToolStripMenuItem.Click
        Dim txt As Control = cmsText.SourceControl
        Dim fileName As String = InputBox("File name to save text to?", "DORRINIX", cfg("outFolder").Value & "\" & cfg("outFileQual").Value & "_" & txt.Name.Substring(3) & ".txt")
        If fileName.Trim = "" Then Exit Sub 'cancel was pressed
        File.WriteAllText(fileName, txt.Text)
    End Sub

    ''' <summary>
    ''' One control can carry text from both tool tips: where ToolTip2 shows its "% of Species" tip,
    ''' ToolTip1's tip for the same control is not shown.
    ''' </summary>
    Private Sub ToolTip1_Popup(ByVal sender As Object, ByVal e As PopupEventArgs) Handles ToolTip1.Popup
        e.Cancel = ToolTip2.Active AndAlso ToolTip2.GetToolTip(e.AssociatedControl) <> ""
    End Sub

#End Region

#Region "Help"

    ''' <summary>
    ''' Pop-up help for the current tab: its title and the tool tips of its controls.
    ''' </summary>
    Private Sub tsslHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsslHelp.Click
        Dim found() As Control = Controls.Find(currentSubTab, True)
        If found.Length = 0 Then Exit Sub
        Dim frmHelp As New Help
        frmHelp.Text = "Help - " & found(0).Text
        frmHelp.rtbHelp.Text = found(0).Text & vbLf & vbLf & TabHelp(found(0))
        frmHelp.Show(Me)
    End Sub

    ''' <summary>One line per control under parent with a ToolTip1 tip; buttons are named by their caption.</summary>
    Private Function TabHelp(ByVal parent As Control) As String
        Dim text As String = ""
        For Each c As Control In parent.Controls
            Dim tip As String = ToolTip1.GetToolTip(c)
            If tip <> "" Then text &= If(TypeOf c Is ButtonBase, c.Text.Replace("&", "") & ": ", "") & tip & vbLf
            text &= TabHelp(c)
        Next
        Return text
    End Function

    ''' <summary>
    ''' Shows UserGuide.txt, which ships beside the program. Mono's WebBrowser has no engine to
    ''' render with, so there the guide's text is shown in a read-only box over the browser.
    ''' </summary>
    Private Sub tpgUserGuide_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles tpgUserGuide.Enter
        Dim guide As String = Path.Combine(Application.StartupPath, "UserGuide.txt")
        If Not File.Exists(guide) Then Exit Sub
        If IsNothing(System.Type.GetType("Mono.Runtime")) Then
            wbUserGuide.Navigate(New Uri(guide))
        ElseIf tpgUserGuide.Controls.Count = 1 Then
            Dim rtbGuide As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .Text = File.ReadAllText(guide)}
            tpgUserGuide.Controls.Add(rtbGuide)
            rtbGuide.BringToFront()
        End If
    End Sub

#End Region

End Class
