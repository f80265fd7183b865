' Drives parts of the main form: status-bar hints for menus and database controls, the program
' update check, release notes, and filling profile and add-on selections from the registry when
' the MaxxDB version changes. Programmupdate reads the available version either through
' inetReadFile or from the file version in the configured update folder, and opens the
' Programmupdatemsg dialog when that version is newer. DownloadUpdate asks for a save path and
' keeps it in the shared filePath field. Changing cboMaxxDB runs Profilzuordnung, which fills all
' four version combo boxes through FeldProfilzuordnung, and then ZusatzanwendungZuordnung, which
' sets the add-on checkboxes. Both registry walks count numbered values under a key of MainRegpath
' and read them by number through RegpathHKLM, and all settings come from
' sessionSettings.MainSettings(0).
Option Explicit On
Imports System.ServiceProcess
Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Tooltipps"

    ''' <summary>
    ''' Every hover handler in this region writes a hint from Msg into the status bar, and the
    ''' matching MouseLeave handler clears it, so a hint shows only while the pointer rests on its
    ''' control.
    ''' </summary>
    Private Sub OptionenExportierenToolStripMenuItem_MouseHover(sender As Object, e As System.EventArgs) Handles OptionenExportierenToolStripMenuItem.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub

    Private Sub OptionenExportierenToolStripMenuItem_MouseLeave(sender As Object, e As System.EventArgs) Handles OptionenExportierenToolStripMenuItem.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub

    Private Sub OptionenImportierenToolStripMenuItem_MouseHover(sender As Object, e As System.EventArgs) Handles OptionenImportierenToolStripMenuItem.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub

    Private Sub OptionenImportierenToolStripMenuItem_MouseLeave(sender As Object, e As System.EventArgs) Handles OptionenImportierenToolStripMenuItem.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub CB_MaxxDB_Auswahl_MouseHover(sender As Object, e As System.EventArgs) Handles cboMaxxDB.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub
    Private Sub CB_MaxxDB_Auswahl_MouseLeave(sender As Object, e As System.EventArgs) Handles cboMaxxDB.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    ''' <summary>
    ''' Which of the two hints appears depends on the PDM setting of the first MainSettings entry.
    ''' </summary>
    Private Sub RB_MAXXDB_MouseHover(sender As Object, e As System.EventArgs) Handles rbtMaxxDB.MouseHover
        If sessionSettings.MainSettings(0).PDM = "1" Then
            Me.StripStatusLabel1.Text = Msg("")
        Else
            Me.StripStatusLabel1.Text = Msg("")
        End If
    End Sub
    Private Sub RB_MAXXDB_MouseLeave(sender As Object, e As System.EventArgs) Handles rbtMaxxDB.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub RB_EPDM_MouseHover(sender As Object, e As System.EventArgs) Handles rbtPDM.MouseHover
        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            Me.StripStatusLabel1.Text = Msg("")
        Else
            Me.StripStatusLabel1.Text = Msg("")
        End If
    End Sub
    Private Sub RB_EPDM_MouseLeave(sender As Object, e As System.EventArgs) Handles rbtPDM.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    ''' <summary>
    ''' Three hints cover MaxxDB and PDM both enabled, only MaxxDB, or only PDM; when neither
    ''' setting is 1, no branch runs and the status bar keeps its current text.
    ''' </summary>
    Private Sub RB_OHNE_MouseHover(sender As Object, e As System.EventArgs) Handles rbtOhneDB.MouseHover
        If sessionSettings.MainSettings(0).MaxxDB = 1 AndAlso sessionSettings.MainSettings(0).PDM = 1 Then
            Me.StripStatusLabel1.Text = Msg("")
        ElseIf sessionSettings.MainSettings(0).MaxxDB = 1 Then
            Me.StripStatusLabel1.Text = Msg("")
        ElseIf sessionSettings.MainSettings(0).PDM = 1 Then
            Me.StripStatusLabel1.Text = Msg("")
        End If
    End Sub
    Private Sub RB_OHNE_MouseLeave(sender As Object, e As System.EventArgs) Handles rbtOhneDB.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub CB_Reg_Ver1_MouseHover(sender As Object, e As System.EventArgs) Handles cboRegVer1.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub
    Private Sub CB_Reg_Ver1_MouseLeave(sender As Object, e As System.EventArgs) Handles cboRegVer1.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub CB_Reg_Ver2_MouseHover(sender As Object, e As System.EventArgs) Handles cboRegVer2.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub
    Private Sub CB_Reg_Ver2_MouseLeave(sender As Object, e As System.EventArgs) Handles cboRegVer2.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub CB_Reg_Ver3_MouseHover(sender As Object, e As System.EventArgs) Handles cboRegVer3.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub
    Private Sub CB_Reg_Ver3_MouseLeave(sender As Object, e As System.EventArgs) Handles cboRegVer3.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub CB_Reg_Ver4_MouseHover(sender As Object, e As System.EventArgs) Handles cboRegVer4.MouseHover
        Me.StripStatusLabel1.Text = Msg("")
    End Sub
    Private Sub CB_Reg_Ver4_MouseLeave(sender As Object, e As System.EventArgs) Handles cboRegVer4.MouseLeave
        Me.StripStatusLabel1.Text = ""
    End Sub
    Private Sub B_AUFKLAPPEN_MouseHover(sender As Object, e As System.EventArgs)
        Me.StripStatusLabel1.Text = Msg("")
    End Sub
    Private Sub B_AUFKLAPPEN_MouseLeave(sender As Object, e As System.EventArgs)
        Me.StripStatusLabel1.Text = ""
    End Sub
