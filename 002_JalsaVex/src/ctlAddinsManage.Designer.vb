<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAddinsManage
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.grpAddIns = New System.Windows.Forms.GroupBox()
        Me.FLP_Zusatzanwendungen_Controls = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpAddIns.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAddIns
        '
        Me.grpAddIns.Controls.Add(Me.FLP_Zusatzanwendungen_Controls)
        Me.grpAddIns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAddIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.grpAddIns.Location = New System.Drawing.Point(0, 0)
        Me.grpAddIns.Name = "grpAddIns"
        Me.grpAddIns.Size = New System.Drawing.Size(550, 210)
        Me.grpAddIns.TabIndex = 4
        Me.grpAddIns.TabStop = False
        Me.grpAddIns.Text = "Buttons im Recherchemodul"
        '
        'FLP_Zusatzanwendungen_Controls
        '
        Me.FLP_Zusatzanwendungen_Controls.AutoSize = True
        Me.FLP_Zusatzanwendungen_Controls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLP_Zusatzanwendungen_Controls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_Zusatzanwendungen_Controls.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Zusatzanwendungen_Controls.Location = New System.Drawing.Point(3, 17)
        Me.FLP_Zusatzanwendungen_Controls.Margin = New System.Windows.Forms.Padding(0)
        Me.FLP_Zusatzanwendungen_Controls.Name = "FLP_Zusatzanwendungen_Controls"
        Me.FLP_Zusatzanwendungen_Controls.Size = New System.Drawing.Size(544, 190)
        Me.FLP_Zusatzanwendungen_Controls.TabIndex = 8
        '
        'ctlAddinsManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAddIns)
        Me.Name = "ctlAddinsManage"
        Me.Size = New System.Drawing.Size(550, 210)
        Me.grpAddIns.ResumeLayout(False)
        Me.grpAddIns.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAddIns As GroupBox
    Friend WithEvents FLP_Zusatzanwendungen_Controls As FlowLayoutPanel
End Class
