<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSWXAddInsAssignmentAdd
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
        Me.btnCANCEL = New System.Windows.Forms.Button()
        Me.btnSAVE = New System.Windows.Forms.Button()
        Me.lbl_Datenbank = New System.Windows.Forms.Label()
        Me.cboDatenbank = New System.Windows.Forms.ComboBox()
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG = New System.Windows.Forms.GroupBox()
        Me.FLP_Zusatzanwendungen_Controls = New System.Windows.Forms.FlowLayoutPanel()
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCANCEL
        '
        Me.btnCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCANCEL.Location = New System.Drawing.Point(129, 103)
        Me.btnCANCEL.Name = "btnCANCEL"
        Me.btnCANCEL.Size = New System.Drawing.Size(100, 23)
        Me.btnCANCEL.TabIndex = 2
        Me.btnCANCEL.Text = "btnCANCEL"
        Me.btnCANCEL.UseVisualStyleBackColor = True
        '
        'btnSAVE
        '
        Me.btnSAVE.Location = New System.Drawing.Point(15, 103)
        Me.btnSAVE.Name = "btnSAVE"
        Me.btnSAVE.Size = New System.Drawing.Size(100, 23)
        Me.btnSAVE.TabIndex = 1
        Me.btnSAVE.Text = "btnSAVE"
        Me.btnSAVE.UseVisualStyleBackColor = True
        '
        'lbl_Datenbank
        '
        Me.lbl_Datenbank.AutoSize = True
        Me.lbl_Datenbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lbl_Datenbank.Location = New System.Drawing.Point(9, 10)
        Me.lbl_Datenbank.Name = "lbl_Datenbank"
        Me.lbl_Datenbank.Size = New System.Drawing.Size(60, 13)
        Me.lbl_Datenbank.TabIndex = 156
        Me.lbl_Datenbank.Text = "Datenbank"
        '
        'cboDatenbank
        '
        Me.cboDatenbank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatenbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cboDatenbank.FormattingEnabled = True
        Me.cboDatenbank.Location = New System.Drawing.Point(12, 24)
        Me.cboDatenbank.Name = "cboDatenbank"
        Me.cboDatenbank.Size = New System.Drawing.Size(217, 21)
        Me.cboDatenbank.TabIndex = 0
        '
        'GB_ZUSATZANWENDUNGEN_ZUORDNUNG
        '
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.AutoSize = True
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.BackColor = System.Drawing.Color.Transparent
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Controls.Add(Me.FLP_Zusatzanwendungen_Controls)
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Location = New System.Drawing.Point(12, 51)
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.MinimumSize = New System.Drawing.Size(125, 0)
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Name = "GB_ZUSATZANWENDUNGEN_ZUORDNUNG"
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Size = New System.Drawing.Size(217, 46)
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.TabIndex = 157
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.TabStop = False
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Text = "Zusatzanwendungen"
        '
        'FLP_Zusatzanwendungen_Controls
        '
        Me.FLP_Zusatzanwendungen_Controls.AutoSize = True
        Me.FLP_Zusatzanwendungen_Controls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLP_Zusatzanwendungen_Controls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_Zusatzanwendungen_Controls.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Zusatzanwendungen_Controls.Location = New System.Drawing.Point(3, 16)
        Me.FLP_Zusatzanwendungen_Controls.Margin = New System.Windows.Forms.Padding(0)
        Me.FLP_Zusatzanwendungen_Controls.Name = "FLP_Zusatzanwendungen_Controls"
        Me.FLP_Zusatzanwendungen_Controls.Size = New System.Drawing.Size(211, 27)
        Me.FLP_Zusatzanwendungen_Controls.TabIndex = 0
        '
        'frmSWXAddInsAssignmentAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(240, 138)
        Me.ControlBox = False
        Me.Controls.Add(Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG)
        Me.Controls.Add(Me.lbl_Datenbank)
        Me.Controls.Add(Me.cboDatenbank)
        Me.Controls.Add(Me.btnCANCEL)
        Me.Controls.Add(Me.btnSAVE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSWXAddInsAssignmentAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SWXAddInsAssignmentAdd"
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.ResumeLayout(False)
        Me.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCANCEL As Button
    Friend WithEvents btnSAVE As Button
    Friend WithEvents lbl_Datenbank As Label
    Friend WithEvents cboDatenbank As ComboBox
    Friend WithEvents GB_ZUSATZANWENDUNGEN_ZUORDNUNG As System.Windows.Forms.GroupBox
    Friend WithEvents FLP_Zusatzanwendungen_Controls As System.Windows.Forms.FlowLayoutPanel
End Class
