<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlMaxxDB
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
        Me.grpMaxxDB_Def = New System.Windows.Forms.GroupBox()
        Me.dgvMaxxDBParameter = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpMaxxDB_Def.SuspendLayout()
        CType(Me.dgvMaxxDBParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMaxxDB_Def
        '
        Me.grpMaxxDB_Def.AutoSize = True
        Me.grpMaxxDB_Def.Controls.Add(Me.dgvMaxxDBParameter)
        Me.grpMaxxDB_Def.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMaxxDB_Def.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMaxxDB_Def.Location = New System.Drawing.Point(0, 0)
        Me.grpMaxxDB_Def.Name = "grpMaxxDB_Def"
        Me.grpMaxxDB_Def.Size = New System.Drawing.Size(803, 209)
        Me.grpMaxxDB_Def.TabIndex = 0
        Me.grpMaxxDB_Def.TabStop = False
        Me.grpMaxxDB_Def.Text = "MaxxDB-Applikationen definieren"
        '
        'dgvMaxxDBParameter
        '
        Me.dgvMaxxDBParameter.AllowDrop = True
        Me.dgvMaxxDBParameter.AllowUserToAddRows = False
        Me.dgvMaxxDBParameter.AllowUserToResizeRows = False
        Me.dgvMaxxDBParameter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMaxxDBParameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMaxxDBParameter.Location = New System.Drawing.Point(3, 17)
        Me.dgvMaxxDBParameter.MultiSelect = False
        Me.dgvMaxxDBParameter.Name = "dgvMaxxDBParameter"
        Me.dgvMaxxDBParameter.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMaxxDBParameter.Size = New System.Drawing.Size(797, 189)
        Me.dgvMaxxDBParameter.TabIndex = 61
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
        Me.ZeileLöschenToolStripMenuItem.Text = "Zeile löschen"
        '
        'ctlMaxxDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpMaxxDB_Def)
        Me.Name = "ctlMaxxDB"
        Me.Size = New System.Drawing.Size(803, 209)
        Me.grpMaxxDB_Def.ResumeLayout(False)
        CType(Me.dgvMaxxDBParameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpMaxxDB_Def As System.Windows.Forms.GroupBox
    Friend WithEvents dgvMaxxDBParameter As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeileLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