#End Region

#Region " Auto-update "

    ''' <summary>
    ''' Compares the running assembly version with the version available for update. With no network
    ''' the whole check is skipped. When OnlineUpdate is 1, the version comes from the text that
    ''' inetReadFile reads; otherwise it is the ProductVersion of the program file in Updatepath.
    ''' Each failure is logged, shows a critical message and returns before any comparison.
    ''' </summary>
    Private Sub Programmupdate()
        Dim onlineVer As String = ""
        Dim actualVer As String = My.Application.Info.Version.ToString
        Dim Netzwerkstatus As Boolean

        WriteLogFile("")
        Netzwerkstatus = My.Computer.Network.IsAvailable

        If Netzwerkstatus = True Then
            WriteLogFile("")
            If sessionSettings.MainSettings(0).OnlineUpdate = 1 Then
                WriteLogFile("")
                Try
                    onlineVer = inetReadFile(Updatedownloadpath & assemblyName & "")

                    WriteLogFile("" & actualVer & "")
                    WriteLogFile("" & onlineVer & "")
                Catch ex As Exception
                    MsgBox(Msg(""), MsgBoxStyle.Critical)
                    WriteLogFile("")
                    Exit Sub
                End Try
            Else
                WriteLogFile("")
                ' CheckFolder is tested first, so a missing update folder gives a message instead
                ' of an exception from GetVersionInfo.
                If CheckFolder(sessionSettings.MainSettings(0).Updatepath) = True Then
                    Try
                        onlineVer = FileVersionInfo.GetVersionInfo(sessionSettings.MainSettings(0).Updatepath & "" & assemblyName & "").ProductVersion
                        WriteLogFile("" & actualVer & "")
                        WriteLogFile("" & onlineVer & "")
                    Catch ex As Exception
                        WriteLogFile("")
                        MsgBox(Msg("") & "" & Msg(""), MsgBoxStyle.Critical)
                        Exit Sub
                    End Try
                Else
                    WriteLogFile("")
                    MsgBox(Msg("") & "" & Msg(""), MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
        End If
        ' The versions are compared part by part as numbers, so 1.10 is newer than 1.9. When the
        ' network is unavailable or no version was read, onlineVer stays empty and no dialog
        ' appears.
        If onlineVer <> "" AndAlso New Version(onlineVer) > New Version(actualVer) Then
            Programmupdatemsg.lblMessage.Text = Msg("") & "" & onlineVer & "" & Msg("")
            Programmupdatemsg.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick where the update is saved and returns that path through the shared
    ''' filePath field. With no As clause the result is an Object. On Cancel, or when the
    ''' MainRegpath key is missing, the previous value of filePath is returned unchanged.
    ''' </summary>
    Public Function DownloadUpdate()
        Dim sTempPath As String
        Dim sSourcePath As String
        Dim fSaveFile As New SaveFileDialog

        fSaveFile.Filter = ""
        ' FilterIndex counts from 1, so 2 preselects the second filter pair.
        fSaveFile.FilterIndex = 2
        fSaveFile.Title = "" & My.Application.Info.Title & ""
        fSaveFile.InitialDirectory = Downloadpath
        fSaveFile.FileName = assemblyName & ""

        If fSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sTempPath = windowsTemp & assemblyName & ""
            sSourcePath = fSaveFile.FileName


            ' The chosen path is accepted only if the program's key exists under HKLM; otherwise
            ' an information message is shown and filePath is left alone.
            If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath, False) Is Nothing Then
                MsgBox(Msg(""), vbInformation)
            Else
                ' Any existing file at the chosen path is deleted first, so nothing remains there
                ' before the path is handed back.
                If File.Exists(sSourcePath) Then
                    My.Computer.FileSystem.DeleteFile(sSourcePath)
                End If
                filePath = sSourcePath
            End If


        End If
        Return filePath
    End Function
    ''' <summary>
    ''' Reads the release notes from the startup folder into the text box and shows the dialog only
    ''' when that read succeeded.
    ''' </summary>
    Private Sub ReleasenotesÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReleasenotesÖffnenToolStripMenuItem.Click
        Dim appPath As String = Application.StartupPath
        If CheckFolder(appPath) = True Then
            Try
                ' Encoding.Default is the system code page, so the file must be stored in that
                ' encoding for umlauts to appear correctly.
                frmReleasenotes.txt_Releasenotes.Lines = File.ReadAllLines(appPath & "" & assemblyName & "", System.Text.Encoding.Default)
                ' Select(0, 0) puts the caret at the start with nothing selected, so the notes
                ' open at the top.
                frmReleasenotes.txt_Releasenotes.Select(0, 0)
            Catch ex As Exception
                MsgBox(Msg(""), MsgBoxStyle.Critical)
                Exit Sub
            End Try
            frmReleasenotes.ShowDialog()
        End If
    End Sub
#End Region

#Region " Profilzuordnung bei der Auswahl von MaxxDB Version "

    ''' <summary>
    ''' The profile is reassigned only when Regprofile is 1, but the add-on checkboxes are always
    ''' updated. The caption built here must equal a stored field value once
    ''' ZusatzanwendungZuordnung has replaced its placeholders.
    ''' </summary>
    Private Sub CB_MaxxDB_Auswahl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaxxDB.SelectedIndexChanged
        If sessionSettings.MainSettings(0).Regprofile = 1 Then
            Profilzuordnung()
        End If
        ZusatzanwendungZuordnung("MaxxDB Version: " & cboMaxxDB.Text)
    End Sub

    ''' <summary>
    ''' Finds the first numbered registry entry whose profile value fits the current database choice
    ''' and copies that entry's field value into all four version combo boxes.
    ''' </summary>
    Private Sub Profilzuordnung()
        Dim reg As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "")
        Dim Feldanzahl As Integer = 0
        Dim RegwertFeld As String = Nothing
        Dim RegwertProfil As String = Nothing
        ' If the key is missing, Feldanzahl stays 0 and the loop below does not run, so the combo
        ' boxes keep their text. The count of matching value names sets how many entries are read:
        ' with three such names, entries 1, 2 and 3 are checked.
        If Not My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "", False) Is Nothing Then
            Dim Options() As String = reg.GetValueNames
            For Each o In Options
                If o.Contains("") Then
                    Feldanzahl = Feldanzahl + 1
                End If
            Next
        End If
        ' The loop stops at the first index whose profile matches, so a lower number wins over
        ' later matches. The MaxxDB radio branch applies only while cboMaxxDB is hidden. While it
        ' is visible, the profile must equal the fixed prefix followed by the selected version
        ' text.
        For i = 0 To Feldanzahl - 1
            ' Registry.GetValue returns the given default, Nothing, when the value is absent.
            RegwertFeld = ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & "", "" & CStr(i + 1), Nothing))
            RegwertProfil = ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & "", "" & CStr(i + 1), Nothing))
            If RegwertProfil = "" AndAlso rbtMaxxDB.Checked = True AndAlso cboMaxxDB.Visible = False Then
                FeldProfilzuordnung(RegwertFeld)
                Exit For
            ElseIf RegwertProfil = "" AndAlso rbtPDM.Checked = True Then
                FeldProfilzuordnung(RegwertFeld)
                Exit For
            ElseIf RegwertProfil = "" AndAlso rbtOhneDB.Checked = True Then
                FeldProfilzuordnung(RegwertFeld)
                Exit For
            ElseIf RegwertProfil = "" & cboMaxxDB.Text AndAlso cboMaxxDB.Visible = True Then
                FeldProfilzuordnung(RegwertFeld)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' All four registry version boxes receive the same profile text.
    ''' </summary>
    Private Sub FeldProfilzuordnung(Profil As String)
        cboRegVer1.Text = Profil
        cboRegVer2.Text = Profil
        cboRegVer3.Text = Profil
        cboRegVer4.Text = Profil
    End Sub
#End Region

#Region " Controls checken, ob Ihnen eine Zusatzanwendung zugeordnet ist "

    ''' <summary>
    ''' Sets the add-on checkboxes stored for the registry entry whose display text equals sender.
    ''' Entries are found with the same numbered-value count as Profilzuordnung.
    ''' </summary>
    Private Sub ZusatzanwendungZuordnung(sender As String)
        Dim reg As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "")
        Dim Feldanzahl As Integer = 0
        Dim RegwertFeld As String
        If Not My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "", False) Is Nothing Then
            Dim Options() As String = reg.GetValueNames
            For Each o In Options
                If o.Contains("") Then
                    Feldanzahl = Feldanzahl + 1
                End If
            Next
            For i = 0 To Feldanzahl - 1
                RegwertFeld = ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & "", "" & CStr(i + 1) & "", Nothing))
                ' Placeholders in the stored value are replaced by Msg texts so it can be compared
                ' with the caller's caption; only the first matching placeholder kind is replaced.
                If RegwertFeld.Contains("") Then
                    RegwertFeld = Replace(RegwertFeld, "", (Msg("")) & "")
                ElseIf RegwertFeld.Contains("") Then
                    RegwertFeld = Replace(RegwertFeld, "", Msg("") & "")
                End If
                ' Only the first matching entry is applied. If none matches, the checkboxes keep
                ' their states.
                If RegwertFeld = sender Then
                    For Each Box As CheckBox In Me.FLP_Zusatzanwendungen_Controls.Controls.OfType(Of CheckBox)
                        ' The part after the first underscore names the add-on, so a box called
                        ' CB_Toolbox looks up the value ending in Toolbox. Every box name must
                        ' contain an underscore, because index 1 is read.
                        Dim ControlProfil As String() = Box.Name.Split("_"c)
                        Dim ControlName As String = ControlProfil(1)
                        ' The stored value is compared with True after conversion. Any value that
                        ' does not compare as True unchecks the box, so every checkbox in the
                        ' panel is reset for the matched entry.
                        If ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & "", "" & CStr(i + 1) & "" & ControlName, Nothing)) = True Then
                            Box.Checked = True
                        Else
                            Box.Checked = False
                        End If
                    Next
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

    Private Sub ExplorerNeuStartenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExplorerNeuStartenToolStripMenuItem.Click
        ' The process is named as its display name names it, without ".exe" (as "SLDWORKS" for
        ' "SLDWORKS.exe" in frmMain.ProfileMenu.vb).
        ProzessBeenden("explorer", "explorer.exe")
    End Sub
End Class
