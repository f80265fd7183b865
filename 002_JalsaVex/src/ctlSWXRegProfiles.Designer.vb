<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSWXRegProfiles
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
        Me.components = New System.ComponentModel.Container()
        Me.grpProfile_Def = New System.Windows.Forms.GroupBox()
        Me.dgvRegprofile = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpProfile_Def.SuspendLayout()
        CType(Me.dgvRegprofile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProfile_Def
        '
        Me.grpProfile_Def.Controls.Add(Me.dgvRegprofile)
        Me.grpProfile_Def.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpProfile_Def.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpProfile_Def.Location = New System.Drawing.Point(0, 0)
        Me.grpProfile_Def.Name = "grpProfile_Def"
        Me.grpProfile_Def.Size = New System.Drawing.Size(768, 311)
        Me.grpProfile_Def.TabIndex = 0
        Me.grpProfile_Def.TabStop = False
        Me.grpProfile_Def.Text = "SWX Profil-Ordner Einträge"
        '
        'dgvRegprofile
        '
        Me.dgvRegprofile.AllowDrop = True
        Me.dgvRegprofile.AllowUserToAddRows = False
        Me.dgvRegprofile.AllowUserToResizeColumns = False
        Me.dgvRegprofile.AllowUserToResizeRows = False
        Me.dgvRegprofile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRegprofile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRegprofile.Location = New System.Drawing.Point(3, 17)
        Me.dgvRegprofile.MultiSelect = False
        Me.dgvRegprofile.Name = "dgvRegprofile"
        Me.dgvRegprofile.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvRegprofile.Size = New System.Drawing.Size(762, 291)
        Me.dgvRegprofile.TabIndex = 62
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeileLöschenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(144, 26)
        '
        'ZeileLöschenToolStripMenuItem
        '
        Me.ZeileLöschenToolStripMenuItem.Name = "ZeileLöschenToolStripMenuItem"
        Me.ZeileLöschenToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ZeileLöschenToolStripMenuItem.Text = "ZeileLöschen"
        '
        'ctlSWXRegProfiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpProfile_Def)
        Me.Name = "ctlSWXRegProfiles"
        Me.Size = New System.Drawing.Size(768, 311)
        Me.grpProfile_Def.ResumeLayout(False)
        CType(Me.dgvRegprofile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpProfile_Def As GroupBox
    Friend WithEvents dgvRegprofile As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As ToolStripMenuItem
End Class
