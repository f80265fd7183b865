<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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
        Me.PBFortschritt = New System.Windows.Forms.ProgressBar()
        Me.lstFortschritt = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'PBFortschritt
        '
        Me.PBFortschritt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBFortschritt.Location = New System.Drawing.Point(0, 273)
        Me.PBFortschritt.Name = "PBFortschritt"
        Me.PBFortschritt.Size = New System.Drawing.Size(571, 23)
        Me.PBFortschritt.TabIndex = 32
        '
        'lstFortschritt
        '
        Me.lstFortschritt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFortschritt.FormattingEnabled = True
        Me.lstFortschritt.Location = New System.Drawing.Point(0, 0)
        Me.lstFortschritt.Name = "lstFortschritt"
        Me.lstFortschritt.Size = New System.Drawing.Size(571, 273)
        Me.lstFortschritt.TabIndex = 39
        '
        'frmProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 296)
        Me.Controls.Add(Me.lstFortschritt)
        Me.Controls.Add(Me.PBFortschritt)
        Me.MinimumSize = New System.Drawing.Size(587, 335)
        Me.Name = "frmProgress"
        Me.Text = "Fortschritt"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PBFortschritt As ProgressBar
    Public WithEvents lstFortschritt As ListBox
End Class
