Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnSolidworksVers2 = New System.Windows.Forms.Button()
        Me.grpSolidworksVers2 = New System.Windows.Forms.GroupBox()
        Me.cboRegVer2 = New System.Windows.Forms.ComboBox()
        Me.picVer2English = New System.Windows.Forms.PictureBox()
        Me.picVer2German = New System.Windows.Forms.PictureBox()
        Me.rbtVer2English = New System.Windows.Forms.RadioButton()
        Me.rbtVer2German = New System.Windows.Forms.RadioButton()
        Me.grpSolidworksVers3 = New System.Windows.Forms.GroupBox()
        Me.cboRegVer3 = New System.Windows.Forms.ComboBox()
        Me.picVer3German = New System.Windows.Forms.PictureBox()
        Me.picVer3English = New System.Windows.Forms.PictureBox()
        Me.rbtVer3English = New System.Windows.Forms.RadioButton()
        Me.rbtVer3German = New System.Windows.Forms.RadioButton()
        Me.btnSolidworksVers3 = New System.Windows.Forms.Button()
        Me.rbtMaxxDB = New System.Windows.Forms.RadioButton()
        Me.rbtPDM = New System.Windows.Forms.RadioButton()
        Me.rbtOhneDB = New System.Windows.Forms.RadioButton()
        Me.grpDatabases = New System.Windows.Forms.GroupBox()
        Me.cboMaxxDB = New System.Windows.Forms.ComboBox()
        Me.grpSolidworksVers1 = New System.Windows.Forms.GroupBox()
        Me.cboRegVer1 = New System.Windows.Forms.ComboBox()
        Me.picVer1English = New System.Windows.Forms.PictureBox()
        Me.picVer1German = New System.Windows.Forms.PictureBox()
        Me.rbtVer1English = New System.Windows.Forms.RadioButton()
        Me.rbtVer1German = New System.Windows.Forms.RadioButton()
        Me.btnSolidworksVers1 = New System.Windows.Forms.Button()
        Me.grpSolidworksVers4 = New System.Windows.Forms.GroupBox()
        Me.cboRegVer4 = New System.Windows.Forms.ComboBox()
        Me.picVer4German = New System.Windows.Forms.PictureBox()
        Me.picVer4English = New System.Windows.Forms.PictureBox()
        Me.rbtVer4English = New System.Windows.Forms.RadioButton()
        Me.rbtVer4German = New System.Windows.Forms.RadioButton()
        Me.btnSolidworksVers4 = New System.Windows.Forms.Button()
        Me.mnsMainmenue = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SOLIDWORKSBeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExplorerNeuStartenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionenExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionenImportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilUmbenennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilZurückbenennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProfilExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilImportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProfileLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MausLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MausRechtsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DebugmodusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaxxDBJedesmalAktivierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaterialfavoritenBeibehaltenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenbankZurücksetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnsichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZusatzanwendungenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpracheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeutschToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglischToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChinesischvereinfachtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiensteStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TorlalioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadTeamviewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyTorlalioTicketsystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TorlalioHomepageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomatischAufUpdatesPrüfenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AufUpdatePrüfenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReleasenotesÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionshinweisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LizenzinformationenAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnsState = New System.Windows.Forms.StatusStrip()
        Me.StripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grpAddins = New System.Windows.Forms.GroupBox()
        Me.FLP_Zusatzanwendungen_Controls = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Programme = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_SOLIDWORKS = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Datenbanken = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Zusatzanwendungen = New System.Windows.Forms.FlowLayoutPanel()
        Me.MouseLeaveTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PanelTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FLP_Ordner = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpResetFolder = New System.Windows.Forms.GroupBox()
        Me.FLP_Ordner_Controls = New System.Windows.Forms.FlowLayoutPanel()
        Me.FLP_Composer = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpComposerVers1 = New System.Windows.Forms.GroupBox()
        Me.cboRegComposerVers1 = New System.Windows.Forms.ComboBox()
        Me.btnComposerVers1 = New System.Windows.Forms.Button()
        Me.grpComposerVers2 = New System.Windows.Forms.GroupBox()
        Me.cboRegComposerVers2 = New System.Windows.Forms.ComboBox()
        Me.btnComposerVers2 = New System.Windows.Forms.Button()
        Me.grpComposerVers3 = New System.Windows.Forms.GroupBox()
        Me.cboRegComposerVers3 = New System.Windows.Forms.ComboBox()
        Me.btnComposerVers3 = New System.Windows.Forms.Button()
        Me.grpComposerVers4 = New System.Windows.Forms.GroupBox()
        Me.cboRegComposerVers4 = New System.Windows.Forms.ComboBox()
        Me.btnComposerVers4 = New System.Windows.Forms.Button()
        Me.FLP_DatenbankenZuruecksetzen = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpResetDatabases = New System.Windows.Forms.GroupBox()
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS = New System.Windows.Forms.FlowLayoutPanel()
        Me.tcrMain = New System.Windows.Forms.TabControl()
        Me.TP_SOLIDWORKS = New System.Windows.Forms.TabPage()
        Me.TP_COMPOSER = New System.Windows.Forms.TabPage()
        Me.TP_PROGRAMME = New System.Windows.Forms.TabPage()
        Me.TP_ORDNERZURUECKSETZEN = New System.Windows.Forms.TabPage()
        Me.TP_DATENBANKENZURUECKSETZEN = New System.Windows.Forms.TabPage()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AlsAdministratorAusführenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlsAdministratorAusführenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpSolidworksVers2.SuspendLayout()
        CType(Me.picVer2English, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVer2German, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSolidworksVers3.SuspendLayout()
        CType(Me.picVer3German, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVer3English, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDatabases.SuspendLayout()
        Me.grpSolidworksVers1.SuspendLayout()
        CType(Me.picVer1English, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVer1German, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSolidworksVers4.SuspendLayout()
        CType(Me.picVer4German, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVer4English, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnsMainmenue.SuspendLayout()
        Me.mnsState.SuspendLayout()
        Me.grpAddins.SuspendLayout()
        Me.FLP_SOLIDWORKS.SuspendLayout()
        Me.FLP_Datenbanken.SuspendLayout()
        Me.FLP_Zusatzanwendungen.SuspendLayout()
        Me.FLP_Ordner.SuspendLayout()
        Me.grpResetFolder.SuspendLayout()
        Me.FLP_Composer.SuspendLayout()
        Me.grpComposerVers1.SuspendLayout()
        Me.grpComposerVers2.SuspendLayout()
        Me.grpComposerVers3.SuspendLayout()
        Me.grpComposerVers4.SuspendLayout()
        Me.FLP_DatenbankenZuruecksetzen.SuspendLayout()
        Me.grpResetDatabases.SuspendLayout()
        Me.tcrMain.SuspendLayout()
        Me.TP_SOLIDWORKS.SuspendLayout()
        Me.TP_COMPOSER.SuspendLayout()
        Me.TP_PROGRAMME.SuspendLayout()
        Me.TP_ORDNERZURUECKSETZEN.SuspendLayout()
        Me.TP_DATENBANKENZURUECKSETZEN.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSolidworksVers2
        '
        Me.btnSolidworksVers2.BackgroundImage = CType(resources.GetObject("btnSolidworksVers2.BackgroundImage"), System.Drawing.Image)
        Me.btnSolidworksVers2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSolidworksVers2.Location = New System.Drawing.Point(17, 19)
        Me.btnSolidworksVers2.Name = "btnSolidworksVers2"
        Me.btnSolidworksVers2.Size = New System.Drawing.Size(60, 60)
        Me.btnSolidworksVers2.TabIndex = 4
        Me.btnSolidworksVers2.UseVisualStyleBackColor = True
        '
        'grpSolidworksVers2
        '
        Me.grpSolidworksVers2.BackColor = System.Drawing.Color.Transparent
        Me.grpSolidworksVers2.Controls.Add(Me.cboRegVer2)
        Me.grpSolidworksVers2.Controls.Add(Me.picVer2English)
        Me.grpSolidworksVers2.Controls.Add(Me.picVer2German)
        Me.grpSolidworksVers2.Controls.Add(Me.rbtVer2English)
        Me.grpSolidworksVers2.Controls.Add(Me.rbtVer2German)
        Me.grpSolidworksVers2.Controls.Add(Me.btnSolidworksVers2)
        Me.grpSolidworksVers2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSolidworksVers2.Location = New System.Drawing.Point(3, 100)
        Me.grpSolidworksVers2.Name = "grpSolidworksVers2"
        Me.grpSolidworksVers2.Size = New System.Drawing.Size(260, 91)
        Me.grpSolidworksVers2.TabIndex = 5
        Me.grpSolidworksVers2.TabStop = False
        Me.grpSolidworksVers2.Text = "       Version 1"
        '
        'cboRegVer2
        '
        Me.cboRegVer2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegVer2.FormattingEnabled = True
        Me.cboRegVer2.Location = New System.Drawing.Point(105, 64)
        Me.cboRegVer2.Name = "cboRegVer2"
        Me.cboRegVer2.Size = New System.Drawing.Size(136, 21)
        Me.cboRegVer2.TabIndex = 26
        '
        'picVer2English
        '
        Me.picVer2English.BackgroundImage = CType(resources.GetObject("picVer2English.BackgroundImage"), System.Drawing.Image)
        Me.picVer2English.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer2English.Location = New System.Drawing.Point(202, 33)
        Me.picVer2English.Name = "picVer2English"
        Me.picVer2English.Size = New System.Drawing.Size(39, 32)
        Me.picVer2English.TabIndex = 22
        Me.picVer2English.TabStop = False
        '
        'picVer2German
        '
        Me.picVer2German.BackgroundImage = CType(resources.GetObject("picVer2German.BackgroundImage"), System.Drawing.Image)
        Me.picVer2German.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer2German.Location = New System.Drawing.Point(120, 33)
        Me.picVer2German.Name = "picVer2German"
        Me.picVer2German.Size = New System.Drawing.Size(39, 32)
        Me.picVer2German.TabIndex = 21
        Me.picVer2German.TabStop = False
        '
        'rbtVer2English
        '
        Me.rbtVer2English.AutoSize = True
        Me.rbtVer2English.Location = New System.Drawing.Point(187, 41)
        Me.rbtVer2English.Name = "rbtVer2English"
        Me.rbtVer2English.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer2English.TabIndex = 6
        Me.rbtVer2English.TabStop = True
        Me.rbtVer2English.Text = "EN"
        Me.rbtVer2English.UseVisualStyleBackColor = True
        '
        'rbtVer2German
        '
        Me.rbtVer2German.AutoSize = True
        Me.rbtVer2German.Location = New System.Drawing.Point(105, 41)
        Me.rbtVer2German.Name = "rbtVer2German"
        Me.rbtVer2German.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer2German.TabIndex = 5
        Me.rbtVer2German.TabStop = True
        Me.rbtVer2German.Text = "DE"
        Me.rbtVer2German.UseVisualStyleBackColor = True
        '
        'grpSolidworksVers3
        '
        Me.grpSolidworksVers3.BackColor = System.Drawing.Color.Transparent
        Me.grpSolidworksVers3.Controls.Add(Me.cboRegVer3)
        Me.grpSolidworksVers3.Controls.Add(Me.picVer3German)
        Me.grpSolidworksVers3.Controls.Add(Me.picVer3English)
        Me.grpSolidworksVers3.Controls.Add(Me.rbtVer3English)
        Me.grpSolidworksVers3.Controls.Add(Me.rbtVer3German)
        Me.grpSolidworksVers3.Controls.Add(Me.btnSolidworksVers3)
        Me.grpSolidworksVers3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSolidworksVers3.Location = New System.Drawing.Point(3, 197)
        Me.grpSolidworksVers3.Name = "grpSolidworksVers3"
        Me.grpSolidworksVers3.Size = New System.Drawing.Size(260, 91)
        Me.grpSolidworksVers3.TabIndex = 6
        Me.grpSolidworksVers3.TabStop = False
        Me.grpSolidworksVers3.Text = "      Version2"
        Me.grpSolidworksVers3.Visible = False
        '
        'cboRegVer3
        '
        Me.cboRegVer3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegVer3.FormattingEnabled = True
        Me.cboRegVer3.Location = New System.Drawing.Point(105, 64)
        Me.cboRegVer3.Name = "cboRegVer3"
        Me.cboRegVer3.Size = New System.Drawing.Size(136, 21)
        Me.cboRegVer3.TabIndex = 27
        '
        'picVer3German
        '
        Me.picVer3German.BackgroundImage = CType(resources.GetObject("picVer3German.BackgroundImage"), System.Drawing.Image)
        Me.picVer3German.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer3German.Location = New System.Drawing.Point(120, 33)
        Me.picVer3German.Name = "picVer3German"
        Me.picVer3German.Size = New System.Drawing.Size(39, 32)
        Me.picVer3German.TabIndex = 19
        Me.picVer3German.TabStop = False
        '
        'picVer3English
        '
        Me.picVer3English.BackgroundImage = CType(resources.GetObject("picVer3English.BackgroundImage"), System.Drawing.Image)
        Me.picVer3English.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer3English.Location = New System.Drawing.Point(202, 33)
        Me.picVer3English.Name = "picVer3English"
        Me.picVer3English.Size = New System.Drawing.Size(39, 32)
        Me.picVer3English.TabIndex = 20
        Me.picVer3English.TabStop = False
        '
        'rbtVer3English
        '
        Me.rbtVer3English.AutoSize = True
        Me.rbtVer3English.Location = New System.Drawing.Point(187, 41)
        Me.rbtVer3English.Name = "rbtVer3English"
        Me.rbtVer3English.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer3English.TabIndex = 9
        Me.rbtVer3English.TabStop = True
        Me.rbtVer3English.Text = "EN"
        Me.rbtVer3English.UseVisualStyleBackColor = True
        '
        'rbtVer3German
        '
        Me.rbtVer3German.AutoSize = True
        Me.rbtVer3German.Location = New System.Drawing.Point(105, 41)
        Me.rbtVer3German.Name = "rbtVer3German"
        Me.rbtVer3German.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer3German.TabIndex = 8
        Me.rbtVer3German.TabStop = True
        Me.rbtVer3German.Text = "DE"
        Me.rbtVer3German.UseVisualStyleBackColor = True
        '
        'btnSolidworksVers3
        '
        Me.btnSolidworksVers3.BackgroundImage = CType(resources.GetObject("btnSolidworksVers3.BackgroundImage"), System.Drawing.Image)
        Me.btnSolidworksVers3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSolidworksVers3.Location = New System.Drawing.Point(17, 19)
        Me.btnSolidworksVers3.Name = "btnSolidworksVers3"
        Me.btnSolidworksVers3.Size = New System.Drawing.Size(60, 60)
        Me.btnSolidworksVers3.TabIndex = 7
        Me.btnSolidworksVers3.UseVisualStyleBackColor = True
        '
        'rbtMaxxDB
        '
        Me.rbtMaxxDB.AutoSize = True
        Me.rbtMaxxDB.Location = New System.Drawing.Point(6, 19)
        Me.rbtMaxxDB.Name = "rbtMaxxDB"
        Me.rbtMaxxDB.Size = New System.Drawing.Size(65, 17)
        Me.rbtMaxxDB.TabIndex = 18
        Me.rbtMaxxDB.TabStop = True
        Me.rbtMaxxDB.Text = "MaxxDB"
        Me.rbtMaxxDB.UseVisualStyleBackColor = True
        '
        'rbtPDM
        '
        Me.rbtPDM.AutoSize = True
        Me.rbtPDM.Location = New System.Drawing.Point(6, 42)
        Me.rbtPDM.Name = "rbtPDM"
        Me.rbtPDM.Size = New System.Drawing.Size(125, 17)
        Me.rbtPDM.TabIndex = 19
        Me.rbtPDM.TabStop = True
        Me.rbtPDM.Text = "PDM-SYNC-System"
        Me.rbtPDM.UseVisualStyleBackColor = True
        '
        'rbtOhneDB
        '
        Me.rbtOhneDB.AutoSize = True
        Me.rbtOhneDB.Location = New System.Drawing.Point(6, 64)
        Me.rbtOhneDB.Name = "rbtOhneDB"
        Me.rbtOhneDB.Size = New System.Drawing.Size(107, 17)
        Me.rbtOhneDB.TabIndex = 20
        Me.rbtOhneDB.TabStop = True
        Me.rbtOhneDB.Text = "Ohne Datenbank"
        Me.rbtOhneDB.UseVisualStyleBackColor = True
        '
        'grpDatabases
        '
        Me.grpDatabases.BackColor = System.Drawing.Color.Transparent
        Me.grpDatabases.Controls.Add(Me.cboMaxxDB)
        Me.grpDatabases.Controls.Add(Me.rbtMaxxDB)
        Me.grpDatabases.Controls.Add(Me.rbtPDM)
        Me.grpDatabases.Controls.Add(Me.rbtOhneDB)
        Me.grpDatabases.Location = New System.Drawing.Point(3, 3)
        Me.grpDatabases.MinimumSize = New System.Drawing.Size(0, 91)
        Me.grpDatabases.Name = "grpDatabases"
        Me.grpDatabases.Size = New System.Drawing.Size(211, 91)
        Me.grpDatabases.TabIndex = 16
        Me.grpDatabases.TabStop = False
        Me.grpDatabases.Text = "Datenbanken"
        '
        'cboMaxxDB
        '
        Me.cboMaxxDB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaxxDB.FormattingEnabled = True
        Me.cboMaxxDB.Location = New System.Drawing.Point(77, 17)
        Me.cboMaxxDB.Name = "cboMaxxDB"
        Me.cboMaxxDB.Size = New System.Drawing.Size(128, 21)
        Me.cboMaxxDB.TabIndex = 21
        '
        'grpSolidworksVers1
        '
        Me.grpSolidworksVers1.BackColor = System.Drawing.Color.Transparent
        Me.grpSolidworksVers1.Controls.Add(Me.cboRegVer1)
        Me.grpSolidworksVers1.Controls.Add(Me.picVer1English)
        Me.grpSolidworksVers1.Controls.Add(Me.picVer1German)
        Me.grpSolidworksVers1.Controls.Add(Me.rbtVer1English)
        Me.grpSolidworksVers1.Controls.Add(Me.rbtVer1German)
        Me.grpSolidworksVers1.Controls.Add(Me.btnSolidworksVers1)
        Me.grpSolidworksVers1.Location = New System.Drawing.Point(3, 3)
        Me.grpSolidworksVers1.Name = "grpSolidworksVers1"
        Me.grpSolidworksVers1.Size = New System.Drawing.Size(260, 91)
        Me.grpSolidworksVers1.TabIndex = 17
        Me.grpSolidworksVers1.TabStop = False
        Me.grpSolidworksVers1.Text = "      Version 1"
        '
        'cboRegVer1
        '
        Me.cboRegVer1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegVer1.FormattingEnabled = True
        Me.cboRegVer1.Location = New System.Drawing.Point(105, 64)
        Me.cboRegVer1.Name = "cboRegVer1"
        Me.cboRegVer1.Size = New System.Drawing.Size(136, 21)
        Me.cboRegVer1.TabIndex = 25
        '
        'picVer1English
        '
        Me.picVer1English.BackgroundImage = CType(resources.GetObject("picVer1English.BackgroundImage"), System.Drawing.Image)
        Me.picVer1English.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer1English.Location = New System.Drawing.Point(202, 33)
        Me.picVer1English.Name = "picVer1English"
        Me.picVer1English.Size = New System.Drawing.Size(39, 32)
        Me.picVer1English.TabIndex = 24
        Me.picVer1English.TabStop = False
        '
        'picVer1German
        '
        Me.picVer1German.BackgroundImage = CType(resources.GetObject("picVer1German.BackgroundImage"), System.Drawing.Image)
        Me.picVer1German.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer1German.Location = New System.Drawing.Point(120, 33)
        Me.picVer1German.Name = "picVer1German"
        Me.picVer1German.Size = New System.Drawing.Size(39, 32)
        Me.picVer1German.TabIndex = 23
        Me.picVer1German.TabStop = False
        '
        'rbtVer1English
        '
        Me.rbtVer1English.AutoSize = True
        Me.rbtVer1English.Location = New System.Drawing.Point(187, 41)
        Me.rbtVer1English.Name = "rbtVer1English"
        Me.rbtVer1English.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer1English.TabIndex = 3
        Me.rbtVer1English.TabStop = True
        Me.rbtVer1English.Text = "EN"
        Me.rbtVer1English.UseVisualStyleBackColor = True
        '
        'rbtVer1German
        '
        Me.rbtVer1German.AutoSize = True
        Me.rbtVer1German.Location = New System.Drawing.Point(105, 41)
        Me.rbtVer1German.Name = "rbtVer1German"
        Me.rbtVer1German.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer1German.TabIndex = 2
        Me.rbtVer1German.TabStop = True
        Me.rbtVer1German.Text = "DE"
        Me.rbtVer1German.UseVisualStyleBackColor = True
        '
        'btnSolidworksVers1
        '
        Me.btnSolidworksVers1.BackgroundImage = CType(resources.GetObject("btnSolidworksVers1.BackgroundImage"), System.Drawing.Image)
        Me.btnSolidworksVers1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSolidworksVers1.Location = New System.Drawing.Point(17, 19)
        Me.btnSolidworksVers1.Name = "btnSolidworksVers1"
        Me.btnSolidworksVers1.Size = New System.Drawing.Size(60, 60)
        Me.btnSolidworksVers1.TabIndex = 1
        Me.btnSolidworksVers1.UseVisualStyleBackColor = True
        '
        'grpSolidworksVers4
        '
        Me.grpSolidworksVers4.BackColor = System.Drawing.Color.Transparent
        Me.grpSolidworksVers4.Controls.Add(Me.cboRegVer4)
        Me.grpSolidworksVers4.Controls.Add(Me.picVer4German)
        Me.grpSolidworksVers4.Controls.Add(Me.picVer4English)
        Me.grpSolidworksVers4.Controls.Add(Me.rbtVer4English)
        Me.grpSolidworksVers4.Controls.Add(Me.rbtVer4German)
        Me.grpSolidworksVers4.Controls.Add(Me.btnSolidworksVers4)
        Me.grpSolidworksVers4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSolidworksVers4.Location = New System.Drawing.Point(3, 294)
        Me.grpSolidworksVers4.Name = "grpSolidworksVers4"
        Me.grpSolidworksVers4.Size = New System.Drawing.Size(260, 91)
        Me.grpSolidworksVers4.TabIndex = 7
        Me.grpSolidworksVers4.TabStop = False
        Me.grpSolidworksVers4.Text = "      Version3"
        '
        'cboRegVer4
        '
        Me.cboRegVer4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegVer4.FormattingEnabled = True
        Me.cboRegVer4.Location = New System.Drawing.Point(105, 64)
        Me.cboRegVer4.Name = "cboRegVer4"
        Me.cboRegVer4.Size = New System.Drawing.Size(136, 21)
        Me.cboRegVer4.TabIndex = 28
        '
        'picVer4German
        '
        Me.picVer4German.BackgroundImage = CType(resources.GetObject("picVer4German.BackgroundImage"), System.Drawing.Image)
        Me.picVer4German.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer4German.Location = New System.Drawing.Point(120, 33)
        Me.picVer4German.Name = "picVer4German"
        Me.picVer4German.Size = New System.Drawing.Size(39, 32)
        Me.picVer4German.TabIndex = 21
        Me.picVer4German.TabStop = False
        '
        'picVer4English
        '
        Me.picVer4English.BackgroundImage = CType(resources.GetObject("picVer4English.BackgroundImage"), System.Drawing.Image)
        Me.picVer4English.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVer4English.Location = New System.Drawing.Point(202, 33)
        Me.picVer4English.Name = "picVer4English"
        Me.picVer4English.Size = New System.Drawing.Size(39, 32)
        Me.picVer4English.TabIndex = 22
        Me.picVer4English.TabStop = False
        '
        'rbtVer4English
        '
        Me.rbtVer4English.AutoSize = True
        Me.rbtVer4English.Location = New System.Drawing.Point(187, 41)
        Me.rbtVer4English.Name = "rbtVer4English"
        Me.rbtVer4English.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer4English.TabIndex = 12
        Me.rbtVer4English.TabStop = True
        Me.rbtVer4English.Text = "EN"
        Me.rbtVer4English.UseVisualStyleBackColor = True
        '
        'rbtVer4German
        '
        Me.rbtVer4German.AutoSize = True
        Me.rbtVer4German.Location = New System.Drawing.Point(105, 41)
        Me.rbtVer4German.Name = "rbtVer4German"
        Me.rbtVer4German.Size = New System.Drawing.Size(31, 17)
        Me.rbtVer4German.TabIndex = 11
        Me.rbtVer4German.TabStop = True
        Me.rbtVer4German.Text = "DE"
        Me.rbtVer4German.UseVisualStyleBackColor = True
        '
        'btnSolidworksVers4
        '
        Me.btnSolidworksVers4.BackgroundImage = CType(resources.GetObject("btnSolidworksVers4.BackgroundImage"), System.Drawing.Image)
        Me.btnSolidworksVers4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSolidworksVers4.Location = New System.Drawing.Point(17, 19)
        Me.btnSolidworksVers4.Name = "btnSolidworksVers4"
        Me.btnSolidworksVers4.Size = New System.Drawing.Size(60, 60)
        Me.btnSolidworksVers4.TabIndex = 10
        Me.btnSolidworksVers4.UseVisualStyleBackColor = True
        '
        'mnsMainmenue
        '
        Me.mnsMainmenue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ExtrasToolStripMenuItem, Me.AnsichtToolStripMenuItem, Me.DiensteStripMenuItem, Me.TorlalioToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.mnsMainmenue.Location = New System.Drawing.Point(0, 0)
        Me.mnsMainmenue.Name = "mnsMainmenue"
        Me.mnsMainmenue.Size = New System.Drawing.Size(722, 24)
        Me.mnsMainmenue.TabIndex = 24
        Me.mnsMainmenue.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SOLIDWORKSBeendenToolStripMenuItem, Me.ExplorerNeuStartenToolStripMenuItem, Me.ToolStripSeparator1, Me.OptionenExportierenToolStripMenuItem, Me.OptionenImportierenToolStripMenuItem, Me.ToolStripSeparator2, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'SOLIDWORKSBeendenToolStripMenuItem
        '
        Me.SOLIDWORKSBeendenToolStripMenuItem.Name = "SOLIDWORKSBeendenToolStripMenuItem"
        Me.SOLIDWORKSBeendenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.SOLIDWORKSBeendenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SOLIDWORKSBeendenToolStripMenuItem.Text = "Solidworks Beenden"
        '
        'ExplorerNeuStartenToolStripMenuItem
        '
        Me.ExplorerNeuStartenToolStripMenuItem.Name = "ExplorerNeuStartenToolStripMenuItem"
        Me.ExplorerNeuStartenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExplorerNeuStartenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ExplorerNeuStartenToolStripMenuItem.Text = "Explorer Neu Starten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        '
        'OptionenExportierenToolStripMenuItem
        '
        Me.OptionenExportierenToolStripMenuItem.Name = "OptionenExportierenToolStripMenuItem"
        Me.OptionenExportierenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.OptionenExportierenToolStripMenuItem.Text = "Optionen Exportieren"
        '
        'OptionenImportierenToolStripMenuItem
        '
        Me.OptionenImportierenToolStripMenuItem.Name = "OptionenImportierenToolStripMenuItem"
        Me.OptionenImportierenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.OptionenImportierenToolStripMenuItem.Text = "Optionen Importieren"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(233, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfilUmbenennenToolStripMenuItem, Me.ProfilZurückbenennenToolStripMenuItem, Me.ToolStripSeparator4, Me.ProfilExportierenToolStripMenuItem, Me.ProfilImportierenToolStripMenuItem, Me.ToolStripSeparator5, Me.ProfileLöschenToolStripMenuItem, Me.ToolStripSeparator7, Me.MausLinksToolStripMenuItem, Me.MausRechtsToolStripMenuItem, Me.ToolStripSeparator6, Me.DebugmodusToolStripMenuItem, Me.ToolStripSeparator3, Me.EinstellungenToolStripMenuItem, Me.OptionenToolStripMenuItem, Me.DatenbankZurücksetzenToolStripMenuItem})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        Me.ExtrasToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.ExtrasToolStripMenuItem.Text = "Extras"
        '
        'ProfilUmbenennenToolStripMenuItem
        '
        Me.ProfilUmbenennenToolStripMenuItem.Name = "ProfilUmbenennenToolStripMenuItem"
        Me.ProfilUmbenennenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ProfilUmbenennenToolStripMenuItem.Text = "Profil Umbenennen"
        '
        'ProfilZurückbenennenToolStripMenuItem
        '
        Me.ProfilZurückbenennenToolStripMenuItem.Name = "ProfilZurückbenennenToolStripMenuItem"
        Me.ProfilZurückbenennenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ProfilZurückbenennenToolStripMenuItem.Text = "Profil Zurückbenennen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(218, 6)
        '
        'ProfilExportierenToolStripMenuItem
        '
        Me.ProfilExportierenToolStripMenuItem.Name = "ProfilExportierenToolStripMenuItem"
        Me.ProfilExportierenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ProfilExportierenToolStripMenuItem.Text = "Profil Exportieren"
        '
        'ProfilImportierenToolStripMenuItem
        '
        Me.ProfilImportierenToolStripMenuItem.Name = "ProfilImportierenToolStripMenuItem"
        Me.ProfilImportierenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ProfilImportierenToolStripMenuItem.Text = "Profil Importieren"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(218, 6)
        '
        'ProfileLöschenToolStripMenuItem
        '
        Me.ProfileLöschenToolStripMenuItem.Name = "ProfileLöschenToolStripMenuItem"
        Me.ProfileLöschenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ProfileLöschenToolStripMenuItem.Text = "Profile Löschen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(218, 6)
        '
        'MausLinksToolStripMenuItem
        '
        Me.MausLinksToolStripMenuItem.Name = "MausLinksToolStripMenuItem"
        Me.MausLinksToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.MausLinksToolStripMenuItem.Text = "Linke Maustasten Sperre"
        '
        'MausRechtsToolStripMenuItem
        '
        Me.MausRechtsToolStripMenuItem.Name = "MausRechtsToolStripMenuItem"
        Me.MausRechtsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.MausRechtsToolStripMenuItem.Text = "Rechte Maustasten Sperre"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(218, 6)
        '
        'DebugmodusToolStripMenuItem
        '
        Me.DebugmodusToolStripMenuItem.CheckOnClick = True
        Me.DebugmodusToolStripMenuItem.Name = "DebugmodusToolStripMenuItem"
        Me.DebugmodusToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DebugmodusToolStripMenuItem.Text = "Debugmodus"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(218, 6)
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MaxxDBJedesmalAktivierenToolStripMenuItem, Me.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem, Me.MaterialfavoritenBeibehaltenToolStripMenuItem, Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem, Me.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem})
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.EinstellungenToolStripMenuItem.Text = "Einstellungen"
        '
        'MaxxDBJedesmalAktivierenToolStripMenuItem
        '
        Me.MaxxDBJedesmalAktivierenToolStripMenuItem.CheckOnClick = True
        Me.MaxxDBJedesmalAktivierenToolStripMenuItem.Name = "MaxxDBJedesmalAktivierenToolStripMenuItem"
        Me.MaxxDBJedesmalAktivierenToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.MaxxDBJedesmalAktivierenToolStripMenuItem.Text = "MaxxDB Jedesmal Aktivieren"
        '
        'StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem
        '
        Me.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.CheckOnClick = True
        Me.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Name = "StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem"
        Me.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Text = "Startlade bei SOLIDWORKS Start offen lassen"
        '
        'MaterialfavoritenBeibehaltenToolStripMenuItem
        '
        Me.MaterialfavoritenBeibehaltenToolStripMenuItem.CheckOnClick = True
        Me.MaterialfavoritenBeibehaltenToolStripMenuItem.Name = "MaterialfavoritenBeibehaltenToolStripMenuItem"
        Me.MaterialfavoritenBeibehaltenToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.MaterialfavoritenBeibehaltenToolStripMenuItem.Text = "Materialfavoriten Beibehalten"
        '
        'ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem
        '
        Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.CheckOnClick = True
        Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Name = "ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem"
        Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Text = "Zuletzt Geöffnete Dokumente Beibehalten"
        '
        'BohrungsassistentAuswahlBeibehaltenToolStripMenuItem
        '
        Me.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.CheckOnClick = True
        Me.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Name = "BohrungsassistentAuswahlBeibehaltenToolStripMenuItem"
        Me.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Text = "Bohrungsassistent Auswahl Beibehalten"
        '
        'OptionenToolStripMenuItem
        '
        Me.OptionenToolStripMenuItem.Name = "OptionenToolStripMenuItem"
        Me.OptionenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OptionenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.OptionenToolStripMenuItem.Text = "Einstellungen"
        '
        'DatenbankZurücksetzenToolStripMenuItem
        '
        Me.DatenbankZurücksetzenToolStripMenuItem.Name = "DatenbankZurücksetzenToolStripMenuItem"
        Me.DatenbankZurücksetzenToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.DatenbankZurücksetzenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DatenbankZurücksetzenToolStripMenuItem.Text = "Datenbank Zurücksetzen"
        Me.DatenbankZurücksetzenToolStripMenuItem.Visible = False
        '
        'AnsichtToolStripMenuItem
        '
        Me.AnsichtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZusatzanwendungenToolStripMenuItem1, Me.SpracheToolStripMenuItem})
        Me.AnsichtToolStripMenuItem.Name = "AnsichtToolStripMenuItem"
        Me.AnsichtToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.AnsichtToolStripMenuItem.Text = "Ansicht"
        '
        'ZusatzanwendungenToolStripMenuItem1
        '
        Me.ZusatzanwendungenToolStripMenuItem1.CheckOnClick = True
        Me.ZusatzanwendungenToolStripMenuItem1.Name = "ZusatzanwendungenToolStripMenuItem1"
        Me.ZusatzanwendungenToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.ZusatzanwendungenToolStripMenuItem1.Size = New System.Drawing.Size(225, 22)
        Me.ZusatzanwendungenToolStripMenuItem1.Text = "Zusatzanwendungen"
        '
        'SpracheToolStripMenuItem
        '
        Me.SpracheToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeutschToolStripMenuItem, Me.EnglischToolStripMenuItem, Me.ChinesischvereinfachtToolStripMenuItem})
        Me.SpracheToolStripMenuItem.Name = "SpracheToolStripMenuItem"
        Me.SpracheToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.SpracheToolStripMenuItem.Text = "Sprache"
        '
        'DeutschToolStripMenuItem
        '
        Me.DeutschToolStripMenuItem.CheckOnClick = True
        Me.DeutschToolStripMenuItem.Name = "DeutschToolStripMenuItem"
        Me.DeutschToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.DeutschToolStripMenuItem.Text = "Deutsch"
        '
        'EnglischToolStripMenuItem
        '
        Me.EnglischToolStripMenuItem.CheckOnClick = True
        Me.EnglischToolStripMenuItem.Name = "EnglischToolStripMenuItem"
        Me.EnglischToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.EnglischToolStripMenuItem.Text = "Englisch"
        '
        'ChinesischvereinfachtToolStripMenuItem
        '
        Me.ChinesischvereinfachtToolStripMenuItem.CheckOnClick = True
        Me.ChinesischvereinfachtToolStripMenuItem.Name = "ChinesischvereinfachtToolStripMenuItem"
        Me.ChinesischvereinfachtToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ChinesischvereinfachtToolStripMenuItem.Text = "Chinesisch(vereinfacht)"
        Me.ChinesischvereinfachtToolStripMenuItem.Visible = False
        '
        'DiensteStripMenuItem
        '
        Me.DiensteStripMenuItem.Name = "DiensteStripMenuItem"
        Me.DiensteStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.DiensteStripMenuItem.Text = "Dienste"
        Me.DiensteStripMenuItem.Visible = False
        '
        'TorlalioToolStripMenuItem
        '
        Me.TorlalioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadTeamviewerToolStripMenuItem, Me.MyTorlalioTicketsystemToolStripMenuItem, Me.TorlalioHomepageToolStripMenuItem})
        Me.TorlalioToolStripMenuItem.Name = "TorlalioToolStripMenuItem"
        Me.TorlalioToolStripMenuItem.Size = New System.Drawing.Size(107, 20)
        Me.TorlalioToolStripMenuItem.Text = "Booster Über"
        '
        'DownloadTeamviewerToolStripMenuItem
        '
        Me.DownloadTeamviewerToolStripMenuItem.Name = "DownloadTeamviewerToolStripMenuItem"
        Me.DownloadTeamviewerToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.DownloadTeamviewerToolStripMenuItem.Text = "Download Teamviewer"
        '
        'MyTorlalioTicketsystemToolStripMenuItem
        '
        Me.MyTorlalioTicketsystemToolStripMenuItem.Name = "MyTorlalioTicketsystemToolStripMenuItem"
        Me.MyTorlalioTicketsystemToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.MyTorlalioTicketsystemToolStripMenuItem.Text = "My Torlalio Ticketsystem"
        '
        'TorlalioHomepageToolStripMenuItem
        '
        Me.TorlalioHomepageToolStripMenuItem.Name = "TorlalioHomepageToolStripMenuItem"
        Me.TorlalioHomepageToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.TorlalioHomepageToolStripMenuItem.Text = "Torlalio Homepage"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutomatischAufUpdatesPrüfenToolStripMenuItem, Me.AufUpdatePrüfenToolStripMenuItem, Me.ReleasenotesÖffnenToolStripMenuItem, Me.HilfeToolStripMenuItem, Me.VersionshinweisToolStripMenuItem, Me.LizenzinformationenAdminToolStripMenuItem})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'AutomatischAufUpdatesPrüfenToolStripMenuItem
        '
        Me.AutomatischAufUpdatesPrüfenToolStripMenuItem.CheckOnClick = True
        Me.AutomatischAufUpdatesPrüfenToolStripMenuItem.Name = "AutomatischAufUpdatesPrüfenToolStripMenuItem"
        Me.AutomatischAufUpdatesPrüfenToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.AutomatischAufUpdatesPrüfenToolStripMenuItem.Text = "Automatisch auf Updates prüfen"
        '
        'AufUpdatePrüfenToolStripMenuItem
        '
        Me.AufUpdatePrüfenToolStripMenuItem.Name = "AufUpdatePrüfenToolStripMenuItem"
        Me.AufUpdatePrüfenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.AufUpdatePrüfenToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.AufUpdatePrüfenToolStripMenuItem.Text = "Auf Update prüfen"
        '
        'ReleasenotesÖffnenToolStripMenuItem
        '
        Me.ReleasenotesÖffnenToolStripMenuItem.Name = "ReleasenotesÖffnenToolStripMenuItem"
        Me.ReleasenotesÖffnenToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ReleasenotesÖffnenToolStripMenuItem.Text = "Info Öffnen"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.HilfeToolStripMenuItem.Text = "Hilfe"
        '
        'VersionshinweisToolStripMenuItem
        '
        Me.VersionshinweisToolStripMenuItem.Name = "VersionshinweisToolStripMenuItem"
        Me.VersionshinweisToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.VersionshinweisToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.VersionshinweisToolStripMenuItem.Text = "Versionshinweis"
        '
        'LizenzinformationenAdminToolStripMenuItem
        '
        Me.LizenzinformationenAdminToolStripMenuItem.Name = "LizenzinformationenAdminToolStripMenuItem"
        Me.LizenzinformationenAdminToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.LizenzinformationenAdminToolStripMenuItem.Text = "Lizenzinformationen Admin"
        '
        'mnsState
        '
        Me.mnsState.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StripStatusLabel1})
        Me.mnsState.Location = New System.Drawing.Point(0, 456)
        Me.mnsState.Name = "mnsState"
        Me.mnsState.Size = New System.Drawing.Size(722, 22)
        Me.mnsState.SizingGrip = False
        Me.mnsState.TabIndex = 25
        '
        'StripStatusLabel1
        '
        Me.StripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StripStatusLabel1.Name = "StripStatusLabel1"
        Me.StripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'grpAddins
        '
        Me.grpAddins.AutoSize = True
        Me.grpAddins.BackColor = System.Drawing.Color.Transparent
        Me.grpAddins.Controls.Add(Me.FLP_Zusatzanwendungen_Controls)
        Me.grpAddins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAddins.Location = New System.Drawing.Point(3, 3)
        Me.grpAddins.MinimumSize = New System.Drawing.Size(125, 0)
        Me.grpAddins.Name = "grpAddins"
        Me.grpAddins.Size = New System.Drawing.Size(125, 19)
        Me.grpAddins.TabIndex = 26
        Me.grpAddins.TabStop = False
        Me.grpAddins.Text = "           Zusatzanwendungen"
        '
        'FLP_Zusatzanwendungen_Controls
        '
        Me.FLP_Zusatzanwendungen_Controls.AutoSize = True
        Me.FLP_Zusatzanwendungen_Controls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLP_Zusatzanwendungen_Controls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_Zusatzanwendungen_Controls.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Zusatzanwendungen_Controls.Location = New System.Drawing.Point(3, 16)
        Me.FLP_Zusatzanwendungen_Controls.Margin = New System.Windows.Forms.Padding(0)
        Me.FLP_Zusatzanwendungen_Controls.Name = "FLP_Zusatzanwendungen_Controls"
        Me.FLP_Zusatzanwendungen_Controls.Size = New System.Drawing.Size(119, 0)
        Me.FLP_Zusatzanwendungen_Controls.TabIndex = 7
        '
        'FLP_Programme
        '
        Me.FLP_Programme.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Programme.Location = New System.Drawing.Point(3, 3)
        Me.FLP_Programme.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.FLP_Programme.Name = "FLP_Programme"
        Me.FLP_Programme.Size = New System.Drawing.Size(48, 192)
        Me.FLP_Programme.TabIndex = 30
        '
        'FLP_SOLIDWORKS
        '
        Me.FLP_SOLIDWORKS.Controls.Add(Me.grpSolidworksVers1)
        Me.FLP_SOLIDWORKS.Controls.Add(Me.grpSolidworksVers2)
        Me.FLP_SOLIDWORKS.Controls.Add(Me.grpSolidworksVers3)
        Me.FLP_SOLIDWORKS.Controls.Add(Me.grpSolidworksVers4)
        Me.FLP_SOLIDWORKS.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_SOLIDWORKS.Location = New System.Drawing.Point(6, 6)
        Me.FLP_SOLIDWORKS.Name = "FLP_SOLIDWORKS"
        Me.FLP_SOLIDWORKS.Size = New System.Drawing.Size(270, 400)
        Me.FLP_SOLIDWORKS.TabIndex = 31
        '
        'FLP_Datenbanken
        '
        Me.FLP_Datenbanken.Controls.Add(Me.grpDatabases)
        Me.FLP_Datenbanken.Location = New System.Drawing.Point(282, 6)
        Me.FLP_Datenbanken.Name = "FLP_Datenbanken"
        Me.FLP_Datenbanken.Size = New System.Drawing.Size(220, 100)
        Me.FLP_Datenbanken.TabIndex = 32
        '
        'FLP_Zusatzanwendungen
        '
        Me.FLP_Zusatzanwendungen.AutoSize = True
        Me.FLP_Zusatzanwendungen.Controls.Add(Me.grpAddins)
        Me.FLP_Zusatzanwendungen.Location = New System.Drawing.Point(508, 6)
        Me.FLP_Zusatzanwendungen.MinimumSize = New System.Drawing.Size(135, 0)
        Me.FLP_Zusatzanwendungen.Name = "FLP_Zusatzanwendungen"
        Me.FLP_Zusatzanwendungen.Size = New System.Drawing.Size(135, 191)
        Me.FLP_Zusatzanwendungen.TabIndex = 33
        '
        'PanelTimer
        '
        Me.PanelTimer.Interval = 1
        '
        'FLP_Ordner
        '
        Me.FLP_Ordner.AutoSize = True
        Me.FLP_Ordner.Controls.Add(Me.grpResetFolder)
        Me.FLP_Ordner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_Ordner.Location = New System.Drawing.Point(3, 3)
        Me.FLP_Ordner.MinimumSize = New System.Drawing.Size(135, 0)
        Me.FLP_Ordner.Name = "FLP_Ordner"
        Me.FLP_Ordner.Size = New System.Drawing.Size(708, 400)
        Me.FLP_Ordner.TabIndex = 36
        '
        'grpResetFolder
        '
        Me.grpResetFolder.BackColor = System.Drawing.Color.Transparent
        Me.grpResetFolder.Controls.Add(Me.FLP_Ordner_Controls)
        Me.grpResetFolder.Location = New System.Drawing.Point(3, 3)
        Me.grpResetFolder.MinimumSize = New System.Drawing.Size(125, 50)
        Me.grpResetFolder.Name = "grpResetFolder"
        Me.grpResetFolder.Size = New System.Drawing.Size(626, 306)
        Me.grpResetFolder.TabIndex = 26
        Me.grpResetFolder.TabStop = False
        Me.grpResetFolder.Text = "  Ordner"
        '
        'FLP_Ordner_Controls
        '
        Me.FLP_Ordner_Controls.AutoSize = True
        Me.FLP_Ordner_Controls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLP_Ordner_Controls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_Ordner_Controls.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Ordner_Controls.Location = New System.Drawing.Point(3, 16)
        Me.FLP_Ordner_Controls.Margin = New System.Windows.Forms.Padding(0)
        Me.FLP_Ordner_Controls.Name = "FLP_Ordner_Controls"
        Me.FLP_Ordner_Controls.Size = New System.Drawing.Size(620, 287)
        Me.FLP_Ordner_Controls.TabIndex = 7
        '
        'FLP_Composer
        '
        Me.FLP_Composer.Controls.Add(Me.grpComposerVers1)
        Me.FLP_Composer.Controls.Add(Me.grpComposerVers2)
        Me.FLP_Composer.Controls.Add(Me.grpComposerVers3)
        Me.FLP_Composer.Controls.Add(Me.grpComposerVers4)
        Me.FLP_Composer.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_Composer.Location = New System.Drawing.Point(6, 6)
        Me.FLP_Composer.Name = "FLP_Composer"
        Me.FLP_Composer.Size = New System.Drawing.Size(271, 400)
        Me.FLP_Composer.TabIndex = 37
        '
        'grpComposerVers1
        '
        Me.grpComposerVers1.BackColor = System.Drawing.Color.Transparent
        Me.grpComposerVers1.Controls.Add(Me.cboRegComposerVers1)
        Me.grpComposerVers1.Controls.Add(Me.btnComposerVers1)
        Me.grpComposerVers1.Location = New System.Drawing.Point(3, 3)
        Me.grpComposerVers1.Name = "grpComposerVers1"
        Me.grpComposerVers1.Size = New System.Drawing.Size(260, 91)
        Me.grpComposerVers1.TabIndex = 17
        Me.grpComposerVers1.TabStop = False
        Me.grpComposerVers1.Text = "      Version 1"
        '
        'cboRegComposerVers1
        '
        Me.cboRegComposerVers1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegComposerVers1.FormattingEnabled = True
        Me.cboRegComposerVers1.Location = New System.Drawing.Point(90, 39)
        Me.cboRegComposerVers1.Name = "cboRegComposerVers1"
        Me.cboRegComposerVers1.Size = New System.Drawing.Size(151, 21)
        Me.cboRegComposerVers1.TabIndex = 25
        '
        'btnComposerVers1
        '
        Me.btnComposerVers1.BackgroundImage = CType(resources.GetObject("btnComposerVers1.BackgroundImage"), System.Drawing.Image)
        Me.btnComposerVers1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnComposerVers1.Location = New System.Drawing.Point(17, 19)
        Me.btnComposerVers1.Name = "btnComposerVers1"
        Me.btnComposerVers1.Size = New System.Drawing.Size(60, 60)
        Me.btnComposerVers1.TabIndex = 1
        Me.btnComposerVers1.UseVisualStyleBackColor = True
        '
        'grpComposerVers2
        '
        Me.grpComposerVers2.BackColor = System.Drawing.Color.Transparent
        Me.grpComposerVers2.Controls.Add(Me.cboRegComposerVers2)
        Me.grpComposerVers2.Controls.Add(Me.btnComposerVers2)
        Me.grpComposerVers2.Location = New System.Drawing.Point(3, 100)
        Me.grpComposerVers2.Name = "grpComposerVers2"
        Me.grpComposerVers2.Size = New System.Drawing.Size(260, 91)
        Me.grpComposerVers2.TabIndex = 26
        Me.grpComposerVers2.TabStop = False
        Me.grpComposerVers2.Text = "      Version2019"
        '
        'cboRegComposerVers2
        '
        Me.cboRegComposerVers2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegComposerVers2.FormattingEnabled = True
        Me.cboRegComposerVers2.Location = New System.Drawing.Point(90, 39)
        Me.cboRegComposerVers2.Name = "cboRegComposerVers2"
        Me.cboRegComposerVers2.Size = New System.Drawing.Size(151, 21)
        Me.cboRegComposerVers2.TabIndex = 25
        '
        'btnComposerVers2
        '
        Me.btnComposerVers2.BackgroundImage = CType(resources.GetObject("btnComposerVers2.BackgroundImage"), System.Drawing.Image)
        Me.btnComposerVers2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnComposerVers2.Location = New System.Drawing.Point(17, 19)
        Me.btnComposerVers2.Name = "btnComposerVers2"
        Me.btnComposerVers2.Size = New System.Drawing.Size(60, 60)
        Me.btnComposerVers2.TabIndex = 1
        Me.btnComposerVers2.UseVisualStyleBackColor = True
        '
        'grpComposerVers3
        '
        Me.grpComposerVers3.BackColor = System.Drawing.Color.Transparent
        Me.grpComposerVers3.Controls.Add(Me.cboRegComposerVers3)
        Me.grpComposerVers3.Controls.Add(Me.btnComposerVers3)
        Me.grpComposerVers3.Location = New System.Drawing.Point(3, 197)
        Me.grpComposerVers3.Name = "grpComposerVers3"
        Me.grpComposerVers3.Size = New System.Drawing.Size(260, 91)
        Me.grpComposerVers3.TabIndex = 26
        Me.grpComposerVers3.TabStop = False
        Me.grpComposerVers3.Text = "      Version 2"
        '
        'cboRegComposerVers3
        '
        Me.cboRegComposerVers3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegComposerVers3.FormattingEnabled = True
        Me.cboRegComposerVers3.Location = New System.Drawing.Point(90, 39)
        Me.cboRegComposerVers3.Name = "cboRegComposerVers3"
        Me.cboRegComposerVers3.Size = New System.Drawing.Size(151, 21)
        Me.cboRegComposerVers3.TabIndex = 25
        '
        'btnComposerVers3
        '
        Me.btnComposerVers3.BackgroundImage = CType(resources.GetObject("btnComposerVers3.BackgroundImage"), System.Drawing.Image)
        Me.btnComposerVers3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnComposerVers3.Location = New System.Drawing.Point(17, 19)
        Me.btnComposerVers3.Name = "btnComposerVers3"
        Me.btnComposerVers3.Size = New System.Drawing.Size(60, 60)
        Me.btnComposerVers3.TabIndex = 1
        Me.btnComposerVers3.UseVisualStyleBackColor = True
        '
        'grpComposerVers4
        '
        Me.grpComposerVers4.BackColor = System.Drawing.Color.Transparent
        Me.grpComposerVers4.Controls.Add(Me.cboRegComposerVers4)
        Me.grpComposerVers4.Controls.Add(Me.btnComposerVers4)
        Me.grpComposerVers4.Location = New System.Drawing.Point(3, 294)
        Me.grpComposerVers4.Name = "grpComposerVers4"
        Me.grpComposerVers4.Size = New System.Drawing.Size(260, 91)
        Me.grpComposerVers4.TabIndex = 26
        Me.grpComposerVers4.TabStop = False
        Me.grpComposerVers4.Text = "      Version 3"
        '
        'cboRegComposerVers4
        '
        Me.cboRegComposerVers4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegComposerVers4.FormattingEnabled = True
        Me.cboRegComposerVers4.Location = New System.Drawing.Point(90, 39)
        Me.cboRegComposerVers4.Name = "cboRegComposerVers4"
        Me.cboRegComposerVers4.Size = New System.Drawing.Size(151, 21)
        Me.cboRegComposerVers4.TabIndex = 25
        '
        'btnComposerVers4
        '
        Me.btnComposerVers4.BackgroundImage = CType(resources.GetObject("btnComposerVers4.BackgroundImage"), System.Drawing.Image)
        Me.btnComposerVers4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnComposerVers4.Location = New System.Drawing.Point(17, 19)
        Me.btnComposerVers4.Name = "btnComposerVers4"
        Me.btnComposerVers4.Size = New System.Drawing.Size(60, 60)
        Me.btnComposerVers4.TabIndex = 1
        Me.btnComposerVers4.UseVisualStyleBackColor = True
        '
        'FLP_DatenbankenZuruecksetzen
        '
        Me.FLP_DatenbankenZuruecksetzen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.FLP_DatenbankenZuruecksetzen.Controls.Add(Me.grpResetDatabases)
        Me.FLP_DatenbankenZuruecksetzen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_DatenbankenZuruecksetzen.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_DatenbankenZuruecksetzen.Location = New System.Drawing.Point(3, 3)
        Me.FLP_DatenbankenZuruecksetzen.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.FLP_DatenbankenZuruecksetzen.Name = "FLP_DatenbankenZuruecksetzen"
        Me.FLP_DatenbankenZuruecksetzen.Size = New System.Drawing.Size(708, 400)
        Me.FLP_DatenbankenZuruecksetzen.TabIndex = 38
        '
        'grpResetDatabases
        '
        Me.grpResetDatabases.BackColor = System.Drawing.Color.Transparent
        Me.grpResetDatabases.Controls.Add(Me.FLP_DatenbankenZuruecksetzen_CONTROLS)
        Me.grpResetDatabases.Location = New System.Drawing.Point(3, 3)
        Me.grpResetDatabases.MinimumSize = New System.Drawing.Size(180, 50)
        Me.grpResetDatabases.Name = "grpResetDatabases"
        Me.grpResetDatabases.Size = New System.Drawing.Size(180, 50)
        Me.grpResetDatabases.TabIndex = 28
        Me.grpResetDatabases.TabStop = False
        Me.grpResetDatabases.Text = "      Datenbanken:"
        '
        'FLP_DatenbankenZuruecksetzen_CONTROLS
        '
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.AutoSize = True
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.Location = New System.Drawing.Point(3, 16)
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.Margin = New System.Windows.Forms.Padding(0)
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.Name = "FLP_DatenbankenZuruecksetzen_CONTROLS"
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.Size = New System.Drawing.Size(174, 31)
        Me.FLP_DatenbankenZuruecksetzen_CONTROLS.TabIndex = 7
        '
        'tcrMain
        '
        Me.tcrMain.Controls.Add(Me.TP_SOLIDWORKS)
        Me.tcrMain.Controls.Add(Me.TP_COMPOSER)
        Me.tcrMain.Controls.Add(Me.TP_PROGRAMME)
        Me.tcrMain.Controls.Add(Me.TP_ORDNERZURUECKSETZEN)
        Me.tcrMain.Controls.Add(Me.TP_DATENBANKENZURUECKSETZEN)
        Me.tcrMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcrMain.ItemSize = New System.Drawing.Size(84, 18)
        Me.tcrMain.Location = New System.Drawing.Point(0, 24)
        Me.tcrMain.Name = "tcrMain"
        Me.tcrMain.SelectedIndex = 0
        Me.tcrMain.Size = New System.Drawing.Size(722, 432)
        Me.tcrMain.TabIndex = 39
        '
        'TP_SOLIDWORKS
        '
        Me.TP_SOLIDWORKS.Controls.Add(Me.FLP_SOLIDWORKS)
        Me.TP_SOLIDWORKS.Controls.Add(Me.FLP_Zusatzanwendungen)
        Me.TP_SOLIDWORKS.Controls.Add(Me.FLP_Datenbanken)
        Me.TP_SOLIDWORKS.Location = New System.Drawing.Point(4, 22)
        Me.TP_SOLIDWORKS.Name = "TP_SOLIDWORKS"
        Me.TP_SOLIDWORKS.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_SOLIDWORKS.Size = New System.Drawing.Size(714, 406)
        Me.TP_SOLIDWORKS.TabIndex = 0
        Me.TP_SOLIDWORKS.Text = "SOLIDWORKS"
        Me.TP_SOLIDWORKS.UseVisualStyleBackColor = True
        '
        'TP_COMPOSER
        '
        Me.TP_COMPOSER.Controls.Add(Me.FLP_Composer)
        Me.TP_COMPOSER.Location = New System.Drawing.Point(4, 22)
        Me.TP_COMPOSER.Name = "TP_COMPOSER"
        Me.TP_COMPOSER.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_COMPOSER.Size = New System.Drawing.Size(714, 406)
        Me.TP_COMPOSER.TabIndex = 1
        Me.TP_COMPOSER.Text = "COMPOSER"
        Me.TP_COMPOSER.UseVisualStyleBackColor = True
        '
        'TP_PROGRAMME
        '
        Me.TP_PROGRAMME.Controls.Add(Me.FLP_Programme)
        Me.TP_PROGRAMME.Location = New System.Drawing.Point(4, 22)
        Me.TP_PROGRAMME.Name = "TP_PROGRAMME"
        Me.TP_PROGRAMME.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_PROGRAMME.Size = New System.Drawing.Size(714, 406)
        Me.TP_PROGRAMME.TabIndex = 4
        Me.TP_PROGRAMME.Text = "Programme"
        Me.TP_PROGRAMME.UseVisualStyleBackColor = True
        '
        'TP_ORDNERZURUECKSETZEN
        '
        Me.TP_ORDNERZURUECKSETZEN.Controls.Add(Me.FLP_Ordner)
        Me.TP_ORDNERZURUECKSETZEN.Location = New System.Drawing.Point(4, 22)
        Me.TP_ORDNERZURUECKSETZEN.Name = "TP_ORDNERZURUECKSETZEN"
        Me.TP_ORDNERZURUECKSETZEN.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_ORDNERZURUECKSETZEN.Size = New System.Drawing.Size(714, 406)
        Me.TP_ORDNERZURUECKSETZEN.TabIndex = 2
        Me.TP_ORDNERZURUECKSETZEN.Text = "Ordner Leeren"
        Me.TP_ORDNERZURUECKSETZEN.UseVisualStyleBackColor = True
        '
        'TP_DATENBANKENZURUECKSETZEN
        '
        Me.TP_DATENBANKENZURUECKSETZEN.Controls.Add(Me.FLP_DatenbankenZuruecksetzen)
        Me.TP_DATENBANKENZURUECKSETZEN.Location = New System.Drawing.Point(4, 22)
        Me.TP_DATENBANKENZURUECKSETZEN.Name = "TP_DATENBANKENZURUECKSETZEN"
        Me.TP_DATENBANKENZURUECKSETZEN.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_DATENBANKENZURUECKSETZEN.Size = New System.Drawing.Size(714, 406)
        Me.TP_DATENBANKENZURUECKSETZEN.TabIndex = 3
        Me.TP_DATENBANKENZURUECKSETZEN.Text = "Datenbanken Zurücksetzen"
        Me.TP_DATENBANKENZURUECKSETZEN.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlsAdministratorAusführenToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(223, 26)
        '
        'AlsAdministratorAusführenToolStripMenuItem1
        '
        Me.AlsAdministratorAusführenToolStripMenuItem1.Name = "AlsAdministratorAusführenToolStripMenuItem1"
        Me.AlsAdministratorAusführenToolStripMenuItem1.Size = New System.Drawing.Size(222, 22)
        Me.AlsAdministratorAusführenToolStripMenuItem1.Text = "Als Administrator Ausführen"
        '
        'AlsAdministratorAusführenToolStripMenuItem
        '
        Me.AlsAdministratorAusführenToolStripMenuItem.Name = "AlsAdministratorAusführenToolStripMenuItem"
        Me.AlsAdministratorAusführenToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.AlsAdministratorAusführenToolStripMenuItem.Text = "Als Administrator Ausführen"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(722, 478)
        Me.Controls.Add(Me.tcrMain)
        Me.Controls.Add(Me.mnsState)
        Me.Controls.Add(Me.mnsMainmenue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnsMainmenue
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CaldarexPLM Booster"
        Me.grpSolidworksVers2.ResumeLayout(False)
        Me.grpSolidworksVers2.PerformLayout()
        CType(Me.picVer2English, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVer2German, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSolidworksVers3.ResumeLayout(False)
        Me.grpSolidworksVers3.PerformLayout()
        CType(Me.picVer3German, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVer3English, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDatabases.ResumeLayout(False)
        Me.grpDatabases.PerformLayout()
        Me.grpSolidworksVers1.ResumeLayout(False)
        Me.grpSolidworksVers1.PerformLayout()
        CType(Me.picVer1English, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVer1German, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSolidworksVers4.ResumeLayout(False)
        Me.grpSolidworksVers4.PerformLayout()
        CType(Me.picVer4German, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVer4English, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnsMainmenue.ResumeLayout(False)
        Me.mnsMainmenue.PerformLayout()
        Me.mnsState.ResumeLayout(False)
        Me.mnsState.PerformLayout()
        Me.grpAddins.ResumeLayout(False)
        Me.grpAddins.PerformLayout()
        Me.FLP_SOLIDWORKS.ResumeLayout(False)
        Me.FLP_Datenbanken.ResumeLayout(False)
        Me.FLP_Zusatzanwendungen.ResumeLayout(False)
        Me.FLP_Zusatzanwendungen.PerformLayout()
        Me.FLP_Ordner.ResumeLayout(False)
        Me.grpResetFolder.ResumeLayout(False)
        Me.grpResetFolder.PerformLayout()
        Me.FLP_Composer.ResumeLayout(False)
        Me.grpComposerVers1.ResumeLayout(False)
        Me.grpComposerVers2.ResumeLayout(False)
        Me.grpComposerVers3.ResumeLayout(False)
        Me.grpComposerVers4.ResumeLayout(False)
        Me.FLP_DatenbankenZuruecksetzen.ResumeLayout(False)
        Me.grpResetDatabases.ResumeLayout(False)
        Me.grpResetDatabases.PerformLayout()
        Me.tcrMain.ResumeLayout(False)
        Me.TP_SOLIDWORKS.ResumeLayout(False)
        Me.TP_SOLIDWORKS.PerformLayout()
        Me.TP_COMPOSER.ResumeLayout(False)
        Me.TP_PROGRAMME.ResumeLayout(False)
        Me.TP_ORDNERZURUECKSETZEN.ResumeLayout(False)
        Me.TP_ORDNERZURUECKSETZEN.PerformLayout()
        Me.TP_DATENBANKENZURUECKSETZEN.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
