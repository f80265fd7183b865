<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGeneral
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
        Me.grpAllgemein = New System.Windows.Forms.GroupBox()
        Me.rbtUpdateOffline = New System.Windows.Forms.RadioButton()
        Me.btnOptionsRefile = New System.Windows.Forms.Button()
        Me.rbtUpdateOnline = New System.Windows.Forms.RadioButton()
        Me.txtOptionsRefile = New System.Windows.Forms.TextBox()
        Me.lblOptionsRefile = New System.Windows.Forms.Label()
        Me.btnUpdateOfflinePath = New System.Windows.Forms.Button()
        Me.lblUpdateOfflinePath = New System.Windows.Forms.Label()
        Me.txtUpdateOfflinePath = New System.Windows.Forms.TextBox()
        Me.grpAllgemein.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAllgemein
        '
        Me.grpAllgemein.Controls.Add(Me.rbtUpdateOffline)
        Me.grpAllgemein.Controls.Add(Me.btnOptionsRefile)
        Me.grpAllgemein.Controls.Add(Me.rbtUpdateOnline)
        Me.grpAllgemein.Controls.Add(Me.txtOptionsRefile)
        Me.grpAllgemein.Controls.Add(Me.lblOptionsRefile)
        Me.grpAllgemein.Controls.Add(Me.btnUpdateOfflinePath)
        Me.grpAllgemein.Controls.Add(Me.lblUpdateOfflinePath)
        Me.grpAllgemein.Controls.Add(Me.txtUpdateOfflinePath)
        Me.grpAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAllgemein.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.grpAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.grpAllgemein.Name = "grpAllgemein"
        Me.grpAllgemein.Size = New System.Drawing.Size(550, 210)
        Me.grpAllgemein.TabIndex = 2
        Me.grpAllgemein.TabStop = False
        Me.grpAllgemein.Text = "Allgemeine Einstellungen"
        '
        'rbtUpdateOffline
        '
        Me.rbtUpdateOffline.AutoSize = True
        Me.rbtUpdateOffline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbtUpdateOffline.Location = New System.Drawing.Point(10, 43)
        Me.rbtUpdateOffline.Name = "rbtUpdateOffline"
        Me.rbtUpdateOffline.Size = New System.Drawing.Size(138, 17)
        Me.rbtUpdateOffline.TabIndex = 17
        Me.rbtUpdateOffline.TabStop = True
        Me.rbtUpdateOffline.Text = "Offline (in Verzeichnis):"
        Me.rbtUpdateOffline.UseVisualStyleBackColor = True
        '
        'btnOptionsRefile
        '
        Me.btnOptionsRefile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOptionsRefile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnOptionsRefile.Location = New System.Drawing.Point(515, 145)
        Me.btnOptionsRefile.Name = "btnOptionsRefile"
        Me.btnOptionsRefile.Size = New System.Drawing.Size(25, 20)
        Me.btnOptionsRefile.TabIndex = 32
        Me.btnOptionsRefile.Text = "..."
        Me.btnOptionsRefile.UseVisualStyleBackColor = True
        '
        'rbtUpdateOnline
        '
        Me.rbtUpdateOnline.AutoSize = True
        Me.rbtUpdateOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbtUpdateOnline.Location = New System.Drawing.Point(10, 20)
        Me.rbtUpdateOnline.Name = "rbtUpdateOnline"
        Me.rbtUpdateOnline.Size = New System.Drawing.Size(138, 17)
        Me.rbtUpdateOnline.TabIndex = 16
        Me.rbtUpdateOnline.TabStop = True
        Me.rbtUpdateOnline.Text = "Online (im Internet):"
        Me.rbtUpdateOnline.UseVisualStyleBackColor = True
        '
        'txtOptionsRefile
        '
        Me.txtOptionsRefile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOptionsRefile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptionsRefile.Location = New System.Drawing.Point(10, 145)
        Me.txtOptionsRefile.Name = "txtOptionsRefile"
        Me.txtOptionsRefile.Size = New System.Drawing.Size(500, 20)
        Me.txtOptionsRefile.TabIndex = 31
        '
        'lblOptionsRefile
        '
        Me.lblOptionsRefile.AutoSize = True
        Me.lblOptionsRefile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblOptionsRefile.Location = New System.Drawing.Point(11, 129)
        Me.lblOptionsRefile.Name = "lblOptionsRefile"
        Me.lblOptionsRefile.Size = New System.Drawing.Size(402, 13)
        Me.lblOptionsRefile.TabIndex = 34
        Me.lblOptionsRefile.Text = "Individuelle Dateivorlage (nur nehmen, wenn unbedingt erforderlich):"
        '
        'btnUpdateOfflinePath
        '
        Me.btnUpdateOfflinePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateOfflinePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnUpdateOfflinePath.Location = New System.Drawing.Point(515, 95)
        Me.btnUpdateOfflinePath.Name = "btnUpdateOfflinePath"
        Me.btnUpdateOfflinePath.Size = New System.Drawing.Size(25, 20)
        Me.btnUpdateOfflinePath.TabIndex = 1
        Me.btnUpdateOfflinePath.Text = "..."
        Me.btnUpdateOfflinePath.UseVisualStyleBackColor = True
        '
        'lblUpdateOfflinePath
        '
        Me.lblUpdateOfflinePath.AutoSize = True
        Me.lblUpdateOfflinePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblUpdateOfflinePath.Location = New System.Drawing.Point(7, 79)
        Me.lblUpdateOfflinePath.Name = "lblUpdateOfflinePath"
        Me.lblUpdateOfflinePath.Size = New System.Drawing.Size(195, 13)
        Me.lblUpdateOfflinePath.TabIndex = 13
        Me.lblUpdateOfflinePath.Text = "Pfad zur Booster Go EXE-Datei:"
        '
        'txtUpdateOfflinePath
        '
        Me.txtUpdateOfflinePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUpdateOfflinePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpdateOfflinePath.Location = New System.Drawing.Point(10, 95)
        Me.txtUpdateOfflinePath.Name = "txtUpdateOfflinePath"
        Me.txtUpdateOfflinePath.Size = New System.Drawing.Size(500, 20)
        Me.txtUpdateOfflinePath.TabIndex = 0
        '
        'ctlGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAllgemein)
        Me.Name = "ctlGeneral"
        Me.Size = New System.Drawing.Size(550, 210)
        Me.grpAllgemein.ResumeLayout(False)
        Me.grpAllgemein.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAllgemein As GroupBox
    Public WithEvents btnUpdateOfflinePath As Button
    Public WithEvents lblUpdateOfflinePath As Label
    Public WithEvents txtUpdateOfflinePath As TextBox
    Friend WithEvents rbtUpdateOffline As RadioButton
    Friend WithEvents rbtUpdateOnline As RadioButton
    Public WithEvents btnOptionsRefile As Button
    Public WithEvents txtOptionsRefile As TextBox
    Public WithEvents lblOptionsRefile As Label
End Class
