' Loads the main window in two stages. publicLoad checks the licence, allows one attempt to set
' it, and only then calls LoadWindow. LoadWindow sets the update menus from the session settings.
' If a registry key under the machine path is missing, it shows a small empty window. Otherwise it
' fills the four version groups, loads each settings area, ticks the language menu and handles
' command-line switches. The switch handler and the four button handlers share Profilfeld, which
' must point at the matching profile combo before SolidworksStart(i) runs for index i.
Imports JalsaVex.Globale_Funktionen_Variablen
Imports JalsaVex.Funktionen
Imports System.Xml.XPath
Imports JalsaVex.UpdateHTTPHandlerNET.Update
Imports System.ServiceProcess
Imports System.Environment
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports ProtectedStrings
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub publicLoad()

        ' The caption is the application title, a pooled separator string and the full assembly
        ' version.
        Text = My.Application.Info.Title & StringPool.GetString(22740) & My.Application.Info.Version.ToString

        Dim bLicCheck As Boolean

        ' A failed check gets exactly one retry, after Call_SetLicense has had a chance to store a
        ' licence. A second failure ends the application.
        bLicCheck = SecLib.CheckLicense(MainRegpath, False, TYPE, VERSION)
        If bLicCheck = False Then
            Call_SetLicense()
            bLicCheck = SecLib.CheckLicense(MainRegpath, False, TYPE, VERSION)
        End If
        If bLicCheck = False Then
            ' Application.Exit only ends the message loops, so the load stops here.
            Application.Exit()
            Exit Sub
        End If

        LoadWindow()
    End Sub

    ''' <summary>
    ''' Fills the window; publicLoad runs it behind the licence check.
    ''' </summary>
    Public Sub LoadWindow()
        ' These settings checks run before anything below reads sessionSettings.
        CheckMouseSettings()
        CheckV1Settings()
        CheckV2UserSettings()

        ' When this check fails for the machine path, only importing options is disabled. The rest
        ' of loading continues.
        If CheckRegistryPrivilegesHKLM(MainRegpath) = False Then
            OptionenImportierenToolStripMenuItem.Enabled = False
        End If

        ' A matching OnlineUpdate value always shows the three update items. Otherwise they are
        ' shown only when a non-empty Updatepath is configured.
        If sessionSettings.MainSettings(0).OnlineUpdate = StringPool.GetString(18720) Then
            AutomatischAufUpdatesPrüfenToolStripMenuItem.Visible = True
            AufUpdatePrüfenToolStripMenuItem.Visible = True
            ReleasenotesÖffnenToolStripMenuItem.Visible = True
        Else
            If sessionSettings.MainSettings(0).Updatepath Is Nothing OrElse sessionSettings.MainSettings(0).Updatepath = "" Then
                AutomatischAufUpdatesPrüfenToolStripMenuItem.Visible = False
                AufUpdatePrüfenToolStripMenuItem.Visible = False
                ReleasenotesÖffnenToolStripMenuItem.Visible = False
            Else
                AutomatischAufUpdatesPrüfenToolStripMenuItem.Visible = True
                AufUpdatePrüfenToolStripMenuItem.Visible = True
                ReleasenotesÖffnenToolStripMenuItem.Visible = True
            End If
        End If

        ' The key is opened read-only. If it cannot be opened, the tab control is hidden and a
        ' 400x150 window is shown. Command-line switches are then never processed.
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & StringPool.GetString(14532), False) Is Nothing Then
            WriteLogFile(StringPool.GetString(13370) & My.Application.Info.Title & StringPool.GetString(22748))
            MsgBox(Msg(StringPool.GetString(22814)), MsgBoxStyle.Information)
            tcrMain.Visible = False
            Size = New Drawing.Size(400, 150)
            Show()
        Else
            WriteLogFile(StringPool.GetString(13370) & My.Application.Info.Title & StringPool.GetString(22866))
            tcrMain.Visible = True
            ' Indexes 0 to 3 are read directly, so swxInstances must hold at least four entries.
            grpSolidworksVers1.Text = sessionSettings.swxInstances(0).Version
            grpSolidworksVers2.Text = sessionSettings.swxInstances(1).Version
            grpSolidworksVers3.Text = sessionSettings.swxInstances(2).Version
            grpSolidworksVers4.Text = sessionSettings.swxInstances(3).Version

            grpComposerVers1.Text = sessionSettings.swxInstances(0).ComposerVersion
            grpComposerVers2.Text = sessionSettings.swxInstances(1).ComposerVersion
            grpComposerVers3.Text = sessionSettings.swxInstances(2).ComposerVersion
            grpComposerVers4.Text = sessionSettings.swxInstances(3).ComposerVersion

            LoadServiceMenueItems()
            LoadSWXRegProfilesSettings()
            LoadComposerSettings()
            LoadMaxxDBSettings()
            LoadUserInterface()
            LoadApplicationsSettings()
            LoadFolderResetSettings()
            LoadDatabaseResetSettings()
            LoadLastSettings()

            ' The same value is read up to three times. If it is absent or matches none of the
            ' three strings, the language checkmarks stay unchanged.
            If My.Computer.Registry.GetValue(RegpathHKCU & StringPool.GetString(1518), StringPool.GetString(1548), Nothing) = StringPool.GetString(22920) Then
                DeutschToolStripMenuItem.Checked = True
                EnglischToolStripMenuItem.Checked = False
                ChinesischvereinfachtToolStripMenuItem.Checked = False
            ElseIf My.Computer.Registry.GetValue(RegpathHKCU & StringPool.GetString(1518), StringPool.GetString(1548), Nothing) = StringPool.GetString(22934) Then
                DeutschToolStripMenuItem.Checked = False
                EnglischToolStripMenuItem.Checked = True
                ChinesischvereinfachtToolStripMenuItem.Checked = False
            ElseIf My.Computer.Registry.GetValue(RegpathHKCU & StringPool.GetString(1518), StringPool.GetString(1548), Nothing) = StringPool.GetString(22948) Then
                DeutschToolStripMenuItem.Checked = False
                EnglischToolStripMenuItem.Checked = False
                ChinesischvereinfachtToolStripMenuItem.Checked = True
            End If

            WriteLogFile(StringPool.GetString(13370) & My.Application.Info.Title & StringPool.GetString(22962))

            Dim args As String()
            ' Kommandozeile overrides the process arguments. Either way, the first element counts
            ' toward the length test and is also scanned by the loop below.
            args = If(Kommandozeile, System.Environment.GetCommandLineArgs())

            ' With GetCommandLineArgs, element 0 is the executable, so a count of 1 means no
            ' switches. In that case the window is simply shown.
            If args.Count <= 1 Then
                Show()
            Else
                Dim ch As String
                For Each ch In args
                    If ch.StartsWith(StringPool.GetString(23026)) Then
                        ' The text after the first colon selects one of three database modes,
                        ' compared in lower case. An unknown value checks no radio button.
                        Dim module_type As String = SplitArg(ch)
                        If module_type.ToLower = StringPool.GetString(15856) Then
                            rbtMaxxDB.Checked = True
                        ElseIf module_type.ToLower = StringPool.GetString(23038) Then
                            rbtPDM.Checked = True
                        ElseIf module_type.ToLower = StringPool.GetString(23048) Then
                            rbtOhneDB.Checked = True
                        End If
                    ElseIf ch.StartsWith(StringPool.GetString(23060)) AndAlso cboMaxxDB.Visible = True Then
                        Dim db_name As String = SplitArg(ch)
                        cboMaxxDB.Text = db_name
                    ElseIf ch.StartsWith(StringPool.GetString(23072)) Then
                        Dim registry_key As String = SplitArg(ch)
                        ' Environment variables in the key are expanded before it is assigned as a
                        ' profile.
                        FeldProfilzuordnung(ChangeEnvVar(registry_key))
                    ElseIf ch.StartsWith(StringPool.GetString(23082)) Then
                        Dim swx_version As String = SplitArg(ch)
                        ' The first instance whose Jahr equals the value is started, and the Exit
                        ' For stops the search. For example, a match at index 2 selects cboRegVer3
                        ' and calls SolidworksStart(2). A match beyond index 3 leaves Profilfeld
                        ' as it was.
                        For i = 0 To sessionSettings.swxInstances.Count - 1
                            If sessionSettings.swxInstances(i).Jahr = swx_version Then
                                If i = 0 Then
                                    Profilfeld = cboRegVer1
                                ElseIf i = 1 Then
                                    Profilfeld = cboRegVer2
                                ElseIf i = 2 Then
                                    Profilfeld = cboRegVer3
                                ElseIf i = 3 Then
                                    Profilfeld = cboRegVer4
                                End If
                                SolidworksStart(i)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Die Argumente anstelle der Kommandozeile des Prozesses (Nothing: die Kommandozeile).
    ''' </summary>
    Friend Kommandozeile As String()

    ''' <summary>
    ''' Returns only the text between the first and second colon, so "a:b:c" yields "b". An argument
    ''' without a colon makes the index throw.
    ''' </summary>
    Private Function SplitArg(Argument As String)
        Return Argument.Split({":"c})(1)
    End Function

    ''' <summary>
    ''' Each button pairs profile combo n with instance index n-1, the same mapping the command-line
    ''' branch uses.
    ''' </summary>
    Private Sub btnSolidworksVers1_Click(sender As Object, e As EventArgs) Handles btnSolidworksVers1.Click
        Profilfeld = cboRegVer1
        SolidworksStart(0)
    End Sub

    Private Sub btnSolidworksVers2_Click(sender As Object, e As EventArgs) Handles btnSolidworksVers2.Click
        Profilfeld = cboRegVer2
        SolidworksStart(1)
    End Sub

    Private Sub btnSolidworksVers3_Click(sender As Object, e As EventArgs) Handles btnSolidworksVers3.Click
        Profilfeld = cboRegVer3
        SolidworksStart(2)
    End Sub

    Private Sub btnSolidworksVers4_Click(sender As Object, e As EventArgs) Handles btnSolidworksVers4.Click
        Profilfeld = cboRegVer4
        SolidworksStart(3)
    End Sub

End Class
