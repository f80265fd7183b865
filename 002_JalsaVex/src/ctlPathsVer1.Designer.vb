<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPathsVer1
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
        Me.grpSolidworks = New System.Windows.Forms.GroupBox()
        Me.chkRegNotDelete = New System.Windows.Forms.CheckBox()
        Me.btnPathComposer = New System.Windows.Forms.Button()
        Me.lblPathComposer = New System.Windows.Forms.Label()
        Me.txtPathComposer = New System.Windows.Forms.TextBox()
        Me.chkPathRegfile = New System.Windows.Forms.CheckBox()
        Me.btnPathRegfile = New System.Windows.Forms.Button()
        Me.txtPathRegfile = New System.Windows.Forms.TextBox()
        Me.lblPathRegfile = New System.Windows.Forms.Label()
        Me.btnPathToolboxOhneDB = New System.Windows.Forms.Button()
        Me.btnPathToolboxPDM = New System.Windows.Forms.Button()
        Me.btnPathSolidworks = New System.Windows.Forms.Button()
        Me.lblPathSolidworks = New System.Windows.Forms.Label()
        Me.txtPathToolboxPDM = New System.Windows.Forms.TextBox()
        Me.txtPathSolidworks = New System.Windows.Forms.TextBox()
        Me.lblPathToolboxOhneDB = New System.Windows.Forms.Label()
        Me.lblPathToolboxPDM = New System.Windows.Forms.Label()
        Me.txtPathToolboxOhneDB = New System.Windows.Forms.TextBox()
        Me.grpSolidworks.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSolidworks
        '
        Me.grpSolidworks.Controls.Add(Me.chkRegNotDelete)
        Me.grpSolidworks.Controls.Add(Me.btnPathComposer)
        Me.grpSolidworks.Controls.Add(Me.lblPathComposer)
        Me.grpSolidworks.Controls.Add(Me.txtPathComposer)
        Me.grpSolidworks.Controls.Add(Me.chkPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.btnPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.txtPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.lblPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.btnPathToolboxOhneDB)
        Me.grpSolidworks.Controls.Add(Me.btnPathToolboxPDM)
        Me.grpSolidworks.Controls.Add(Me.btnPathSolidworks)
        Me.grpSolidworks.Controls.Add(Me.lblPathSolidworks)
        Me.grpSolidworks.Controls.Add(Me.txtPathToolboxPDM)
        Me.grpSolidworks.Controls.Add(Me.txtPathSolidworks)
        Me.grpSolidworks.Controls.Add(Me.lblPathToolboxOhneDB)
        Me.grpSolidworks.Controls.Add(Me.lblPathToolboxPDM)
        Me.grpSolidworks.Controls.Add(Me.txtPathToolboxOhneDB)
        Me.grpSolidworks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSolidworks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.grpSolidworks.Location = New System.Drawing.Point(0, 0)
        Me.grpSolidworks.Name = "grpSolidworks"
        Me.grpSolidworks.Size = New System.Drawing.Size(636, 257)
        Me.grpSolidworks.TabIndex = 1
        Me.grpSolidworks.TabStop = False
        Me.grpSolidworks.Text = "SolidWorks"
        '
        'chkRegNotDelete
        '
        Me.chkRegNotDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRegNotDelete.AutoSize = True
        Me.chkRegNotDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkRegNotDelete.Location = New System.Drawing.Point(537, 183)
        Me.chkRegNotDelete.Name = "chkRegNotDelete"
        Me.chkRegNotDelete.Size = New System.Drawing.Size(89, 17)
        Me.chkRegNotDelete.TabIndex = 9
        Me.chkRegNotDelete.Text = "Nicht löschen"
        Me.chkRegNotDelete.UseVisualStyleBackColor = True
        '
        'btnPathComposer
        '
        Me.btnPathComposer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathComposer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathComposer.Location = New System.Drawing.Point(601, 225)
        Me.btnPathComposer.Name = "btnPathComposer"
        Me.btnPathComposer.Size = New System.Drawing.Size(25, 20)
        Me.btnPathComposer.TabIndex = 11
        Me.btnPathComposer.Text = "..."
        Me.btnPathComposer.UseVisualStyleBackColor = True
        '
        'lblPathComposer
        '
        Me.lblPathComposer.AutoSize = True
        Me.lblPathComposer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathComposer.Location = New System.Drawing.Point(11, 209)
        Me.lblPathComposer.Name = "lblPathComposer"
        Me.lblPathComposer.Size = New System.Drawing.Size(209, 13)
        Me.lblPathComposer.TabIndex = 33
        Me.lblPathComposer.Text = "Ordner für Archiv-Ausgabe von Composer:"
        '
        'txtPathComposer
        '
        Me.txtPathComposer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathComposer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathComposer.Location = New System.Drawing.Point(10, 225)
        Me.txtPathComposer.Name = "txtPathComposer"
        Me.txtPathComposer.Size = New System.Drawing.Size(586, 20)
        Me.txtPathComposer.TabIndex = 10
        '
        'chkPathRegfile
        '
        Me.chkPathRegfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPathRegfile.AutoSize = True
        Me.chkPathRegfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkPathRegfile.Location = New System.Drawing.Point(537, 164)
        Me.chkPathRegfile.Name = "chkPathRegfile"
        Me.chkPathRegfile.Size = New System.Drawing.Size(49, 17)
        Me.chkPathRegfile.TabIndex = 8
        Me.chkPathRegfile.Text = "AUS"
        Me.chkPathRegfile.UseVisualStyleBackColor = True
        '
        'btnPathRegfile
        '
        Me.btnPathRegfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathRegfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathRegfile.Location = New System.Drawing.Point(490, 180)
        Me.btnPathRegfile.Name = "btnPathRegfile"
        Me.btnPathRegfile.Size = New System.Drawing.Size(25, 20)
        Me.btnPathRegfile.TabIndex = 7
        Me.btnPathRegfile.Text = "..."
        Me.btnPathRegfile.UseVisualStyleBackColor = True
        '
        'txtPathRegfile
        '
        Me.txtPathRegfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathRegfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathRegfile.Location = New System.Drawing.Point(10, 180)
        Me.txtPathRegfile.Name = "txtPathRegfile"
        Me.txtPathRegfile.Size = New System.Drawing.Size(474, 20)
        Me.txtPathRegfile.TabIndex = 6
        '
        'lblPathRegfile
        '
        Me.lblPathRegfile.AutoSize = True
        Me.lblPathRegfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathRegfile.Location = New System.Drawing.Point(11, 164)
        Me.lblPathRegfile.Name = "lblPathRegfile"
        Me.lblPathRegfile.Size = New System.Drawing.Size(504, 13)
        Me.lblPathRegfile.TabIndex = 30
        Me.lblPathRegfile.Text = "Pfad und DATEINAME der Profil-Registry-Datei der geschlossenen SolidWorks Instanz" &
    " zum Import in diese:"
        '
        'btnPathToolboxOhneDB
        '
        Me.btnPathToolboxOhneDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathToolboxOhneDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathToolboxOhneDB.Location = New System.Drawing.Point(601, 90)
        Me.btnPathToolboxOhneDB.Name = "btnPathToolboxOhneDB"
        Me.btnPathToolboxOhneDB.Size = New System.Drawing.Size(25, 20)
        Me.btnPathToolboxOhneDB.TabIndex = 3
        Me.btnPathToolboxOhneDB.Text = "..."
        Me.btnPathToolboxOhneDB.UseVisualStyleBackColor = True
        '
        'btnPathToolboxPDM
        '
        Me.btnPathToolboxPDM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathToolboxPDM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathToolboxPDM.Location = New System.Drawing.Point(601, 135)
        Me.btnPathToolboxPDM.Name = "btnPathToolboxPDM"
        Me.btnPathToolboxPDM.Size = New System.Drawing.Size(25, 20)
        Me.btnPathToolboxPDM.TabIndex = 5
        Me.btnPathToolboxPDM.Text = "..."
        Me.btnPathToolboxPDM.UseVisualStyleBackColor = True
        '
        'btnPathSolidworks
        '
        Me.btnPathSolidworks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathSolidworks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPathSolidworks.Location = New System.Drawing.Point(601, 45)
        Me.btnPathSolidworks.Name = "btnPathSolidworks"
        Me.btnPathSolidworks.Size = New System.Drawing.Size(25, 20)
        Me.btnPathSolidworks.TabIndex = 1
        Me.btnPathSolidworks.Text = "..."
        Me.btnPathSolidworks.UseVisualStyleBackColor = True
        '
        'lblPathSolidworks
        '
        Me.lblPathSolidworks.AutoSize = True
        Me.lblPathSolidworks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathSolidworks.Location = New System.Drawing.Point(11, 29)
        Me.lblPathSolidworks.Name = "lblPathSolidworks"
        Me.lblPathSolidworks.Size = New System.Drawing.Size(203, 13)
        Me.lblPathSolidworks.TabIndex = 13
        Me.lblPathSolidworks.Text = "SolidWorks Installationsdirectory:"
        '
        'txtPathToolboxPDM
        '
        Me.txtPathToolboxPDM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathToolboxPDM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathToolboxPDM.Location = New System.Drawing.Point(10, 135)
        Me.txtPathToolboxPDM.Name = "txtPathToolboxPDM"
        Me.txtPathToolboxPDM.Size = New System.Drawing.Size(586, 20)
        Me.txtPathToolboxPDM.TabIndex = 4
        '
        'txtPathSolidworks
        '
        Me.txtPathSolidworks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathSolidworks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathSolidworks.Location = New System.Drawing.Point(10, 45)
        Me.txtPathSolidworks.Name = "txtPathSolidworks"
        Me.txtPathSolidworks.Size = New System.Drawing.Size(586, 20)
        Me.txtPathSolidworks.TabIndex = 0
        '
        'lblPathToolboxOhneDB
        '
        Me.lblPathToolboxOhneDB.AutoSize = True
        Me.lblPathToolboxOhneDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathToolboxOhneDB.Location = New System.Drawing.Point(11, 74)
        Me.lblPathToolboxOhneDB.Name = "lblPathToolboxOhneDB"
        Me.lblPathToolboxOhneDB.Size = New System.Drawing.Size(469, 13)
        Me.lblPathToolboxOhneDB.TabIndex = 16
        Me.lblPathToolboxOhneDB.Text = "Pfad zu Toolbox-Daten (wird auf denselben Laufwerksbuchstaben reduziert wie beim " &
    "Import):"
        '
        'lblPathToolboxPDM
        '
        Me.lblPathToolboxPDM.AutoSize = True
        Me.lblPathToolboxPDM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPathToolboxPDM.Location = New System.Drawing.Point(11, 119)
        Me.lblPathToolboxPDM.Name = "lblPathToolboxPDM"
        Me.lblPathToolboxPDM.Size = New System.Drawing.Size(504, 13)
        Me.lblPathToolboxPDM.TabIndex = 16
        Me.lblPathToolboxPDM.Text = "Pfad zu Toolbox-Daten ""wie sie integriert wurden"" (wird auf denselben Laufwerksbu" &
    "chstaben reduziert wie beim Import):"
        '
        'txtPathToolboxOhneDB
        '
        Me.txtPathToolboxOhneDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathToolboxOhneDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathToolboxOhneDB.Location = New System.Drawing.Point(10, 90)
        Me.txtPathToolboxOhneDB.Name = "txtPathToolboxOhneDB"
        Me.txtPathToolboxOhneDB.Size = New System.Drawing.Size(586, 20)
        Me.txtPathToolboxOhneDB.TabIndex = 2
        '
        'ctlPathsVer1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSolidworks)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Name = "ctlPathsVer1"
        Me.Size = New System.Drawing.Size(636, 257)
        Me.grpSolidworks.ResumeLayout(False)
        Me.grpSolidworks.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnPathRegfile As System.Windows.Forms.Button
    Public WithEvents txtPathRegfile As System.Windows.Forms.TextBox
    Public WithEvents lblPathRegfile As System.Windows.Forms.Label
    Public WithEvents btnPathToolboxOhneDB As System.Windows.Forms.Button
    Public WithEvents btnPathToolboxPDM As System.Windows.Forms.Button
    Public WithEvents btnPathSolidworks As System.Windows.Forms.Button
    Public WithEvents lblPathSolidworks As System.Windows.Forms.Label
    Public WithEvents txtPathToolboxPDM As System.Windows.Forms.TextBox
    Public WithEvents txtPathSolidworks As System.Windows.Forms.TextBox
    Public WithEvents lblPathToolboxOhneDB As System.Windows.Forms.Label
    Public WithEvents lblPathToolboxPDM As System.Windows.Forms.Label
    Public WithEvents txtPathToolboxOhneDB As System.Windows.Forms.TextBox
    Public WithEvents btnPathComposer As System.Windows.Forms.Button
    Public WithEvents lblPathComposer As System.Windows.Forms.Label
    Public WithEvents txtPathComposer As System.Windows.Forms.TextBox
    Public WithEvents chkPathRegfile As System.Windows.Forms.CheckBox
    Public WithEvents grpSolidworks As System.Windows.Forms.GroupBox
    Public WithEvents chkRegNotDelete As System.Windows.Forms.CheckBox
End Class
