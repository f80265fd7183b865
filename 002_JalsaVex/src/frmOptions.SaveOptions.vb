' SaveOptions checks the option pages of this form, writes their values to the registry and
' restarts the application. First it builds one SWXSettings per sessionSettings.swxInstances
' entry, reading paths from the matching per-version page and the active state and year from
' Opt_Versionen. Each active entry's paths are then tested in a fixed order. The first failure
' shows its page, focuses the field and returns before any registry write. After that, the general
' page is checked, checkbox states are copied into sessionSettings, per-instance and general
' values are written, the other SaveOptions* helpers run, and the application restarts.
Imports System.IO

Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Security.Cryptography

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validation runs before any registry write, so a rejected save leaves the stored settings as
    ''' they were. It still may change sessionSettings.MainSettings(0) in memory.
    ''' </summary>
    Sub SaveOptions()
        Dim settingsList As New List(Of SWXSettings)
        ' optsoli is typed Object, so members such as txtPathSolidworks are bound late. A page
        ' without one of these controls fails only when the line runs.
        Dim optsoli As Object = Nothing
        Dim varMethod As String = Nothing
        ' Indexes 0 to 3 select pages Opt_SWX_Ver1 to Opt_SWX_Ver4. The list keeps the order of
        ' swxInstances, so list index i matches instance i in the writes below.
        For i As Integer = 0 To sessionSettings.swxInstances.Count - 1
            If i = 0 Then
                optsoli = Opt_SWX_Ver1
            End If
            If i = 1 Then
                optsoli = Opt_SWX_Ver2
            End If
            If i = 2 Then
                optsoli = Opt_SWX_Ver3
            End If
            If i = 3 Then
                optsoli = Opt_SWX_Ver4
            End If

            ' The Text values are copied, but the path controls and their labels are also kept.
            ' CheckField later receives the control and label rather than the string.
            Dim aktSWXSettings As New SWXSettings With {
                    .Path = optsoli.txtPathSolidworks.Text,
                    .PathField = optsoli.txtPathSolidworks,
                    .PathLabel = optsoli.lblPathSolidworks,
                    .ComposerPath = optsoli.txtPathComposer.Text,
                    .ToolboxPathEPDM = optsoli.txtPathToolboxPDM.Text,
                    .ToolboxPathMaxxDB = optsoli.txtPathToolboxOhneDB.Text,
                    .ToolboxPathMaxxDBField = optsoli.txtPathToolboxOhneDB,
                    .ToolboxPathMaxxDBLabel = optsoli.lblPathToolboxOhneDB,
                    .RegPath = optsoli.txtPathRegfile.Text,
                    .RegActive = optsoli.chkPathRegfile.CheckState,
                    .RegNotDelete = optsoli.chkRegNotDelete.CheckState
                    }
            ' Active holds a CheckState, so 1 means Checked. Jahr is the combo text and becomes
            ' the suffix of the registry key and value names below.
            If i = 0 Then
                aktSWXSettings.Active = Opt_Versionen.chkSolidworksVer1.CheckState
            End If
            If i = 0 Then
                aktSWXSettings.Jahr = Opt_Versionen.cboSolidworksVer1.Text
            End If
            If i = 1 Then
                aktSWXSettings.Active = Opt_Versionen.chkSolidworksVer2.CheckState
            End If
            If i = 1 Then
                aktSWXSettings.Jahr = Opt_Versionen.cboSolidworksVer2.Text
            End If
            If i = 2 Then
                aktSWXSettings.Active = Opt_Versionen.chkSolidworksVer3.CheckState
            End If
            If i = 2 Then
                aktSWXSettings.Jahr = Opt_Versionen.cboSolidworksVer3.Text
            End If
            If i = 3 Then
                aktSWXSettings.Active = Opt_Versionen.chkSolidworksVer4.CheckState
            End If
            If i = 3 Then
                aktSWXSettings.Jahr = Opt_Versionen.cboSolidworksVer4.Text
            End If

            settingsList.Add(aktSWXSettings)
        Next

        ' A save with no version ticked is refused. Box 1 is ticked as a default, and the user has
        ' to save again for it to take effect.
        If Not Opt_Versionen.chkSolidworksVer1.Checked AndAlso
           Not Opt_Versionen.chkSolidworksVer2.Checked AndAlso Not Opt_Versionen.chkSolidworksVer3.Checked AndAlso Not Opt_Versionen.chkSolidworksVer4.Checked Then
            MsgBox(Msg(69))
            Opt_Versionen.chkSolidworksVer1.Checked = True
            Exit Sub
        Else
            ' The same index-to-page mapping is repeated here and paired with the name of the
            ' method that displays that page.
            For i As Integer = 0 To settingsList.Count - 1

                If i = 0 Then
                    optsoli = Opt_SWX_Ver1
                End If
                If i = 0 Then
                    varMethod = "SOLIDWORKS_Ver1_anzeigen"
                End If
                If i = 1 Then
                    optsoli = Opt_SWX_Ver2
                End If
                If i = 1 Then
                    varMethod = "SOLIDWORKS_Ver2_anzeigen"
                End If

                If i = 2 Then
                    optsoli = Opt_SWX_Ver3
                End If
                If i = 2 Then
                    varMethod = "SOLIDWORKS_Ver3_anzeigen"
                End If

                If i = 3 Then
                    optsoli = Opt_SWX_Ver4
                End If
                If i = 3 Then
                    varMethod = "SOLIDWORKS_Ver4_anzeigen"
                End If

                ' Only active instances are validated. An inactive one may hold empty or invalid
                ' paths and still be saved.
                If settingsList(i).Active = 1 Then

                    ' The tests run in this order and the first failing one ends the save, so each
                    ' attempt reports at most one problem.
                    If Not CheckField(settingsList(i).PathField, settingsList(i).PathLabel) Then
                        ' Calls the form method whose name equals varMethod, e.g.
                        ' "SOLIDWORKS_Ver2_anzeigen", which shows that page. Renaming that method
                        ' only fails at run time.
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathSolidworks.Focus()
                        Exit Sub
                    ElseIf Not CheckField(settingsList(i).ToolboxPathMaxxDBField, settingsList(i).ToolboxPathMaxxDBLabel) Then
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathToolboxOhneDB.Focus()
                        Exit Sub
                    ElseIf CheckFile(settingsList(i).Path + "\SLDWORKS.exe") = False Then
                        MsgBox(settingsList(i).Jahr & Msg(87))
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathSolidworks.Focus()
                        Exit Sub
                    ElseIf Not settingsList(i).ToolboxPathEPDM = "" AndAlso
                        (CheckFile(settingsList(i).ToolboxPathEPDM + "\epdmcmd.exe") = False _
                           And CheckFile(settingsList(i).ToolboxPathEPDM + "\epdmcmd64.exe") = False) Then
                        ' Reached when the PDM toolbox folder is filled in and contains neither
                        ' epdmcmd.exe nor epdmcmd64.exe. An empty folder skips the test.
                        MsgBox(Msg(52))
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathToolboxPDM.Focus()
                        Exit Sub
                    ElseIf Not settingsList(i).ToolboxPathMaxxDB = "" AndAlso
                        (CheckFile(settingsList(i).ToolboxPathMaxxDB + "\SWToolBoxCmd.exe") = False _
                            And CheckFile(settingsList(i).ToolboxPathMaxxDB + "\MaxxDB.dll") = False) Then
                        ' Reached when the MaxxDB toolbox folder is filled in and holds neither
                        ' SWToolBoxCmd.exe nor MaxxDB.dll. Either file alone is enough.
                        MsgBox(Msg(383))
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathToolboxOhneDB.Focus()
                        Exit Sub
                    ElseIf Not settingsList(i).RegPath = "" AndAlso CheckFile(settingsList(i).RegPath) = False Then
                        MsgBox(Msg(84))
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathRegfile.Focus()
                        Exit Sub
                    ElseIf Not settingsList(i).ComposerPath = "" AndAlso (CheckFile(settingsList(i).ComposerPath + "\ISLC\ISLC.exe") = False _
                        And CheckFile(settingsList(i).ComposerPath + "\ISLC\ISLC_win32.exe") = False) Then
                        ' Composer is accepted if the ISLC subfolder holds either ISLC.exe or
                        ' ISLC_win32.exe.
                        MsgBox(Msg(271))
                        CallByName(Me, varMethod, CallType.Method)
                        optsoli.txtPathComposer.Focus()
                        Exit Sub
                    End If
                End If

            Next

        End If

        ' In online mode Updatepath is left unchanged, so the previous offline path is written
        ' back to the registry below.
        If Opt_Allgemein.rbtUpdateOnline.Checked = True Then
            sessionSettings.MainSettings(0).OnlineUpdate = 1
        Else

            sessionSettings.MainSettings(0).OnlineUpdate = 0
            sessionSettings.MainSettings(0).Updatepath = Opt_Allgemein.txtUpdateOfflinePath.Text
            ' With path D:\Upd the file tested is D:\Upd\<assemblyName>.exe, the file the update
            ' starts (frmMain.ProcessesAndMenus, Programmupdatemsg). An empty path passes.
            If Not Opt_Allgemein.txtUpdateOfflinePath.Text = "" AndAlso Not CheckFile(Opt_Allgemein.txtUpdateOfflinePath.Text + "\" + assemblyName + ".exe") = True Then
                MsgBox(Msg(382) & "." & Msg(416), MsgBoxStyle.Critical, Msg(75))
                Allgemein_anzeigen()
                Opt_Allgemein.txtUpdateOfflinePath.Focus()
                Exit Sub
            End If
        End If
        ' The general options file is a full file path and is optional; an empty box skips the
        ' test.
        If Not Opt_Allgemein.txtOptionsRefile.Text = "" Then
            If Not CheckFile(Opt_Allgemein.txtOptionsRefile.Text) = True Then
                MsgBox(Msg(84))
                Allgemein_anzeigen()
                Opt_Allgemein.txtOptionsRefile.Focus()
                Exit Sub
            End If
        End If

        ' The registry values written below for these flags are read back from sessionSettings.
        ' Each is the CheckState number of the box.
        sessionSettings.MainSettings(0).Regprofile = Opt_Versionen.chkRegprofile.CheckState
        sessionSettings.MainSettings(0).MaxxDB = Opt_Datenbanken.chkMaxxDB.CheckState
        sessionSettings.MainSettings(0).PDM = Opt_Datenbanken.chkPDM.CheckState
        ' These lines index 0 to 3 directly, so swxInstances must hold at least four entries by
        ' this point.
        sessionSettings.swxInstances(0).Active = Opt_Versionen.chkSolidworksVer1.CheckState
        sessionSettings.swxInstances(1).Active = Opt_Versionen.chkSolidworksVer2.CheckState
        sessionSettings.swxInstances(2).Active = Opt_Versionen.chkSolidworksVer3.CheckState
        sessionSettings.swxInstances(3).Active = Opt_Versionen.chkSolidworksVer4.CheckState

        sessionSettings.swxInstances(0).RegActive = Opt_SWX_Ver1.chkPathRegfile.CheckState
        sessionSettings.swxInstances(1).RegActive = Opt_SWX_Ver2.chkPathRegfile.CheckState
        sessionSettings.swxInstances(2).RegActive = Opt_SWX_Ver3.chkPathRegfile.CheckState
        sessionSettings.swxInstances(3).RegActive = Opt_SWX_Ver4.chkPathRegfile.CheckState

        sessionSettings.swxInstances(0).RegNotDelete = Opt_SWX_Ver1.chkRegNotDelete.CheckState
        sessionSettings.swxInstances(1).RegNotDelete = Opt_SWX_Ver2.chkRegNotDelete.CheckState
        sessionSettings.swxInstances(2).RegNotDelete = Opt_SWX_Ver3.chkRegNotDelete.CheckState
        sessionSettings.swxInstances(3).RegNotDelete = Opt_SWX_Ver4.chkRegNotDelete.CheckState

        ' For an active instance with Jahr 2022, values go to the key SolidworksInstance2022.
        ' Path2022 and ComposerPath2022 carry the year; the other value names do not.
        For i As Integer = 0 To settingsList.Count - 1
            If settingsList(i).Active = 1 Then
                Dim regpath As String = "SolidworksInstance" + settingsList(i).Jahr

                SetRegHKLM(regpath, "Path" + settingsList(i).Jahr, settingsList(i).Path)
                SetRegHKLM(regpath, "ToolboxPathMaxxDB", settingsList(i).ToolboxPathMaxxDB)
                SetRegHKLM(regpath, "ToolboxPathEPDM", settingsList(i).ToolboxPathEPDM)
                SetRegHKLM(regpath, "RegPath", settingsList(i).RegPath)
                SetRegHKLM(regpath, "RegActive", CStr(settingsList(i).RegActive))
                SetRegHKLM(regpath, "RegNotDelete", CStr(settingsList(i).RegNotDelete))
                SetRegHKLM(regpath, "ComposerPath" + settingsList(i).Jahr, settingsList(i).ComposerPath)
                ' The slot number is 1-based, e.g. index 0 writes SOLIDWORKS1. The flag name
                ' carries the year, e.g. SOLIDWORKS2022.
                SetRegHKLM("Booster", "SOLIDWORKS" + CStr(i + 1), settingsList(i).Jahr)
                SetRegHKLM("Booster", "SOLIDWORKS" + settingsList(i).Jahr, CStr(settingsList(i).Active))
            Else
                ' An inactive slot still records its year and its non-1 state, so every slot has a
                ' Booster entry.
                SetRegHKLM("Booster", "SOLIDWORKS" + CStr(i + 1), settingsList(i).Jahr)
                SetRegHKLM("Booster", "SOLIDWORKS" + settingsList(i).Jahr, CStr(settingsList(i).Active))
            End If
        Next
        ' These three values are written through My.Computer.Registry to the key in RegpathHKLM
        ' rather than through SetRegHKLM. OnlineUpdate is written as a number, not as a string.
        My.Computer.Registry.SetValue(RegpathHKLM, "Updatepath", sessionSettings.MainSettings(0).Updatepath)
        My.Computer.Registry.SetValue(RegpathHKLM, "OnlineUpdate", sessionSettings.MainSettings(0).OnlineUpdate)
        My.Computer.Registry.SetValue(RegpathHKLM, "GeneralOptionFile", Opt_Allgemein.txtOptionsRefile.Text)
        SetRegHKLM("Booster", "PDM", CStr(sessionSettings.MainSettings(0).PDM))
        SetRegHKLM("Booster", "MaxxDB", CStr(sessionSettings.MainSettings(0).MaxxDB))
        SetRegHKLM("Booster", "Regprofile", CStr(sessionSettings.MainSettings(0).Regprofile))

        ' The remaining pages are saved by their own helpers. They run only when every check above
        ' has passed, and all of them finish before the restart.
        SaveOptionsMaxxDBParameter()
        SaveOptionsSWX_Regprofile()
        SaveOptionsProfilzuordnung()

        SaveOptions_Zusatzprogramme()
        SaveOptionsOrdnerZuruecksetzen()
        SaveOptionsZusatzanwendungZuordnung()
        SaveOptionsZusatzanwendungenVerwalten()
        SaveOptionsDatenbankenZuruecksetzen()

        ' Ends this instance and starts a new one that reads the saved settings. Every save above
        ' must finish first, and be on disk for the new one (Mono writes the registry late).
        MonoRegistry.Sync()
        Application.Restart()
    End Sub

End Class
