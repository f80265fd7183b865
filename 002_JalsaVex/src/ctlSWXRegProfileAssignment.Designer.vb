<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSWXRegProfileAssignment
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
        Me.grpProfilzuordnung = New System.Windows.Forms.GroupBox()
        Me.dgvProfilzuordnung = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpProfilzuordnung.SuspendLayout()
        CType(Me.dgvProfilzuordnung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProfilzuordnung
        '
        Me.grpProfilzuordnung.Controls.Add(Me.dgvProfilzuordnung)
        Me.grpProfilzuordnung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpProfilzuordnung.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpProfilzuordnung.Location = New System.Drawing.Point(0, 0)
        Me.grpProfilzuordnung.Name = "grpProfilzuordnung"
        Me.grpProfilzuordnung.Size = New System.Drawing.Size(768, 311)
        Me.grpProfilzuordnung.TabIndex = 152
        Me.grpProfilzuordnung.TabStop = False
        Me.grpProfilzuordnung.Text = ", , , , , , , ,"
        '
        'dgvProfilzuordnung
        '
        Me.dgvProfilzuordnung.AllowDrop = True
        Me.dgvProfilzuordnung.AllowUserToAddRows = False
        Me.dgvProfilzuordnung.AllowUserToResizeColumns = False
        Me.dgvProfilzuordnung.AllowUserToResizeRows = False
        Me.dgvProfilzuordnung.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProfilzuordnung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProfilzuordnung.Location = New System.Drawing.Point(3, 17)
        Me.dgvProfilzuordnung.MultiSelect = False
        Me.dgvProfilzuordnung.Name = "dgvProfilzuordnung"
        Me.dgvProfilzuordnung.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvProfilzuordnung.Size = New System.Drawing.Size(762, 291)
        Me.dgvProfilzuordnung.TabIndex = 63
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeileLöschenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = ", , , , , , , ,"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(144, 26)
        '
        'ZeileLöschenToolStripMenuItem
        '
        Me.ZeileLöschenToolStripMenuItem.Name = ", , , , , , , ,           "
        Me.ZeileLöschenToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ZeileLöschenToolStripMenuItem.Text = ", , , , , , , , "
        '
        'ctlSWXRegProfileAssignment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpProfilzuordnung)
        Me.Name = ", , , , , , , , "
        Me.Size = New System.Drawing.Size(768, 311)
        Me.grpProfilzuordnung.ResumeLayout(False)
        CType(Me.dgvProfilzuordnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpProfilzuordnung As GroupBox
    Friend WithEvents dgvProfilzuordnung As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As ToolStripMenuItem
End Class
