Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub B_Opt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The main window is hidden before the options form takes over.
        Me.Hide()
        frmOptions.publicupdate()
    End Sub

    Public Sub Call_SetLicense()
        Dim pProcess As New System.Diagnostics.Process()
        Dim cmdLine As String
        Dim cmdTemp As String = ""

        cmdLine = SecLib.RegValue(RegistryHive.LocalMachine, Globale_Funktionen_Variablen.MainRegpath, "Pfad", cmdTemp)

        ' The suffix is always appended, so the length check below always passes; whether
        ' swsmw.exe is started depends on File.Exists alone. Joined with the system's separator,
        ' so that Mono finds the tool's folder, and the licence library beside it.
        cmdLine &= Path.DirectorySeparatorChar & "swsmw.exe"

        If Len(cmdLine) > 0 AndAlso File.Exists(cmdLine) Then

            pProcess.StartInfo.FileName = (cmdLine)

            ' The four fields are joined with ",SWSMW," as the separator, in this order: assembly
            ' name, main registry path, type, version. The receiving tool splits on that token, so
            ' neither the order nor the separator may change on one side only. In double quotes as
            ' one argument, so that the path keeps its backslashes and spaces (Mono splits by shell rules).
            pProcess.StartInfo.Arguments = """" & (assemblyName & ",SWSMW," & Globale_Funktionen_Variablen.MainRegpath & ",SWSMW," & Globale_Funktionen_Variablen.TYPE & ",SWSMW," & Globale_Funktionen_Variablen.VERSION) & """"

            Try
                WriteLogFile("Start der swsmw.exe via PrAm-Schnittstelle")
                pProcess.Start()
                ' WaitForExit blocks the UI thread until swsmw.exe ends, so the window does not
                ' respond while the licence tool is open.
                pProcess.WaitForExit()
            Catch ex As Exception
                WriteLogFile("SWSMW Fehler: " & ex.Message)

            End Try
        Else
            MessageBox.Show(CStr(Beschriftungen.Msg("Der SWSMW-Pfad wurde nicht gefunden")))
        End If

    End Sub

    Private Sub servicemenue_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The item's text is the action alone; its name is the display name and the action
        ' (LoadServiceMenueItems). Service names are the first word of the name, or the first two
        ' words for PDM and SQL Server, e.g. "SQL Server ..." gives "SQL Server".
        Dim strSplit() As String = Split(sender.Name, " ")
        Dim ServiceName As String = Nothing
        If sender.Name.ToString.Contains("PDM") Or sender.Name.ToString.Contains("SQL Server") Then
            ServiceName = strSplit(0) & " " & strSplit(1)
        Else
            ServiceName = strSplit(0)
        End If
        ' Only the first instance whose Displayname matches is used. If no instance matches, the
        ' click does nothing.
        For i As Integer = 0 To Globale_Funktionen_Variablen.sessionSettings.ServiceInstances.Count - 1
            If ServiceName = Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Displayname Then
                ' The action is chosen by comparing the whole menu text with the localized labels
                ' 3101, 3102 and 3103. Text matching none of them leaves the loop without any
                ' action.
                If sender.Text = Beschriftungen.Msg("3101") Then
                    frmProgress.SQLStart(Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Name, _
                                         Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).NameAgent, _
                                         Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Displayname)
                    Return
                ElseIf sender.Text = Beschriftungen.Msg("3102") Then
                    frmProgress.SQLStop(Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Name, _
                                        Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).NameAgent, _
                                        Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Displayname)
                    Return
                ElseIf sender.Text = Beschriftungen.Msg("3103") Then
                    frmProgress.SQLRestart(Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Name, _
                                           Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).NameAgent, _
                                           Globale_Funktionen_Variablen.sessionSettings.ServiceInstances(i).Displayname)
                    Return
                End If
                Exit For
            End If
        Next

    End Sub

