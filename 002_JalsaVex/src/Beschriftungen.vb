' Loads the interface texts for the chosen language from a .resx resource file in the program's
' startup folder and writes them into the controls of the main window, the option pages and the
' add/edit dialogs. SetLanguageDescription picks the file from the LanguageID registry value, or
' uses the German file when no value is stored. It keeps that path in a module field. Msg later
' reopens the same file to look up single texts by key, so it depends on SetLanguageDescription
' having run first. Every text is looked up by its exact key string, so any language file loaded
' here must contain the keys used below.
Imports System.IO
Imports System.Resources

Module Beschriftungen

    ''' <summary>
    ''' Path of the active language file, shared by both methods: SetLanguageDescription writes it
    ''' and Msg only reads it. It stays empty until SetLanguageDescription has run.
    ''' </summary>
    Private resxFile As String = ""

    ''' <summary>
    ''' Resolves the language file, exits the program if the file is missing, and otherwise copies
    ''' the translated texts into the controls of every form listed below. Forms are reached through
    ''' their default instances, so the texts end up on exactly those instances. A form created
    ''' separately with New would keep its designer texts.
    ''' </summary>
    Public Sub SetLanguageDescription()
        ' Writes start and end markers around the run. The end marker is also written when
        ' CheckFile rejects the file, but not when the program stops because the file is missing.
        frmMain.WriteLogFile("SetLanguageDescription [START]")

        ' GetValue returns Nothing when the key or the value does not exist, which here means no
        ' language has been chosen yet.
        If My.Computer.Registry.GetValue(RegpathHKCU & "Language", "LanguageID", Nothing) = Nothing Then
            'LanguageID ist noch nicht gesetzt. Deutsch ist Standardmässig eingestellt.
            resxFile = Application.StartupPath & "\Language_deu.resx"
            ' Only this default branch ticks the German menu item. When a language is stored, no
            ' menu check is set here.
            frmMain.DeutschToolStripMenuItem.Checked = True

        Else
            'ResX Datei wird gesucht und hinzugefügt
            resxFile = Application.StartupPath & My.Computer.Registry.GetValue(RegpathHKCU & "Language", "LanguageID", Nothing)

        End If

        ' A missing file is fatal. All texts depend on it, and Msg would fail later when it opens
        ' the same path.
        If Not File.Exists(resxFile) Then
            MsgBox("Die Sprachdateien wurden nicht gefunden." & vbNewLine & "Bitte wenden Sie sich an den Support.", vbCritical)
            ' Application.Exit only asks the message loops to close and then returns. The End on
            ' the next line stops the process at once, so none of the code below runs without a
            ' language file.
            Application.Exit()
            End
        End If

        ' The labels are only set when CheckFile returns True. Otherwise every control keeps its
        ' current text, and the sub goes straight to its end log entry.
        If CheckFile(resxFile) = True Then

            frmMain.WriteLogFile("Lade ResX-Datei: " & resxFile)

            ' The resource set reads the whole file once. Using disposes it after the last lookup,
            ' so nothing stays open while the program runs.
            Using rs As ResXResourceSet = New ResXResourceSet(resxFile)

                ' MainForm setzen
                frmMain.grpDatabases.Text = rs.GetString("AUSWAHL DER DATENBANK")
                frmMain.rbtMaxxDB.Text = rs.GetString("MAXX DB")
                frmMain.rbtPDM.Text = rs.GetString("PDM")
                frmMain.rbtOhneDB.Text = rs.GetString("OHNE DB")
                frmMain.grpAddins.Text = rs.GetString("ZUSATZANWENDUNGEN")
                ' MenuStrip setzen
                frmMain.DateiToolStripMenuItem.Text = rs.GetString("DATEI")
                frmMain.SOLIDWORKSBeendenToolStripMenuItem.Text = rs.GetString("SOLIDWORKS BEENDEN")
                frmMain.ExplorerNeuStartenToolStripMenuItem.Text = rs.GetString("_EXPLORER.EXE NEU STARTEN")
                frmMain.OptionenExportierenToolStripMenuItem.Text = rs.GetString("OPTIONEN EXPORTIEREN")
                frmMain.OptionenImportierenToolStripMenuItem.Text = rs.GetString("OPTIONEN IMPORTIEREN")
                frmMain.BeendenToolStripMenuItem.Text = rs.GetString("BEENDEN")
                frmMain.ExtrasToolStripMenuItem.Text = rs.GetString("EXTRAS")
                frmMain.ProfilUmbenennenToolStripMenuItem.Text = rs.GetString("PROFIL UMBENENNEN")
                frmMain.ProfilZurückbenennenToolStripMenuItem.Text = rs.GetString("PROFIL ZURÜCKBENENNEN")
                frmMain.ProfilExportierenToolStripMenuItem.Text = rs.GetString("PROFIL EXPORTIEREN")
                frmMain.ProfilImportierenToolStripMenuItem.Text = rs.GetString("PROFIL IMPORTIEREN")
                frmMain.ProfileLöschenToolStripMenuItem.Text = rs.GetString("PROFIL LÖSCHEN")
                ' Both mouse menu items read the same key, so they always show identical text.
                frmMain.MausLinksToolStripMenuItem.Text = rs.GetString("RECHTE MAUSTASTE TAUSCHEN")
                frmMain.MausRechtsToolStripMenuItem.Text = rs.GetString("RECHTE MAUSTASTE TAUSCHEN")
                frmMain.DebugmodusToolStripMenuItem.Text = rs.GetString("DEBUG-MODUS EINSCHALTEN")
                frmMain.EinstellungenToolStripMenuItem.Text = rs.GetString("EINSTELLUNGEN")
                frmMain.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Text = rs.GetString("START TOOL BEI SOLIDWORKS START OFFEN LASSEN")
                frmMain.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Text = rs.GetString("ZULETZT VERWENDETE DOKUMENTE BEIBEHALTEN")
                frmMain.MaterialfavoritenBeibehaltenToolStripMenuItem.Text = rs.GetString("MATERIALFAVORITEN BEIBEHALTEN")
                frmMain.MaxxDBJedesmalAktivierenToolStripMenuItem.Text = rs.GetString("TOOL BEI SOLIDWORKS-START AKTIVIEREN")
                frmMain.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Text = rs.GetString("BOHRUNGSASSISTENT AUSWAHL BEIBEHALTEN")
                frmMain.OptionenToolStripMenuItem.Text = rs.GetString("OPTIONEN")
                frmMain.AnsichtToolStripMenuItem.Text = rs.GetString("ANSICHT")
                frmMain.ZusatzanwendungenToolStripMenuItem1.Text = rs.GetString("ZUSATZANWENDUNGEN")
                frmMain.SpracheToolStripMenuItem.Text = rs.GetString("SPRACHE")
                frmMain.DeutschToolStripMenuItem.Text = rs.GetString("DEUTSCH")
                frmMain.EnglischToolStripMenuItem.Text = rs.GetString("ENGLISCH")
                frmMain.DiensteStripMenuItem.Text = rs.GetString("DIENSTE")
                frmMain.TorlalioToolStripMenuItem.Text = rs.GetString("TORLALIO GMBH")
                frmMain.MyTorlalioTicketsystemToolStripMenuItem.Text = rs.GetString("MY.TORLALIO TICKETSYSTEM")
                frmMain.TorlalioHomepageToolStripMenuItem.Text = rs.GetString("TORLALIO HOMEPAGE")
                frmMain.InfoToolStripMenuItem.Text = rs.GetString("INFO")
                frmMain.AutomatischAufUpdatesPrüfenToolStripMenuItem.Text = rs.GetString("AUTOMATISCH AUF UPDATES PRÜFEN")
                frmMain.AufUpdatePrüfenToolStripMenuItem.Text = rs.GetString("AUF UPDATE PRÜFEN")
                frmMain.ReleasenotesÖffnenToolStripMenuItem.Text = rs.GetString("RELEASENOTES ÖFFNEN")
                frmMain.HilfeToolStripMenuItem.Text = rs.GetString("HILFE")
                frmMain.VersionshinweisToolStripMenuItem.Text = rs.GetString("VERSIONSHINWEIS")
                frmMain.LizenzinformationenAdminToolStripMenuItem.Text = rs.GetString("LIZENZINFORMATIONEN")
                ' The tab pages use the same keys as the matching group boxes and option pages.
                ' One entry in the language file therefore renames the tab, the main window group
                ' and the option page together.
                frmMain.TP_DATENBANKENZURUECKSETZEN.Text = rs.GetString("DATENBANKEN ZURÜCKSETZEN")
                frmMain.TP_ORDNERZURUECKSETZEN.Text = rs.GetString("ORDNER ZURÜCKSETZEN")
                frmMain.TP_PROGRAMME.Text = rs.GetString("ANWENDUNGEN")
                frmMain.grpResetDatabases.Text = rs.GetString("DATENBANKEN ZURÜCKSETZEN")


                ' Optionsfenster: Allgemein setzen
                Opt_Allgemein.grpAllgemein.Text = rs.GetString("ALLGEMEIN")
                ' The same key can be reused on several forms. Renaming a key here means changing
                ' it in every language file and at every other call that uses it.
                Opt_Allgemein.rbtUpdateOnline.Text = rs.GetString("UPDATES GEÖFFNET AUCHECKEN")
                Opt_Allgemein.rbtUpdateOffline.Text = rs.GetString("UPDATES VON UPDATEPFAD AUCHECKEN")
                Opt_Allgemein.lblUpdateOfflinePath.Text = rs.GetString("UPDATEPFAD:")
                Opt_Allgemein.lblOptionsRefile.Text = rs.GetString("REGFILE BEI ÄNDERUNG ANPASSEN")
                ' Optionsfenster: Datenbanken setzen
                Opt_Datenbanken.grpDatabases.Text = rs.GetString("AUSWAHL DER DATENBANK")
                Opt_Datenbanken.chkPDM.Text = rs.GetString("PDM")
                Opt_Datenbanken.chkMaxxDB.Text = rs.GetString("MAXX DB")
                ' Keys do not have to be short identifiers. This whole sentence is the key, and
                ' the lookup only succeeds if the language file has exactly this text as an entry
                ' name.
                Opt_Datenbanken.lblMaxxDBInfo.Text = rs.GetString("Hier sind alle Lizenzen eingetragen. Diese können unter Einstellungen hinzugefügt, entfernt und editiert werden.")
                ' Optionsfenster: MaxxDB Optionen
                frmMaxxDBAdd.Text = rs.GetString("MAXXDB-Datenbank")
                frmMaxxDBAdd.lblName.Text = rs.GetString("Name:")
                frmMaxxDBAdd.lblPath.Text = rs.GetString("Path:")
                frmMaxxDBAdd.lblOdbc.Text = rs.GetString("Odbc:")
                frmMaxxDBAdd.lblDbtype.Text = rs.GetString("Datenbank:")
                frmMaxxDBAdd.lblSQLUser.Text = rs.GetString("SQL User:")
                frmMaxxDBAdd.lblSQLPass.Text = rs.GetString("SQL Pass:")
                frmMaxxDBAdd.lblLicstring.Text = rs.GetString("Licstring:")
                frmMaxxDBAdd.btnSave.Text = rs.GetString("Speichern")
                frmMaxxDBAdd.btnCancel.Text = rs.GetString("Abbrechen")

                ' Optionsfenster: MaxxDB Optionen
                Opt_MaxxDBParameter.grpMaxxDB_Def.Text = rs.GetString("MAXXDB-PARAMETER")

                ' Optionsfenster: Profilzuordnung
                Opt_Profilzuordnung.grpProfilzuordnung.Text = rs.GetString("PROFILZUORDNUNG")

                ' Optionsfenster: SW Versionen
                Opt_Versionen.chkRegprofile.Text = rs.GetString("REGISTRYPROFILE AKTIVIEREN")
                Opt_Versionen.grpSolidworksVersions.Text = rs.GetString("SOLIDWORKS VERSIONEN")

                ' Optionsfenster: Zusatzanwendungen setzen
                Opt_Zusatzanwendungen.grpZusatzanwendungen_Def.Text = rs.GetString("Programm zuordnen")
                ' Optionsfenster: Datenbanken zurücksetzen setzen
                Opt_DatenbankenZuruecksetzen.grpResetDatabases.Text = rs.GetString("DATENBANKEN ZURÜCKSETZEN")
                'SWXRegprofile
                Opt_SWX_Regprofile.grpProfile_Def.Text = rs.GetString("REGISTRY PROFILE")

                'SWXZusatzprogramme
                Opt_Zusatzprogramme.grpZusatzprogramme.Text = rs.GetString("ZUSATZPROGRAMME")
                'SWX Add-Ins (DB Zuordnung)
                frmSWXAddInsAssignmentAdd.btnCANCEL.Text = rs.GetString("Abbrechen")
                frmSWXAddInsAssignmentAdd.lbl_Datenbank.Text = rs.GetString("Datenbank:")
                frmSWXAddInsAssignmentAdd.GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Text = rs.GetString("ZUSATZANWENDUNGEN")
                frmSWXAddInsAssignmentAdd.Text = rs.GetString("Programm zuordnen")

                'Ordner zurücksetzen
                Opt_OrdnerZuruecksetzen.grpResetFolder.Text = rs.GetString("ORDNER ZURÜCKSETZEN")
                ' The main window's folder group reuses the option page's key, so both show the
                ' same caption.
                frmMain.grpResetFolder.Text = rs.GetString("ORDNER ZURÜCKSETZEN")
                frmFolderResetAdd.Text = rs.GetString("Ordner zurücksetzen")
                frmFolderResetAdd.btnCancel.Text = rs.GetString("Abbrechen")
                frmFolderResetAdd.lblName.Text = rs.GetString("Name:")
                frmFolderResetAdd.lblPathSource.Text = rs.GetString("Ordnerpfad (von):")
                frmFolderResetAdd.lblPathTarget.Text = rs.GetString("Ordnerpfad (zu):")
                ' The check box caption is a whole sentence key and must match the entry in the
                ' language file character for character.
                frmFolderResetAdd.chkDifference.Text = rs.GetString("Dateien nur kopieren, wenn Quelldatei neuer ist")

                'Datenbanken zurücksetzen
                frmDatabasesResetAdd.Text = rs.GetString("Datenbank zuordnen")
                frmDatabasesResetAdd.btnCancel.Text = rs.GetString("Abbrechen")
                frmDatabasesResetAdd.lblDatabase.Text = rs.GetString("Datenbank:")
                frmDatabasesResetAdd.lblName.Text = rs.GetString("Name:")
                frmDatabasesResetAdd.lblSQLServerService.Text = rs.GetString("SQL Server Service:")
                frmDatabasesResetAdd.lblSQLServerAgentService.Text = rs.GetString("SQL Server Agent Service:")
                frmDatabasesResetAdd.lblSQLServerDataPath.Text = rs.GetString("SQL Server Datenpfad:")
                frmDatabasesResetAdd.lblSQLServerDataSourcePath.Text = rs.GetString("SQL Server Quelldatenpfad:")
                frmDatabasesResetAdd.lblDataPath.Text = rs.GetString("Datenpfad:")
                frmDatabasesResetAdd.lblDataSourcePath.Text = rs.GetString("Quelldatenpfad:")

                'Einstellungsfenster: SW Version 1
                Opt_SWX_Ver1.lblPathSolidworks.Text = rs.GetString("SOLIDWORKS-PFAD:")
                Opt_SWX_Ver1.lblPathToolboxPDM.Text = rs.GetString("TOOLBOX PDM PFAD:")
                Opt_SWX_Ver1.lblPathToolboxOhneDB.Text = rs.GetString("TOOLBOX PFAD:")
                Opt_SWX_Ver1.lblPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei:")
                Opt_SWX_Ver1.chkPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei auswählen:")
                Opt_SWX_Ver1.chkRegNotDelete.Text = rs.GetString("CALDAREX_PLM-Registry Einträge NICHT löschen")
                Opt_SWX_Ver1.lblPathComposer.Text = rs.GetString("Pfad SOLIDWORKS COM-Composer Shutdown:")

                'Einstellungsfenster: SW Version 2
                Opt_SWX_Ver2.lblPathSolidworks.Text = rs.GetString("SOLIDWORKS-PFAD:")
                Opt_SWX_Ver2.lblPathToolboxPDM.Text = rs.GetString("TOOLBOX PDM PFAD:")
                Opt_SWX_Ver2.lblPathToolboxOhneDB.Text = rs.GetString("TOOLBOX PFAD:")
                Opt_SWX_Ver2.lblPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei:")
                Opt_SWX_Ver2.chkPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei auswählen:")
                Opt_SWX_Ver2.chkRegNotDelete.Text = rs.GetString("CALDAREX_PLM-Registry Einträge NICHT löschen")
                Opt_SWX_Ver2.lblPathComposer.Text = rs.GetString("Pfad SOLIDWORKS COM-Composer Shutdown:")

                'Einstellungsfenster: SW Version 3
                Opt_SWX_Ver3.lblPathSolidworks.Text = rs.GetString("SOLIDWORKS-PFAD:")
                Opt_SWX_Ver3.lblPathToolboxPDM.Text = rs.GetString("TOOLBOX PDM PFAD:")
                Opt_SWX_Ver3.lblPathToolboxOhneDB.Text = rs.GetString("TOOLBOX PFAD:")
                Opt_SWX_Ver3.lblPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei:")
                Opt_SWX_Ver3.chkPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei auswählen:")
                Opt_SWX_Ver3.chkRegNotDelete.Text = rs.GetString("CALDAREX_PLM-Registry Einträge NICHT löschen")
                Opt_SWX_Ver3.lblPathComposer.Text = rs.GetString("Pfad SOLIDWORKS COM-Composer Shutdown:")

                'Einstellungsfenster: SW Version 4
                Opt_SWX_Ver4.lblPathSolidworks.Text = rs.GetString("SOLIDWORKS-PFAD:")
                Opt_SWX_Ver4.lblPathToolboxPDM.Text = rs.GetString("TOOLBOX PDM PFAD:")
                Opt_SWX_Ver4.lblPathToolboxOhneDB.Text = rs.GetString("TOOLBOX PFAD:")
                Opt_SWX_Ver4.lblPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei:")
                Opt_SWX_Ver4.chkPathRegfile.Text = rs.GetString("Pfad CALDAREX_PLM Registry Datei auswählen:")
                Opt_SWX_Ver4.chkRegNotDelete.Text = rs.GetString("CALDAREX_PLM-Registry Einträge NICHT löschen")
                Opt_SWX_Ver4.lblPathComposer.Text = rs.GetString("Pfad SOLIDWORKS COM-Composer Shutdown:")

                'Optionsfenster Elemente setzen
                frmOptions.btnSave.Text = rs.GetString("Speichern")
                frmOptions.btnCancel.Text = rs.GetString("Abbrechen")

                ' RegprofileAdd Elemente setzen
                frmSWXRegProfilesAdd.lblName.Text = rs.GetString("Name:")
                frmSWXRegProfilesAdd.lblSolidworksVersion.Text = rs.GetString("SOLIDWORKS-VERSION:")
                frmSWXRegProfilesAdd.lblPathRegprofil.Text = rs.GetString("Pfad Regprofil:")
                frmSWXRegProfilesAdd.chkDeleteProfile.Text = rs.GetString("Profil nicht löschen")
                frmSWXRegProfilesAdd.chkRegToolbox.Text = rs.GetString("Toolbox registrieren")
                frmSWXRegProfilesAdd.btnCancel.Text = rs.GetString("Abbrechen")

                'Regprofileassignmentadd
                frmSWXRegProfileAssignmentAdd.lblDatabase.Text = rs.GetString("Datenbank:")
                frmSWXRegProfileAssignmentAdd.lblProfile.Text = rs.GetString("Regprofil:")
                frmSWXRegProfileAssignmentAdd.btnCancel.Text = rs.GetString("Abbrechen")

                ' Update-Fenster: Programmupdatemsg
                Programmupdatemsg.lblReleasenotes.Text = rs.GetString("RELEASENOTES ÖFFNEN")
                Programmupdatemsg.btnYes.Text = rs.GetString("JA")
                Programmupdatemsg.btnNo.Text = rs.GetString("NEIN")


                ' AddIns
                Opt_Addins.grpAddIns.Text = rs.GetString("Zusatzprogramme")


                ' Kontextmenüs setzen
                Opt_MaxxDBParameter.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
                Opt_DatenbankenZuruecksetzen.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
                Opt_OrdnerZuruecksetzen.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
                Opt_Profilzuordnung.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
                Opt_Zusatzanwendungen.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
                Opt_Zusatzprogramme.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
                Opt_SWX_Regprofile.ContextMenuStrip1.Items(0).Text = rs.GetString("HINZUFÜGEN")
            End Using
        End If

        ' This point is reached whether or not CheckFile accepted the file.
        frmMain.WriteLogFile("SetLanguageDescription [ENDE]")
    End Sub

    ''' <summary>
    ''' Returns the text stored under MsgID in the current language file. It has no return type, so
    ''' callers receive it as Object. It relies on resxFile having been set by
    ''' SetLanguageDescription, because an empty path cannot be opened.
    ''' </summary>
    Function Msg(MsgID As String)
        Dim ReturnMsg As String = ""

        ' Each call opens and parses the whole file again, then disposes it. Nothing is cached
        ' between calls, so a changed resxFile takes effect on the next call.
        Using rs As ResXResourceSet = New ResXResourceSet(resxFile)

            ' An ID that is not in the file yields Nothing. This value replaces the empty default
            ' above, so callers get Nothing rather than an empty string.
            ReturnMsg = rs.GetString(MsgID)

        End Using
        ' Returning after the Using block is fine, because the string has already been copied out
        ' before the resource set is disposed.
        Return ReturnMsg

    End Function

End Module
