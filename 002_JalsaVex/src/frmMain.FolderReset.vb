' Handles several actions of the main form. One method finds the registry profile whose label and
' version match the chosen combo box and imports its registry file. Menu handlers write single
' registry values for the mouse setting and the language, then update their check marks. The
' language handlers restart the application. Folder-reset check boxes are built from
' sessionSettings.FolderResetInstances, and the reset button matches each checked box back to its
' entry by text before passing its paths to frmProgress.
Imports System.Environment
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless MainSettings(0).Regprofile is 1 and the HKLM key MainRegpath &amp;
    ''' Registrynamen(2) exists. The profile count is the number of value names under MainRegpath
    ''' &amp; Registrynamen(0) that contain Registrynamen(4). Profiles are numbered by a suffix from
    ''' 1 to that count, and the first profile whose label equals Profilfeld.text and whose version
    ''' equals Version is applied.
    ''' </summary>
    Private Sub VersRegProfilComposer(Version As String, Profilfeld As Object)
        If sessionSettings.MainSettings(0).Regprofile = 1 Then
            Dim ComposerProfile As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & Registrynamen(0))
            Dim ZähltProfile As Integer = 0
            If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & Registrynamen(2), False) IsNot Nothing Then
                ' Each value name containing Registrynamen(4) stands for one profile, so the count
                ' sets the upper bound of the next loop.
                For Each Item As String In ComposerProfile.GetValueNames
                    If Item.Contains(Registrynamen(4)) Then
                        ZähltProfile = ZähltProfile + 1
                        Continue For
                    End If
                Next
                ' The index is zero-based but the value-name suffix is i + 1. For example, a count
                ' of 3 checks the suffixes 1, 2 and 3. With a count of 0 the loop body never runs
                ' and nothing is imported.
                For i As Integer = 0 To ZähltProfile - 1
                    'Profilbezeichnungen vergleichen
                    If My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(5), Registrynamen(6) & (i + 1), Nothing) = Profilfeld.text _
                        And My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(7), Registrynamen(8) & (i + 1), Nothing) = Version Then
                        WriteLogFile(Logtexte(109))
                        ' When the stored flag for this profile is False, the user's HKCU key is
                        ' removed before the import. The existence check opens Registrynamen(11),
                        ' while the deletion uses Registrynamen(12).
                        If My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(9), Registrynamen(10) & (i + 1), Nothing) = False Then
                            WriteLogFile(Msg(260) & Version & Logtexte(111))
                            'UserRegistry-Key löschen
                            If My.Computer.Registry.CurrentUser.OpenSubKey(Registrynamen(11), False) Is Nothing Then
                                WriteLogFile(Msg(261) & Version & Logtexte(4))
                            Else
                                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Registrynamen(12))
                                WriteLogFile(Logtexte(4))
                            End If
                        Else
                            WriteLogFile(Logtexte(109))
                        End If
                        ' The binary path comes from value Registrynamen(3) plus the suffix, with
                        ' environment variables expanded by ChangeEnvVar. Any failure, in the
                        ' lookup or in RegistryImport, is only logged with Msg(263) and is not
                        ' rethrown.
                        Try
                            Dim BinPath As String = ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(1), Registrynamen(3) & (i + 1), Nothing))
                            RegistryImport(BinPath)
                            WriteLogFile(Msg(262) & My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(7), Registrynamen(14) & (i + 1), Nothing) & Chr(34) & Logtexte(20) & Chr(34) & ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(9), Registrynamen(13) & (i + 1), Nothing)) & Chr(34) & Logtexte(21))
                        Catch ex As Exception
                            WriteLogFile(Msg(263) & My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(9), Registrynamen(14) & (i + 1), Nothing) & Chr(34) & Logtexte(20) & Chr(34) & ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & Registrynamen(5), Registrynamen(13) & (i + 1), Nothing)) & Chr(34) & Logtexte(22))
                        End Try
                        ' Only the first matching profile is applied, even if later suffixes match
                        ' too.
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes "1" only when the value is not already "1". When it is already "1", the click changes
    ''' nothing, including the check marks. Check marks and the message follow SetValue, so a failed
    ''' write leaves them unchanged and only logs Logtexte(150).
    ''' </summary>
    Private Sub MausLinksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MausLinksToolStripMenuItem.Click
        If My.Computer.Registry.GetValue(Registrynamen(15), Registrynamen(16), Nothing) = "1" Then
            'DIALOG ERSCHEINT NICHT - ist vermutlich schon gelöscht
        Else
            Try
                My.Computer.Registry.SetValue(Registrynamen(15), Registrynamen(16), "1")
                WriteLogFile(Logtexte(146))
                MausLinksToolStripMenuItem.Checked = True
                MausRechtsToolStripMenuItem.Checked = False
                MsgBox(Msg(264), MsgBoxStyle.Information)
            Catch
                WriteLogFile(Logtexte(150))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the value under Registrynamen(18) is "1", and then sets it to "0". For any
    ''' other value the click has no effect. The check marks are swapped so that exactly one of the
    ''' two items stays checked.
    ''' </summary>
    Private Sub MausRechtsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MausRechtsToolStripMenuItem.Click
        If My.Computer.Registry.GetValue(Registrynamen(18), Registrynamen(16), Nothing) = "1" Then
            Try
                My.Computer.Registry.SetValue(Registrynamen(18), Registrynamen(16), "0")
                WriteLogFile(Logtexte(147))
                MausLinksToolStripMenuItem.Checked = False
                MausRechtsToolStripMenuItem.Checked = True
                MsgBox(Msg(265), MsgBoxStyle.Information)
            Catch
                WriteLogFile(Logtexte(150))
            End Try
        End If
    End Sub

    Private Sub TorlalioHomepageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TorlalioHomepageToolStripMenuItem.Click
        ' Opens the configured address with Process.Start. The same pattern is used by the next
        ' two menu handlers.
        Process.Start(Webadressen(0))
    End Sub

    Private Sub MyTorlalioTicketsystemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MyTorlalioTicketsystemToolStripMenuItem.Click
        Process.Start(Webadressen(1)) 'Ticketsystem
    End Sub

    Private Sub DownloadTeamviewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadTeamviewerToolStripMenuItem.Click
        Process.Start(Webadressen(2)) 'Teamviewer Download
    End Sub

    Private Sub DeutschToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeutschToolStripMenuItem.Click
        ' Writes the selected entry of Sprachdateien under HKCU and checks only this item.
        ' MonoRegistry.Sync runs before Application.Restart, because the restart ends this
        ' instance and the new value is read at the next start.
        My.Computer.Registry.SetValue(RegpathHKCU & Registrynamen(20), Registrynamen(21), Sprachdateien(0))
        EnglischToolStripMenuItem.Checked = False
        DeutschToolStripMenuItem.Checked = True
        ChinesischvereinfachtToolStripMenuItem.Checked = False
        MonoRegistry.Sync()
        Application.Restart()
    End Sub

    Private Sub EnglischToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnglischToolStripMenuItem.Click
        ' Same sequence as the first language item, but with Sprachdateien(1) and its own key and
        ' value names.
        My.Computer.Registry.SetValue(RegpathHKCU & Registrynamen(22), Registrynamen(23), Sprachdateien(1))
        EnglischToolStripMenuItem.Checked = True
        DeutschToolStripMenuItem.Checked = False
        ChinesischvereinfachtToolStripMenuItem.Checked = False
        MonoRegistry.Sync()
        Application.Restart()
    End Sub

    Private Sub ChinesischvereinfachtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChinesischvereinfachtToolStripMenuItem.Click
        ' Same sequence with Sprachdateien(2).
        My.Computer.Registry.SetValue(RegpathHKCU & Registrynamen(24), Registrynamen(25), Sprachdateien(2))
        EnglischToolStripMenuItem.Checked = False
        DeutschToolStripMenuItem.Checked = False
        ChinesischvereinfachtToolStripMenuItem.Checked = True
        MonoRegistry.Sync()
        Application.Restart()
    End Sub

    ''' <summary>
    ''' One check box per folder-reset entry, then the button that resets the checked ones.
    ''' Ordnerbutton_click finds the entry by the box text, so both expand the Name the same way.
    ''' </summary>
    Private Sub LoadFolderResetSettings()
        ' The panel is cleared first, so calling this again rebuilds the boxes instead of adding
        ' duplicates.
        FLP_Ordner_Controls.Controls.Clear()
        For i As Integer = 0 To sessionSettings.FolderResetInstances.Count - 1
            Dim chk As System.Windows.Forms.CheckBox = New CheckBox
            With chk
                .AutoSize = True
                .Margin = New Padding(0, 0, 3, 3)
                ' The box text is the expanded Name, which is exactly what Ordnerbutton_click
                ' compares against. If two entries expand to the same text, one checked box
                ' triggers both resets.
                .Text = ChangeEnvVar(sessionSettings.FolderResetInstances.Item(i).Name)
            End With
            FLP_Ordner_Controls.Controls.Add(chk)
        Next

        'Button zum Zurücksetzen
        Dim btn As System.Windows.Forms.Button = New Button
        ' The button is the only control in the panel that is not a CheckBox, so the OfType(Of
        ' CheckBox) loops in the click handler skip it.
        AddHandler btn.Click, AddressOf Ordnerbutton_click
        AddHandler btn.MouseHover, AddressOf Ordnerbutton_MouseHover
        AddHandler btn.MouseLeave, AddressOf Ordnerbutton_MouseLeave
        btn.AutoSize = True
        ' Unlike the other Msg lookups in this class, this one uses a text key instead of a
        ' number.
        btn.Text = Msg("ORDNER ZURÜCKSETZEN")
        FLP_Ordner_Controls.Controls.Add(btn)
    End Sub

    Private Sub Ordnerbutton_click(sender As Object, e As EventArgs)

        'Prüfen ob wenigstensd irgend ein Ordner mit hakchen versehen ist, wenn ja Dialog btw. nix anzeigen
        Dim sci As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & Registrynamen(26))
        ' Used only as a flag: it becomes 1 if any box is checked. With nothing checked, no dialog
        ' appears.
        Dim Itemcount As Integer = 0
        For Each Ordnerbtns In FLP_Ordner_Controls.Controls.OfType(Of CheckBox)()
            If Ordnerbtns.Checked = True Then
                Itemcount = 1 'Prüfen ob wenigstensd irgend ein Ordner mit hakchen versehen ist, wenn ja Dialog btw. nix anzeigen
            End If
        Next

        If Itemcount = 1 Then
            If MsgBox(Msg(266), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each Ordnerbtns In FLP_Ordner_Controls.Controls.OfType(Of CheckBox)()
                    If Ordnerbtns.Checked = True Then
                        For i As Integer = 0 To sessionSettings.FolderResetInstances.Count - 1
                            ' Every configured entry is scanned for each checked box, and all
                            ' entries whose expanded Name equals the box text are reset.
                            If Ordnerbtns.Text = ChangeEnvVar(sessionSettings.FolderResetInstances.Item(i).Name) Then
                                'Variablen erstellen
                                Dim ResetSource As String = ChangeEnvVar(sessionSettings.FolderResetInstances.Item(i).SourcePath)
                                Dim ResetTarget As String = ChangeEnvVar(sessionSettings.FolderResetInstances.Item(i).TargetPath)
                                ' OnlyDifferece selects the mode passed to frmProgress: 1 when
                                ' True, 0 when False.
                                Dim ResetDifference As Boolean = sessionSettings.FolderResetInstances.Item(i).OnlyDifferece

                                'Prüfen ob ein Pfad leergelassen wurde oder C:\ oder USERPROFILE drinsteht, was probelatisch wäre. MSGBox und Abbruch mit No
                                ' Ordner werden wie unter Windows verglichen (Ordnervergleich, OrdnerInListe).
                                If OrdnerInListe(ResetSource, GesperrteOrdner(0), GesperrteOrdner(1), GesperrteOrdner(2), GesperrteOrdner(3), GesperrteOrdner(4), GesperrteOrdner(5), GesperrteOrdner(6)) Then
                                    ' The source is checked against GesperrteOrdner(0) to (6).
                                    ' Exit Sub stops the whole run, so later checked boxes are
                                    ' skipped, while resets already done stay done and their boxes
                                    ' are already unchecked.
                                    MsgBox(Msg(267) & ResetSource & Msg(268) & Msg(4), MsgBoxStyle.OkOnly)
                                    Exit Sub
                                ElseIf OrdnerInListe(ResetTarget, GesperrteOrdner(7), GesperrteZiele(16), GesperrteOrdner(8), GesperrteOrdner(9), GesperrteOrdner(10), GesperrteOrdner(11), GesperrteOrdner(5)) Then
                                    ' The target is checked against a different set, which also
                                    ' includes GesperrteZiele(16). A match aborts the run the same
                                    ' way.
                                    MsgBox(Msg(269) & ResetTarget & Msg(270) & Msg(4), MsgBoxStyle.OkOnly)
                                    Exit Sub
                                Else
                                    'Allesauffangen geglänzt, jetzt kann es losgehen!

                                    Me.Hide()
                                    ' The form is hidden while frmProgress works and shown again
                                    ' afterwards. The box is then unchecked, so pressing the
                                    ' button again does not repeat this folder.
                                    If ResetDifference = True Then
                                        frmProgress.OrdnerZuruecksetzen(ResetSource, ResetTarget, Ordnerbtns.Text, 1) 'MIt Differenz
                                        Me.Show()
                                        Ordnerbtns.Checked = False
                                    Else
                                        frmProgress.OrdnerZuruecksetzen(ResetSource, ResetTarget, Ordnerbtns.Text, 0) 'Ohne Differnz
                                        Me.Show()
                                        Ordnerbtns.Checked = False
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the hint that the hover handler below places in the status bar.
    ''' </summary>
    Private Sub Ordnerbutton_MouseLeave(sender As Object, e As EventArgs)
        StripStatusLabel1.Text = ""
    End Sub
    Private Sub Ordnerbutton_MouseHover(sender As Object, e As EventArgs)
        StripStatusLabel1.Text = Msg(271)
    End Sub

    Private Sub B_Composer_Ver1_Click(sender As Object, e As EventArgs) Handles btnComposerVers1.Click
        ' Each of the four composer buttons stores its own combo box in Profilfeld before calling
        ' ComposerStart with a zero-based index. Button 1 passes 0, and button 4 passes 3.
        Profilfeld = cboRegComposerVers1
        ComposerStart(0) 'Nullbasierte Zählung!
    End Sub

    Private Sub B_Composer_Ver2_Click(sender As Object, e As EventArgs) Handles btnComposerVers2.Click
        Profilfeld = cboRegComposerVers2
        ComposerStart(1) 'Nullbasierte Zählung!
    End Sub

    Private Sub B_Composer_Ver3_Click(sender As Object, e As EventArgs) Handles btnComposerVers3.Click
        Profilfeld = cboRegComposerVers3
        ComposerStart(2) 'Nullbasierte Zählung!
    End Sub


    Private Sub B_Composer_Ver4_Click(sender As Object, e As EventArgs) Handles btnComposerVers4.Click
        Profilfeld = cboRegComposerVers4
        ComposerStart(3) 'Nullbasierte Zählung!
    End Sub


End Class
