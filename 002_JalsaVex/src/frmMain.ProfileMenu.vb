' Handles part of the main form: the language radio buttons, the status-bar hints for the version
' buttons and icons, and the profile menu items. The profile items work on the per-user registry
' keys under Software\Microsoft\Office\<Jahr> for the four slots in sessionSettings.swxInstances.
' Rename and restore both call RenameRegKey, which exports a key to a .reg file, rewrites its path
' in the text, deletes the old keys and imports the result. Before touching the registry, both ask
' for confirmation and, if the user agrees, end any running SLDWORKS process; otherwise they
' abort. Export and import set the shared Funktion field and then open the modal Profilabfrage
' dialog.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub rbtVer2German_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtVer2German.CheckedChanged

        ' Version 2 maps to slot index 1 of swxInstances, and versions 3 and 4 below keep the same
        ' offset. No handler here writes slot 0. The handler does not read Checked, so it also
        ' runs when this button is cleared.
        sessionSettings.swxInstances(1).Language = LanguageEnum.german

    End Sub

    Private Sub rbtVer2English_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtVer2English.CheckedChanged

        sessionSettings.swxInstances(1).Language = LanguageEnum.english

    End Sub

    Private Sub rbtVer3German_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtVer3German.CheckedChanged

        sessionSettings.swxInstances(2).Language = LanguageEnum.german

    End Sub

    Private Sub rbtVer3English_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtVer3English.CheckedChanged

        sessionSettings.swxInstances(2).Language = LanguageEnum.english

    End Sub

    Private Sub rbtVer4German_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtVer4German.CheckedChanged

        sessionSettings.swxInstances(3).Language = LanguageEnum.german

    End Sub

    Private Sub rbtVer4English_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtVer4English.CheckedChanged

        sessionSettings.swxInstances(3).Language = LanguageEnum.english

    End Sub

    '##############################################
    Private Sub picVer1English_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer1English.MouseHover

        ' English icons in every version row show Msg(100) and German icons show Msg(101). The
        ' text stays in the status bar until the matching MouseLeave handler clears it.
        StripStatusLabel1.Text = Msg(100)

    End Sub

    Private Sub picVer1German_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer1German.MouseHover

        StripStatusLabel1.Text = Msg(101)

    End Sub

    Private Sub picVer2German_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer2German.MouseHover

        StripStatusLabel1.Text = Msg(101)

    End Sub

    Private Sub picVer2English_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer2English.MouseHover

        StripStatusLabel1.Text = Msg(100)

    End Sub

    Private Sub picVer3German_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer3German.MouseHover

        StripStatusLabel1.Text = Msg(101)

    End Sub

    Private Sub picVer3English_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer3English.MouseHover

        StripStatusLabel1.Text = Msg(100)

    End Sub

    Private Sub picVer4English_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer4English.MouseHover

        StripStatusLabel1.Text = Msg(100)

    End Sub

    Private Sub picVer4German_MouseHover(sender As System.Object, e As System.EventArgs) Handles picVer4German.MouseHover

        StripStatusLabel1.Text = Msg(101)

    End Sub

    '############################################
    Private Sub picVer1English_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer1English.MouseLeave

        ' Every MouseLeave handler below clears the status label, so a hint lasts only while the
        ' pointer is over its control.
        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer1German_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer1German.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer2German_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer2German.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer2English_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer2English.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer3German_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer3German.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer3English_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer3English.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer4English_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer4English.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub picVer4German_MouseLeave(sender As System.Object, e As System.EventArgs) Handles picVer4German.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    '############################################
    Private Sub btnSolidworksVers1_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers1.MouseHover

        ' The hint is Msg(45), a space, the slot's Jahr and a trailing " - ". For example, with
        ' Jahr "2019" it reads "<Msg(45)> 2019 - ". Buttons 1 to 4 read slots 0 to 3.
        StripStatusLabel1.Text = Msg(45) & " " & sessionSettings.swxInstances(0).Jahr & " - "

    End Sub

    Private Sub btnSolidworksVers2_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers2.MouseHover

        StripStatusLabel1.Text = Msg(45) & " " & sessionSettings.swxInstances(1).Jahr & " - "

    End Sub

    Private Sub btnSolidworksVers3_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers3.MouseHover

        StripStatusLabel1.Text = Msg(45) & " " & sessionSettings.swxInstances(2).Jahr & " - "

    End Sub

    Private Sub btnSolidworksVers4_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers4.MouseHover

        StripStatusLabel1.Text = Msg(45) & " " & sessionSettings.swxInstances(3).Jahr & " - "

    End Sub

    '############################################
    Private Sub btnSolidworksVers1_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers1.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub btnSolidworksVers2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers2.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub btnSolidworksVers3_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers3.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub btnSolidworksVers4_MouseLeave(sender As System.Object, e As System.EventArgs) Handles btnSolidworksVers4.MouseLeave

        StripStatusLabel1.Text = ""

    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BeendenToolStripMenuItem.Click

        ' Application.Exit closes the message loops, and the End statement that follows stops the
        ' program at once.
        Application.Exit()
        End

    End Sub

    Private Sub OptionenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OptionenToolStripMenuItem.Click

        frmOptions.publicupdate()
        ' Nodes.Item(1) is the second top-level node of the options tree. It throws if the tree
        ' holds fewer than two nodes.
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes.Item(1)

    End Sub

    Private Sub ProfilUmbenennenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProfilUmbenennenToolStripMenuItem.Click

        ' The rename goes ahead if any one of the four version keys exists under
        ' HKEY_CURRENT_USER. Only when all four are missing does it show Msg(164), log and return.
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(0).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(1).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(2).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(3).Jahr, False) Is Nothing Then

            MsgBox(Msg(164))
            WriteLogFile("Profil umbenennen: Keine möglichen Solidworks Profile vorhanden!")
            Exit Sub

        Else

            ' A Yes to Msg(165) starts the change. If SLDWORKS is running, a second Yes is needed
            ' to end it. A No there returns before any registry key is touched.
            If MsgBox(Msg(165), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                If Process.GetProcessesByName("SLDWORKS").Length > 0 Then
                    If MsgBox(Msg(166), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Call ProzessBeenden("SLDWORKS", "SLDWORKS.exe")
                    Else
                        Exit Sub
                    End If
                End If

                ' Each slot is handled on its own, and RenameRegKey skips a slot whose source key
                ' is missing. With keystring1 "" and keystring2 "\CALDAREXP_", the whole version
                ' key moves into a CALDAREXP_ subkey beneath itself.
                Call RenameRegKey(sessionSettings.swxInstances(0).Jahr, "", "\CALDAREXP_")
                Call RenameRegKey(sessionSettings.swxInstances(1).Jahr, "", "\CALDAREXP_")
                Call RenameRegKey(sessionSettings.swxInstances(2).Jahr, "", "\CALDAREXP_")
                Call RenameRegKey(sessionSettings.swxInstances(3).Jahr, "", "\CALDAREXP_")

                ' Msg(188) appears even when some slots were skipped because their key did not
                ' exist.
                MsgBox(Msg(188))

            End If

        End If

    End Sub

    Private Sub ProfilZurückbenennenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProfilZurückbenennenToolStripMenuItem.Click

        ' The restore checks for the "\CALDAREXP_" subkey that the rename creates, not for the
        ' version key itself.
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(0).Jahr & "\CALDAREXP_", False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(1).Jahr & "\CALDAREXP_", False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(2).Jahr & "\CALDAREXP_", False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(3).Jahr & "\CALDAREXP_", False) Is Nothing Then

            ' Msg(164) and the same log text as the rename are used here too.
            MsgBox(Msg(164))
            WriteLogFile("Profil umbenennen: Keine möglichen Solidworks Profile vorhanden!")
            Exit Sub

        Else

            ' Same confirmation and SLDWORKS check as the rename. Declining either prompt leaves
            ' the registry unchanged.
            If MsgBox(Msg(165), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                If Process.GetProcessesByName("SLDWORKS").Length > 0 Then
                    If MsgBox(Msg(166), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Call ProzessBeenden("SLDWORKS", "SLDWORKS.exe")
                    Else
                        Exit Sub
                    End If
                End If

                ' "\CALDAREXP" & "_" is the same "\CALDAREXP_" used by the rename, so the two menu
                ' items reverse each other.
                Call RenameRegKey(sessionSettings.swxInstances(0).Jahr, "\CALDAREXP" & "_", "")
                ' Here the target is the version key itself. Its second delete in RenameRegKey
                ' removes everything under Office\<Jahr>, including keys created since the rename,
                ' before the saved copy is imported.
                Call RenameRegKey(sessionSettings.swxInstances(1).Jahr, "\CALDAREXP" & "_", "")
                Call RenameRegKey(sessionSettings.swxInstances(2).Jahr, "\CALDAREXP" & "_", "")
                Call RenameRegKey(sessionSettings.swxInstances(3).Jahr, "\CALDAREXP" & "_", "")

                ' Msg(145) is shown once for all four slots, whether or not each one had a
                ' CALDAREXP_ subkey.
                MsgBox(Msg(145))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves one registry key to a new path by exporting it, rewriting the path text and
    ''' re-importing. SWX_Version selects the Office subkey, keystring1 is appended for the source
    ''' and keystring2 for the target. If the source key does not exist, it returns without logging.
    ''' </summary>
    Private Sub RenameRegKey(ByVal SWX_Version As String, ByVal keystring1 As String, ByVal keystring2 As String)

        Dim datum As Date
        ' The short date string is converted back to a Date using the current culture. Only the
        ' date part is used, in the backup file name.
        datum = Now.ToShortDateString()
        ' The Windows user name and the date make the backup file name differ per user and day.
        Dim user As String = Environment.UserName

        ' windowsTemp is joined without a separator, so it must already end with one. The date is
        ' written as yyyyMMdd, since a short date may hold "/".
        Dim BackUpFile As String = windowsTemp & "backup_" & user & "_" & datum.ToString("yyyyMMdd") & ".reg"

        ' The export file name includes SWX_Version, so each slot's export lands in its own file.
        Dim RegistrieSolidWorksOriginal As String = windowsTemp & "PLM_SolidWorksProfileBackup " & SWX_Version & ".reg"

        Dim Quellkey As String = "HKEY_CURRENT_USER\Software\Microsoft\Office\" & SWX_Version & keystring1
        Dim Zielkey As String = "HKEY_CURRENT_USER\Software\Microsoft\Office\" & SWX_Version & keystring2
        Dim line As String

        ' The existence check uses a path relative to CurrentUser, while export and import use the
        ' full HKEY_CURRENT_USER form written in .reg files.
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & SWX_Version & keystring1, False) IsNot Nothing Then

            WriteLogFile("Schlüssel gefunden: " & Quellkey & " / Status: OK")

            ' Any earlier files with these names are removed first, so a leftover file from
            ' another run is never read or imported.
            DeleteFile(RegistrieSolidWorksOriginal)
            DeleteFile(BackUpFile)
            Call RegistryExport(Quellkey, RegistrieSolidWorksOriginal)

            ' The path is rewritten only when the export file exists. Without it nothing could be
            ' imported back, so the keys are left as they are.
            If CheckFile(RegistrieSolidWorksOriginal) = True Then
                ' The whole exported text is read into memory, so the path can be replaced in one
                ' pass.
                Using FileReader As StreamReader = New StreamReader(RegistrieSolidWorksOriginal)
                    line = FileReader.ReadToEnd
                End Using

                ' Every occurrence of the source path in the exported text is rewritten, so
                ' subkeys move with it. For example, with keystring1 "" and keystring2
                ' "\CALDAREXP_", the path "...\Office\<Jahr>\Foo" becomes
                ' "...\Office\<Jahr>\CALDAREXP_\Foo".
                line = line.Replace(Quellkey, Zielkey)

                ' False overwrites the export file with the rewritten text instead of appending to
                ' it.
                Using sw As StreamWriter = New StreamWriter(RegistrieSolidWorksOriginal, False)
                    sw.Write(line)
                End Using

            Else
                ' Returning here leaves both registry keys as they were.
                Exit Sub
            End If

            'Backup Registrierungsdatei erstellen
            Call AddFile(RegistrieSolidWorksOriginal, BackUpFile)

            'Einstellungen löschen
            Call RegKeyLoeschenCU("Software\Microsoft\Office\" & SWX_Version & keystring1)
            ' Both keys are deleted before the import, so imported values are not merged with
            ' leftovers. On rename the target lies under the source, and on restore the source
            ' lies under the target. Either way, the first delete that covers both removes them,
            ' and the second call is skipped by RegKeyLoeschenCU's existence check.
            Call RegKeyLoeschenCU("Software\Microsoft\Office\" & SWX_Version & keystring2)

            'Einstellungen in die Registry importieren
            Call RegistryImport(BackUpFile)

            ' After the import both temporary files are removed, so the next call starts without
            ' them.
            DeleteFile(RegistrieSolidWorksOriginal)
            DeleteFile(BackUpFile)

            WriteLogFile("Schlüssel gefunden: " & Quellkey & " -> " & Zielkey & " / Status: OK")

        End If

    End Sub

    Private Sub RegKeyLoeschenCU(ByVal Regkey As String)

        ' DeleteSubKeyTree throws ArgumentException when the key does not exist. Checking first
        ' makes a missing key a no-op.
        If My.Computer.Registry.CurrentUser.OpenSubKey(Regkey, False) IsNot Nothing Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Regkey)
        End If

    End Sub

    Private Sub ProfilExportierenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProfilExportierenToolStripMenuItem.Click

        ' Export needs at least one existing version key. If none is found, only Msg(171) is
        ' shown.
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(0).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(1).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(2).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(3).Jahr, False) Is Nothing Then

            MsgBox(Msg(171))
            Exit Sub

        Else

            ' Funktion is set before the modal dialog opens. ShowDialog blocks until Profilabfrage
            ' closes.
            Funktion = "ExportProfil"
            Profilabfrage.ShowDialog()

        End If

    End Sub

    Private Sub ProfilImportierenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProfilImportierenToolStripMenuItem.Click

        ' With no version key present, the import runs directly, because there is nothing to back
        ' up.
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(0).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(1).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(2).Jahr, False) Is Nothing AndAlso My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & sessionSettings.swxInstances(3).Jahr, False) Is Nothing Then

            Call ImportProfile()

        Else

            ' When keys exist, Msg(120) offers an export first. A Yes runs the same export dialog
            ' as the export menu item and imports only after it closes. A No imports at once.
            ' ImportProfile runs on every path.
            If MsgBox(Msg(120), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Funktion = "ExportProfil"
                Profilabfrage.ShowDialog()
                Call ImportProfile()

            Else

                Call ImportProfile()

            End If

        End If

    End Sub

End Class
