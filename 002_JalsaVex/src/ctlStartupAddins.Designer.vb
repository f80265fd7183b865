<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlStartupAddins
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
        Me.grpAddinsStartup = New System.Windows.Forms.GroupBox()
        Me.dgvAddinsStartup = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpAddinsStartup.SuspendLayout()
        CType(Me.dgvAddinsStartup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAddinsStartup
        '
        Me.grpAddinsStartup.Controls.Add(Me.dgvAddinsStartup)
        Me.grpAddinsStartup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAddinsStartup.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.grpAddinsStartup.Location = New System.Drawing.Point(0, 0)
        Me.grpAddinsStartup.Name = "grpAddinsStartup"
        Me.grpAddinsStartup.Size = New System.Drawing.Size(550, 210)
        Me.grpAddinsStartup.TabIndex = 3
        Me.grpAddinsStartup.TabStop = False
        Me.grpAddinsStartup.Text = "Startup Add-ins"
        '
        'dgvAddinsStartup
        '
        Me.dgvAddinsStartup.AllowDrop = True
        Me.dgvAddinsStartup.AllowUserToAddRows = False
        Me.dgvAddinsStartup.AllowUserToResizeRows = False
        Me.dgvAddinsStartup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAddinsStartup.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgvAddinsStartup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAddinsStartup.Location = New System.Drawing.Point(3, 17)
        Me.dgvAddinsStartup.MultiSelect = False
        Me.dgvAddinsStartup.Name = "dgvAddinsStartup"
        Me.dgvAddinsStartup.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvAddinsStartup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAddinsStartup.ShowEditingIcon = False
        Me.dgvAddinsStartup.Size = New System.Drawing.Size(544, 190)
        Me.dgvAddinsStartup.TabIndex = 0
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
        'ctlStartupAddins
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAddinsStartup)
        Me.Name = "ctlStartupAddins"
        Me.Size = New System.Drawing.Size(550, 210)
        Me.grpAddinsStartup.ResumeLayout(False)
        CType(Me.dgvAddinsStartup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpAddinsStartup As GroupBox
    Friend WithEvents dgvAddinsStartup As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As ToolStripMenuItem
End Class
