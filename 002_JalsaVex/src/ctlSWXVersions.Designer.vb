<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSWXVersions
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
        Me.chkSolidworksVer4 = New System.Windows.Forms.CheckBox()
        Me.chkSolidworksVer1 = New System.Windows.Forms.CheckBox()
        Me.chkSolidworksVer3 = New System.Windows.Forms.CheckBox()
        Me.chkSolidworksVer2 = New System.Windows.Forms.CheckBox()
        Me.grpSolidworksVersions = New System.Windows.Forms.GroupBox()
        Me.cboSolidworksVer4 = New System.Windows.Forms.ComboBox()
        Me.cboSolidworksVer3 = New System.Windows.Forms.ComboBox()
        Me.cboSolidworksVer2 = New System.Windows.Forms.ComboBox()
        Me.cboSolidworksVer1 = New System.Windows.Forms.ComboBox()
        Me.chkRegprofile = New System.Windows.Forms.CheckBox()
        Me.grpSolidworksVersions.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSolidworksVer4
        '
        Me.chkSolidworksVer4.AutoSize = True
        Me.chkSolidworksVer4.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkSolidworksVer4.Location = New System.Drawing.Point(10, 107)
        Me.chkSolidworksVer4.Name = "chkSolidworksVer4"
        Me.chkSolidworksVer4.Size = New System.Drawing.Size(99, 17)
        Me.chkSolidworksVer4.TabIndex = 6
        Me.chkSolidworksVer4.Text = "SolidWorks 4:"
        Me.chkSolidworksVer4.UseVisualStyleBackColor = True
        '
        'chkSolidworksVer1
        '
        Me.chkSolidworksVer1.AutoSize = True
        Me.chkSolidworksVer1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkSolidworksVer1.Location = New System.Drawing.Point(10, 29)
        Me.chkSolidworksVer1.Name = "chkSolidworksVer1"
        Me.chkSolidworksVer1.Size = New System.Drawing.Size(99, 17)
        Me.chkSolidworksVer1.TabIndex = 0
        Me.chkSolidworksVer1.Text = "SolidWorks 1:"
        Me.chkSolidworksVer1.UseVisualStyleBackColor = True
        '
        'chkSolidworksVer3
        '
        Me.chkSolidworksVer3.AutoSize = True
        Me.chkSolidworksVer3.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkSolidworksVer3.Location = New System.Drawing.Point(10, 81)
        Me.chkSolidworksVer3.Name = "chkSolidworksVer3"
        Me.chkSolidworksVer3.Size = New System.Drawing.Size(99, 17)
        Me.chkSolidworksVer3.TabIndex = 4
        Me.chkSolidworksVer3.Text = "SolidWorks 3:"
        Me.chkSolidworksVer3.UseVisualStyleBackColor = True
        '
        'chkSolidworksVer2
        '
        Me.chkSolidworksVer2.AutoSize = True
        Me.chkSolidworksVer2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkSolidworksVer2.Location = New System.Drawing.Point(10, 55)
        Me.chkSolidworksVer2.Name = "chkSolidworksVer2"
        Me.chkSolidworksVer2.Size = New System.Drawing.Size(99, 17)
        Me.chkSolidworksVer2.TabIndex = 2
        Me.chkSolidworksVer2.Text = "SolidWorks 2:"
        Me.chkSolidworksVer2.UseVisualStyleBackColor = True
        '
        'grpSolidworksVersions
        '
        Me.grpSolidworksVersions.Controls.Add(Me.cboSolidworksVer4)
        Me.grpSolidworksVersions.Controls.Add(Me.cboSolidworksVer3)
        Me.grpSolidworksVersions.Controls.Add(Me.cboSolidworksVer2)
        Me.grpSolidworksVersions.Controls.Add(Me.cboSolidworksVer1)
        Me.grpSolidworksVersions.Controls.Add(Me.chkRegprofile)
        Me.grpSolidworksVersions.Controls.Add(Me.chkSolidworksVer4)
        Me.grpSolidworksVersions.Controls.Add(Me.chkSolidworksVer1)
        Me.grpSolidworksVersions.Controls.Add(Me.chkSolidworksVer3)
        Me.grpSolidworksVersions.Controls.Add(Me.chkSolidworksVer2)
        Me.grpSolidworksVersions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSolidworksVersions.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.grpSolidworksVersions.Location = New System.Drawing.Point(0, 0)
        Me.grpSolidworksVersions.Name = "grpSolidworksVersions"
        Me.grpSolidworksVersions.Size = New System.Drawing.Size(768, 311)
        Me.grpSolidworksVersions.TabIndex = 4
        Me.grpSolidworksVersions.TabStop = False
        Me.grpSolidworksVersions.Text = "Installierte SolidWorks-Versionen"
        '
        'cboSolidworksVer4
        '
        Me.cboSolidworksVer4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolidworksVer4.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cboSolidworksVer4.FormattingEnabled = True
        Me.cboSolidworksVer4.Location = New System.Drawing.Point(112, 105)
        Me.cboSolidworksVer4.Name = "cboSolidworksVer4"
        Me.cboSolidworksVer4.Size = New System.Drawing.Size(61, 21)
        Me.cboSolidworksVer4.TabIndex = 7
        '
        'cboSolidworksVer3
        '
        Me.cboSolidworksVer3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolidworksVer3.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cboSolidworksVer3.FormattingEnabled = True
        Me.cboSolidworksVer3.Location = New System.Drawing.Point(112, 79)
        Me.cboSolidworksVer3.Name = "cboSolidworksVer3"
        Me.cboSolidworksVer3.Size = New System.Drawing.Size(61, 21)
        Me.cboSolidworksVer3.TabIndex = 5
        '
        'cboSolidworksVer2
        '
        Me.cboSolidworksVer2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolidworksVer2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cboSolidworksVer2.FormattingEnabled = True
        Me.cboSolidworksVer2.Location = New System.Drawing.Point(112, 53)
        Me.cboSolidworksVer2.Name = "cboSolidworksVer2"
        Me.cboSolidworksVer2.Size = New System.Drawing.Size(61, 21)
        Me.cboSolidworksVer2.TabIndex = 3
        '
        'cboSolidworksVer1
        '
        Me.cboSolidworksVer1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolidworksVer1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cboSolidworksVer1.FormattingEnabled = True
        Me.cboSolidworksVer1.Location = New System.Drawing.Point(112, 27)
        Me.cboSolidworksVer1.Name = "cboSolidworksVer1"
        Me.cboSolidworksVer1.Size = New System.Drawing.Size(61, 21)
        Me.cboSolidworksVer1.TabIndex = 1
        '
        'chkRegprofile
        '
        Me.chkRegprofile.AutoSize = True
        Me.chkRegprofile.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkRegprofile.Location = New System.Drawing.Point(10, 145)
        Me.chkRegprofile.Name = "chkRegprofile"
        Me.chkRegprofile.Size = New System.Drawing.Size(185, 17)
        Me.chkRegprofile.TabIndex = 8
        Me.chkRegprofile.Text = "Registry-Profile importieren:"
        Me.chkRegprofile.UseVisualStyleBackColor = True
        '
        'ctlSWXVersions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSolidworksVersions)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Name = "ctlSWXVersions"
        Me.Size = New System.Drawing.Size(768, 311)
        Me.grpSolidworksVersions.ResumeLayout(False)
        Me.grpSolidworksVersions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents chkSolidworksVer4 As CheckBox
    Public WithEvents chkSolidworksVer1 As CheckBox
    Public WithEvents chkSolidworksVer3 As CheckBox
    Public WithEvents chkSolidworksVer2 As CheckBox
    Friend WithEvents grpSolidworksVersions As GroupBox
    Friend WithEvents chkRegprofile As CheckBox
    Friend WithEvents cboSolidworksVer4 As ComboBox
    Friend WithEvents cboSolidworksVer3 As ComboBox
    Friend WithEvents cboSolidworksVer2 As ComboBox
    Friend WithEvents cboSolidworksVer1 As ComboBox
End Class
