<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDatabases
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.chkMaxxDB = New System.Windows.Forms.CheckBox()
        Me.chkPDM = New System.Windows.Forms.CheckBox()
        Me.grpDatabases = New System.Windows.Forms.GroupBox()
        Me.lblMaxxDBInfo = New System.Windows.Forms.Label()
        Me.grpDatabases.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkMaxxDB
        '
        Me.chkMaxxDB.AutoSize = True
        Me.chkMaxxDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkMaxxDB.Location = New System.Drawing.Point(10, 54)
        Me.chkMaxxDB.Name = "chkMaxxDB"
        Me.chkMaxxDB.Size = New System.Drawing.Size(66, 17)
        Me.chkMaxxDB.TabIndex = 1
        Me.chkMaxxDB.Text = "MaxxDB"
        Me.chkMaxxDB.UseVisualStyleBackColor = True
        '
        'chkPDM
        '
        Me.chkPDM.AutoSize = True
        Me.chkPDM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkPDM.Location = New System.Drawing.Point(10, 30)
        Me.chkPDM.Name = "chkPDM"
        Me.chkPDM.Size = New System.Drawing.Size(126, 17)
        Me.chkPDM.TabIndex = 0
        Me.chkPDM.Text = "E-PDM/SmartTreeView"
        Me.chkPDM.UseVisualStyleBackColor = True
        '
        'grpDatabases
        '
        Me.grpDatabases.Controls.Add(Me.lblMaxxDBInfo)
        Me.grpDatabases.Controls.Add(Me.chkMaxxDB)
        Me.grpDatabases.Controls.Add(Me.chkPDM)
        Me.grpDatabases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDatabases.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.grpDatabases.Location = New System.Drawing.Point(0, 0)
        Me.grpDatabases.Name = "grpDatabases"
        Me.grpDatabases.Size = New System.Drawing.Size(695, 228)
        Me.grpDatabases.TabIndex = 4
        Me.grpDatabases.TabStop = False
        Me.grpDatabases.Text = "Datenbanken"
        '
        'lblMaxxDBInfo
        '
        Me.lblMaxxDBInfo.AutoSize = True
        Me.lblMaxxDBInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblMaxxDBInfo.Location = New System.Drawing.Point(7, 84)
        Me.lblMaxxDBInfo.Name = "lblMaxxDBInfo"
        Me.lblMaxxDBInfo.Size = New System.Drawing.Size(477, 13)
        Me.lblMaxxDBInfo.TabIndex = 20
        Me.lblMaxxDBInfo.Text = "Hinweis:"
        '
        'ctlDatabases
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpDatabases)
        Me.Name = "ctlDatabases"
        Me.Size = New System.Drawing.Size(695, 228)
        Me.grpDatabases.ResumeLayout(False)
        Me.grpDatabases.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkMaxxDB As System.Windows.Forms.CheckBox
    Public WithEvents chkPDM As System.Windows.Forms.CheckBox
    Friend WithEvents grpDatabases As GroupBox
    Friend WithEvents lblMaxxDBInfo As Label
End Class
