<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSWXRegProfilesAdd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSWXRegProfilesAdd))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.chkDeleteProfile = New System.Windows.Forms.CheckBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblPathRegprofil = New System.Windows.Forms.Label()
        Me.cboSolidworksVersion = New System.Windows.Forms.ComboBox()
        Me.lblSolidworksVersion = New System.Windows.Forms.Label()
        Me.txtPathRegprofil = New System.Windows.Forms.TextBox()
        Me.btnPathRegprofil = New System.Windows.Forms.Button()
        Me.chkRegToolbox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(370, 194)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(264, 194)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 23)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'chkDeleteProfile
        '
        Me.chkDeleteProfile.AutoSize = True
        Me.chkDeleteProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkDeleteProfile.Location = New System.Drawing.Point(12, 134)
        Me.chkDeleteProfile.Name = "chkDeleteProfile"
        Me.chkDeleteProfile.Size = New System.Drawing.Size(340, 17)
        Me.chkDeleteProfile.TabIndex = 4
        Me.chkDeleteProfile.Text = "Start DeleteProfile.exe after update"
        Me.chkDeleteProfile.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblName.Location = New System.Drawing.Point(12, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(71, 13)
        Me.lblName.TabIndex = 115
        Me.lblName.Text = "Profile Name"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtName.Location = New System.Drawing.Point(15, 23)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(204, 20)
        Me.txtName.TabIndex = 0
        '
        'lblPathRegprofil
        '
        Me.lblPathRegprofil.AutoSize = True
        Me.lblPathRegprofil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathRegprofil.Location = New System.Drawing.Point(12, 84)
        Me.lblPathRegprofil.Name = "lblPathRegprofil"
        Me.lblPathRegprofil.Size = New System.Drawing.Size(118, 13)
        Me.lblPathRegprofil.TabIndex = 116
        Me.lblPathRegprofil.Text = "Path Registry profile"
        '
        'cboSolidworksVersion
        '
        Me.cboSolidworksVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolidworksVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cboSolidworksVersion.FormattingEnabled = True
        Me.cboSolidworksVersion.Location = New System.Drawing.Point(15, 60)
        Me.cboSolidworksVersion.Name = "cboSolidworksVersion"
        Me.cboSolidworksVersion.Size = New System.Drawing.Size(204, 21)
        Me.cboSolidworksVersion.TabIndex = 1
        '
        'lblSolidworksVersion
        '
        Me.lblSolidworksVersion.AutoSize = True
        Me.lblSolidworksVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSolidworksVersion.Location = New System.Drawing.Point(12, 46)
        Me.lblSolidworksVersion.Name = "lblSolidworksVersion"
        Me.lblSolidworksVersion.Size = New System.Drawing.Size(118, 13)
        Me.lblSolidworksVersion.TabIndex = 117
        Me.lblSolidworksVersion.Text = "Solidworks Version"
        '
        'txtPathRegprofil
        '
        Me.txtPathRegprofil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtPathRegprofil.Location = New System.Drawing.Point(12, 98)
        Me.txtPathRegprofil.Name = "txtPathRegprofil"
        Me.txtPathRegprofil.Size = New System.Drawing.Size(427, 20)
        Me.txtPathRegprofil.TabIndex = 2
        '
        'btnPathRegprofil
        '
        Me.btnPathRegprofil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathRegprofil.Location = New System.Drawing.Point(445, 98)
        Me.btnPathRegprofil.Name = "btnPathRegprofil"
        Me.btnPathRegprofil.Size = New System.Drawing.Size(25, 20)
        Me.btnPathRegprofil.TabIndex = 3
        Me.btnPathRegprofil.Text = "..."
        Me.btnPathRegprofil.UseVisualStyleBackColor = True
        '
        'chkRegToolbox
        '
        Me.chkRegToolbox.AutoSize = True
        Me.chkRegToolbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkRegToolbox.Location = New System.Drawing.Point(12, 157)
        Me.chkRegToolbox.Name = "chkRegToolbox"
        Me.chkRegToolbox.Size = New System.Drawing.Size(207, 17)
        Me.chkRegToolbox.TabIndex = 5
        Me.chkRegToolbox.Text = "Register Toolbox"
        Me.chkRegToolbox.UseVisualStyleBackColor = True
        '
        'frmSWXRegProfilesAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(482, 229)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkRegToolbox)
        Me.Controls.Add(Me.chkDeleteProfile)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblPathRegprofil)
        Me.Controls.Add(Me.cboSolidworksVersion)
        Me.Controls.Add(Me.lblSolidworksVersion)
        Me.Controls.Add(Me.txtPathRegprofil)
        Me.Controls.Add(Me.btnPathRegprofil)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSWXRegProfilesAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Regprofil"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents chkDeleteProfile As CheckBox
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblPathRegprofil As Label
    Friend WithEvents cboSolidworksVersion As ComboBox
    Friend WithEvents lblSolidworksVersion As Label
    Friend WithEvents txtPathRegprofil As TextBox
    Friend WithEvents btnPathRegprofil As Button
    Friend WithEvents chkRegToolbox As CheckBox
End Class
