<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabasesSave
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
        Me.FLP_Datenbanken = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FLP_Datenbanken
        '
        Me.FLP_Datenbanken.AutoScroll = True
        Me.FLP_Datenbanken.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Datenbanken.Location = New System.Drawing.Point(12, 12)
        Me.FLP_Datenbanken.Name = "FLP_Datenbanken"
        Me.FLP_Datenbanken.Size = New System.Drawing.Size(260, 150)
        Me.FLP_Datenbanken.TabIndex = 0
        Me.FLP_Datenbanken.WrapContents = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(122, 170)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(150, 23)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Datenbanken sichern"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmDatabasesSave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 205)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.FLP_Datenbanken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabasesSave"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbanken sichern"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FLP_Datenbanken As FlowLayoutPanel
    Friend WithEvents btnSave As Button
End Class
