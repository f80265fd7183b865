' Checks and applies the main form's settings. It colours the service menu by each configured
' service's live state, imports a general option file into the registry, and reads the mouse-hand
' setting into the menu. Per-user Settings keys are handed to frmOptions.OptionsUmbau, or deleted
' when a machine-wide copy exists. Menu click handlers write their checked state back to the
' registry, and the debug handler also mirrors it into the shared sessionSettings object.
' CheckGeneralSetting replaces sessionSettings with a fresh Settings after an import, so any step
' that runs later sees the imported values.
Imports System.ComponentModel
Imports System.IO
Imports System.ServiceProcess
Imports JalsaVex.Globale_Funktionen_Variablen

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time the Dienste menu opens, so the colours show the services' state at that
    ''' moment. For every menu entry it scans the configured service instances and compares the
    ''' installed service's display name with the entry text, so the text must equal that display
    ''' name exactly to match.
    ''' </summary>
    Private Sub DiensteStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles DiensteStripMenuItem.DropDownOpening
        ' Überprüfung ob die aufgelisteten Dienste existieren
        Try
            For Each dropdownitem In DiensteStripMenuItem.DropDownItems
                For i As Integer = 0 To sessionSettings.ServiceInstances.Count - 1
                    ' A new ServiceController is made for every entry and instance pair, so the
                    ' status below is read fresh each time.
                    Dim sc As New ServiceController(sessionSettings.ServiceInstances(i).Displayname)
                    ' A service that is not installed throws here and matches no entry.
                    Dim scDisplayName As String = Nothing
                    Try
                        scDisplayName = sc.DisplayName
                    Catch ex As InvalidOperationException
                    End Try

                    If scDisplayName = dropdownitem.Text Then
                        ' Only Running and Stopped are handled. A service that is pending or
                        ' paused leaves the entry's colour and sub-items as they were, and the
                        ' scan goes on with the next instance.
                        Select Case sc.Status
                            Case ServiceControllerStatus.Running
                                dropdownitem.BackColor = System.Drawing.Color.LightGreen

                                ' Sub-items are found by their localized caption, so if a
                                ' Beschriftungen text changes, the matching item is no longer
                                ' toggled.
                                For Each subdropdownitem In dropdownitem.DropDownItems
                                    ' Start
                                    If subdropdownitem.Text = Beschriftungen.Msg(41) Then
                                        subdropdownitem.Enabled = False
                                        '  Stop/Restart
                                    ElseIf subdropdownitem.Text = Beschriftungen.Msg(42) Then
                                        subdropdownitem.Enabled = True
                                    ElseIf subdropdownitem.Text = Beschriftungen.Msg(43) Then
                                        subdropdownitem.Enabled = True
                                    End If
                                Next
                                ' Leaves only the instance loop: once an entry has matched a
                                ' Running or Stopped service, no further instances are compared
                                ' and the next menu entry is checked.
                                Exit For
                            Case ServiceControllerStatus.Stopped
                                dropdownitem.BackColor = System.Drawing.Color.MistyRose
                                For Each subdropdownitem In dropdownitem.DropDownItems
                                    ' Start
                                    If subdropdownitem.Text = Beschriftungen.Msg(41) Then
                                        subdropdownitem.Enabled = True
                                        '  Stop/Restart
                                    ElseIf subdropdownitem.Text = Beschriftungen.Msg(42) Then
                                        subdropdownitem.Enabled = False
                                    ElseIf subdropdownitem.Text = Beschriftungen.Msg(43) Then
                                        subdropdownitem.Enabled = False
                                    End If
                                Next
                                Exit For
                        End Select
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any other exception ends the whole check, so entries not yet visited keep their
            ' previous colour and enabled state.
            Environment.ExitCode = 0
        End Try

    End Sub

    ''' <summary>
    ''' Only logs when OptionenAdmin is 1 or no option file is set. Otherwise the file is imported
    ''' into the registry and sessionSettings is rebuilt from it; then, if HKLM is writable, the
    ''' file path is stored there.
    ''' </summary>
    Private Sub CheckGeneralSetting()
        If sessionSettings.MainSettings(0).OptionenAdmin = 1 Then
            WriteLogFile(6)

        ElseIf (sessionSettings.MainSettings(0).GeneralOptionFile = Nothing) Then
            WriteLogFile(7)
        Else
            WriteLogFile(8)
            ' Check if the config file exists
            If CheckFile(sessionSettings.MainSettings(0).GeneralOptionFile) = True Then
                WriteLogFile(9)
                Try 'Config File übernehmen
                    RegistryImport(sessionSettings.MainSettings(0).GeneralOptionFile)
                    WriteLogFile(10 & sessionSettings.MainSettings(0).GeneralOptionFile & 11)
                    ' Replacing the shared settings object means GeneralOptionFile and every other
                    ' value now come from the just-imported registry data, while the log line
                    ' above still used the old path.
                    sessionSettings = New Settings
                Catch ex As Exception
                    ' On a failed import sessionSettings keeps its old values, and the HKLM step
                    ' below still runs with the old path.
                    WriteLogFile(12 & sessionSettings.MainSettings(0).GeneralOptionFile & 13)
                End Try

                If CheckRegistryPrivilegesHKLM(MainRegpath) = True Then
                    ' Writes the path taken from the reloaded settings, so an imported file that
                    ' names a different option file changes what is stored here.
                    My.Computer.Registry.SetValue(RegpathHKLM, 94, sessionSettings.MainSettings(0).GeneralOptionFile)
                    Exit Sub
                Else
                    ' Without write rights only a message is shown; the registry import above has
                    ' already taken effect.
                    MsgBox(Beschriftungen.Msg(14) & "HKLM" & Beschriftungen.Msg(15), MsgBoxStyle.Information)
                End If
            Else
                WriteLogFile(89)
                MsgBox(Beschriftungen.Msg(16), MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both menu items keep their current check marks when the key is missing or the value is
    ''' neither "1" nor "0".
    ''' </summary>
    Private Sub CheckMouseSettings()
        WriteLogFile(17)
        If My.Computer.Registry.CurrentUser.OpenSubKey(Registrynamen(17), False) Is Nothing Then
            WriteLogFile(18)
        Else
            ' Mouse left: "1", as MausLinksToolStripMenuItem_Click writes it
            If My.Computer.Registry.GetValue(Registrynamen(15), Registrynamen(16), Nothing) = "1" Then
                MausLinksToolStripMenuItem.Checked = True
                MausRechtsToolStripMenuItem.Checked = False
                WriteLogFile(21)

            ElseIf My.Computer.Registry.GetValue(Registrynamen(15), Registrynamen(16), Nothing) = "0" Then

                MausLinksToolStripMenuItem.Checked = False
                MausRechtsToolStripMenuItem.Checked = True
                WriteLogFile(22)

            End If

        End If

    End Sub

    ''' <summary>
    ''' When the per-user Settings key exists and no machine-wide one does, frmOptions.OptionsUmbau
    ''' is called. When both exist, the user's copy is deleted after an information message, so only
    ''' the HKLM copy is left. Differs from CheckV2UserSettings only in logging a missing key and in
    ''' the error message index.
    ''' </summary>
    Private Sub CheckV1Settings()
        If My.Computer.Registry.CurrentUser.OpenSubKey(MainRegpath & "\Settings", False) Is Nothing Then
            WriteLogFile(23)
            Exit Sub
        End If

        ' BOOSTER.POOL
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\Settings", False) Is Nothing Then
            frmOptions.OptionsUmbau()
        Else
            ' Information ausgeben
            MsgBox(Beschriftungen.Msg(380), vbInformation)

            ' Bestehende Einstellungen löschen
            Try
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(MainRegpath & "\Settings")
            Catch ex As Exception
                MsgBox(Beschriftungen.Msg(381 & Beschriftungen.Msg(383)), MsgBoxStyle.Critical)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same decision as CheckV1Settings, but a missing per-user key returns without logging.
    ''' </summary>
    Private Sub CheckV2UserSettings()
        If My.Computer.Registry.CurrentUser.OpenSubKey(MainRegpath & "\Settings", False) Is Nothing Then
            Exit Sub
        End If

        ' BOOSTER.POOL
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\Settings", False) Is Nothing Then
            frmOptions.OptionsUmbau()
        Else
            ' Information ausgeben
            MsgBox(Beschriftungen.Msg(380), vbInformation)

            ' Bestehende Einstellungen löschen
            Try
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(MainRegpath & "\Settings")
            Catch ex As Exception
                MsgBox(Beschriftungen.Msg(384 & Beschriftungen.Msg(383)), MsgBoxStyle.Critical)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opening with write access throws when the rights are missing, which gives False. A key that
    ''' does not exist gives Nothing instead of an exception, so then its nearest existing parent,
    ''' under which it would be created, is opened with write access instead.
    ''' </summary>
    Private Function CheckRegistryPrivilegesHKLM(regPath As String)
        Try
            Dim Schluesselpfad As String = regPath
            ' For "A\B\C" where only "A\B" exists, the loop opens "A\B\C", gets Nothing, cuts to
            ' "A\B" and stops once that opens writable. A refused open throws at whichever step it
            ' happens. If no part of the path exists down to a segment without a backslash, the
            ' loop ends and True is returned without any open having succeeded.
            Do While My.Computer.Registry.LocalMachine.OpenSubKey(Schluesselpfad, True) Is Nothing AndAlso Schluesselpfad.Contains("\")
                Schluesselpfad = Schluesselpfad.Substring(0, Schluesselpfad.LastIndexOf("\"))
            Loop
            WriteLogFile(24 & regPath & 25)
            Return True
        Catch ex As Exception
            WriteLogFile(26 & regPath & 27)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores the checked state as "True" or "False" where LoadLastSettings reads it.
    ''' </summary>
    Private Sub MaterialfavoritenBeibehaltenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MaterialfavoritenBeibehaltenToolStripMenuItem.Click
        If MaterialfavoritenBeibehaltenToolStripMenuItem.Checked = True Then
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, "frmOption_Materialfavoriten", "True")
            WriteLogFile(31 & MaterialfavoritenBeibehaltenToolStripMenuItem.Text & 32)
        Else
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, "frmOption_Materialfavoriten", "False")
            WriteLogFile(31 & MaterialfavoritenBeibehaltenToolStripMenuItem.Text & 34)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the new value into sessionSettings so the running session uses it without re-reading
    ''' the registry.
    ''' </summary>
    Private Sub DebugmodusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DebugmodusToolStripMenuItem.Click
        If DebugmodusToolStripMenuItem.Checked = True Then
            My.Computer.Registry.SetValue(RegpathHKCU, "Debug", "1")
            WriteLogFile(31 & DebugmodusToolStripMenuItem.Text & 32)
            sessionSettings.MainSettings(0).Debug = 1
        Else
            My.Computer.Registry.SetValue(RegpathHKCU, "Debug", "0")
            WriteLogFile(31 & DebugmodusToolStripMenuItem.Text & 34)
            sessionSettings.MainSettings(0).Debug = 0
        End If
    End Sub

    ''' <summary>
    ''' The four cboRegVer handlers are identical apart from the combo box whose text they pass to
    ''' ZusatzanwendungZuordnung after Msg(91) and 77.
    ''' </summary>
    Private Sub cboRegVer1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRegVer1.SelectedIndexChanged
        ZusatzanwendungZuordnung(Beschriftungen.Msg(91) & 77 & cboRegVer1.Text)
    End Sub

    Private Sub cboRegVer2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRegVer2.SelectedIndexChanged
        ZusatzanwendungZuordnung(Beschriftungen.Msg(91) & 77 & cboRegVer2.Text)
    End Sub

    Private Sub cboRegVer3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRegVer3.SelectedIndexChanged
        ZusatzanwendungZuordnung(Beschriftungen.Msg(91) & 77 & cboRegVer3.Text)
    End Sub
    Private Sub cboRegVer4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRegVer4.SelectedIndexChanged
        ZusatzanwendungZuordnung(Beschriftungen.Msg(91) & 77 & cboRegVer4.Text)
    End Sub

End Class
