<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDatabasesReset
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
        Me.components = New System.ComponentModel.Container()
        Me.grpResetDatabases = New System.Windows.Forms.GroupBox()
        Me.dgvResetDatabases = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpResetDatabases.SuspendLayout()
        CType(Me.dgvResetDatabases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpResetDatabases
        '
        Me.grpResetDatabases.AutoSize = True
        Me.grpResetDatabases.Controls.Add(Me.dgvResetDatabases)
        Me.grpResetDatabases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpResetDatabases.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpResetDatabases.Location = New System.Drawing.Point(0, 0)
        Me.grpResetDatabases.Name = "grpResetDatabases"
        Me.grpResetDatabases.Size = New System.Drawing.Size(803, 209)
        Me.grpResetDatabases.TabIndex = 1
        Me.grpResetDatabases.TabStop = False
        Me.grpResetDatabases.Text = "Datenbanken zurücksetzen"
        '
        'dgvResetDatabases
        '
        Me.dgvResetDatabases.AllowDrop = True
        Me.dgvResetDatabases.AllowUserToAddRows = False
        Me.dgvResetDatabases.AllowUserToResizeRows = False
        Me.dgvResetDatabases.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResetDatabases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResetDatabases.Location = New System.Drawing.Point(3, 17)
        Me.dgvResetDatabases.MultiSelect = False
        Me.dgvResetDatabases.Name = "dgvResetDatabases"
        Me.dgvResetDatabases.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvResetDatabases.Size = New System.Drawing.Size(797, 189)
        Me.dgvResetDatabases.TabIndex = 61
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
        Me.ZeileLöschenToolStripMenuItem.Text = "Zeile Löschen"
        '
        'ctlDatabasesReset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpResetDatabases)
        Me.Name = "ctlDatabasesReset"
        Me.Size = New System.Drawing.Size(803, 209)
        Me.grpResetDatabases.ResumeLayout(False)
        CType(Me.dgvResetDatabases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpResetDatabases As GroupBox
    Friend WithEvents dgvResetDatabases As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As ToolStripMenuItem
End Class
