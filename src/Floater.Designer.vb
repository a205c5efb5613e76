<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Floater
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
        Me.pbxGraph = New System.Windows.Forms.PictureBox
        CType(Me.pbxGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbxGraph
        '
        Me.pbxGraph.BackColor = System.Drawing.SystemColors.Window
        Me.pbxGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxGraph.Location = New System.Drawing.Point(0, 0)
        Me.pbxGraph.Name = "pbxGraph"
        Me.pbxGraph.Size = New System.Drawing.Size(784, 412)
        Me.pbxGraph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxGraph.TabIndex = 0
        Me.pbxGraph.TabStop = False
        '
        'Floater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 412)
        Me.Controls.Add(Me.pbxGraph)
        Me.Name = "Floater"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Floater"
        CType(Me.pbxGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbxGraph As System.Windows.Forms.PictureBox
End Class
