<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFolderResetAdd
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFolderResetAdd))
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblPathSource = New System.Windows.Forms.Label()
        Me.txtPathSource = New System.Windows.Forms.TextBox()
        Me.btnPathSource = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblPathTarget = New System.Windows.Forms.Label()
        Me.txtPathTarget = New System.Windows.Forms.TextBox()
        Me.btnPathTarget = New System.Windows.Forms.Button()
        Me.chkDifference = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblName.Location = New System.Drawing.Point(9, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(71, 13)
        Me.lblName.TabIndex = 122
        Me.lblName.Text = "Bezeichnung"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtName.Location = New System.Drawing.Point(12, 23)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(171, 20)
        Me.txtName.TabIndex = 0
        '
        'lblPathSource
        '
        Me.lblPathSource.AutoSize = True
        Me.lblPathSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathSource.Location = New System.Drawing.Point(9, 46)
        Me.lblPathSource.Name = "lblPathSource"
        Me.lblPathSource.Size = New System.Drawing.Size(84, 13)
        Me.lblPathSource.TabIndex = 123
        Me.lblPathSource.Text = "Quellverzeichnis"
        '
        'txtPathSource
        '
        Me.txtPathSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtPathSource.Location = New System.Drawing.Point(12, 62)
        Me.txtPathSource.Name = "txtPathSource"
        Me.txtPathSource.Size = New System.Drawing.Size(427, 20)
        Me.txtPathSource.TabIndex = 1
        '
        'btnPathSource
        '
        Me.btnPathSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathSource.Location = New System.Drawing.Point(442, 62)
        Me.btnPathSource.Name = "btnPathSource"
        Me.btnPathSource.Size = New System.Drawing.Size(25, 20)
        Me.btnPathSource.TabIndex = 121
        Me.btnPathSource.Text = "..."
        Me.btnPathSource.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(367, 127)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(261, 127)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Übernehmen"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblPathTarget
        '
        Me.lblPathTarget.AutoSize = True
        Me.lblPathTarget.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathTarget.Location = New System.Drawing.Point(9, 85)
        Me.lblPathTarget.Name = "lblPathTarget"
        Me.lblPathTarget.Size = New System.Drawing.Size(77, 13)
        Me.lblPathTarget.TabIndex = 126
        Me.lblPathTarget.Text = "Zielverzeichnis"
        '
        'txtPathTarget
        '
        Me.txtPathTarget.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtPathTarget.Location = New System.Drawing.Point(12, 101)
        Me.txtPathTarget.Name = "txtPathTarget"
        Me.txtPathTarget.Size = New System.Drawing.Size(427, 20)
        Me.txtPathTarget.TabIndex = 2
        '
        'btnPathTarget
        '
        Me.btnPathTarget.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathTarget.Location = New System.Drawing.Point(442, 101)
        Me.btnPathTarget.Name = "btnPathTarget"
        Me.btnPathTarget.Size = New System.Drawing.Size(25, 20)
        Me.btnPathTarget.TabIndex = 125
        Me.btnPathTarget.Text = "..."
        Me.btnPathTarget.UseVisualStyleBackColor = True
        '
        'chkDifference
        '
        Me.chkDifference.AutoSize = True
        Me.chkDifference.Location = New System.Drawing.Point(12, 133)
        Me.chkDifference.Name = "chkDifference"
        Me.chkDifference.Size = New System.Drawing.Size(88, 17)
        Me.chkDifference.TabIndex = 127
        Me.chkDifference.Text = "Synchronize"
        Me.chkDifference.UseVisualStyleBackColor = True
        '
        'frmFolderResetAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 158)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkDifference)
        Me.Controls.Add(Me.lblPathTarget)
        Me.Controls.Add(Me.txtPathTarget)
        Me.Controls.Add(Me.btnPathTarget)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblPathSource)
        Me.Controls.Add(Me.txtPathSource)
        Me.Controls.Add(Me.btnPathSource)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolderResetAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CaldarexPLM Booster - Ordner zurücksetzen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblPathSource As Label
    Friend WithEvents txtPathSource As TextBox
    Friend WithEvents btnPathSource As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents lblPathTarget As Label
    Friend WithEvents txtPathTarget As TextBox
    Friend WithEvents btnPathTarget As Button
    Friend WithEvents chkDifference As CheckBox
End Class
