' Populates the main form's controls from the loaded settings: the profile combos from the
' RegProfile registry values, the Composer group layout, the Maxx DB combo and the admin service
' menu. Data comes from sessionSettings and the registry and is passed through ChangeEnvVar for
' display before it ends up as combo items or menu entries. The profile loader also sets
' ProfileAnzahl. LoadComposerSettings decides visibility from the item counts that the profile
' loader leaves in the Composer combos, so it gives the intended layout only after that loader has
' run.
Imports System.Reflection.Emit
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Windows


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the four version combos and the four Composer combos from the profiles of the
    ''' options (HKLM RegProfile, Name/Version as Settings reads them): a profile goes to the
    ''' combo whose Version or ComposerVersion it names. Nothing is cleared or filled when the
    ''' RegProfile key is absent.
    ''' </summary>
    Private Sub LoadSWXRegProfilesSettings()
        Dim regKey As RegistryKey
        Dim regKeyProfile As RegistryKey
        ' regKey is used only to enumerate value names for the count. The per-slot values are read
        ' later by full key path through RegpathHKLM.
        regKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfile")

        ' ProfileAnzahl is reset before the key check, so a missing RegProfile key leaves it at
        ' zero while the combos keep their earlier items.
        ProfileAnzahl = 0
        regKeyProfile = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfile", False)
        If regKeyProfile Is Nothing Then
            'keine lizensierten Benutzer!?
        Else
            cboRegVer1.Items.Clear()
            cboRegVer2.Items.Clear()
            cboRegVer3.Items.Clear()
            cboRegVer4.Items.Clear()
            cboRegComposerVers1.Items.Clear()
            cboRegComposerVers2.Items.Clear()
            cboRegComposerVers3.Items.Clear()
            cboRegComposerVers4.Items.Clear()

            ' Each combo gets a first entry from Msg before any profile is added. A combo with
            ' fewer than two items therefore holds no profile, and LoadComposerSettings relies on
            ' this.
            cboRegVer1.Items.Add(Msg("301"))
            cboRegVer2.Items.Add(Msg("302"))
            cboRegVer3.Items.Add(Msg("303"))
            cboRegVer4.Items.Add(Msg("304"))
            cboRegComposerVers1.Items.Add(Msg("401"))
            cboRegComposerVers2.Items.Add(Msg("402"))
            cboRegComposerVers3.Items.Add(Msg("403"))
            cboRegComposerVers4.Items.Add(Msg("404"))

            ' The number of profile slots comes from the value names that contain "Name", as
            ' Settings counts them. For example, three such names means slots 1 to 3 are read.
            For Each swxRegValueName As String In regKey.GetValueNames
                If swxRegValueName.Contains("Name") Then
                    ProfileAnzahl += 1
                End If
            Next

            ' Slots are numbered from 1, so i + 1 builds the value names. With ProfileAnzahl = 3,
            ' the loop reads Version1/Name1 through Version3/Name3.
            For i = 0 To ProfileAnzahl - 1
                ' The ElseIf chain puts each profile in at most one combo, the first whose version
                ' matches. For example, if Version2 equals both SWXInstances(0).Version and
                ' SWXInstances(1).ComposerVersion, it lands only in cboRegVer1. Regular versions
                ' are checked before Composer versions, and a profile matching none of them is
                ' skipped. The chain reads SWXInstances(0) to (3), so it expects four instances.
                If (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(0).Version) Then
                    cboRegVer1.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(1).Version) Then
                    cboRegVer2.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(2).Version) Then
                    cboRegVer3.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(3).Version) Then
                    cboRegVer4.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))

                    'Eine weitere Profile_Name_x Convention zur Berücksichtigung der Composer Anwendungen
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(0).ComposerVersion) Then
                    cboRegComposerVers1.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(1).ComposerVersion) Then
                    cboRegComposerVers2.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(2).ComposerVersion) Then
                    cboRegComposerVers3.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                ElseIf (My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), ("Version" & i + 1), Nothing) = sessionSettings.SWXInstances(3).ComposerVersion) Then
                    cboRegComposerVers4.Items.Add(ChangeEnvVar(My.Computer.Registry.GetValue((RegpathHKLM & "\RegProfile"), "Name" & i + 1, Nothing)))
                End If
            Next
        End If
    End Sub


    Private Sub LoadComposerSettings()

        Dim grpComposerVers_width As Integer
        ' A count below 2 means the combo holds only its Msg entry. When all four combos are like
        ' that, they are all hidden and the groups shrink to 180.
        If cboRegComposerVers1.Items.Count < 2 AndAlso cboRegComposerVers2.Items.Count < 2 AndAlso cboRegComposerVers3.Items.Count < 2 AndAlso cboRegComposerVers4.Items.Count < 2 Then
            grpComposerVers_width = 180
            cboRegComposerVers1.Visible = False
            cboRegComposerVers2.Visible = False
            cboRegComposerVers3.Visible = False
            cboRegComposerVers4.Visible = False

        Else
            ' With at least one Composer profile, the groups widen to 260 and each combo is shown
            ' only if it has a profile of its own. For example, if only cboRegComposerVers2 has 3
            ' items, all four groups are 260 wide but only that combo is visible.
            grpComposerVers_width = 260
            If cboRegComposerVers1.Items.Count < 2 Then
                cboRegComposerVers1.Visible = False
            Else
                cboRegComposerVers1.Visible = True
            End If

            If cboRegComposerVers2.Items.Count < 2 Then
                cboRegComposerVers2.Visible = False
            Else
                cboRegComposerVers2.Visible = True
            End If

            If cboRegComposerVers3.Items.Count < 2 Then
                cboRegComposerVers3.Visible = False
            Else
                cboRegComposerVers3.Visible = True
            End If

            If cboRegComposerVers4.Items.Count < 2 Then
                cboRegComposerVers4.Visible = False
            Else
                cboRegComposerVers4.Visible = True
            End If

        End If

        ' All four groups share one width, so they stay aligned even when only some of their
        ' combos are shown.
        grpComposerVers1.Width = grpComposerVers_width
        grpComposerVers2.Width = grpComposerVers_width
        grpComposerVers3.Width = grpComposerVers_width
        grpComposerVers4.Width = grpComposerVers_width

    End Sub

    ''' <summary>
    ''' MaxxDBInstanzen is set to "Maxx DB" only when at least one instance exists. It is never reset
    ''' here, so an empty reload keeps an earlier "Maxx DB".
    ''' </summary>
    Private Sub LoadMaxxDBSettings()
        ' Clearing first makes a reload replace the list. Items follow the order of
        ' maxxDBInstances, with ChangeEnvVar applied to each name.
        cboMaxxDB.Items.Clear()
        For i = 0 To sessionSettings.maxxDBInstances.Count - 1
            cboMaxxDB.Items.Add(ChangeEnvVar(sessionSettings.maxxDBInstances(i).Name))
        Next
        If sessionSettings.maxxDBInstances.Count >= 1 Then
            MaxxDBInstanzen = "Maxx DB"
        End If
    End Sub

    Private Sub LoadServiceMenueItems()
        ' The menu is rebuilt only when Admin is 1. Otherwise neither its entries nor its
        ' visibility are touched here.
        If sessionSettings.MainSettings(0).Admin = 1 Then
            WriteLogFile("Add Servicemenu with Instancecheck")
            DiensteStripMenuItem.DropDownItems.Clear()
            For i = 0 To sessionSettings.ServiceInstances.Count - 1
                WriteLogFile("+++++++++++++++++++++++++" & sessionSettings.ServiceInstances(i).Displayname & "++++++++++++++++++++++++")
                ' The parent entry's Name is the display name. The three child entries are named
                ' with the display name plus the action text, so entries of different services get
                ' different names.
                Dim ServiceMenuItem As New ToolStripMenuItem(sessionSettings.ServiceInstances(i).Displayname, Nothing, Nothing, sessionSettings.ServiceInstances(i).Displayname)
                Dim ServicestartMenuItem As New ToolStripMenuItem(Msg("210").ToString(), Nothing, Nothing, (sessionSettings.ServiceInstances(i).Displayname & " " & Msg("210").ToString()))
                Dim ServicestopMenuItem As New ToolStripMenuItem(Msg("211").ToString(), Nothing, Nothing, (sessionSettings.ServiceInstances(i).Displayname & " " & Msg("211").ToString()))
                Dim ServicerestartMenuItem As New ToolStripMenuItem(Msg("212").ToString(), Nothing, Nothing, (sessionSettings.ServiceInstances(i).Displayname & " " & Msg("212").ToString()))
                ' The entries of an earlier call were cleared above, so a second call gives one set.
                DiensteStripMenuItem.DropDownItems.Add(ServiceMenuItem)
                ServiceMenuItem.DropDownItems.Add(ServicestartMenuItem)
                ServiceMenuItem.DropDownItems.Add(ServicestopMenuItem)
                ServiceMenuItem.DropDownItems.Add(ServicerestartMenuItem)
                ' The handler is added only to the three new child entries, so one Click handler
                ' serves start, stop and restart for every service. The parent entry gets no
                ' handler.
                For Each mnu As ToolStripMenuItem In ServiceMenuItem.DropDownItems
                    AddHandler mnu.Click, AddressOf Me.servicemenue_click
                Next
            Next

            ' The Dienste menu is shown only when at least one service instance exists and hidden
            ' otherwise.
            If sessionSettings.ServiceInstances.Count >= 1 Then
                DiensteStripMenuItem.Visible = True
            Else
                DiensteStripMenuItem.Visible = False
            End If

        End If

    End Sub


End Class
