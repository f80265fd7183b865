' Prepares the current user's SOLIDWORKS registry for one configured instance and then launches
' that instance's executable. SolidworksStart reads the version, paths and language of the chosen
' sessionSettings entry, checks that the executable exists and offers to end a copy that is
' already running. It then copies selected HKCU values into in-memory lists, or into a temporary
' .reg file for the hole-wizard key. Next it may delete and re-import the version's registry tree,
' apply the profile, and write the copied values back. Because of this, the copies must be taken
' before the delete and restored after the import. Last, it writes toolbox, unit and intro keys,
' starts the process and saves the settings.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Instance indexes sessionSettings.swxInstances, and every instance-specific value below is
    ''' read from that entry.
    ''' </summary>
    Private Sub SolidworksStart(ByVal Instance As Integer)
        'SOLIDWORKS 
        WriteLogFile("Starte SOLIDWORKS Version " & sessionSettings.swxInstances(Instance).Version & "")

        ' SOLIDWORKSVersion becomes the version segment of every registry path built below, such
        ' as Software\SolidWorks\<version>\Recent File List, and the same value also names the
        ' temporary .reg file.
        SOLIDWORKSVersion = sessionSettings.swxInstances(Instance).Version
        SOLIDWORKSJahr = sessionSettings.swxInstances(Instance).Jahr

        ' The file name is appended directly to Path, so the configured Path must end with a
        ' separator; a Path of C:\SW\ gives C:\SW\SLDWORKS.exe before ChangeEnvVar is applied.
        solidworksPath = ChangeEnvVar(sessionSettings.swxInstances(Instance).Path & "SLDWORKS.exe")
        toolboxMaxxDB = ChangeEnvVar(sessionSettings.swxInstances(Instance).ToolboxPathMaxxDB)
        toolboxEPDM = ChangeEnvVar(sessionSettings.swxInstances(Instance).ToolboxPathEPDM)
        ' The language stays local; it picks the UnitSystems value near the end and is passed to
        ' RegEintraege in the MaxxDB branch.
        Dim solidworksLanguage As String = sessionSettings.swxInstances(Instance).Language

        If CheckFile(solidworksPath) Then
            WriteLogFile("Solidworks EXE: " & solidworksPath & " vorhanden")
        Else
            ' A missing executable ends the method here, before any registry key has been read or
            ' changed.
            MsgBox(SOLIDWORKSVersion & " " & Msg("42"))
            WriteLogFile("Solidworks EXE: " & solidworksPath & " nicht gefunden!!!")
            Exit Sub
        End If

        'Prüfen ob SOLIDWORKS bereits läuft
        If Not CheckSOLIDWORKSClosed() Then
            For Each runningProcess As Process In Process.GetProcessesByName("")
                ' Reading MainModule can throw for processes the current process may not inspect,
                ' and the empty Catch simply skips such a process.
                Try
                    If runningProcess.MainModule.FileName.ToLower() = Replace(CStr(ChangeEnvVar(solidworksPath.ToLower())), "", "") Then
                        ' The user decides for each matching process whether
                        ' ProzessBeendenAktuelleVersion is called; answering No only logs and the
                        ' registry work continues anyway.
                        If MsgBox(Msg(""), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            WriteLogFile("")
                            ProzessBeendenAktuelleVersion("", "", solidworksPath)
                        Else
                            WriteLogFile("")
                        End If
                    End If
                Catch
                End Try
            Next
        End If

        'Import
        Dim regHKCUZuletztGeöffnete As RegistryKey =
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & SOLIDWORKSVersion & "\Recent File List", False)
        ' Each entry is a two-element string array, with the value name at index 0 and its data at
        ' index 1; the other lists below use the same layout.
        Dim arraylistHKCUZuletztGeöffnete As New List(Of Array)
        Dim regHKCUMessung As RegistryKey =
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & SOLIDWORKSVersion & "\Measurement", False)
        Dim arraylistHKCUMessung As New List(Of Array)

        'Prüfen ob Zuletzt geöffnete Dokuemnte übernommen werden soll
        If ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked Then
            'Zuletzt geöffente
            If Not (regHKCUZuletztGeöffnete Is Nothing) Then
                ' The key is opened read-only and copied only when the menu option is checked; if
                ' the key is absent, the list stays empty and its restore loop writes nothing.
                For Each valueName As String In regHKCUZuletztGeöffnete.GetValueNames()
                    Dim valueRow(1) As String
                    valueRow(0) = valueName
                    ' Data is stored as String, so the restore loops later write these values with
                    ' the kind SetValue infers from a string, unless a kind is passed explicitly.
                    valueRow(1) = regHKCUZuletztGeöffnete.GetValue(valueName)
                    arraylistHKCUZuletztGeöffnete.Add(valueRow)
                Next
            End If

            'Messung
            If Not (regHKCUMessung Is Nothing) Then
                For Each valueName As String In regHKCUMessung.GetValueNames()
                    Dim valueRow(1) As String
                    valueRow(0) = valueName
                    valueRow(1) = regHKCUMessung.GetValue(valueName)
                    arraylistHKCUMessung.Add(valueRow)
                Next

            End If
        End If

        'Materialfavoriten Beibehalten
        Dim regHKCUMaterialfavoriten As RegistryKey =
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & SOLIDWORKSVersion & "\FavoritesList", False)
        Dim arraylistHKCUMaterialfavoriten As New List(Of Array)

        ' Material favorites are copied only when their own menu option is checked, independently
        ' of the recent-files option.
        If MaterialfavoritenBeibehaltenToolStripMenuItem.Checked Then
            'Materail
            If Not (regHKCUMaterialfavoriten Is Nothing) Then
                For Each valueName As String In regHKCUMaterialfavoriten.GetValueNames()
                    Dim valueRow(1) As String
                    valueRow(0) = valueName
                    valueRow(1) = regHKCUMaterialfavoriten.GetValue(valueName)
                    arraylistHKCUMaterialfavoriten.Add(valueRow)
                Next
            End If
        End If


        ' The temporary file name carries the version, so instances with different versions use
        ' different files in windowsTemp.
        Dim tempReginame As String = (windowsTemp & "\hkcu_solidworks_settings_" & SOLIDWORKSVersion & ".reg")

        'Bohrungsassistent
        If BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Checked AndAlso
        RegistryCheckKeyCU(String.Format("Software\SolidWorks\{0}\ClientDlg", SOLIDWORKSVersion)) Then
            ' The hole-wizard dialog key is exported to a file rather than to a list, and it is
            ' re-imported after the import and restore steps below.
            RegistryExport("HKEY_CURRENT_USER\" & String.Format("Software\SolidWorks\{0}\ClientDlg", SOLIDWORKSVersion), tempReginame)
        End If

        '3DConnexion
        If My.Computer.Registry.GetValue(String.Format("HKEY_CURRENT_USER\Software\SolidWorks\SharedSettings\{0}", SOLIDWORKSVersion), "Selected", Nothing) IsNot Nothing Then
            ' WindowsPos is only refreshed when the Selected value exists; otherwise it keeps
            ' whatever it held before and is still written back later.
            WindowsPos = CStr(My.Computer.Registry.GetValue(String.Format("HKEY_CURRENT_USER\Software\SolidWorks\SharedSettings\{0}", SOLIDWORKSVersion), "Profile 0", Nothing))
        End If

        '3Dconnexion
        Dim regHKCU3Dconnexion As RegistryKey =
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\3Dconnexion", False)
        ' The 3Dconnexion values are copied regardless of any menu option; the key lies outside
        ' the version tree, so writing them back reapplies the same values.
        Dim arraylistHKCU3Dconnexion As New List(Of Array)
        If Not (regHKCU3Dconnexion Is Nothing) Then
            For Each valueName As String In regHKCU3Dconnexion.GetValueNames()
                Dim valueRow(1) As String
                valueRow(0) = valueName
                valueRow(1) = regHKCU3Dconnexion.GetValue(valueName)
                arraylistHKCU3Dconnexion.Add(valueRow)
            Next
        End If

        '3DX
        Dim reg3DX As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & SOLIDWORKSVersion & "\Rapid3D", False)
        ' Rapid3D values are always copied, with no menu option, so they survive the deletion of
        ' the version tree.
        Dim arraylist3DX As New List(Of Array)
        If Not (reg3DX Is Nothing) Then
            For Each valueName As String In reg3DX.GetValueNames()
                Dim valueRow(1) As String
                valueRow(0) = valueName
                valueRow(1) = reg3DX.GetValue(valueName)
                arraylist3DX.Add(valueRow)
            Next
        End If

        'Import Settings
        If sessionSettings.swxInstances(Instance).RegActive = 1 Then

            ' RegActive = 1 enables the import; RegNotDelete then chooses whether the existing
            ' version tree is removed first.
            WriteLogFile("1.1) Importieren")
            If sessionSettings.swxInstances(Instance).RegNotDelete = 0 Then
                'DeleteAll SPS 
                WriteLogFile("1.2) Deleten HKEY_CURRENT_USER\Software\SolidWorks\SolidWorks")
                If My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & SOLIDWORKSVersion, False) Is Nothing Then
                    WriteLogFile("-> Key HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & " nicht vorhanden")
                Else
                    Try
                        ' DeleteSubKeyTree also removes the keys copied above, which is why every
                        ' copy was taken before this point; a partial failure is only logged and
                        ' the import still runs.
                        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SolidWorks\" & SOLIDWORKSVersion)
                        WriteLogFile("-> HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & " gelöscht")
                    Catch ex As Exception
                        WriteLogFile("-> HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & " Konnte nicht komplett gelöscht werden." & ex.ToString)
                    End Try
                End If
            Else
                WriteLogFile("1.2) gesperrt")
            End If

            ' The configured .reg file is imported, and RegProfilClean runs afterwards so that it
            ' acts on the freshly imported values.
            RegistryImport(ChangeEnvVar(sessionSettings.swxInstances(Instance).RegPath))
            RegProfilClean(SOLIDWORKSVersion)         'Profil Settings nach Profil Import Löschen
        Else
            WriteLogFile("1.1) gesperrt")
        End If

        'Export Settings

        'Profile
        VersRegProfil(SOLIDWORKSVersion, Profilfeld)

        'Lastpos
        Try
            ' Any failure writing the saved position is ignored, so later steps still run.
            My.Computer.Registry.SetValue(String.Format("HKEY_CURRENT_USER\Software\SolidWorks\SharedSettings\{0}", SOLIDWORKSVersion), "Profile 0", WindowsPos)
        Catch ex As Exception
        End Try

        ' The restore loops run after the import and the profile step, so the copied values
        ' override whatever those steps wrote to the same names.
        For i As Integer = 0 To (arraylistHKCU3Dconnexion.Count - 1)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\3Dconnexion", arraylistHKCU3Dconnexion(i).GetValue(0), arraylistHKCU3Dconnexion(i).GetValue(1))
        Next

        'Zuletzt geöffnete
        For i As Integer = 0 To (arraylistHKCUZuletztGeöffnete.Count - 1)
            My.Computer.Registry.SetValue(String.Format("HKEY_CURRENT_USER\Software\SolidWorks\{0}\Recent File List", SOLIDWORKSVersion), arraylistHKCUZuletztGeöffnete(i).GetValue(0), arraylistHKCUZuletztGeöffnete(i).GetValue(1))
        Next

        'Messung
        For i As Integer = 0 To (arraylistHKCUMessung.Count - 1)
            My.Computer.Registry.SetValue(String.Format("HKEY_CURRENT_USER\Software\SolidWorks\{0}\Measurement", SOLIDWORKSVersion), arraylistHKCUMessung(i).GetValue(0), arraylistHKCUMessung(i).GetValue(1))
        Next

        'Materialfavoriten
        For i As Integer = 0 To (arraylistHKCUMaterialfavoriten.Count - 1)
            ' These two names are written as DWord; every other favorite goes through SetValue
            ' without a kind, which stores the string data as a string value.
            If arraylistHKCUMaterialfavoriten(i).GetValue(0) = "SOLIDWORKS.FlyoutGroupsPart" Or
               arraylistHKCUMaterialfavoriten(i).GetValue(0) = "SOLIDWORKS.FlyoutGroupsSheetMetal" Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & "\FavoritesList",
                                              arraylistHKCUMaterialfavoriten(i).GetValue(0),
                                              arraylistHKCUMaterialfavoriten(i).GetValue(1),
                                              Microsoft.Win32.RegistryValueKind.DWord)
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & "\FavoritesList",
                                              arraylistHKCUMaterialfavoriten(i).GetValue(0),
                                              arraylistHKCUMaterialfavoriten(i).GetValue(1))
            End If

        Next

        'Bohrungauswahl
        If CheckFile(tempReginame) AndAlso RegistryImport(tempReginame) Then
            ' The temporary file is deleted only when RegistryImport reports success; otherwise it
            ' remains in windowsTemp.
            My.Computer.FileSystem.DeleteFile(tempReginame)
        End If

        '3DX
        For i As Integer = 0 To (arraylist3DX.Count - 1)
            ' CStr turns the name into the string that SetValue expects for the value name.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & "\Rapid3D",
                                          CStr(arraylist3DX(i).GetValue(0)), arraylist3DX(i).GetValue(1))
        Next

        'Maxxdb settings
        If (rbtMaxxDB.Checked) Then

            'Prüfen ob Toolbox Schlüssel vorhanden ist (Keine Lizzenz)
            If (My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\SOLIDWORKS", False) Is Nothing) Then
                ' A missing HKLM SOFTWARE\SOLIDWORKS key ends the method here, after the registry
                ' has already been rewritten, so neither the process start nor SaveSettings is
                ' reached.
                WriteLogFile("-> Keine Toolboxlizenz auf dem Computer vorhanden!")
                MsgBox(Msg("43"))
                Exit Sub
            End If


            'MaxxDB Keys anpassen
            If cboMaxxDB.Visible Then
                'Prüfen ob ein Toolbox Pfad ausgewählt wurde
                If cboMaxxDB.Text = "" Then
                    ' With the MaxxDB combo box visible, an empty selection also ends the method
                    ' before any toolbox keys are written.
                    MsgBox(Msg("44"))
                    Exit Sub
                End If

                'Prüfen ob MaxxDB Path schon hinterlegt ist
                If Not (My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKCU & "MaxxDatabasePath", "ServerName", Nothing) = Nothing) Then

                    'Adminmodus nicht gesetzt
                    If Not MaxxDBJedesmalAktivierenToolStripMenuItem.Checked Then

                        'Prüfen ob Pfade gleich sind
                        If (My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKCU & "MaxxDatabasePath", "ServerName", Nothing) = cboMaxxDB.Text) Then
                            ' RegEintraege is skipped only when the stored ServerName equals the
                            ' selection and the each-time option is off; with no stored value, a
                            ' different value, or the option checked, it runs with the instance
                            ' language.
                            WriteLogFile("MaxxDB Pfad ist schon auf " & cboMaxxDB.Text & " hinterlegt. Es werden keine Toolbox Pfade verändert.")
                        Else
                            'Pfad ist nicht gleich
                            WriteLogFile("MaxxDB Pfad wird auf " & cboMaxxDB.Text & " geändert.")

                            RegEintraege(solidworksLanguage)
                        End If
                    Else
                        WriteLogFile("MaxxDB Pfad wird über die GO gesetzt.")
                        RegEintraege(solidworksLanguage)
                    End If
                Else
                    WriteLogFile("MaxxDB Pfad wird auf " & cboMaxxDB.Text & " gesetzt.")
                    RegEintraege(solidworksLanguage)
                End If
            End If


            'Toolbox Keys setzen
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\PDM", "ServerName", "2", Microsoft.Win32.RegistryValueKind.DWord)
            ' Passing DWord with the string "0" stores a numeric value; both keys are written
            ' whenever the MaxxDB option is selected, whether or not the combo box is visible.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\ToolboxLog", "NetworkServerName", "0", Microsoft.Win32.RegistryValueKind.DWord)

            'InstanzenKeys 
            VersRegProfilTB(SOLIDWORKSVersion, Profilfeld, toolboxMaxxDB)

        ElseIf (rbtPDM.Checked) Then
            'EPDM

            'Prüfen ob EPDM Toolbox Schlüssel vorhanden ist (Keine Lizzenz)
            If (My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\EPDM", False) Is Nothing) Then
                ' If the HKLM EPDM key is missing, the method ends here, after the earlier
                ' registry changes but before the process start.
                MsgBox(Msg("42"))
                WriteLogFile("SOFTWARE\SolidWorks\PDM vorhanden!")
                Exit Sub
            Else
                WriteLogFile("SOFTWARE\SolidWorks\PDM vorhanden!")
            End If

            'Keys setzen
            Try
                ' A failure writing either key is logged and does not stop the toolbox profile
                ' step that follows.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\PDM", "ForceIntegration", "0", Microsoft.Win32.RegistryValueKind.DWord)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\ToolboxLog", "SkipVaultIntegConnect", "2", Microsoft.Win32.RegistryValueKind.DWord)
                WriteLogFile("Erfolgreich")
            Catch
                WriteLogFile("Keys konnten nicht geschrieben werden")
            End Try

            'toolboxEPDM Kontrolle
            If toolboxEPDM = "" Then
                'Kein EPDM Tollbox Pfad hinterlegt, _
                'Wird der allgemeine Pfad gesetzt
                VersRegProfilTB(SOLIDWORKSVersion, Profilfeld, toolboxMaxxDB)
            Else
                'EPDM Pfad
                VersRegProfilTB(SOLIDWORKSVersion, Profilfeld, toolboxEPDM)
            End If
        ElseIf (rbtOhneDB.Checked) Then
            ' Without a database, the profile's toolbox path still comes from toolboxMaxxDB; if
            ' none of the three options is checked, no toolbox keys or toolbox profile path are
            ' written at all.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\PDM", "ForceIntegration", "0", Microsoft.Win32.RegistryValueKind.DWord)
            WriteLogFile("ForceIntegration auf 0 gesetzt")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\ToolboxLog", "No", "0", Microsoft.Win32.RegistryValueKind.DWord)
            WriteLogFile("ToolboxLog auf ohne Toolbox gesetzt")

            VersRegProfilTB(SOLIDWORKSVersion, Profilfeld, toolboxMaxxDB)


        End If


        'Addins
        CheckAddinsOnStart()


        'Format
        If solidworksLanguage = LanguageEnum.german Then
            ' Only german and english set UnitSystems, to 0 and 2 respectively; for any other
            ' language the value left by the import or profile stays unchanged.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & "\General", "UnitSystems", "0", Microsoft.Win32.RegistryValueKind.DWord)
        ElseIf solidworksLanguage = LanguageEnum.english Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & "\General", "UnitSystems", "2", Microsoft.Win32.RegistryValueKind.DWord)
        End If
        WriteLogFile("Format: " & solidworksLanguage & "")

        'Finish Solidworks Start Toolbox
        Try
            ' ShowIntro is written under the version-specific ToolboxLog key, unlike the
            ' ToolboxLog keys above, which sit outside the version tree.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\" & SOLIDWORKSVersion & "\ToolboxLog", "ShowIntro", "0", Microsoft.Win32.RegistryValueKind.DWord)
            WriteLogFile("Finish Solidworks / Start Toolbox erfolgreich")
        Catch
            WriteLogFile("Finish Solidworks / Start Toolbox Fehler")
        End Try

        'SW Start
        Dim SolidWorksStarten As New Process
        WriteLogFile("Starte Solidworks .....")

        Try
            SolidWorksStarten.StartInfo.FileName = ChangeEnvVar(solidworksPath)
            ' A failed start is logged only, so the method still logs completion and calls
            ' SaveSettings.
            SolidWorksStarten.Start()
            WriteLogFile("...erfolgreich gestartet")
        Catch ex As Exception
            WriteLogFile("Fehler: " & ex.ToString)
        End Try

        WriteLogFile("Go beendet")
        ' SaveSettings runs on every path that does not end early above, including a failed
        ' process start.
        SaveSettings()
        WriteLogFile("----------------------------------------------------------")

    End Sub
End Class
