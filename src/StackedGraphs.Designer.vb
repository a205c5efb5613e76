<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StackedGraphs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StackedGraphs))
        Me.pbxStackedGraphs = New System.Windows.Forms.PictureBox
        Me.ctxStackedGraphs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FloatingWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveAsGIFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsBMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsPNGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsTIFFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.pbxStackedGraphs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxStackedGraphs.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbxStackedGraphs
        '
        Me.pbxStackedGraphs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxStackedGraphs.ContextMenuStrip = Me.ctxStackedGraphs
        Me.pbxStackedGraphs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxStackedGraphs.Location = New System.Drawing.Point(0, 0)
        Me.pbxStackedGraphs.Name = "pbxStackedGraphs"
        Me.pbxStackedGraphs.Size = New System.Drawing.Size(578, 732)
        Me.pbxStackedGraphs.TabIndex = 0
        Me.pbxStackedGraphs.TabStop = False
        '
        'ctxStackedGraphs
        '
        Me.ctxStackedGraphs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FloatingWindowToolStripMenuItem, Me.CopyToClipboardToolStripMenuItem, Me.ToolStripSeparator7, Me.SaveAsGIFToolStripMenuItem, Me.SaveAsBMPToolStripMenuItem, Me.SaveAsPNGToolStripMenuItem, Me.SaveAsTIFFToolStripMenuItem, Me.ToolStripSeparator9, Me.PrintToolStripMenuItem})
        Me.ctxStackedGraphs.Name = "ctxGraph"
        Me.ctxStackedGraphs.ShowCheckMargin = True
        Me.ctxStackedGraphs.ShowImageMargin = False
        Me.ctxStackedGraphs.Size = New System.Drawing.Size(172, 170)
        '
        'FloatingWindowToolStripMenuItem
        '
        Me.FloatingWindowToolStripMenuItem.Name = "FloatingWindowToolStripMenuItem"
        Me.FloatingWindowToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.FloatingWindowToolStripMenuItem.Text = "Floating Window"
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to Clipboard"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(168, 6)
        '
        'SaveAsGIFToolStripMenuItem
        '
        Me.SaveAsGIFToolStripMenuItem.Name = "SaveAsGIFToolStripMenuItem"
        Me.SaveAsGIFToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SaveAsGIFToolStripMenuItem.Text = "Save as GIF"
        '
        'SaveAsBMPToolStripMenuItem
        '
        Me.SaveAsBMPToolStripMenuItem.Name = "SaveAsBMPToolStripMenuItem"
        Me.SaveAsBMPToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SaveAsBMPToolStripMenuItem.Text = "Save as BMP"
        '
        'SaveAsPNGToolStripMenuItem
        '
        Me.SaveAsPNGToolStripMenuItem.Name = "SaveAsPNGToolStripMenuItem"
        Me.SaveAsPNGToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SaveAsPNGToolStripMenuItem.Text = "Save as PNG"
        '
        'SaveAsTIFFToolStripMenuItem
        '
        Me.SaveAsTIFFToolStripMenuItem.Name = "SaveAsTIFFToolStripMenuItem"
        Me.SaveAsTIFFToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SaveAsTIFFToolStripMenuItem.Text = "Save as TIFF"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(168, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'StackedGraphs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 732)
        Me.Controls.Add(Me.pbxStackedGraphs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StackedGraphs"
        Me.Text = "Stacked Graphs"
        CType(Me.pbxStackedGraphs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxStackedGraphs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbxStackedGraphs As System.Windows.Forms.PictureBox
    Friend WithEvents ctxStackedGraphs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FloatingWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAsGIFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsBMPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsPNGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsTIFFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
