<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzprogramme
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
        Me.grpZusatzprogramme = New System.Windows.Forms.GroupBox()
        Me.dgvZusatzprogramme = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpZusatzprogramme.SuspendLayout()
        CType(Me.dgvZusatzprogramme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpZusatzprogramme
        '
        Me.grpZusatzprogramme.Controls.Add(Me.dgvZusatzprogramme)
        Me.grpZusatzprogramme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZusatzprogramme.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.grpZusatzprogramme.Location = New System.Drawing.Point(0, 0)
        Me.grpZusatzprogramme.Name = "grpZusatzprogramme"
        Me.grpZusatzprogramme.Size = New System.Drawing.Size(550, 210)
        Me.grpZusatzprogramme.TabIndex = 2
        Me.grpZusatzprogramme.TabStop = False
        Me.grpZusatzprogramme.Text = "Custom programs"
        '
        'dgvZusatzprogramme
        '
        Me.dgvZusatzprogramme.AllowDrop = True
        Me.dgvZusatzprogramme.AllowUserToAddRows = False
        Me.dgvZusatzprogramme.AllowUserToResizeRows = False
        Me.dgvZusatzprogramme.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZusatzprogramme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvZusatzprogramme.Location = New System.Drawing.Point(3, 17)
        Me.dgvZusatzprogramme.MultiSelect = False
        Me.dgvZusatzprogramme.Name = "dgvZusatzprogramme"
        Me.dgvZusatzprogramme.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvZusatzprogramme.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZusatzprogramme.ShowEditingIcon = False
        Me.dgvZusatzprogramme.Size = New System.Drawing.Size(544, 190)
        Me.dgvZusatzprogramme.TabIndex = 0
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
        Me.ZeileLöschenToolStripMenuItem.Text = "Delete row"
        '
        'Zusatzprogramme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpZusatzprogramme)
        Me.Name = "Zusatzprogramme"
        Me.Size = New System.Drawing.Size(550, 210)
        Me.grpZusatzprogramme.ResumeLayout(False)
        CType(Me.dgvZusatzprogramme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpZusatzprogramme As GroupBox
    Friend WithEvents dgvZusatzprogramme As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As ToolStripMenuItem
End Class
