<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaxxDBAdd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaxxDBAdd))
        Me.lblLicstring = New System.Windows.Forms.Label()
        Me.txtLicstring = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cboSQLPass = New System.Windows.Forms.ComboBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.cboSQLUser = New System.Windows.Forms.ComboBox()
        Me.lblSQLPass = New System.Windows.Forms.Label()
        Me.lblSQLUser = New System.Windows.Forms.Label()
        Me.btnPath = New System.Windows.Forms.Button()
        Me.cboOdbc = New System.Windows.Forms.ComboBox()
        Me.lblOdbc = New System.Windows.Forms.Label()
        Me.lblDbtype = New System.Windows.Forms.Label()
        Me.cboDbtype = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLicstring
        '
        Me.lblLicstring.AutoSize = True
        Me.lblLicstring.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblLicstring.Location = New System.Drawing.Point(13, 253)
        Me.lblLicstring.Name = "lblLicstring"
        Me.lblLicstring.Size = New System.Drawing.Size(46, 13)
        Me.lblLicstring.TabIndex = 75
        Me.lblLicstring.Text = "licString"
        '
        'txtLicstring
        '
        Me.txtLicstring.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtLicstring.Location = New System.Drawing.Point(13, 269)
        Me.txtLicstring.Name = "txtLicstring"
        Me.txtLicstring.Size = New System.Drawing.Size(265, 20)
        Me.txtLicstring.TabIndex = 7
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblName.Location = New System.Drawing.Point(13, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 69
        Me.lblName.Text = "Name"
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblPath.Location = New System.Drawing.Point(13, 54)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(115, 13)
        Me.lblPath.TabIndex = 70
        Me.lblPath.Text = "Absoluter PLM-Pfad"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtName.Location = New System.Drawing.Point(13, 31)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(265, 20)
        Me.txtName.TabIndex = 0
        '
        'cboSQLPass
        '
        Me.cboSQLPass.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.cboSQLPass.FormattingEnabled = True
        Me.cboSQLPass.Items.AddRange(New Object() {"admin", "caldarex"})
        Me.cboSQLPass.Location = New System.Drawing.Point(13, 229)
        Me.cboSQLPass.Name = "cboSQLPass"
        Me.cboSQLPass.Size = New System.Drawing.Size(265, 21)
        Me.cboSQLPass.TabIndex = 6
        '
        'txtPath
        '
        Me.txtPath.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtPath.Location = New System.Drawing.Point(13, 70)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(234, 20)
        Me.txtPath.TabIndex = 1
        '
        'cboSQLUser
        '
        Me.cboSQLUser.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.cboSQLUser.FormattingEnabled = True
        Me.cboSQLUser.Items.AddRange(New Object() {"sa", "maxx"})
        Me.cboSQLUser.Location = New System.Drawing.Point(13, 189)
        Me.cboSQLUser.Name = "cboSQLUser"
        Me.cboSQLUser.Size = New System.Drawing.Size(265, 21)
        Me.cboSQLUser.TabIndex = 5
        '
        'lblSQLPass
        '
        Me.lblSQLPass.AutoSize = True
        Me.lblSQLPass.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblSQLPass.Location = New System.Drawing.Point(13, 213)
        Me.lblSQLPass.Name = "lblSQLPass"
        Me.lblSQLPass.Size = New System.Drawing.Size(74, 13)
        Me.lblSQLPass.TabIndex = 74
        Me.lblSQLPass.Text = "SQL-Passwort"
        '
        'lblSQLUser
        '
        Me.lblSQLUser.AutoSize = True
        Me.lblSQLUser.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblSQLUser.Location = New System.Drawing.Point(13, 173)
        Me.lblSQLUser.Name = "lblSQLUser"
        Me.lblSQLUser.Size = New System.Drawing.Size(73, 13)
        Me.lblSQLUser.TabIndex = 73
        Me.lblSQLUser.Text = "SQL-Benutzer"
        '
        'btnPath
        '
        Me.btnPath.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.btnPath.Location = New System.Drawing.Point(253, 70)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(25, 20)
        Me.btnPath.TabIndex = 2
        Me.btnPath.Text = "..."
        Me.btnPath.UseVisualStyleBackColor = True
        '
        'cboOdbc
        '
        Me.cboOdbc.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.cboOdbc.FormattingEnabled = True
        Me.cboOdbc.Location = New System.Drawing.Point(13, 109)
        Me.cboOdbc.Name = "cboOdbc"
        Me.cboOdbc.Size = New System.Drawing.Size(265, 21)
        Me.cboOdbc.TabIndex = 3
        '
        'lblOdbc
        '
        Me.lblOdbc.AutoSize = True
        Me.lblOdbc.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblOdbc.Location = New System.Drawing.Point(13, 93)
        Me.lblOdbc.Name = "lblOdbc"
        Me.lblOdbc.Size = New System.Drawing.Size(70, 13)
        Me.lblOdbc.TabIndex = 71
        Me.lblOdbc.Text = "ODBC-System"
        '
        'lblDbtype
        '
        Me.lblDbtype.AutoSize = True
        Me.lblDbtype.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblDbtype.Location = New System.Drawing.Point(13, 133)
        Me.lblDbtype.Name = "lblDbtype"
        Me.lblDbtype.Size = New System.Drawing.Size(74, 13)
        Me.lblDbtype.TabIndex = 72
        Me.lblDbtype.Text = "Datenbanktyp"
        '
        'cboDbtype
        '
        Me.cboDbtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDbtype.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.cboDbtype.FormattingEnabled = True
        Me.cboDbtype.Items.AddRange(New Object() {"MS-SQL", "ORACLE", "ODBCPERS", "NETGATE"})
        Me.cboDbtype.Location = New System.Drawing.Point(13, 149)
        Me.cboDbtype.Name = "cboDbtype"
        Me.cboDbtype.Size = New System.Drawing.Size(265, 21)
        Me.cboDbtype.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(178, 305)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(72, 305)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmMaxxDBAdd
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(291, 340)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblLicstring)
        Me.Controls.Add(Me.txtLicstring)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cboSQLPass)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.cboSQLUser)
        Me.Controls.Add(Me.lblSQLPass)
        Me.Controls.Add(Me.lblSQLUser)
        Me.Controls.Add(Me.btnPath)
        Me.Controls.Add(Me.cboOdbc)
        Me.Controls.Add(Me.lblOdbc)
        Me.Controls.Add(Me.lblDbtype)
        Me.Controls.Add(Me.cboDbtype)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaxxDBAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MaxxDBAdd"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLicstring As System.Windows.Forms.Label
    Friend WithEvents txtLicstring As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cboSQLPass As System.Windows.Forms.ComboBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents cboSQLUser As System.Windows.Forms.ComboBox
    Friend WithEvents lblSQLPass As System.Windows.Forms.Label
    Friend WithEvents lblSQLUser As System.Windows.Forms.Label
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents cboOdbc As System.Windows.Forms.ComboBox
    Friend WithEvents lblOdbc As System.Windows.Forms.Label
    Friend WithEvents lblDbtype As Label
    Friend WithEvents cboDbtype As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
