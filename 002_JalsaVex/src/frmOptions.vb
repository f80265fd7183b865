' Hosts the program's options dialog: a tree on the left and a scrolling panel on the right, with
' Save and Cancel below. publicupdate replaces every option page with a fresh control stored in
' shared fields of Globale_Funktionen_Variablen, sets the captions, then loads either a subset of
' pages or all of them depending on whether the HKLM Booster subkey exists, shows the form and
' rebuilds the tree. Save runs SaveOptions, and Cancel restarts the application. Pfade_Lesen
' copies the per-instance paths and update settings from sessionSettings into whichever page
' controls those shared fields hold when it runs.
Imports Microsoft.Win32
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Anchored on all four sides with AutoScroll, so it stretches with the form and scrolls when
    ''' its content is larger. The form's height is fixed at 400, because the minimum and maximum
    ''' heights are both 400, and only the width can change, between 1000 and 1500.
    ''' </summary>
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
#Region " Windows Form Designer generated code "

    ' Das der Klasse zugrundeliegende Windows Form-Design-Objekt
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form is disposed even if disposing the component container
        ' throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.Panel_Menue = New System.Windows.Forms.Panel()
        Me.trvOptionsmenue = New System.Windows.Forms.TreeView()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.Panel_Menue.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Menue
        '
        Me.Panel_Menue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel_Menue.AutoSize = True
        Me.Panel_Menue.BackColor = System.Drawing.SystemColors.Control
        Me.Panel_Menue.Controls.Add(Me.trvOptionsmenue)
        Me.Panel_Menue.Location = New System.Drawing.Point(13, 10)
        Me.Panel_Menue.Name = "Panel_Menue"
        Me.Panel_Menue.Size = New System.Drawing.Size(235, 311)
        Me.Panel_Menue.TabIndex = 29
        '
        'trvOptionsmenue
        '
        Me.trvOptionsmenue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvOptionsmenue.HideSelection = False
        Me.trvOptionsmenue.Location = New System.Drawing.Point(0, 0)
        Me.trvOptionsmenue.Name = "trvOptionsmenue"
        Me.trvOptionsmenue.Size = New System.Drawing.Size(235, 311)
        Me.trvOptionsmenue.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(922, 329)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(816, 329)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 23)
        Me.btnSave.TabIndex = 27
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'pnlOptions
        '
        Me.pnlOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlOptions.AutoScroll = True
        Me.pnlOptions.AutoSize = True
        Me.pnlOptions.BackColor = System.Drawing.SystemColors.Control
        Me.pnlOptions.Location = New System.Drawing.Point(254, 10)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(768, 311)
        Me.pnlOptions.TabIndex = 30
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(1034, 361)
        Me.Controls.Add(Me.Panel_Menue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlOptions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1500, 400)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1000, 400)
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.Panel_Menue.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    ''' <summary>
    ''' Only the designer controls are built here; the option pages are created and filled later, by
    ''' publicupdate.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie alle Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Friend WithEvents Panel_Menue As System.Windows.Forms.Panel
    Friend WithEvents trvOptionsmenue As System.Windows.Forms.TreeView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Public Property TopLeftHeaderCell() As DataGridViewHeaderCell
    Private aktuellesJahr As Integer = DateTime.Now.Year
    ''' <summary>
    ''' Read once, when the form is created. Both a missing key and a missing "Admin" value leave
    ''' Nothing, because Registry.GetValue returns null for a missing key and the default Nothing
    ''' for a missing value.
    ''' </summary>
    Private Admin As String = My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKCU, "Admin", Nothing)
    Dim assemblyName As String = My.Application.Info.AssemblyName


    ''' <summary>
    ''' Can be called again on the same form: each call discards the previous page instances and
    ''' rebuilds them from the stored settings.
    ''' </summary>
    Public Sub publicupdate()

        ' These assignments must come before any of the loaders below, because those loaders and
        ' Pfade_Lesen write into whatever controls these shared fields hold.
        Globale_Funktionen_Variablen.Opt_SWX_Ver1 = New ctlPathsVer1
        Globale_Funktionen_Variablen.Opt_SWX_Ver2 = New ctlPathsVer2
        Globale_Funktionen_Variablen.Opt_SWX_Ver3 = New ctlPathsVer3
        Globale_Funktionen_Variablen.Opt_SWX_Ver4 = New ctlPathsVer4
        Globale_Funktionen_Variablen.Opt_Datenbanken = New ctlDatabases
        Globale_Funktionen_Variablen.Opt_Versionen = New ctlSWXVersions
        Globale_Funktionen_Variablen.Opt_SWX_Regprofile = New ctlSWXRegProfiles
        Globale_Funktionen_Variablen.Opt_Profilzuordnung = New ctlSWXRegProfileAssignment
        Globale_Funktionen_Variablen.Opt_MaxxDBParameter = New ctlMaxxDB
        Globale_Funktionen_Variablen.Opt_Allgemein = New ctlGeneral
        Globale_Funktionen_Variablen.Opt_Zusatzprogramme = New Zusatzprogramme
        Globale_Funktionen_Variablen.Opt_Zusatzanwendungen = New ctlAddIns
        Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen = New ctlFolderReset
        Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen = New ctlDatabasesReset
        Globale_Funktionen_Variablen.Opt_Addins = New ctlAddinsManage
        Beschriftungen.SetLanguageDescription()
        UpdateVersiontext()
        ' The HKLM subkey MainRegpath\Booster, which SaveOptions writes, decides the mode. Before
        ' the first save it is absent: the registry-file options are forced off and disabled and
        ' only part of the pages is loaded. Once saved, LoadOptions fills everything.
        Dim BoosterKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "\Booster", False)
        If BoosterKey Is Nothing Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Enabled = False

            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Enabled = False

            ' The version year boxes stay visible but cannot be changed until the Booster subkey
            ' exists.
            Globale_Funktionen_Variablen.Opt_Versionen.chkRegprofile.Checked = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer1.Enabled = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer2.Enabled = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer3.Enabled = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer4.Enabled = False

            ' Only ComboBox children of the group get the year list; other controls are skipped.
            ' Clearing first stops a repeated call from doubling the entries. The range runs from
            ' 1998 to three years past the current year, which is Now.Year - 1994 items.
            For Each ctl As Control In Globale_Funktionen_Variablen.Opt_Versionen.grpSolidworksVersions.Controls
                If TypeOf ctl Is ComboBox Then
                    Dim cbo As ComboBox = ctl
                    cbo.Items.Clear()
                    For yr = 1998 To DateTime.Now.Year + 3
                        cbo.Items.Add(yr)
                    Next
                End If
            Next
            ' Indexes 0 to 3 assume sessionSettings holds at least four instances; with fewer,
            ' these lines throw.
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer1.Text = Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Jahr
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer2.Text = Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Jahr
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer3.Text = Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Jahr
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer4.Text = Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Jahr

            Rechte_pruefen()

            ' In this branch only these seven pages are loaded, after the rights check. The path,
            ' database, general and add-in pages keep the state their constructors give them.
            LoadOptionsMaxxDBParameter()
            LoadOptionsSWXRegprofile()
            LoadOptionsProfilzuordnung()
            LoadOrdnerZuruecksetzen()
            LoadOptionsZusatzprogramme()
            LoadZusatzanwendungenVerwalten()
            LoadOptionsDatenbankenZuruecksetzen()
            ' Shown non-modally, before the tree is built, so UpdateTreeView runs on a visible
            ' form in both branches.
            MyBase.Show()
        Else
            LoadOptions()
            MyBase.Show()

        End If
        ' Runs after either branch, so the tree always reflects the page instances just created.
        UpdateTreeView()
    End Sub

    ''' <summary>
    ''' DialogResult is set to OK before the save is attempted, so it stays OK even if the save
    ''' fails.
    ''' </summary>
    Public Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' The key is opened for writing. OpenSubKey returns Nothing when the key does not exist,
        ' and that result alone chooses the branch.
        Dim MainKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath, True)
        If MainKey Is Nothing Then
            ' When the HKLM key is missing, a key with the same path is created under HKCU and
            ' then the save runs. An exception from either step is caught, only messages 16 and 17
            ' are shown, and nothing else happens.
            Try
                My.Computer.Registry.CurrentUser.CreateSubKey(Globale_Funktionen_Variablen.MainRegpath)
                SaveOptions()
            Catch ex As Exception
                MsgBox(Beschriftungen.Msg("16") & " " & Beschriftungen.Msg("17"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
            End Try

        Else
            ' This path has no Try, so an exception from SaveOptions reaches the caller of the
            ' click handler.
            SaveOptions()

        End If
    End Sub
    ''' <summary>
    ''' btnCancel is also the form's CancelButton, so pressing Esc runs this handler too. The
    ''' restart throws away every unsaved edit in the pages, because the new instance rebuilds them
    ''' from the stored settings.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        Application.Restart()

    End Sub

    Public Sub Pfade_Lesen()
        ' Install path and toolbox-without-DB go through FieldWithDefault, whose default is the value
        ' of the instance's key (SolidworksInstance<year>) that Settings reads. The other paths are
        ' filled directly.
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Path, Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathSolidworks, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Jahr, "Path" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Jahr)
        ' The subkey and value name come from each instance's Jahr. For a Jahr of J, the default
        ' is read from MainRegpath & "\SolidworksInstanceJ", value "PathJ".
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Path, Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathSolidworks, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Jahr, "Path" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Jahr)
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Path, Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathSolidworks, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Jahr, "Path" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Jahr)
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Path, Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathSolidworks, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Jahr, "Path" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Jahr)
        ' The PDM toolbox and Composer paths are copied straight from sessionSettings, with no
        ' registry fallback.
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathToolboxPDM, Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).ToolboxPathEPDM)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathToolboxPDM, Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).ToolboxPathEPDM)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathToolboxPDM, Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).ToolboxPathEPDM)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathToolboxPDM, Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).ToolboxPathEPDM)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathComposer, Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).ComposerPath)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathComposer, Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).ComposerPath)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathComposer, Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).ComposerPath)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathComposer, Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).ComposerPath)
        ' Unlike the install path, the value name here is the same for every instance; only the
        ' subkey varies with Jahr.
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).ToolboxPathMaxxDB, Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathToolboxOhneDB, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Jahr, "ToolboxPathMaxxDB")
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).ToolboxPathMaxxDB, Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathToolboxOhneDB, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Jahr, "ToolboxPathMaxxDB")
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).ToolboxPathMaxxDB, Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathToolboxOhneDB, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Jahr, "ToolboxPathMaxxDB")
        Funktionen.FieldWithDefault(Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).ToolboxPathMaxxDB, Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathToolboxOhneDB, Globale_Funktionen_Variablen.MainRegpath & "\SolidworksInstance" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Jahr, "ToolboxPathMaxxDB")
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathRegfile, Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).RegPath)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathRegfile, Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).RegPath)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathRegfile, Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).RegPath)
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathRegfile, Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).RegPath)
        ' The offline update path is filled whichever update mode is selected.
        Funktionen.FillField(Globale_Funktionen_Variablen.Opt_Allgemein.txtUpdateOfflinePath, Globale_Funktionen_Variablen.sessionSettings.MainSettings(0).Updatepath)
        ' Only an exact value of 1 selects online updates; any other value, including 0, selects
        ' offline.
        If Globale_Funktionen_Variablen.sessionSettings.MainSettings(0).OnlineUpdate = 1 Then

            Globale_Funktionen_Variablen.Opt_Allgemein.rbtUpdateOnline.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_Allgemein.rbtUpdateOffline.Checked = True
            ' The online button is cleared explicitly, so the offline branch never leaves both
            ' buttons checked.
            Globale_Funktionen_Variablen.Opt_Allgemein.rbtUpdateOnline.Checked = False
        End If
    End Sub

End Class
