<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSWXRegProfileAssignmentAdd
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSWXRegProfileAssignmentAdd))
    Me.lblDatabase = New System.Windows.Forms.Label()
    Me.cboDatabase = New System.Windows.Forms.ComboBox()
    Me.cboProfile = New System.Windows.Forms.ComboBox()
    Me.lblProfile = New System.Windows.Forms.Label()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnSave = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lblDatabase
    '
    Me.lblDatabase.AutoSize = True
    Me.lblDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lblDatabase.Location = New System.Drawing.Point(9, 13)
    Me.lblDatabase.Name = "lblDatabase"
    Me.lblDatabase.Size = New System.Drawing.Size(60, 13)
    Me.lblDatabase.TabIndex = 154
    Me.lblDatabase.Text = "Datenbank:"
    '
    'cboDatabase
    '
    Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.cboDatabase.FormattingEnabled = True
    Me.cboDatabase.Location = New System.Drawing.Point(12, 27)
    Me.cboDatabase.Name = "cboDatabase"
    Me.cboDatabase.Size = New System.Drawing.Size(217, 21)
    Me.cboDatabase.TabIndex = 0
    '
    'cboProfile
    '
    Me.cboProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboProfile.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.cboProfile.FormattingEnabled = True
    Me.cboProfile.Location = New System.Drawing.Point(235, 27)
    Me.cboProfile.Name = "cboProfile"
    Me.cboProfile.Size = New System.Drawing.Size(173, 21)
    Me.cboProfile.TabIndex = 1
    '
    'lblProfile
    '
    Me.lblProfile.AutoSize = True
    Me.lblProfile.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lblProfile.Location = New System.Drawing.Point(232, 13)
    Me.lblProfile.Name = "lblProfile"
    Me.lblProfile.Size = New System.Drawing.Size(118, 13)
    Me.lblProfile.TabIndex = 155
    Me.lblProfile.Text = "Anmeldeprofilname:"
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(308, 66)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(100, 23)
    Me.btnCancel.TabIndex = 3
    Me.btnCancel.Text = "Abbrechen"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnSave
    '
    Me.btnSave.Location = New System.Drawing.Point(202, 66)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(100, 23)
    Me.btnSave.TabIndex = 2
    Me.btnSave.Text = "Hinzufügen"
    Me.btnSave.UseVisualStyleBackColor = True
    '
    'frmSWXRegProfileAssignmentAdd
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(424, 101)
    Me.ControlBox = False
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.lblDatabase)
    Me.Controls.Add(Me.cboDatabase)
    Me.Controls.Add(Me.cboProfile)
    Me.Controls.Add(Me.lblProfile)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSWXRegProfileAssignmentAdd"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "TCPP - Anmeldeprofilzuordnung - Neue Anmeldeprofilzuordnung hinzufügen"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents lblDatabase As Label
  Friend WithEvents cboDatabase As ComboBox
  Friend WithEvents cboProfile As ComboBox
  Friend WithEvents lblProfile As Label
  Friend WithEvents btnCancel As Button
  Friend WithEvents btnSave As Button
End Class
