' This part of the main form turns the database choice into registry settings and offers the
' settings menu commands. The three database radio buttons each map an add-on with their own key
' through ZusatzanwendungZuordnung and may call Profilzuordnung, depending on Regprofile. For Maxx
' DB, per-instance values are copied from HKLM into an HKCU key. All of these registry writes go
' through SetRegKey, which logs through WriteLogFile, and WriteLogFile only writes while Debug is
' 1. The menu handlers export and import the HKLM settings as .reg files, close the SolidWorks
' process by name and show hover hints in the status strip.
Imports JalsaVex.Enumerationen
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the settings of one instance from HKLM into regPath. The value names use index + 1,
    ''' so index 0 reads names such as "PDM_instance_1_Add_PDF_to_vf". Any language other than
    ''' German or English leaves maxxdb_ui_language as Nothing, and that Nothing is passed on.
    ''' </summary>
    Private Sub SetMaxxDBRegKeys(regPath As String, index As Integer, ByVal language As String)
        Dim maxxdb_ui_language As String

        maxxdb_ui_language = Nothing

        If language = German Then
            maxxdb_ui_language = de
        ElseIf language = English Then
            maxxdb_ui_language = en
        End If

        ' Registry.GetValue returns Nothing when the key or the value name is missing, and CType
        ' keeps it as Nothing. So a missing HKLM value reaches SetRegKey as Nothing, unlike the
        ' guarded eDrawings value below.
        SetRegKey(regPath, partIdentificationList_RegkeyName, CType(My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, partIdentificationList_Regvalue & (index + 1) & partIdentificationList_RegvalueEnde, Nothing), String))
        SetRegKey(regPath, partSearchSortList_RegkeyName, CType(My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, partSearchSortList_RegvalueAnfang & (index + 1) & partSearchSortList_RegvalueEnde, Nothing), String))
        SetRegKey(regPath, defaultPartVaultList_RegkeyName, CType(My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, defaultPartVaultList_RegvalueAnfang & (index + 1) & defaultPartVaultList_RegvalueEnde, Nothing), String))
        SetRegKey(regPath, "maxxdb_ui_language", maxxdb_ui_language)
        SetRegKey(regPath, "maxxdb_set_stp_filename_rule", "1")
        SetRegKey(regPath, "maxxdb_add_stp_to_vf", CType(My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, "PDM_instance_" & (index + 1) & "_Add_STP_to_vf_workspace", Nothing), String))
        SetRegKey(regPath, "Add_pdf_to_vf", CType(My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, "PDM_instance_" & (index + 1) & "_Add_PDF_to_vf", Nothing), String))
        ' The eDrawings value is copied only when HKLM holds it, so an existing HKCU value
        ' survives otherwise. In this late-bound comparison an empty string also equals Nothing,
        ' so an empty value is skipped too.
        If Not My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, "PDM_instance_" & (index + 1) & "_Add_eDrawings_to_vf", Nothing) = Nothing Then
            SetRegKey(regPath, "Add_eDrawings_to_vf", CType(My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM & partIdentificationList_RegKeyPath, "PDM_instance_" & (index + 1) & "_Add_eDrawings_to_vf", Nothing), String))
        End If

    End Sub

    ''' <summary>
    ''' Writes the MaxxDB keys of the instance chosen in cboMaxxDB into the key the start checks,
    ''' with its name as "ServerName", which the start compares with the choice. LoadMaxxDBSettings
    ''' fills the list in the order of maxxDBInstances, so the selected index is the instance index.
    ''' </summary>
    Private Sub RegEintraege(language As String)
        SetMaxxDBRegKeys(Globale_Funktionen_Variablen.RegpathHKCU & "MaxxDatabasePath", cboMaxxDB.SelectedIndex, language)
        SetRegKey(Globale_Funktionen_Variablen.RegpathHKCU & "MaxxDatabasePath", "ServerName", cboMaxxDB.Text)
    End Sub

    ''' <summary>
    ''' The value passes through ChangeEnvVar before it is written. Any exception is caught and
    ''' logged, not raised, so a caller writing several keys carries on with the next one.
    ''' </summary>
    Private Sub SetRegKey(Pfad As String, Schluessel As String, Wert As String)
        Try
            My.Computer.Registry.SetValue(Pfad, Schluessel, ChangeEnvVar(Wert))
            WriteLogFile(vbCrLf & Schluessel & " in " & Pfad & " geschrieben.")
        Catch ex As Exception
            WriteLogFile(vbCrLf & Schluessel & " in " & Pfad & " nicht geschrieben." & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The first probe uses False as its default, so it returns Nothing only when the key itself is
    ''' absent. A missing value under an existing key yields False, passes the test, and the second
    ''' read then returns Nothing. Either way the result is the value as a String or Nothing.
    ''' </summary>
    Private Function GetRegKey(regkey As String, value As String) As Object
        Dim key As String = Nothing

        If My.Computer.Registry.GetValue(regkey, value, False) IsNot Nothing Then
            key = CType(My.Computer.Registry.GetValue(regkey, value, Nothing), String)
        End If
        Return key
    End Function

    Private Sub VersionshinweisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionshinweisToolStripMenuItem.Click
        frmApplicationInfos.ShowDialog()
    End Sub

    Private Sub RB_EPDM_CheckedChanged(sender As Object, e As EventArgs) Handles rbtPDM.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked, so only the newly checked
        ' button acts.
        If rbtPDM.Checked = True Then
            cboMaxxDB.Visible = False
            ZusatzanwendungZuordnung("partIdentificationList")
            If sessionSettings.MainSettings(0).Regprofile = 1 Then
                Profilzuordnung()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Here the profile is mapped before the add-on, the reverse of the order in the PDM handler.
    ''' </summary>
    Private Sub RB_OHNE_CheckedChanged(sender As Object, e As EventArgs) Handles rbtOhneDB.CheckedChanged
        If rbtOhneDB.Checked = True Then
            cboMaxxDB.Visible = False
            If sessionSettings.MainSettings(0).Regprofile = 1 Then
                Profilzuordnung()
            End If
            ZusatzanwendungZuordnung("na_db")
        End If
    End Sub

    Private Sub RB_MAXXDB_CheckedChanged(sender As Object, e As EventArgs) Handles rbtMaxxDB.CheckedChanged
        If rbtMaxxDB.Checked = True Then
            ' "Maxx DB" (LoadMaxxDBSettings) means instances are set up. The mapping then uses the
            ' instance picked in cboMaxxDB, and the profile is always mapped whatever Regprofile is
            ' set to.
            If MaxxDBInstanzen = "Maxx DB" Then
                cboMaxxDB.Visible = True
                ' The mapping key is "maxx_" plus the displayed instance name, so an entry shown
                ' as "A" maps "maxx_A".
                ZusatzanwendungZuordnung("maxx_" & cboMaxxDB.Text)
            Else
                cboMaxxDB.Visible = False
                ZusatzanwendungZuordnung("maxxdb")
            End If
            Profilzuordnung()
        End If
    End Sub

    ''' <summary>
    ''' Writes only when Debug is 1. Each call appends one timestamped line and closes the file
    ''' again, so nothing stays open between calls. A folder that can't be made is reported by
    ''' the failed write below.
    ''' </summary>
    Sub WriteLogFile(sMessage As String)
        If sessionSettings.MainSettings(0).Debug = 1 Then
            ' A failure to create the folder is ignored here.
            If Directory.Exists(AppdataPath) = False Then
                Try
                    Directory.CreateDirectory(AppdataPath)
                Catch ex As Exception
                End Try
            End If
            Try
                ' Append mode adds to the existing log instead of replacing it. Stream is a
                ' form-level field that is reused by every call.
                Stream = My.Computer.FileSystem.OpenTextFileWriter(AppdataPath & "\" & filenameLogFile, True)
                Stream.WriteLine(Date.Now & " : " & sMessage)
                Stream.Close()
            Catch ex As Exception
                ' This message box appears on every failed write while Debug stays 1.
                MsgBox("Datei " & filenameLogFile & " " & Msg(0078) & vbCrLf & ex.ToString, MsgBoxStyle.Information)
            End Try
        End If
    End Sub

    Private Sub DebugmodusToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles DebugmodusToolStripMenuItem.CheckedChanged
        ' The log is deleted on every toggle, whether turning it on or off. The "Debug" line after
        ' it lands only if the Debug setting is 1 at that moment.
        If CheckFile(AppdataPath & "\" & filenameLogFile) = True Then
            Try
                My.Computer.FileSystem.DeleteFile(AppdataPath & "\" & filenameLogFile)
            Catch ex As Exception

            End Try
        End If
        WriteLogFile("Debug")
    End Sub

    Private Sub SOLIDWORKSBeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SOLIDWORKSBeendenToolStripMenuItem.Click
        ' If no process with this name runs, only Msg(0095) is shown.
        If Process.GetProcessesByName(SwProgamName).Length > 0 Then
            If MsgBox(Msg(0093), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ProzessBeenden(SwProgamName, SwProgamName)
                ' The process list is read again after ProzessBeenden, and a survivor triggers
                ' Msg(0094).
                If Process.GetProcessesByName(SwProgamName).Length > 0 Then
                    MsgBox(Msg(0094), MsgBoxStyle.Information)
                End If
            End If
            ' The exit keeps the not-running message from appearing once a process was found,
            ' including when the user answers No.
            Exit Sub
        End If
        MsgBox(Msg(0095), vbInformation)
    End Sub

    Private Sub OptionenExportierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionenExportierenToolStripMenuItem.Click
        Dim oSaveDialog As New SaveFileDialog
        ' Cutting off the time means the file name holds only the date, written as yyyyMMdd
        ' since a short date may hold "/".
        Dim datum As Date = CDate(Now.ToShortDateString)
        Dim username As String = Environment.UserName

        Try
            Directory.CreateDirectory(AppdataPath & "\" & "Export")
        Catch ex As Exception

        End Try

        oSaveDialog.Filter = "registry files (*.reg) |*.reg|all files (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 preselects "all files".
        oSaveDialog.FilterIndex = 2

        oSaveDialog.Title = Msg(0084)
        oSaveDialog.InitialDirectory = AppdataPath & "\" & "Export"

        oSaveDialog.FileName = "Reg_Export_" & username & "_" & datum.ToString("yyyyMMdd") & "_Booster_Go_" & My.Application.Info.Version.ToString & ".reg"

        If oSaveDialog.ShowDialog = DialogResult.OK Then
            Dim tmp_path As String = windowsTemp & "Reg_Export_Booster_Go.reg"
            Dim target As String = oSaveDialog.FileName
            ' Without the main HKLM key nothing is exported, but the temp cleanup and Msg(0085)
            ' below still run.
            If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath, False) Is Nothing Then
                MsgBox(Msg(0074), MsgBoxStyle.Information)
            Else
                If File.Exists(target) Then
                    ' An existing target is deleted before AddFile writes the temporary export to
                    ' it.
                    My.Computer.FileSystem.DeleteFile(target)
                End If
                ' The export goes to a temporary file under windowsTemp first and reaches the
                ' chosen target only through AddFile.
                RegistryExport(RegpathHKLM & MainRegpath_Common_x64, tmp_path)
                AddFile(tmp_path, target)
            End If
            ' The temporary file is removed in both branches.
            If File.Exists(tmp_path) Then
                My.Computer.FileSystem.DeleteFile(tmp_path)
            End If
            MsgBox(Msg(0085))
        End If

    End Sub

    Private Sub OptionenImportierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionenImportierenToolStripMenuItem.Click
        Dim oOpenDialog As New OpenFileDialog

        Try
            Directory.CreateDirectory(AppdataPath & "\" & "Export")
        Catch ex As Exception

        End Try

        oOpenDialog.Filter = "registry file (*.reg) |*.reg"

        oOpenDialog.Title = Msg(0083)
        oOpenDialog.InitialDirectory = AppdataPath & "\" & "Export"

        If oOpenDialog.ShowDialog = DialogResult.OK Then
            Dim target As String = oOpenDialog.FileName

            ' A file is accepted only if its text contains the HKLM root, compared
            ' case-insensitively. Any other file gets Msg(0089) and is not imported.
            If File.ReadAllText(oOpenDialog.FileName).ToLower.Contains(RegpathHKLM.ToLower) Then

                ' When settings already exist, the user must confirm that the whole subtree is
                ' deleted, so the import starts from an empty key. Answering No returns without
                ' any message.
                If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & MainRegpath_Common_x64, False) Is Nothing Then
                    RegistryImport(target)
                Else
                    If MsgBox(Msg(0087), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        My.Computer.Registry.LocalMachine.DeleteSubKeyTree(MainRegpath & MainRegpath_Common_x64)
                        RegistryImport(target)
                    Else
                        Exit Sub
                    End If
                End If
                MsgBox(Msg(0088), MsgBoxStyle.Information)
                ' sessionSettings is replaced before frmOptions is refreshed and saved, so code
                ' that reads sessionSettings afterwards gets the new object.
                sessionSettings = New Settings
                frmOptions.publicupdate()
                frmOptions.SaveOptions()
            Else
                MsgBox(Msg(0089))
            End If
        End If
    End Sub

    Private Sub ProfilUmbenennenToolStripMenuItem_MouseHover(sender As Object, e As EventArgs) Handles ProfilUmbenennenToolStripMenuItem.MouseHover
        ' The hint quotes strProfile with the Jahr of swxInstances(0), then strProfile again, and
        ' ends with a closing Chr(34) and " zu:". Each MouseLeave handler below clears the label
        ' again.
        StripStatusLabel1.Text = Msg(0100) & """ " & strProfile & sessionSettings.swxInstances(0).Jahr & " " & strProfile & Chr(34) & " zu:"
    End Sub

    Private Sub ProfilUmbenennenToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles ProfilUmbenennenToolStripMenuItem.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub ProfilZurückbenennenToolStripMenuItem_MouseHover(sender As Object, e As EventArgs) Handles ProfilZurückbenennenToolStripMenuItem.MouseHover
        StripStatusLabel1.Text = Msg(0099)
    End Sub

    Private Sub ProfilZurückbenennenToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles ProfilZurückbenennenToolStripMenuItem.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub ProfilExportierenToolStripMenuItem_MouseHover(sender As Object, e As EventArgs) Handles ProfilExportierenToolStripMenuItem.MouseHover
        ' The hover hint reuses Msg(0085), the text shown after an options export.
        StripStatusLabel1.Text = Msg(0085)
    End Sub

    Private Sub ProfilExportierenToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles ProfilExportierenToolStripMenuItem.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub ProfilImportierenToolStripMenuItem_MouseHover(sender As Object, e As EventArgs) Handles ProfilImportierenToolStripMenuItem.MouseHover
        ' This hint uses Msg(0083), the same text as the import dialog title.
        StripStatusLabel1.Text = Msg(0083)
    End Sub

    Private Sub ProfilImportierenToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles ProfilImportierenToolStripMenuItem.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub ProfileLöschenToolStripMenuItem_MouseHover(sender As Object, e As EventArgs) Handles ProfileLöschenToolStripMenuItem.MouseHover
        StripStatusLabel1.Text = Msg(0026)
    End Sub

    Private Sub ProfileLöschenToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles ProfileLöschenToolStripMenuItem.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

    Private Sub SOLIDWORKSBeendenToolStripMenuItem_MouseHover(sender As Object, e As EventArgs) Handles SOLIDWORKSBeendenToolStripMenuItem.MouseHover
        ' The hint shows Msg(0095), the same text the quit command shows when no process is
        ' running.
        StripStatusLabel1.Text = Msg(0095)
    End Sub

    Private Sub SOLIDWORKSBeendenToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles SOLIDWORKSBeendenToolStripMenuItem.MouseLeave
        StripStatusLabel1.Text = ""
    End Sub

End Class
