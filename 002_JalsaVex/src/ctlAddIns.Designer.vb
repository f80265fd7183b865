<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAddIns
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
        Me.dgvZusatzanwendungen = New System.Windows.Forms.DataGridView()
        Me.grpZusatzanwendungen_Def = New System.Windows.Forms.GroupBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgvZusatzanwendungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpZusatzanwendungen_Def.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvZusatzanwendungen
        '
        Me.dgvZusatzanwendungen.AllowDrop = True
        Me.dgvZusatzanwendungen.AllowUserToAddRows = False
        Me.dgvZusatzanwendungen.AllowUserToResizeRows = False
        Me.dgvZusatzanwendungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZusatzanwendungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvZusatzanwendungen.Location = New System.Drawing.Point(3, 17)
        Me.dgvZusatzanwendungen.MultiSelect = False
        Me.dgvZusatzanwendungen.Name = "dgvZusatzanwendungen"
        Me.dgvZusatzanwendungen.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvZusatzanwendungen.Size = New System.Drawing.Size(797, 189)
        Me.dgvZusatzanwendungen.TabIndex = 61
        '
        'grpZusatzanwendungen_Def
        '
        Me.grpZusatzanwendungen_Def.AutoSize = True
        Me.grpZusatzanwendungen_Def.Controls.Add(Me.dgvZusatzanwendungen)
        Me.grpZusatzanwendungen_Def.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZusatzanwendungen_Def.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpZusatzanwendungen_Def.Location = New System.Drawing.Point(0, 0)
        Me.grpZusatzanwendungen_Def.Name = "grpZusatzanwendungen_Def"
        Me.grpZusatzanwendungen_Def.Size = New System.Drawing.Size(803, 209)
        Me.grpZusatzanwendungen_Def.TabIndex = 1
        Me.grpZusatzanwendungen_Def.TabStop = False
        Me.grpZusatzanwendungen_Def.Text = "Zusatzanwendungen"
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
        'ctlAddIns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpZusatzanwendungen_Def)
        Me.Name = "ctlAddIns"
        Me.Size = New System.Drawing.Size(803, 209)
        CType(Me.dgvZusatzanwendungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpZusatzanwendungen_Def.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvZusatzanwendungen As System.Windows.Forms.DataGridView
    Friend WithEvents grpZusatzanwendungen_Def As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As ToolStripMenuItem
End Class
