<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFolderReset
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
        Me.grpResetFolder = New System.Windows.Forms.GroupBox()
        Me.dgvResetFolder = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpResetFolder.SuspendLayout()
        CType(Me.dgvResetFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpResetFolder
        '
        Me.grpResetFolder.Controls.Add(Me.dgvResetFolder)
        Me.grpResetFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpResetFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpResetFolder.Location = New System.Drawing.Point(0, 0)
        Me.grpResetFolder.Name = "grpResetFolder"
        Me.grpResetFolder.Size = New System.Drawing.Size(768, 311)
        Me.grpResetFolder.TabIndex = 1
        Me.grpResetFolder.TabStop = False
        Me.grpResetFolder.Text = "GroupBox1"
        '
        'dgvResetFolder
        '
        Me.dgvResetFolder.AllowDrop = True
        Me.dgvResetFolder.AllowUserToAddRows = False
        Me.dgvResetFolder.AllowUserToResizeColumns = False
        Me.dgvResetFolder.AllowUserToResizeRows = False
        Me.dgvResetFolder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResetFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResetFolder.Location = New System.Drawing.Point(3, 17)
        Me.dgvResetFolder.MultiSelect = False
        Me.dgvResetFolder.Name = "dgvResetFolder"
        Me.dgvResetFolder.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvResetFolder.Size = New System.Drawing.Size(762, 291)
        Me.dgvResetFolder.TabIndex = 62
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
        'ctlFolderReset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpResetFolder)
        Me.Name = "ctlFolderReset"
        Me.Size = New System.Drawing.Size(768, 311)
        Me.grpResetFolder.ResumeLayout(False)
        CType(Me.dgvResetFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpResetFolder As Windows.Forms.GroupBox
    Friend WithEvents dgvResetFolder As Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As Windows.Forms.ContextMenuStrip
    Friend WithEvents ZeileLöschenToolStripMenuItem As Windows.Forms.ToolStripMenuItem
End Class
