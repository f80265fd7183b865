<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReleasenotes
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReleasenotes))
        Me.txt_Releasenotes = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txt_Releasenotes
        '
        Me.txt_Releasenotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Releasenotes.Location = New System.Drawing.Point(0, 0)
        Me.txt_Releasenotes.Multiline = True
        Me.txt_Releasenotes.Name = "txt_Releasenotes"
        Me.txt_Releasenotes.ReadOnly = True
        Me.txt_Releasenotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_Releasenotes.Size = New System.Drawing.Size(829, 341)
        Me.txt_Releasenotes.TabIndex = 14
        '
        'frmReleasenotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 341)
        Me.Controls.Add(Me.txt_Releasenotes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmReleasenotes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PLM-Booster GO"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txt_Releasenotes As TextBox
End Class
