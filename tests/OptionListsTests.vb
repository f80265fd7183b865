Imports System.Reflection
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The list pages of the options window: rows added and edited through the page's dialog, deleted
''' through its menu, saved by the options window and found again by New Settings and the page.
''' </summary>
Public Class OptionListsTests
    Implements IDisposable

    ''' <summary>
    ''' The options window that Rufe runs the loaders and savers on. Neu replaces it, so a test that
    ''' calls Neu again works on a window built from the settings as they are then in the registry.
    ''' </summary>
    Private opt As frmOptions
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own folder,
    ''' made unique by a GUID. Only the tests that need the folder create it, which is why Dispose
    ''' checks that it exists before deleting it.
    ''' </summary>
    Private ReadOnly tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "i9-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The registry is written before Neu, because Neu's New Settings reads it. Every test
    ''' therefore starts with the MainRegpath subkey in place and MaxxDB set to 1 under Booster.
    ''' </summary>
    Public Sub New()
        ResetProgramRegistry()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        Registry.SetValue(RegpathHKLM & "\Booster", "MaxxDB", 1)
        Neu()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The dialogs go before the window that owns them.
        With JalsaVex.My.MyProject.Forms
            ' Setting a My.Forms default instance to Nothing disposes it. The next access then
            ' builds a fresh dialog, so no field values carry over into the next test.
            .frmMaxxDBAdd = Nothing
            .frmSWXRegProfilesAdd = Nothing
            .frmSWXRegProfileAssignmentAdd = Nothing
            .frmDatabasesResetAdd = Nothing
            .frmFolderResetAdd = Nothing
            .frmSWXAddInsAssignmentAdd = Nothing
        End With
        ' The main window is closed before the registry is reset. The HauptFenster calls in the
        ' tests open it and never close it themselves.
        CloseMainWindow()
        ResetProgramRegistry()
        ' The delete is recursive, so it also removes the subfolders and files the tests wrote
        ' under tmp.
        If IO.Directory.Exists(tmp) Then IO.Directory.Delete(tmp, True)
    End Sub

    <Fact>
    Public Sub MaxxDBRoundTrip()
        ' The page loads from sessionSettings, which the constructor's Neu built with MaxxDB set
        ' to 1.
        Rufe("LoadOptionsMaxxDBParameter")
        Dim grid = Opt_MaxxDBParameter.dgvMaxxDBParameter
        ' Each pass adds a row through the corner click. MaxxDBFuellen derives the other fields
        ' from the name: "Labor" gets path /srv/Labor and ODBC name ODBC-Labor.
        For Each n In {"Werk", "Labor"}
            Klick(grid, -1, -1, Sub() MaxxDBFuellen(n))
        Next
        ' An add-in assignment naming the instance follows its new name.
        Rufe("LoadZusatzanwendungenZuordnung")
        ' The assignment row keeps the database in column 1 as "MaxxDB - " followed by the
        ' instance name. Column 0 is left empty.
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows.Add({"", "MaxxDB - Labor"})
        ' Row 1 is "Labor", the second row added. Only the name and path change, so ODBC-Labor,
        ' MS-SQL, sa, admin and LIC come through unchanged into the saved entry checked below.
        Klick(grid, 0, 1, Sub()
                              JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.txtName.Text = "Halle"
                              JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.txtPath.Text = "/srv/neu"
                              JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.btnSave.PerformClick()
                          End Sub)
        Assert.Equal("MaxxDB - Halle", Opt_Zusatzanwendungen.dgvZusatzanwendungen.Item(1, 0).Value)
        ' Deleting row 0 removes "Werk", which leaves only the renamed row to save.
        Loeschen(grid, Opt_MaxxDBParameter.ZeileLöschenToolStripMenuItem, 0)
        Rufe("SaveOptionsMaxxDBParameter")

        ' Single fails unless exactly one instance was saved. This confirms that the delete
        ' reached the registry.
        Dim m = New Settings().maxxDBInstances.Single()
        Assert.Equal({"Halle", "/srv/neu", "ODBC-Labor", "MS-SQL", "sa", "admin", "LIC"}, {m.Name, m.Path, m.Odbc, m.Dbtype, m.SqlUser, m.SqlPass, m.Licstring})
        ' Neu rebuilds the settings and pages from the registry, so this load reads only what the
        ' save wrote.
        Neu()
        Rufe("LoadOptionsMaxxDBParameter")
        Assert.Equal("Halle", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(1, 0).Value)
        ' The SQL user shows under its own header; the password is kept in the row, not shown.
        Dim spalten = Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns
        ' Columns 5 and 6 hold the SQL user and the password. The header text is compared with the
        ' Msg lookup, so it matches whatever language SetLanguageDescription chose.
        Assert.Equal({CStr(Msg("SQL User:")), "sa", "admin"}, {spalten(5).HeaderText, Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(5, 0).Value, Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(6, 0).Value})
        Assert.False(spalten(6).Visible)
        ' A saved name again, and an empty name, are refused with a message each.
        Dim shown As New List(Of String)
        ' Both refused saves happen in one open dialog. Answering returns the texts of the
        ' messages shown during its action, which are collected in order. Cancel then closes the
        ' dialog so that Klick returns.
        Klick(Opt_MaxxDBParameter.dgvMaxxDBParameter, -1, -1, Sub()
                                                                  shown.AddRange(Answering(Sub() MaxxDBFuellen("Halle")))
                                                                  shown.AddRange(Answering(Sub() MaxxDBFuellen("")))
                                                                  JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.btnCancel.PerformClick()
                                                              End Sub)
        ' shown(0) comes from the duplicate "Halle" and shown(1) from the empty name. EndsWith
        ' accepts any text in front of the looked-up message.
        Assert.EndsWith(CStr(Msg("36")), shown(0))
        Assert.EndsWith(CStr(Msg("KW_muss_ausgefuellt_werden")), shown(1))
        ' Still one row: neither refused save nor the cancel added a row.
        Assert.Equal(1, Opt_MaxxDBParameter.dgvMaxxDBParameter.RowCount)
        ' The main window is loaded from the saved settings, so its MaxxDB list shows exactly the
        ' one saved instance.
        Assert.Equal({"Halle"}, HauptFenster().cboMaxxDB.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub DatabaseResetRoundTrip()
        ' This value and the service keys below are written before Neu, so the new settings and
        ' the dialog find them.
        Registry.SetValue(RegpathHKCU, "Admin", 1)
        ' Each entry is "service key:display name". For "SQLAgent$TEST:SQL Agent TEST" the key
        ' SQLAgent$TEST gets DisplayName "SQL Agent TEST". That display name is what the save
        ' stores as SQLServerAgentService.
        For Each d In {"MSSQL$TEST:MSSQL$TEST", "SQLAgent$TEST:SQL Agent TEST"}
            Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\" & d.Split(":"c)(0), "DisplayName", d.Split(":"c)(1))
            Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\" & d.Split(":"c)(0), "Name", d.Split(":"c)(0))
        Next
        ' These are the four folders DatenbankFuellen points the dialog at: the data path, the
        ' data copy template, and the SQL data path with its template.
        For Each d In {"sql", "sqlvorlage", "daten", "datenvorlage"}
            IO.Directory.CreateDirectory(IO.Path.Combine(tmp, d))
        Next
        IO.File.WriteAllText(IO.Path.Combine(tmp, "sql", "root.aspx"), "")
        IO.File.WriteAllText(IO.Path.Combine(tmp, "sqlvorlage", "root.aspx"), "")
        Neu()
        Rufe("LoadOptionsDatenbankenZuruecksetzen")
        Dim grid = Opt_DatenbankenZuruecksetzen.dgvResetDatabases
        For Each n In {"Demo", "Test"}
            Klick(grid, -1, -1, Sub() DatenbankFuellen(n))
        Next
        ' Row 0 ("Demo") is edited into "Demo neu", and then row 1 ("Test") is deleted. One row is
        ' left to save.
        Klick(grid, 0, 0, Sub() DatenbankFuellen("Demo neu"))
        Loeschen(grid, Opt_DatenbankenZuruecksetzen.ZeileLöschenToolStripMenuItem, 1)
        Rufe("SaveOptionsDatenbankenZuruecksetzen")

        Dim d0 = New Settings().DatabaseResetInstances.Single()
        ' DataCopyPath is expected to come from the dialog's txtDataSourcePath (datenvorlage), and
        ' SQLDataPath from txtSQLServerDataPath (sql).
        Assert.Equal({"Demo neu", "Konfigurationsmanagement", IO.Path.Combine(tmp, "sql"), IO.Path.Combine(tmp, "datenvorlage"), "MSSQL$TEST", "SQL Agent TEST"},
                     {d0.Name, d0.Database, d0.SQLDataPath, d0.DataCopyPath, d0.SQLServerService, d0.SQLServerAgentService})
        ' A row naming services of no known instance, edited after one that names them, shows none.
        grid.Rows.Add({"", "Alt", "Konfigurationsmanagement", "", "", "", "", "MSSQL$ALT", "SQLAgent$ALT"})
        Dim dienste As String() = Nothing
        Klick(grid, 0, 1, Sub()
                              With JalsaVex.My.MyProject.Forms.frmDatabasesResetAdd
                                  dienste = {.cboSQLServerService.Text, .cboSQLServerAgentService.Text}
                                  .btnCancel.PerformClick()
                              End With
                          End Sub)
        Assert.Equal({"", ""}, dienste)
        ' HauptFenster builds the main window from the saved settings. A checkbox per saved reset
        ' instance must appear, including the renamed one.
        Assert.Contains("Demo neu", HauptFenster().FLP_DatenbankenZuruecksetzen_CONTROLS.Controls.OfType(Of CheckBox).Select(Function(c) c.Text))
        ' The instance list leaves out the system databases; a copy template folder chosen through
        ' the folder dialog stays a folder, and the data copy template is made as its subfolder.
        For Each f In {"master.mdf", "tempdb.mdf", "Verkauf.mdf"}
            IO.File.WriteAllText(IO.Path.Combine(tmp, "sql", f), "")
        Next
        Dim namen As String() = Nothing
        Klick(grid, -1, -1, Sub()
                                With JalsaVex.My.MyProject.Forms.frmDatabasesResetAdd
                                    .cboSQLServerService.Text = "MSSQL$TEST"
                                    .txtSQLServerDataPath.Text = IO.Path.Combine(tmp, "sql")
                                    .cboDatabase.Text = "Artificial Intelligence"
                                    ' The name list is read while the SQL data path holds the
                                    ' three .mdf files.
                                    namen = .cboName.Items.Cast(Of String).ToArray()
                                    .cboDatabase.Text = "Konfigurationsmanagement"
                                    .cboName.Text = "Kopie"
                                    .txtDataPath.Text = IO.Path.Combine(tmp, "daten")
                                    .txtSQLServerDataSourcePath.Text = IO.Path.Combine(tmp, "sqlvorlage")
                                    ' The folder dialog opened by the button is modal, and its own
                                    ' message loop still fires this timer. Every 50 ms the timer
                                    ' looks for a visible modal form other than the reset dialog.
                                    ' When it finds one, it stops and presses that form's accept
                                    ' button.
                                    Dim ok As New Timer With {.Interval = 50}
                                    AddHandler ok.Tick, Sub()
                                                            Dim d = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso x IsNot JalsaVex.My.MyProject.Forms.frmDatabasesResetAdd)
                                                            If d IsNot Nothing Then ok.Stop() : d.AcceptButton.PerformClick()
                                                        End Sub
                                    ok.Start()
                                    ClickButton(.B_SELPATH_SQLServerData_Kopiervorlage)
                                    ' ClickButton returns only after the folder dialog has closed,
                                    ' so the timer is no longer needed here.
                                    ok.Dispose()
                                    ' The save asks a question, and Answering replies Yes to it.
                                    ' The row is then added as row 2.
                                    Answering(Sub() .btnSave.PerformClick(), DialogResult.Yes)
                                End With
                            End Sub)
        Assert.Equal({"Verkauf"}, namen)
        ' Cell 4 holds the template folder that was chosen. Cell 6 holds the data copy template,
        ' which is that folder with "\Kopie" added.
        Assert.Equal({IO.Path.Combine(tmp, "sqlvorlage"), IO.Path.Combine(tmp, "sqlvorlage") & "\Kopie"}, {grid.Item(4, 2).Value, grid.Item(6, 2).Value})
        Assert.True(IO.Directory.Exists(IO.Path.Combine(tmp, "sqlvorlage", "Kopie")))
        Assert.False(IO.Directory.Exists(IO.Path.Combine(tmp, "sqlvorlage", "Kopie.bak")))
    End Sub

    <Fact>
    Public Sub RegistryProfilesRoundTrip()
        ' These are written before Neu so that the settings list 2024 as a version in use and the
        ' profile dialog can offer it.
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", "2024")
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS2024", 1)
        Registry.LocalMachine.CreateSubKey(MainRegpath & "\SolidworksInstance2024").Dispose()
        Neu()
        Rufe("LoadOptionsSWXRegprofile")
        Dim grid = Opt_SWX_Regprofile.dgvRegprofile
        ' Two profiles for two of the versions offered, which name no bitness: the path opens for both.
        Dim offen As New List(Of Boolean)
        ' Each entry is "name:version". Splitting "Vertrieb:ComposerVersion2024" gives the name
        ' Vertrieb and the version text ComposerVersion2024.
        For Each n In {"Konstruktion:SOLIDWORKS 2024", "Vertrieb:ComposerVersion2024"}
            Klick(grid, -1, -1, Sub()
                                    JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.txtName.Text = n.Split(":"c)(0)
                                    JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.cboSolidworksVersion.Text = n.Split(":"c)(1)
                                    ' Enabled is read after the version is chosen, because that is
                                    ' when the dialog decides whether the path box can be used.
                                    offen.Add(JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.txtPathRegprofil.Enabled)
                                    JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.txtPathRegprofil.Text = "/srv/" & n.Split(":"c)(0) & ".reg"
                                    JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.btnSave.PerformClick()
                                End Sub)
        Next
        Assert.Equal({True, True}, offen)
        ' Row 0 is renamed and flagged for deletion. Row 1 ("Vertrieb") is then removed, so the
        ' single saved profile must carry both changes.
        Klick(grid, 0, 0, Sub()
                              JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.txtName.Text = "Konstruktion neu"
                              JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.chkDeleteProfile.Checked = True
                              JalsaVex.My.MyProject.Forms.frmSWXRegProfilesAdd.btnSave.PerformClick()
                          End Sub)
        Loeschen(grid, Opt_SWX_Regprofile.ZeileLöschenToolStripMenuItem, 1)
        Rufe("SaveOptionsSWX_Regprofile")

        Dim p = New Settings().RegProfileInstances.Single()
        ' SWXDelete is compared through CStr, so a checked box must arrive as "True".
        Assert.Equal({"Konstruktion neu", "SOLIDWORKS 2024", "/srv/Konstruktion.reg", "True"}, {p.Name, p.Version, p.Path, CStr(p.SWXDelete)})
        Neu()
        Rufe("LoadOptionsSWXRegprofile")
        Assert.Equal("Konstruktion neu", Opt_SWX_Regprofile.dgvRegprofile.Item(1, 0).Value)
    End Sub

    <Fact>
    Public Sub ProfileAssignmentRoundTripAndDuplicateCheck()
        ' One profile is named under ~PROFILES~. ZuordnungFuellen picks the last entry of the
        ' profile list.
        Registry.SetValue(RegpathHKLM & "\~PROFILES~", "PROFILE1", "Konstruktion")
        Rufe("LoadOptionsProfilzuordnung")
        Dim grid = Opt_Profilzuordnung.dgvProfilzuordnung
        ' This gives row 0 DEF_MAXXDB and row 1 CUR_MSSQL. Row 1 is then edited and row 0 deleted.
        For Each db In {"DEF_MAXXDB", "CUR_MSSQL"}
            Klick(grid, -1, -1, Sub() ZuordnungFuellen(db))
        Next
        Klick(grid, 0, 1, Sub()
                              JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.cboProfile.Text = "Konstruktion"
                              JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.btnSave.PerformClick()
                          End Sub)
        Loeschen(grid, Opt_Profilzuordnung.ZeileLöschenToolStripMenuItem, 0)
        Rufe("SaveOptionsProfilzuordnung")

        Dim z = New Settings().RegProfileAssignmentInstances.Single()
        Assert.Equal({"CUR_MSSQL", "Konstruktion"}, {z.Database, z.Profile})
        Neu()
        Rufe("LoadOptionsProfilzuordnung")
        Assert.Equal("CUR_MSSQL", Opt_Profilzuordnung.dgvProfilzuordnung.Item(1, 0).Value)
        ' A database already assigned is refused with a message and no row.
        Dim shown As List(Of String) = Nothing
        Klick(Opt_Profilzuordnung.dgvProfilzuordnung, -1, -1, Sub()
                                                                  ' Single requires exactly one message, and it must
                                                                  ' name the database that is already assigned. Cancel
                                                                  ' closes the dialog afterwards so that Klick
                                                                  ' returns.
                                                                  shown = Answering(Sub() ZuordnungFuellen("CUR_MSSQL"))
                                                                  JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.btnCancel.PerformClick()
                                                              End Sub)
        Assert.Contains("CUR_MSSQL", shown.Single())
        Assert.Equal(1, Opt_Profilzuordnung.dgvProfilzuordnung.RowCount)
    End Sub

    <Fact>
    Public Sub FolderResetRoundTripAndProtectedFolder()
        For Each d In {"quelle", "ziel1", "ziel2", "profil"}
            IO.Directory.CreateDirectory(IO.Path.Combine(tmp, d))
        Next
        Rufe("LoadOrdnerZuruecksetzen")
        Dim grid = Opt_OrdnerZuruecksetzen.dgvResetFolder
        ' Both rows use the same source and differ in target. The row that is kept must keep
        ' target ziel1.
        Klick(grid, -1, -1, Sub() OrdnerFuellen("Vorlagen", "quelle", "ziel1"))
        Klick(grid, -1, -1, Sub() OrdnerFuellen("Makros", "quelle", "ziel2"))
        Klick(grid, 0, 0, Sub()
                              JalsaVex.My.MyProject.Forms.frmFolderResetAdd.txtName.Text = "Vorlagen neu"
                              JalsaVex.My.MyProject.Forms.frmFolderResetAdd.chkDifference.Checked = True
                              JalsaVex.My.MyProject.Forms.frmFolderResetAdd.btnSave.PerformClick()
                          End Sub)
        Loeschen(grid, Opt_OrdnerZuruecksetzen.ZeileLöschenToolStripMenuItem, 1)
        Rufe("SaveOptionsOrdnerZuruecksetzen")

        Dim o = New Settings().FolderResetInstances.Single()
        ' OnlyDifferece comes from chkDifference, which is checked only in the edit of row 0.
        Assert.Equal({"Vorlagen neu", IO.Path.Combine(tmp, "quelle"), IO.Path.Combine(tmp, "ziel1"), "True"}, {o.Name, o.SourcePath, o.TargetPath, CStr(o.OnlyDifferece)})
        ' The user's profile folder is refused as a source, with a message and no row.
        Environment.SetEnvironmentVariable("userprofile", IO.Path.Combine(tmp, "profil"))
        Dim shown As List(Of String) = Nothing
        Klick(grid, -1, -1, Sub()
                                shown = Answering(Sub() OrdnerFuellen("Profil", "profil", "ziel2"))
                                ' Also when the two differ in case and by a trailing backslash, as Windows takes them.
                                Environment.SetEnvironmentVariable("userprofile", IO.Path.Combine(tmp, "PROFIL"))
                                ' Path.Combine keeps the trailing backslash, so the source becomes
                                ' tmp\profil\ while userprofile is tmp\PROFIL. The two must still
                                ' count as the same folder.
                                shown.AddRange(Answering(Sub() OrdnerFuellen("Profil", "profil\", "ziel2")))
                                JalsaVex.My.MyProject.Forms.frmFolderResetAdd.btnCancel.PerformClick()
                            End Sub)
        Assert.Equal(2, shown.Count)
        Assert.All(shown, Sub(s) Assert.StartsWith("Protected folder", s))
        Assert.Equal(1, grid.RowCount)
        Assert.Contains("Vorlagen neu", HauptFenster().FLP_Ordner_Controls.Controls.OfType(Of CheckBox).Select(Function(c) c.Text))
    End Sub

    <Fact>
    Public Sub ProgramsRoundTrip()
        ' Only this test needs tmp as a plain folder for its program files.
        IO.Directory.CreateDirectory(tmp)
        Rufe("LoadOptionsZusatzprogramme")
        For Each n In {"editor.exe", "rechner.exe"}
            ' Each file exists before its dialog opens, so the file dialog can accept the name
            ' typed into it.
            IO.File.WriteAllText(IO.Path.Combine(tmp, n), "")
            ' The file dialog: its file name box and its open button.
            Klick(Opt_Zusatzprogramme.dgvZusatzprogramme, -1, -1, Sub()
                                                                      ' Single fails if any modal form other than the file
                                                                      ' dialog is open.
                                                                      Dim dialog = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Modal)
                                                                      dialog.Controls.OfType(Of ComboBox).Single(Function(c) c.TabIndex = 1).Text = IO.Path.Combine(tmp, n)
                                                                      dialog.Controls.OfType(Of Button).Single(Function(b) b.TabIndex = 4).PerformClick()
                                                                  End Sub)
        Next
        ' Deleting row 0 removes editor.exe. The saved entry must be rechner.exe, with its file
        ' name as the name and its full path as the path.
        Loeschen(Opt_Zusatzprogramme.dgvZusatzprogramme, Opt_Zusatzprogramme.ZeileLöschenToolStripMenuItem, 0)
        Rufe("SaveOptions_Zusatzprogramme")

        Dim p = New Settings().ProgramInstances.Single()
        Assert.Equal({"rechner.exe", IO.Path.Combine(tmp, "rechner.exe")}, {p.Name, p.Path})
        ' The main window shows one button per saved program, so exactly one.
        Assert.Single(HauptFenster().FLP_Programme.Controls.OfType(Of Button))
    End Sub

    <Fact>
    Public Sub AddInAssignmentRoundTripAndManagedFlags()
        ' Two add-ins of the list count as installed when their class is registered.
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Classes\CLSID\MeltzVBCustomCommand.VBConnector", "", "Meltz")
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Classes\CLSID\EPDMAddin.EPDMSwAddin", "", "EPDM-Add-In")
        Neu()
        Rufe("LoadZusatzanwendungenZuordnung")
        Dim grid = Opt_Zusatzanwendungen.dgvZusatzanwendungen
        Klick(grid, -1, -1, Sub() AddInFuellen("MaxxDB", True, False))
        Klick(grid, -1, -1, Sub() AddInFuellen("- keine -", False, False))
        ' Row 1 ("- keine -") is edited to activate EPDM only. Row 0 is then deleted, which leaves
        ' that one row.
        Klick(grid, 0, 1, Sub() AddInFuellen("- keine -", False, True))
        Loeschen(grid, Opt_Zusatzanwendungen.ZeileLöschenToolStripMenuItem, 0)
        Rufe("SaveOptionsZusatzanwendungZuordnung")
        Rufe("LoadZusatzanwendungenVerwalten")
        ' Unchecking the first checkbox of the manage page is what makes Meltz saved with Manage
        ' False below, while EPDM keeps True.
        Opt_Addins.FLP_Zusatzanwendungen_Controls.Controls.OfType(Of CheckBox).First().Checked = False
        Rufe("SaveOptionsZusatzanwendungenVerwalten")

        Dim s As New Settings
        Assert.Equal({"- keine -:SolidWorks.Meltz:False", "- keine -:EPDM:True"}, s.AddInAssignmentInstances.Select(Function(a) a.Database & ":" & a.AddIn & ":" & CStr(a.Active)).ToArray())
        Assert.Equal({"SolidWorks.Meltz:False", "EPDM:True"}, s.AddInInstances.Where(Function(a) a.Installed).Select(Function(a) a.Name & ":" & a.Manage).ToArray())
        Neu()
        Rufe("LoadZusatzanwendungenZuordnung")
        ' Cell 0 is skipped. The remaining cells are the database and then the active flags of
        ' Meltz and EPDM.
        Assert.Equal({"- keine -", "False", "True"}, Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows(0).Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(c) CStr(c.Value)).ToArray())
    End Sub

    <Fact>
    Public Sub AFileDroppedOnARowLeavesEachList()
        ' Every list page must be loaded before its grid is used below.
        For Each laden In {"LoadOptionsMaxxDBParameter", "LoadOptionsDatenbankenZuruecksetzen", "LoadOptionsSWXRegprofile", "LoadOptionsProfilzuordnung", "LoadOrdnerZuruecksetzen", "LoadOptionsZusatzprogramme", "LoadZusatzanwendungenZuordnung"}
            Rufe(laden)
        Next
        For Each grid In {Opt_MaxxDBParameter.dgvMaxxDBParameter, Opt_DatenbankenZuruecksetzen.dgvResetDatabases, Opt_SWX_Regprofile.dgvRegprofile, Opt_Profilzuordnung.dgvProfilzuordnung,
                          Opt_OrdnerZuruecksetzen.dgvResetFolder, Opt_Zusatzprogramme.dgvZusatzprogramme, Opt_Zusatzanwendungen.dgvZusatzanwendungen}
            ' Two values are given and the remaining cells stay empty. Column 1 holds the text
            ' that the assert checks for order.
            grid.Rows.Add({"", "A"})
            grid.Rows.Add({"", "B"})
            ' A file from outside dropped onto the second row, as the window system hands it: enter, then drop.
            Dim ziel = grid.PointToScreen(New Point(grid.RowHeadersWidth + 5, grid.ColumnHeadersHeight + grid.Rows(0).Height + 5))
            ' The arguments are the data, no key state, the point, every effect allowed and no
            ' effect chosen yet.
            Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {"/tmp/plan.txt"}), 0, ziel.X, ziel.Y, DragDropEffects.All, DragDropEffects.None)
            For Each ereignis In {"OnDragEnter", "OnDragDrop"}
                ' The protected OnDragEnter and OnDragDrop are invoked by reflection. They raise
                ' the DragEnter and DragDrop events that the page's handlers receive.
                GetType(Control).GetMethod(ereignis, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {e})
            Next
            Assert.Equal({"A", "B"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
        Next
    End Sub

    <Fact>
    Public Sub AStartupAddInRowIsDeletedThroughItsMenu()
        ' The page is put on a form that is shown, so that the grid has a window handle for its
        ' messages.
        Dim seite As New ctlStartupAddins
        Using f As New Form
            f.Controls.Add(seite)
            f.Show()
            Dim grid = seite.dgvAddinsStartup
            ' The grid is given a column here so that rows can be added to it.
            grid.Columns.Add("Name", "Name")
            grid.Rows.Add("A")
            grid.Rows.Add("B")
            ' Right button down and up on the second row, handed to the grid as the window system hands them.
            Dim punkt = (grid.ColumnHeadersHeight + grid.Rows(0).Height + 5) << 16 Or (grid.RowHeadersWidth + 5)
            For Each taste In {&H204, &H205}
                GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {System.Windows.Forms.Message.Create(grid.Handle, taste, New IntPtr(2), New IntPtr(punkt))})
            Next
            Assert.True(seite.ContextMenuStrip1.Visible)
            seite.ZeileLöschenToolStripMenuItem.PerformClick()
            Assert.Equal({"A"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        End Using
    End Sub

    <Fact>
    Public Sub TheAddInAssignmentNodeOpensItsPage()
        ' The version and database pages are replaced before UpdateTreeView, with MaxxDB checked,
        ' so that the tree is built from these pages.
        Opt_Versionen = New ctlSWXVersions
        Opt_Datenbanken = New ctlDatabases With {.Visible = True}
        Opt_Datenbanken.chkMaxxDB.Checked = True
        opt.UpdateTreeView()
        ' The node is searched only among the children of the top-level nodes. Single requires
        ' exactly one node with the looked-up text.
        Dim node = opt.trvOptionsmenue.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) n.Text = CStr(Msg("9071")))
        GetType(frmOptions).GetMethod("TVOptionsmenue_NodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(opt, {opt.trvOptionsmenue, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
        ' The click must put the add-in assignment page in the panel as its first control.
        Assert.Same(Opt_Zusatzanwendungen, opt.pnlOptions.Controls(0))
    End Sub

    ''' <summary>Runs a method of the options window (the loaders and savers), public or not.</summary>
    Private Sub Rufe(name As String)
        ' Only methods without parameters can be run this way. GetMethod returns Nothing for an
        ' unknown name, so a misspelt name fails as a NullReferenceException.
        GetType(frmOptions).GetMethod(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(opt, Nothing)
    End Sub

    ''' <summary>Fresh settings and pages, as the options window makes them when it opens.</summary>
    Private Sub Neu()
        ' The settings come first and the options window last. The window is built once the
        ' settings, the pages and the language texts are all in place.
        sessionSettings = New Settings
        Opt_MaxxDBParameter = New ctlMaxxDB
        Opt_SWX_Regprofile = New ctlSWXRegProfiles
        Opt_Profilzuordnung = New ctlSWXRegProfileAssignment
        Opt_OrdnerZuruecksetzen = New ctlFolderReset
        Opt_DatenbankenZuruecksetzen = New ctlDatabasesReset
        Opt_Zusatzprogramme = New Zusatzprogramme
        Opt_Zusatzanwendungen = New ctlAddIns
        Opt_Addins = New ctlAddinsManage
        SetLanguageDescription()
        opt = New frmOptions
    End Sub

    ''' <summary>
    ''' Clicks a cell of a list page (-1/-1 is the corner that adds); imDialog runs while the
    ''' dialog it opens is shown and must close it.
    ''' </summary>
    Private Sub Klick(grid As DataGridView, spalte As Integer, zeile As Integer, imDialog As Action)
        ' The click below is blocked while the dialog is shown modally, but the dialog's message
        ' loop still fires this timer. Its first tick that finds a visible modal form stops the
        ' timer and runs imDialog. If imDialog leaves the dialog open, Klick never returns.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   If Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal AndAlso f.Visible) Then
                                       timer.Stop()
                                       imDialog()
                                   End If
                               End Sub
        ' For an edit the current cell is set first, so that the page sees the same cell it gets
        ' in its CellClick arguments.
        If zeile >= 0 Then grid.CurrentCell = grid.Rows(zeile).Cells(spalte)
        timer.Start()
        Try
            If zeile < 0 Then
                ' Button down and up at the corner cell (3, 3), handed to the grid as the window
                ' system hands a mouse click, so through the grid's own events.
                Dim wndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
                For Each taste In {&H201, &H202}
                    ' The point (3, 3) packs as 3 << 16 Or 3 = 196611.
                    wndProc.Invoke(grid, {System.Windows.Forms.Message.Create(grid.Handle, taste, New IntPtr(1), New IntPtr(3 << 16 Or 3))})
                Next
            Else
                ' The page's own CellClick handler for the cell.
                Dim page As Control = grid.Parent
                ' The loop climbs from the grid through its containers to the first UserControl,
                ' which is the page.
                Do Until TypeOf page Is UserControl
                    page = page.Parent
                Loop
                ' Single requires exactly one non-public method ending in "_CellClick" on the
                ' page. It is called with the grid as its sender.
                page.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Instance).Single(Function(m) m.Name.EndsWith("_CellClick")).Invoke(page, {grid, New DataGridViewCellEventArgs(spalte, zeile)})
            End If
        Finally
            ' The timer is disposed in Finally, so a failing click does not leave it ticking into
            ' the next test.
            timer.Dispose()
        End Try
    End Sub

    Private Sub Loeschen(grid As DataGridView, item As ToolStripMenuItem, zeile As Integer)
        ' Column 1 of the row is made the current cell before the menu item's click.
        grid.CurrentCell = grid.Rows(zeile).Cells(1)
        item.PerformClick()
    End Sub

    Private Sub MaxxDBFuellen(name As String)
        ' All fields follow from the name. For "Halle" the path is /srv/Halle and the ODBC name
        ' ODBC-Halle. Type, user, password and licence are fixed.
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.txtName.Text = name
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.txtPath.Text = "/srv/" & name
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.cboOdbc.Text = "ODBC-" & name
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.cboDbtype.Text = "MS-SQL"
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.cboSQLUser.Text = "sa"
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.cboSQLPass.Text = "admin"
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.txtLicstring.Text = "LIC"
        JalsaVex.My.MyProject.Forms.frmMaxxDBAdd.btnSave.PerformClick()
    End Sub

    ''' <summary>The main window as the program loads it with the saved settings.</summary>
    Private Function HauptFenster() As frmMain
        Dim main As frmMain = Nothing
        ' Answering wraps the opening so that the messages shown while the window loads are
        ' answered and do not block the test.
        Answering(Sub() main = OpenMainWindow())
        Return main
    End Function

    Private Sub DatenbankFuellen(name As String)
        ' Every path points into the folders created under tmp. The names of the database and the
        ' service are the same in each row.
        With JalsaVex.My.MyProject.Forms.frmDatabasesResetAdd
            .cboDatabase.Text = "Konfigurationsmanagement"
            .cboSQLServerService.Text = "MSSQL$TEST"
            .cboName.Text = name
            .txtSQLServerDataPath.Text = IO.Path.Combine(tmp, "sql")
            .txtSQLServerDataSourcePath.Text = IO.Path.Combine(tmp, "sqlvorlage")
            .txtDataPath.Text = IO.Path.Combine(tmp, "daten")
            .txtDataSourcePath.Text = IO.Path.Combine(tmp, "datenvorlage")
            .btnSave.PerformClick()
        End With
    End Sub

    Private Sub OrdnerFuellen(name As String, quelle As String, ziel As String)
        With JalsaVex.My.MyProject.Forms.frmFolderResetAdd
            .txtName.Text = name
            ' Source and target are given relative to tmp. A trailing backslash in quelle is kept
            ' by Path.Combine.
            .txtPathSource.Text = IO.Path.Combine(tmp, quelle)
            .txtPathTarget.Text = IO.Path.Combine(tmp, ziel)
            .btnSave.PerformClick()
        End With
    End Sub

    Private Sub AddInFuellen(db As String, ParamArray haken As Boolean())
        With JalsaVex.My.MyProject.Forms.frmSWXAddInsAssignmentAdd
            .cboDatenbank.Text = db
            ' The flags set the checkboxes in the panel's order. Checkboxes beyond the flags given
            ' are left as they are.
            For i = 0 To haken.Length - 1
                .FLP_Zusatzanwendungen_Controls.Controls.OfType(Of CheckBox)()(i).Checked = haken(i)
            Next
            .btnSAVE.PerformClick()
        End With
    End Sub

    Private Sub ZuordnungFuellen(db As String)
        JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.cboDatabase.Text = db
        ' This selects the last profile offered. With an empty list the index is -1, which leaves
        ' no profile selected.
        JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.cboProfile.SelectedIndex = JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.cboProfile.Items.Count - 1
        JalsaVex.My.MyProject.Forms.frmSWXRegProfileAssignmentAdd.btnSave.PerformClick()
    End Sub

End Class
