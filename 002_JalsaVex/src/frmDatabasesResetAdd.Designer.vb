<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabasesResetAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabasesResetAdd))
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtDataPath = New System.Windows.Forms.TextBox()
        Me.B_SELPATH_SQLServerData_Kopiervorlage = New System.Windows.Forms.Button()
        Me.B_SELPATH_Daten = New System.Windows.Forms.Button()
        Me.txtSQLServerDataSourcePath = New System.Windows.Forms.TextBox()
        Me.lblDataPath = New System.Windows.Forms.Label()
        Me.lblSQLServerDataSourcePath = New System.Windows.Forms.Label()
        Me.lblSQLServerDataPath = New System.Windows.Forms.Label()
        Me.B_SELPATH_Daten_Kopiervorlage = New System.Windows.Forms.Button()
        Me.txtSQLServerDataPath = New System.Windows.Forms.TextBox()
        Me.B_SELPATH_SQLServerData = New System.Windows.Forms.Button()
        Me.lblDataSourcePath = New System.Windows.Forms.Label()
        Me.txtDataSourcePath = New System.Windows.Forms.TextBox()
        Me.lblSQLServerService = New System.Windows.Forms.Label()
        Me.lblSQLServerAgentService = New System.Windows.Forms.Label()
        Me.cboSQLServerService = New System.Windows.Forms.ComboBox()
        Me.cboSQLServerAgentService = New System.Windows.Forms.ComboBox()
        Me.cboDatabase = New System.Windows.Forms.ComboBox()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.cboName = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblName.Location = New System.Drawing.Point(161, 8)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(71, 13)
        Me.lblName.TabIndex = 96
        Me.lblName.Text = "CT_ Porfilname"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(691, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(585, 219)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtDataPath
        '
        Me.txtDataPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDataPath.Location = New System.Drawing.Point(12, 152)
        Me.txtDataPath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDataPath.Name = "txtDataPath"
        Me.txtDataPath.Size = New System.Drawing.Size(745, 20)
        Me.txtDataPath.TabIndex = 8
        '
        'B_SELPATH_SQLServerData_Kopiervorlage
        '
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Location = New System.Drawing.Point(765, 111)
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Name = "B_SELPATH_SQLServerData_Kopiervorlage"
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Size = New System.Drawing.Size(25, 20)
        Me.B_SELPATH_SQLServerData_Kopiervorlage.TabIndex = 7
        Me.B_SELPATH_SQLServerData_Kopiervorlage.Text = "..."
        Me.B_SELPATH_SQLServerData_Kopiervorlage.UseVisualStyleBackColor = True
        '
        'B_SELPATH_Daten
        '
        Me.B_SELPATH_Daten.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SELPATH_Daten.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.B_SELPATH_Daten.Location = New System.Drawing.Point(765, 152)
        Me.B_SELPATH_Daten.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SELPATH_Daten.Name = "B_SELPATH_Daten"
        Me.B_SELPATH_Daten.Size = New System.Drawing.Size(25, 20)
        Me.B_SELPATH_Daten.TabIndex = 9
        Me.B_SELPATH_Daten.Text = "..."
        Me.B_SELPATH_Daten.UseVisualStyleBackColor = True
        '
        'txtSQLServerDataSourcePath
        '
        Me.txtSQLServerDataSourcePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLServerDataSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSQLServerDataSourcePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLServerDataSourcePath.Location = New System.Drawing.Point(12, 111)
        Me.txtSQLServerDataSourcePath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSQLServerDataSourcePath.Name = "txtSQLServerDataSourcePath"
        Me.txtSQLServerDataSourcePath.Size = New System.Drawing.Size(745, 20)
        Me.txtSQLServerDataSourcePath.TabIndex = 6
        '
        'lblDataPath
        '
        Me.lblDataPath.AutoSize = True
        Me.lblDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDataPath.Location = New System.Drawing.Point(11, 135)
        Me.lblDataPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDataPath.Name = "lblDataPath"
        Me.lblDataPath.Size = New System.Drawing.Size(125, 13)
        Me.lblDataPath.TabIndex = 82
        Me.lblDataPath.Text = "Backup-Kopiervorlage"
        '
        'lblSQLServerDataSourcePath
        '
        Me.lblSQLServerDataSourcePath.AutoSize = True
        Me.lblSQLServerDataSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSQLServerDataSourcePath.Location = New System.Drawing.Point(11, 95)
        Me.lblSQLServerDataSourcePath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSQLServerDataSourcePath.Name = "lblSQLServerDataSourcePath"
        Me.lblSQLServerDataSourcePath.Size = New System.Drawing.Size(216, 13)
        Me.lblSQLServerDataSourcePath.TabIndex = 95
        Me.lblSQLServerDataSourcePath.Text = "SQL Server Data - Kopiervorlage Pfad"
        '
        'lblSQLServerDataPath
        '
        Me.lblSQLServerDataPath.AutoSize = True
        Me.lblSQLServerDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSQLServerDataPath.Location = New System.Drawing.Point(11, 54)
        Me.lblSQLServerDataPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSQLServerDataPath.Name = "lblSQLServerDataPath"
        Me.lblSQLServerDataPath.Size = New System.Drawing.Size(145, 13)
        Me.lblSQLServerDataPath.TabIndex = 93
        Me.lblSQLServerDataPath.Text = "SQL Server Data - Pfad"
        '
        'B_SELPATH_Daten_Kopiervorlage
        '
        Me.B_SELPATH_Daten_Kopiervorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SELPATH_Daten_Kopiervorlage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.B_SELPATH_Daten_Kopiervorlage.Location = New System.Drawing.Point(765, 192)
        Me.B_SELPATH_Daten_Kopiervorlage.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SELPATH_Daten_Kopiervorlage.Name = "B_SELPATH_Daten_Kopiervorlage"
        Me.B_SELPATH_Daten_Kopiervorlage.Size = New System.Drawing.Size(25, 20)
        Me.B_SELPATH_Daten_Kopiervorlage.TabIndex = 11
        Me.B_SELPATH_Daten_Kopiervorlage.Text = "..."
        Me.B_SELPATH_Daten_Kopiervorlage.UseVisualStyleBackColor = True
        '
        'txtSQLServerDataPath
        '
        Me.txtSQLServerDataPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLServerDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSQLServerDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLServerDataPath.Location = New System.Drawing.Point(12, 71)
        Me.txtSQLServerDataPath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSQLServerDataPath.Name = "txtSQLServerDataPath"
        Me.txtSQLServerDataPath.Size = New System.Drawing.Size(745, 20)
        Me.txtSQLServerDataPath.TabIndex = 4
        '
        'B_SELPATH_SQLServerData
        '
        Me.B_SELPATH_SQLServerData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SELPATH_SQLServerData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.B_SELPATH_SQLServerData.Location = New System.Drawing.Point(765, 71)
        Me.B_SELPATH_SQLServerData.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SELPATH_SQLServerData.Name = "B_SELPATH_SQLServerData"
        Me.B_SELPATH_SQLServerData.Size = New System.Drawing.Size(25, 20)
        Me.B_SELPATH_SQLServerData.TabIndex = 5
        Me.B_SELPATH_SQLServerData.Text = "..."
        Me.B_SELPATH_SQLServerData.UseVisualStyleBackColor = True
        '
        'lblDataSourcePath
        '
        Me.lblDataSourcePath.AutoSize = True
        Me.lblDataSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDataSourcePath.Location = New System.Drawing.Point(11, 176)
        Me.lblDataSourcePath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDataSourcePath.Name = "lblDataSourcePath"
        Me.lblDataSourcePath.Size = New System.Drawing.Size(193, 13)
        Me.lblDataSourcePath.TabIndex = 94
        Me.lblDataSourcePath.Text = "Backupdatei - Kopiervorlage Pfad"
        '
        'txtDataSourcePath
        '
        Me.txtDataSourcePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDataSourcePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDataSourcePath.Location = New System.Drawing.Point(12, 192)
        Me.txtDataSourcePath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDataSourcePath.Name = "txtDataSourcePath"
        Me.txtDataSourcePath.Size = New System.Drawing.Size(745, 20)
        Me.txtDataSourcePath.TabIndex = 10
        '
        'lblSQLServerService
        '
        Me.lblSQLServerService.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSQLServerService.AutoSize = True
        Me.lblSQLServerService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSQLServerService.Location = New System.Drawing.Point(378, 9)
        Me.lblSQLServerService.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSQLServerService.Name = "lblSQLServerService"
        Me.lblSQLServerService.Size = New System.Drawing.Size(95, 13)
        Me.lblSQLServerService.TabIndex = 98
        Me.lblSQLServerService.Text = "SQL Server Dienst"
        '
        'lblSQLServerAgentService
        '
        Me.lblSQLServerAgentService.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSQLServerAgentService.AutoSize = True
        Me.lblSQLServerAgentService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSQLServerAgentService.Location = New System.Drawing.Point(582, 9)
        Me.lblSQLServerAgentService.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSQLServerAgentService.Name = "lblSQLServerAgentService"
        Me.lblSQLServerAgentService.Size = New System.Drawing.Size(126, 13)
        Me.lblSQLServerAgentService.TabIndex = 99
        Me.lblSQLServerAgentService.Text = "SQL Server Agent Dienst"
        '
        'cboSQLServerService
        '
        Me.cboSQLServerService.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSQLServerService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSQLServerService.FormattingEnabled = True
        Me.cboSQLServerService.Location = New System.Drawing.Point(381, 23)
        Me.cboSQLServerService.Name = "cboSQLServerService"
        Me.cboSQLServerService.Size = New System.Drawing.Size(195, 21)
        Me.cboSQLServerService.TabIndex = 2
        '
        'cboSQLServerAgentService
        '
        Me.cboSQLServerAgentService.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSQLServerAgentService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSQLServerAgentService.FormattingEnabled = True
        Me.cboSQLServerAgentService.Location = New System.Drawing.Point(585, 23)
        Me.cboSQLServerAgentService.Name = "cboSQLServerAgentService"
        Me.cboSQLServerAgentService.Size = New System.Drawing.Size(206, 21)
        Me.cboSQLServerAgentService.TabIndex = 3
        '
        'cboDatabase
        '
        Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabase.FormattingEnabled = True
        Me.cboDatabase.Location = New System.Drawing.Point(14, 23)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(142, 21)
        Me.cboDatabase.TabIndex = 0
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDatabase.Location = New System.Drawing.Point(11, 9)
        Me.lblDatabase.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(60, 13)
        Me.lblDatabase.TabIndex = 103
        Me.lblDatabase.Text = "Datenbank"
        '
        'cboName
        '
        Me.cboName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboName.FormattingEnabled = True
        Me.cboName.Location = New System.Drawing.Point(164, 23)
        Me.cboName.Name = "cboName"
        Me.cboName.Size = New System.Drawing.Size(209, 21)
        Me.cboName.TabIndex = 1
        '
        'frmDatabasesResetAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 254)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboName)
        Me.Controls.Add(Me.cboDatabase)
        Me.Controls.Add(Me.lblDatabase)
        Me.Controls.Add(Me.cboSQLServerAgentService)
        Me.Controls.Add(Me.cboSQLServerService)
        Me.Controls.Add(Me.lblSQLServerAgentService)
        Me.Controls.Add(Me.lblSQLServerService)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtDataPath)
        Me.Controls.Add(Me.B_SELPATH_SQLServerData_Kopiervorlage)
        Me.Controls.Add(Me.B_SELPATH_Daten)
        Me.Controls.Add(Me.txtSQLServerDataSourcePath)
        Me.Controls.Add(Me.lblDataPath)
        Me.Controls.Add(Me.lblSQLServerDataSourcePath)
        Me.Controls.Add(Me.lblSQLServerDataPath)
        Me.Controls.Add(Me.B_SELPATH_Daten_Kopiervorlage)
        Me.Controls.Add(Me.txtSQLServerDataPath)
        Me.Controls.Add(Me.B_SELPATH_SQLServerData)
        Me.Controls.Add(Me.lblDataSourcePath)
        Me.Controls.Add(Me.txtDataSourcePath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabasesResetAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "txtDataPath"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblName As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents txtDataPath As TextBox
    Friend WithEvents B_SELPATH_SQLServerData_Kopiervorlage As Button
    Friend WithEvents B_SELPATH_Daten As Button
    Friend WithEvents txtSQLServerDataSourcePath As TextBox
    Friend WithEvents lblDataPath As Label
    Friend WithEvents lblSQLServerDataSourcePath As Label
    Friend WithEvents lblSQLServerDataPath As Label
    Friend WithEvents B_SELPATH_Daten_Kopiervorlage As Button
    Friend WithEvents txtSQLServerDataPath As TextBox
    Friend WithEvents B_SELPATH_SQLServerData As Button
    Friend WithEvents lblDataSourcePath As Label
    Friend WithEvents txtDataSourcePath As TextBox
    Friend WithEvents lblSQLServerService As Label
    Friend WithEvents lblSQLServerAgentService As Label
    Friend WithEvents cboSQLServerService As ComboBox
    Friend WithEvents cboSQLServerAgentService As ComboBox
    Friend WithEvents cboName As ComboBox
    Friend WithEvents cboDatabase As ComboBox
    Friend WithEvents lblDatabase As Label
End Class
