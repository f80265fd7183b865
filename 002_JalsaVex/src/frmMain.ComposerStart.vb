' Launches the document manager chosen by a version button and handles the menu-driven settings
' and database-reset UI of frmMain. ComposerStart runs strictly in order: it picks the executable
' by year, stops if it is missing, optionally ends pdmApp, and backs up HKCU\Software\SolidWorks.
' It then exports each profile setting to a temp .reg file, applies the selected registry profile,
' restores the backups, starts the process and saves settings. The fields sessionSettings,
' ComposerVersion, composerPath and WindowsPos are shared state. The database-reset region builds
' one check box per reset entry and passes the checked names one by one to frmProgress.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Start Composer und RegistryImports vor dem Start durchführen"
    Private Sub ComposerStart(Instance As Integer)
        'Version festlegen
        ComposerVersion = sessionSettings.swxInstances(Instance).ComposerVersion

        'Pfad für Composer festlegen
        If sessionSettings.swxInstances(Instance).Jahr <= 2014 Then
            ' The year picks the executable: an instance with Jahr 2014 or earlier gets
            ' swDocMgr.exe, and 2015 or later gets FxDocMgr.exe. ComposerPath is joined with a
            ' backslash, so it must not end in one.
            composerPath = ChangeEnvVar(sessionSettings.swxInstances(Instance).ComposerPath + "\swDocMgr.exe")
        Else
            composerPath = ChangeEnvVar(sessionSettings.swxInstances(Instance).ComposerPath + "\FxDocMgr.exe")
        End If

        'Start Programm Composer
        WriteLogFile("----------> Start Composer " + ComposerVersion + " exe <----------")

        'Program ausführen
        If CheckFile(composerPath) = True Then
            WriteLogFile("Composer found: " + composerPath)
        Else
            ' A missing executable ends the method here, before any process is ended or any
            ' registry key is exported, deleted or imported, and before SaveSettings runs.
            MsgBox(SOLIDWORKSVersion + " " & Beschriftungen.Msg("74"), vbOKOnly)
            WriteLogFile("Composer not found (" & composerPath & ")")
            Exit Sub
        End If


        'Ist die PDMProfil Exe gestartet? Wenn ja beenden
        If Process.GetProcessesByName("pdmApp").Length > 0 Then
            WriteLogFile("PDM Profil running")
            ' Declining only logs the choice. The start continues with pdmApp still running,
            ' unlike the database reset, which aborts when the user declines.
            If MsgBox(Beschriftungen.Msg("81"), vbYesNo) = vbYes Then
                WriteLogFile("Prozess beendet")
                Call ProzessBeenden("pdmApp", "PDM Profil")
            Else
                WriteLogFile("pdmApp wird nich beendet")
            End If
        Else
            WriteLogFile("PDM Profile is not running")
        End If

        'Windows TEMP-Ordner
        Dim winUsrPath As String = windowsTemp + "\CaldarexUserSettingBackup.reg"
        ' The same relative path is exported below with the HKEY_CURRENT_USER prefix and later
        ' deleted and re-imported under CurrentUser, so both uses must name the same key.
        Dim winUsrSubkey As String = "Software\SolidWorks"

        ' The backup file exists only when this checkbox is set. The delete-and-import step
        ' further down checks the same box, so the whole tree is never deleted without a fresh
        ' export.
        If Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True Then Call RegistryExport("HKEY_CURRENT_USER\" & winUsrSubkey, winUsrPath)

        'CaldarexApps Position festlegen
        If My.Computer.Registry.GetValue(RegpathHKCU, "WindowsPos", Nothing) IsNot Nothing Then WindowsPos = My.Computer.Registry.GetValue(RegpathHKCU, "WindowsPos", Nothing)

        'Registry exportieren (Advanced Mode)
        Dim UsrSubkey As String = Nothing

        ' The key is opened read-only. If Software\SolidWorks does not exist, the result is
        ' Nothing, no per-subkey file is written and UsrSubkey stays Nothing.
        Dim registryKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks", False)

        If Not registryKey Is Nothing Then
            Dim registrySubkeyNames() As String = registryKey.GetSubKeyNames()

            For Each registrySubkeyName As String In registrySubkeyNames
                ' Only subkeys that hold a WindowsPos value under General\<name>\GeneralSetting1
                ' are exported, each into its own file. UsrSubkey keeps only the last matching
                ' file, so the import below restores only that one.
                If Not My.Computer.Registry.GetValue(registryKey.ToString + "\General\" + registrySubkeyName + "\GeneralSetting1", "WindowsPos", Nothing) Is Nothing Then
                    ' Example: ComposerVersion "2020" and subkey "A" give
                    ' windowsTemp\CaldarexUserSettingBackup_2020_A.reg.
                    UsrSubkey = windowsTemp + "\CaldarexUserSettingBackup_" + ComposerVersion + "_" + registrySubkeyName + ".reg"

                    'Schreiben
                    RegistryExport(registryKey.ToString + "\General\" + registrySubkeyName + "\GeneralSetting1", UsrSubkey)
                    WriteLogFile("Registry Export Path " + UsrSubkey + " complete")
                End If
            Next
        End If

        'Registry speichern (selbst definierte Composer-Registry-Exports)
        If Profilfeld.SelectedIndex > 0 Then Call VersRegProfilComposer(ComposerVersion, Profilfeld)

        'Registry (WindowsPos) importieren und Temporäre Datei löschen.
        If Me.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True Then

            'Registry der User löschen
            If My.Computer.Registry.CurrentUser.OpenSubKey(winUsrSubkey, False) IsNot Nothing Then My.Computer.Registry.CurrentUser.DeleteSubKeyTree(winUsrSubkey)

            'Importieren
            Call RegistryImport(winUsrPath)
            ' The temp backup is removed only after its import, so the next start never re-imports
            ' a stale file.
            If IO.File.Exists(winUsrPath) Then My.Computer.FileSystem.DeleteFile(winUsrPath)

        End If

        'Registry importieren Advanced Mode
        Try
            ' Any exception from the import, the log or the delete is caught and ignored,
            ' including when no subkey matched and UsrSubkey is still Nothing, so the executable
            ' is still launched.
            Call RegistryImport(UsrSubkey)
            WriteLogFile("Registry Import from Path " + UsrSubkey + " complete")
            If IO.File.Exists(UsrSubkey) Then My.Computer.FileSystem.DeleteFile(UsrSubkey)
        Catch ex As Exception

        End Try

        'Composer starten
        Dim Prog As New Process

        WriteLogFile("Composer starting")

        Try
            ' Only FileName is set and the process is not awaited. ComposerStart continues to
            ' SaveSettings as soon as Start returns, and a failed start is only logged.
            Prog.StartInfo.FileName = composerPath
            Prog.Start()

            WriteLogFile("Composer started")

        Catch ex As Exception
            WriteLogFile("Error open Composer Exe: " + ex.ToString())
        End Try

        WriteLogFile("---------------------------------------------")


        'Beenden
        Call SaveSettings()
        ' SaveSettings runs whether or not the process started; only the missing-executable branch
        ' above skips it.
        WriteLogFile("Program ended")
    End Sub
#End Region
#Region "Statusleiste"
    Private Sub B_Composer_Ver1_MouseHover(sender As Object, e As EventArgs) Handles btnComposerVers1.MouseHover
        ' Button N shows the year of swxInstances(N-1), so the four hover handlers read indices 0
        ' to 3, and text 46 is prefixed directly with no separator.
        StripStatusLabel1.Text = Beschriftungen.Msg("46") & "Composer " & sessionSettings.swxInstances(0).Jahr
    End Sub

    Private Sub B_Composer_Ver2_MouseHover(sender As Object, e As EventArgs) Handles btnComposerVers2.MouseHover
        StripStatusLabel1.Text = Beschriftungen.Msg("46") & "Composer " & sessionSettings.swxInstances(1).Jahr
    End Sub

    Private Sub B_Composer_Ver3_MouseHover(sender As Object, e As EventArgs) Handles btnComposerVers3.MouseHover
        StripStatusLabel1.Text = Beschriftungen.Msg("46") & "Composer " & sessionSettings.swxInstances(2).Jahr
    End Sub

    Private Sub B_Composer_Ver4_MouseHover(sender As Object, e As EventArgs) Handles btnComposerVers4.MouseHover
        StripStatusLabel1.Text = Beschriftungen.Msg("46") & "Composer " & sessionSettings.swxInstances(3).Jahr
    End Sub

    Private Sub B_Composer_Ver1_MouseLeave(sender As Object, e As EventArgs) Handles btnComposerVers1.MouseLeave
        ' Each MouseLeave handler empties the status label, so a hover message never outlives the
        ' pointer leaving its control.
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub B_Composer_Ver2_MouseLeave(sender As Object, e As EventArgs) Handles btnComposerVers2.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub B_Composer_Ver3_MouseLeave(sender As Object, e As EventArgs) Handles btnComposerVers3.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub B_Composer_Ver4_MouseLeave(sender As Object, e As EventArgs) Handles btnComposerVers4.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub CB_ComposerProfil_Ver1_MouseHover(sender As Object, e As EventArgs) Handles cboRegComposerVers1.MouseHover
        ' All four profile combo boxes show the same text 82, whatever version they belong to.
        StripStatusLabel1.Text = Beschriftungen.Msg("82")
    End Sub

    Private Sub CB_ComposerProfil_Ver2_MouseHover(sender As Object, e As EventArgs) Handles cboRegComposerVers2.MouseHover
        StripStatusLabel1.Text = Beschriftungen.Msg("82")
    End Sub

    Private Sub CB_ComposerProfil_Ver3_MouseHover(sender As Object, e As EventArgs) Handles cboRegComposerVers3.MouseHover
        StripStatusLabel1.Text = Beschriftungen.Msg("82")
    End Sub

    Private Sub CB_ComposerProfil_Ver4_MouseHover(sender As Object, e As EventArgs) Handles cboRegComposerVers4.MouseHover
        StripStatusLabel1.Text = Beschriftungen.Msg("82")
    End Sub

    Private Sub CB_ComposerProfil_Ver1_MouseLeave(sender As Object, e As EventArgs) Handles cboRegComposerVers1.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub CB_ComposerProfil_Ver2_MouseLeave(sender As Object, e As EventArgs) Handles cboRegComposerVers2.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub CB_ComposerProfil_Ver3_MouseLeave(sender As Object, e As EventArgs) Handles cboRegComposerVers3.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub CB_ComposerProfil_Ver4_MouseLeave(sender As Object, e As EventArgs) Handles cboRegComposerVers4.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub
#End Region

#Region "Einstellungen"
    Private Sub MaxxDBJedesmalAktivierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MaxxDBJedesmalAktivierenToolStripMenuItem.Click
        If Me.MaxxDBJedesmalAktivierenToolStripMenuItem.Checked = True Then
            ' Checked writes "True" and unchecked "False" where LoadLastSettings reads it. The log
            ' shows 1 or 0 instead of the stored value.
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, "MaxxDBJedesmalAktivieren", "True")
            WriteLogFile(Me.MaxxDBJedesmalAktivierenToolStripMenuItem.Text & " = 1")
        Else
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, "MaxxDBJedesmalAktivieren", "False")
            WriteLogFile(Me.MaxxDBJedesmalAktivierenToolStripMenuItem.Text & " = 0")
        End If
    End Sub
#End Region

#Region "Datenbanken zurücksetzen"
    ''' <summary>
    ''' One check box per database-reset entry, then the button that resets the checked ones.
    ''' frmProgress.DatenbankZurücksetzen finds the entry by the box text, so both expand the Name
    ''' the same way.
    ''' </summary>
    Private Sub LoadDatabaseResetSettings()
        ' Clearing first lets the method be called again without duplicating boxes. The button is
        ' added after the loop, so it always sits after the last box in the flow panel.
        FLP_DatenbankenZuruecksetzen_CONTROLS.Controls.Clear()
        For i As Integer = 0 To sessionSettings.DatabaseResetInstances.Count - 1
            Dim chk As System.Windows.Forms.CheckBox = New CheckBox
            With chk
                .AutoSize = True
                .Margin = New Padding(0, 0, 3, 3)
                ' The box text is the only link back to the entry: the click handler collects
                ' these texts and unchecks boxes by comparing them.
                .Text = ChangeEnvVar(sessionSettings.DatabaseResetInstances.Item(i).Name)
            End With
            FLP_DatenbankenZuruecksetzen_CONTROLS.Controls.Add(chk)
        Next

        'Button zum Zurücksetzen
        Dim btn As System.Windows.Forms.Button = New Button
        ' The hover and leave handlers attached here have empty bodies, so hovering over the
        ' button leaves the status label unchanged.
        AddHandler btn.Click, AddressOf DatenbankenZuruecksetzenbutton_click
        AddHandler btn.MouseHover, AddressOf DatenbankenZuruecksetzenbutton_MouseHover
        AddHandler btn.MouseLeave, AddressOf DatenbankenZuruecksetzenbutton_MouseLeave
        btn.AutoSize = True
        btn.Text = Msg("DATENBANKEN ZURÜCKSETZEN")
        FLP_DatenbankenZuruecksetzen_CONTROLS.Controls.Add(btn)
    End Sub

    Private Sub DatenbankenZuruecksetzenbutton_click(sender As Object, e As EventArgs)
        Dim anzahlZurueckgesetzt As Integer = 0
        Dim ausgewaehlteDatenbanken As New List(Of String)
        Dim anzahlAusgewaehlt As Integer = 0

        'Läuft das Programm? Wenn ja beenden
        If Process.GetProcessesByName("DatenbankApp").Length > 0 Then
            ' Declining exits without resetting anything. Accepting calls ProzessBeenden and then
            ' continues to the selection check.
            If MsgBox("Das Programm läuft noch. Soll es beendet werden?", vbYesNo) = vbYes Then
                WriteLogFile("Prozess beendet")
                Call ProzessBeenden("DatenbankApp", "Datenbank Programm")
            Else
                Exit Sub
            End If
        Else
            WriteLogFile("Datenbank Programm is not running")
        End If

        Dim datenbankListe As String

        ' OfType(Of CheckBox) skips the reset button the panel also holds, so only the generated
        ' boxes are counted.
        For Each datenbankCheckBox As CheckBox In FLP_DatenbankenZuruecksetzen_CONTROLS.Controls.OfType(Of CheckBox)()
            If datenbankCheckBox.Checked Then
                ausgewaehlteDatenbanken.Add(datenbankCheckBox.Text)
                anzahlAusgewaehlt += 1
            End If
        Next

        If ausgewaehlteDatenbanken.Count = 0 Then
            MsgBox("Keine Datenbank ausgewählt.", vbCritical)
            Exit Sub
        End If

        ' The joined list feeds both the confirmation text and each frmProgress call. For example,
        ' checking "A" and "B" gives "A, B".
        datenbankListe = String.Join(", ", ausgewaehlteDatenbanken)

        If MsgBox("Folgende Datenbanken zurücksetzen: " + datenbankListe + "?", vbYesNo) = vbYes Then
            For Each datenbank As String In ausgewaehlteDatenbanken
                anzahlZurueckgesetzt += 1
                ' Calls run one at a time in box order with a running position and the total. For
                ' "A" and "B", the calls are ("A", 1, 2) and then ("B", 2, 2).
                My.Forms.frmProgress.DatenbankZurücksetzen(datenbank, anzahlZurueckgesetzt, anzahlAusgewaehlt, "SQLRestore", datenbankListe, 1)

                For Each datenbankCheckBox As CheckBox In FLP_DatenbankenZuruecksetzen_CONTROLS.Controls.OfType(Of CheckBox)()
                    ' Boxes are matched by text, so two entries whose names expand to the same
                    ' text are both unchecked after the first of them is reset.
                    If datenbankCheckBox.Text = datenbank Then
                        datenbankCheckBox.Checked = False
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub DatenbankenZuruecksetzenbutton_MouseHover(sender As Object, e As EventArgs)
    End Sub

    Private Sub DatenbankenZuruecksetzenbutton_MouseLeave(sender As Object, e As EventArgs)
    End Sub

    Private Sub DatenbankZurücksetzenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatenbankZurücksetzenToolStripMenuItem.Click
        ' The first open supplies the key whose values are enumerated; the second open below only
        ' tests that the key exists before GetValueNames is used.
        Dim datenbankKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath + "\Datenbanken")
        Dim anzahlDatenbanken As Integer = 0

        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath + "\Datenbanken", False) IsNot Nothing Then
            For Each valueName As String In datenbankKey.GetValueNames()
                ' Contains is case-sensitive. For value names "Datenbank1", "Datenbank2" and
                ' "Pfad", the count is 2.
                If valueName.Contains("Datenbank") Then
                    anzahlDatenbanken += 1
                End If
            Next
        End If

        ' With no matching value, or no key at all, the click does nothing; otherwise
        ' frmDatabasesSave opens modally and blocks the main form until it closes.
        If anzahlDatenbanken >= 1 Then
            My.Forms.frmDatabasesSave.ShowDialog()
        End If
    End Sub
#End Region


End Class