#Region "Programm"
    Private Sub SaveSettings()
        My.Computer.Registry.CurrentUser.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & strRegPathMainProgFix, True)
        Dim Server As String = ""
        Dim Auswahl As String = cboMaxxDB.Text
        Globale_Funktionen_Variablen.LastSWX_Ver1_Reg = cboRegVer1.Text
        Globale_Funktionen_Variablen.LastSWX_Ver2_Reg = cboRegVer2.Text
        Globale_Funktionen_Variablen.LastSWX_Ver3_Reg = cboRegVer3.Text
        Globale_Funktionen_Variablen.LastSWX_Ver4_Reg = cboRegVer4.Text
        Globale_Funktionen_Variablen.LastSWX_Composer_Ver1_Reg = cboRegComposerVers1.Text
        Globale_Funktionen_Variablen.LastSWX_Composer_Ver2_Reg = cboRegComposerVers2.Text
        Globale_Funktionen_Variablen.LastSWX_Composer_Ver3_Reg = cboRegComposerVers3.Text
        Globale_Funktionen_Variablen.LastSWX_Composer_Ver4_Reg = cboRegComposerVers4.Text
        ' DATABASE holds what LoadLastSettings compares; no database and no checked button are
        ' both saved as an empty string.
        If rbtMaxxDB.Checked Then
            Server = "MaxxDB"
        ElseIf rbtPDM.Checked Then
            Server = "PDM"
        ElseIf rbtOhneDB.Checked Then
            Server = ""
        End If

        ' The whole frmOption key that LoadLastSettings reads is deleted before any value is
        ' written, so every value that SaveSettings does not write again is lost. The delete uses
        ' MainRegpath under HKCU, the writes RegpathHKCU (with the hive): both name the same key.
        If My.Computer.Registry.CurrentUser.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & strRegPathMainProgFix, True) IsNot Nothing Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & strRegPathMainProgFix)
        End If

        ' Flags are stored as the strings "True" or "False", not as numbers.
        If MaxxDBJedesmalAktivierenToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "MaxxDBJedesmalAktivieren", "True")
        Else
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "MaxxDBJedesmalAktivieren", "False")
        End If

        If ZusatzanwendungenToolStripMenuItem1.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.Zusatzprogrammstarten, "True")
        Else
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.Zusatzprogrammstarten, "False")
        End If

        If StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.BoosterSWstartoffenlassen, "True")
        Else
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.BoosterSWstartoffenlassen, "False")
        End If

        If ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.KeepLatestFiles, "True")
        Else
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.KeepLatestFiles, "False")
        End If

        If MaterialfavoritenBeibehaltenToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "frmOption_Materialfavoriten", "True")
        Else
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "frmOption_Materialfavoriten", "False")
        End If

        If BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, strRegkeyBHZB, "True")
        Else
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, strRegkeyBHZB, "False")
        End If

        ' 1031 and 1033 are the Windows locale IDs for German and English (US). If neither item is
        ' checked, SWLang is not written and stays absent after the delete.
        If DeutschToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "SWLang", "1031")
        ElseIf EnglischToolStripMenuItem.Checked Then
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "SWLang", "1033")
        End If

        ' Only instances with Active = 1 get their Language entry, named by their Jahr, where
        ' Settings reads it. If two
        ' instances share a Jahr, the later one overwrites the earlier.
        For i As Integer = 0 To Globale_Funktionen_Variablen.sessionSettings.swxInstances.Count - 1
            If Globale_Funktionen_Variablen.sessionSettings.swxInstances(i).Active = 1 Then
                My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & "\Booster", "Language" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(i).Jahr, Globale_Funktionen_Variablen.sessionSettings.swxInstances(i).Language)
            End If
        Next

        ' MainSettings must hold at least one entry. AutoUpdate goes where Settings reads it.
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & "\Booster", LannotoRegPath.Autoupdate, Globale_Funktionen_Variablen.sessionSettings.MainSettings(0).AutoUpdate)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "DATABASE", Server)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastMaxxDB", Auswahl)
        ' swxInstances must hold at least four entries. Combo boxes 1 to 4 map to indexes 0 to 3
        ' by position, not by Jahr.
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Jahr, Globale_Funktionen_Variablen.LastSWX_Ver1_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Jahr, Globale_Funktionen_Variablen.LastSWX_Ver2_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Jahr, Globale_Funktionen_Variablen.LastSWX_Ver3_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Jahr, Globale_Funktionen_Variablen.LastSWX_Ver4_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Composer_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(0).Jahr, Globale_Funktionen_Variablen.LastSWX_Composer_Ver1_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Composer_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(1).Jahr, Globale_Funktionen_Variablen.LastSWX_Composer_Ver2_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Composer_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(2).Jahr, Globale_Funktionen_Variablen.LastSWX_Composer_Ver3_Reg)
        My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKCU & strRegPathMainProgFix, "LastSWX_Composer_Ver" & Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Jahr, Globale_Funktionen_Variablen.LastSWX_Composer_Ver4_Reg)


        ' The window closes after saving only when the option to keep the tool open at CAD start
        ' is unchecked.
        If Not StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked Then
            Me.Close()
        End If
    End Sub

#End Region

End Class
