' Builds the main form's program-launcher buttons and add-in checkboxes, writes the add-in choices
' back to the registry, and handles the profile export/delete menu command.
' LoadApplicationsSettings reads each program path from the machine-wide registry and makes an
' icon button with a one-item context menu for each valid entry, sizing the panel into columns
' from Starthoehe. LoadAddinsSettings makes the checkboxes, named from each add-in's Name, and
' CheckAddinsOnStart later matches boxes to add-ins by that name to store each box's state. The
' profile handler sets the shared Funktion field before each Profilabfrage dialog.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Imports Microsoft.Win32
Imports System.Security.Permissions
Imports JalsaVex.Globale_Funktionen_Variablen


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads swxInstances(0) through (3), so that list must hold at least four entries when this
    ''' handler runs.
    ''' </summary>
    Private Sub ProfileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfileLöschenToolStripMenuItem.Click
        ' The nested checks act as one AND: the message and early return happen only when none of
        ' the four per-user keys exists, and any single key found lets the handler continue.
        If My.Computer.Registry.CurrentUser.OpenSubKey(mc("RhVH4006x", "p") & sessionSettings.swxInstances(0).Jahr, False) Is Nothing Then
            If My.Computer.Registry.CurrentUser.OpenSubKey(mc("RhVH4006x", "p") & sessionSettings.swxInstances(1).Jahr, False) Is Nothing Then
                If My.Computer.Registry.CurrentUser.OpenSubKey(mc("RhVH4006x", "p") & sessionSettings.swxInstances(2).Jahr, False) Is Nothing Then
                    If My.Computer.Registry.CurrentUser.OpenSubKey(mc("RhVH4006x", "p") & sessionSettings.swxInstances(3).Jahr, False) Is Nothing Then
                        MsgBox(Msg("236"))
                        Return
                    End If
                End If
            End If
        End If

        ' The two questions are independent, so the user can export, delete, do both or do neither.
        ' Funktion is assigned just before each ShowDialog call.
        If MsgBox(Msg("237"), vbYesNo) = MsgBoxResult.Yes Then
            Funktion = "ExportProfil"
            Profilabfrage.ShowDialog()

        End If
        If MsgBox(Msg("238"), vbYesNo) = MsgBoxResult.Yes Then
            ' Declining to end the running process does not cancel the delete; the delete dialog
            ' still opens.
            If Process.GetProcessesByName(mc("lbAo", "v")).Length > 0 Then
                If MsgBox(Msg("501"), vbYesNo) = MsgBoxResult.Yes Then
                    ProzessBeenden("SLDWORKS.exe", "SOLIDWORKS")
                End If
            End If

            Funktion = "DeleteProfil"
            Profilabfrage.ShowDialog()
        End If
        ' Runs after either, both or neither dialog, so the form reloads whenever the handler gets
        ' past the early return.
        publicLoad()
    End Sub


#Region "LoadApplicationsSettings"
    ''' <summary>
    ''' The loop count comes from sessionSettings.ProgramInstances, while each path is read fresh
    ''' from the registry by its number, so the two sources must agree in size.
    ''' </summary>
    Private Sub LoadApplicationsSettings()


        Dim sysiconImg As System.Drawing.Icon = Nothing

        Dim MainRK As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & LannotoRegPath.Programmfelder)

        Dim valuecount = 0

        ' Clearing and zeroing the panel means it grows only from buttons added below; if the
        ' registry key is missing, the panel stays empty with zero size.
        FLP_Programme.Controls.Clear()
        FLP_Programme.Width = 0
        FLP_Programme.Height = 0
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & LannotoRegPath.Programmfelder, False) IsNot Nothing Then
            valuecount = sessionSettings.ProgramInstances.Count

            'Buttons erzeugen
            For i As Integer = 0 To valuecount - 1

                ' Registry value names are 1-based, so i = 0 reads Path1 (LannotoRegPath.Programmfelder, as Settings reads it).
                If CheckFile(My.Computer.Registry.GetValue(RegpathHKLM & LannotoRegPath.Programmfelder, "Path" & i + 1, Nothing)) = True Then



                    Dim strpath As String = ""


                    ' ChangeEnvVar is applied here and again in Contextmenue_Click, so the icon
                    ' and the launched file come from the same converted path.
                    strpath = CType(ChangeEnvVar(CType(My.Computer.Registry.GetValue(RegpathHKLM & LannotoRegPath.Programmfelder, "Path" & i + 1, Nothing), String)), String)

                    ' If icon extraction fails, a path containing "angular" in any letter case
                    ' gets the cmd.exe icon and any other gets the msiexec.exe icon; if that also
                    ' fails, sysiconImg keeps the icon from the previous loop pass, or Nothing on
                    ' the first.
                    Try
                        sysiconImg = System.Drawing.Icon.ExtractAssociatedIcon(strpath)
                    Catch ex As Exception
                        If strpath.ToLower.Contains("angular") Then
                            Try
                                sysiconImg = System.Drawing.Icon.ExtractAssociatedIcon("C:\Windows\system32\cmd.exe")
                            Catch exx As Exception
                            End Try
                        Else
                            Try
                                sysiconImg = System.Drawing.Icon.ExtractAssociatedIcon("C:\Windows\system32\msiexec.exe")
                            Catch exx As Exception
                            End Try
                        End If
                    End Try


                    Dim btn As System.Windows.Forms.Button = New Button
                    Dim ctx As ContextMenuStrip = New ContextMenuStrip()
                    ' MouseDown fires on a press of any mouse button, including the right click
                    ' that also opens the context menu.
                    AddHandler btn.MouseDown, AddressOf Programmbutton_click
                    AddHandler btn.MouseHover, AddressOf Programmbutton_MouseHover
                    AddHandler btn.MouseLeave, AddressOf Programmbutton_MouseLeave
                    ' The handler is attached to the strip itself, not to its item, and it finds
                    ' the program through the strip's Name.
                    AddHandler ctx.Click, AddressOf Contextmenue_Click
                    ' The menu carries the same 1-based number as the button's Path value.
                    ctx.Name = i + 1
                    ctx.Items.Add(Msg("347"))

                    With btn
                        .FlatAppearance.BorderSize = 0
                        .FlatStyle = FlatStyle.Standard
                        .ForeColor = Color.FromArgb(69, 69, 69)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .AutoSize = False
                        .Size = New Size(48, 48)
                        .BackColor = Color.Transparent
                        .BackgroundImage = sysiconImg.ToBitmap
                        .BackgroundImageLayout = ImageLayout.Stretch
                        .Name = "btn_prog_" & i + 1
                        ' Name and Tag carry the same 1-based number as the registry value the
                        ' path came from.
                        .Tag = i + 1
                        .Margin = New Padding(0, 0, 3, 3)
                        .ContextMenuStrip = ctx
                    End With

                    FLP_Programme.Controls.Add(btn)
                    btn = New Button

                    Dim btnrow As Integer = 0
                    Dim btncol As Integer = 0
                    ' Rows per column are floor((Starthoehe - 120) / 50), and the column index is
                    ' floor((buttons - 1) / rows); for example, Starthoehe 420 gives 6 rows, and a
                    ' 7th button gives column 1, so the panel becomes 106 wide and 318 high. Below
                    ' 170 the row count is 0, which leaves the height at 0 and the width at 53.
                    btnrow = Math.Floor((Starthoehe - 120) / 50)
                    btncol = 0
                    If btnrow <> 0 Then
                        btncol = Math.Floor((FLP_Programme.Controls.Count - 1) / btnrow)
                    End If


                    FLP_Programme.Height = btnrow * 53
                    FLP_Programme.Width = 53 + (btncol * 53)

                Else
                    ' A bad entry gets no button, so later buttons keep their own registry numbers
                    ' and the panel is not resized for the skipped one.
                    MsgBox("""" & My.Computer.Registry.GetValue(RegpathHKLM & LannotoRegPath.Programmfelder, mc("Bwjn5", "c") & i + 1, Nothing) & """" & mc("GPjKr", "c") & Msg("510"), MsgBoxStyle.Critical)
                End If
            Next i


        End If

    End Sub
#End Region 'nachaus

    ''' <summary>
    ''' Launches the program numbered by the clicked menu's Name with the "runas" verb through shell
    ''' execute, so Windows asks for elevation; any failure to start, including a refused prompt, is
    ''' swallowed without a message.
    ''' </summary>
    Private Sub Contextmenue_Click(sender As Object, e As EventArgs)
        Dim p As New System.Diagnostics.Process
        sender.Select()
        p.StartInfo.FileName = CType(ChangeEnvVar(CType(My.Computer.Registry.GetValue(RegpathHKLM & LannotoRegPath.Programmfelder, "Path" & sender.Name, Nothing), String)), String)
        p.StartInfo.Verb = "runas"
        p.StartInfo.UseShellExecute = True
        Try
            p.Start()
        Catch


        End Try

    End Sub

#Region "LoadAddingSettings"
    ''' <summary>
    ''' Add-ins not installed are only logged; installed ones get a checkbox, but it joins the panel
    ''' only when Manage is True, so unmanaged add-ins end up with no control.
    ''' </summary>
    Private Sub LoadAddinsSettings()
        FLP_Zusatzanwendungen_Controls.Controls.Clear()

        For i As Integer = 0 To sessionSettings.AddInInstances.Count - 1

            If sessionSettings.AddInInstances(i).Installed = False Then
                WriteLogFile(mc("Xj01X", "p") & sessionSettings.AddInInstances(i).Name & mc("hpl3i", "c"))
                Continue For
            Else

                Dim chk As System.Windows.Forms.CheckBox = New CheckBox
                With chk

                    .FlatAppearance.BorderSize = 0
                    .FlatStyle = FlatStyle.Standard
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.MiddleCenter
                    .AutoSize = True
                    .BackColor = Color.Transparent
                    .BackgroundImageLayout = ImageLayout.Stretch
                    .Name = mc("a8wQ1", "v") & sessionSettings.AddInInstances(i).Name
                    .Margin = New Padding(0, 0, 3, 3)
                    .Text = sessionSettings.AddInInstances(i).Title
                End With
                ' Checked mirrors Active, so a box the user leaves alone writes the same state
                ' back in CheckAddinsOnStart.
                If sessionSettings.AddInInstances(i).Manage = True Then
                    FLP_Zusatzanwendungen_Controls.Controls.Add(chk)
                    If sessionSettings.AddInInstances(i).Active = True Then
                        chk.Checked = True
                    Else
                        chk.Checked = False
                    End If

                End If

                WriteLogFile(mc("UH6HU", "v") & sessionSettings.AddInInstances(i).Name & mc("QCsdw", "p"))
            End If


        Next
    End Sub
#End Region 'nachaus


    ''' <summary>
    ''' For each checkbox, scans the installed add-ins of the two recognized type pairs for the one
    ''' whose name matches the box; Exit For ends the scan at the first match, so a later add-in
    ''' with the same name is never handled. Only boxes in the panel are seen, so unmanaged add-ins
    ''' are never written.
    ''' </summary>
    Private Sub CheckAddinsOnStart()

        For Each chk As Object In FLP_Zusatzanwendungen_Controls.Controls
            For i As Integer = 0 To sessionSettings.AddInInstances.Count - 1
                If sessionSettings.AddInInstances(i).Installed = True Then
                    '### Check Solidworks Add-in ###
                    If sessionSettings.AddInInstances(i).Typ = mc("av1Rj", "c") OrElse sessionSettings.AddInInstances(i).Typ = mc("t10pO", "c") Then
                        If chk.Name = mc("a8wQ1", "v") & sessionSettings.AddInInstances(i).Name Then
                            ' First type pair: makes sure the per-user key named by ClassID
                            ' exists, then stores the box state as the key's default DWORD; errors
                            ' are logged, not raised.
                            Dim rkAddins As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(mc("goPhN", "p"), True)
                            Dim chkAddin As System.Windows.Forms.CheckBox = DirectCast(chk, CheckBox)
                            WriteLogFile(mc("BJY4Q", "p") & sessionSettings.AddInInstances(i).Name & mc("6XbeG", "p"))
                            Try

                                ' Creating the key first lets the following write-access
                                ' OpenSubKey find it even for an add-in never registered before.
                                If Not RegistryCheckKeyCU(String.Format("SOFTWARE\SolidWorks\Addins\{0}", sessionSettings.AddInInstances(i).ClassID)) Then rkAddins.CreateSubKey(sessionSettings.AddInInstances(i).ClassID).Close()
                                Using addinKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(String.Format("SOFTWARE\SolidWorks\Addins\{0}", sessionSettings.AddInInstances(i).ClassID), True)
                                    addinKey.SetValue("", ChangeToInt(chkAddin.CheckState), RegistryValueKind.DWord)
                                End Using
                                WriteLogFile(String.Format("Add-in '{0}' Status gesetzt {1}", sessionSettings.AddInInstances(i).Name, ChangeToInt(chkAddin.CheckState)))
                            Catch
                                WriteLogFile(String.Format("Speichern des Status für Add-in '{0}' fehlgeschlagen", sessionSettings.AddInInstances(i).Name))
                            End Try
                            If rkAddins IsNot Nothing Then rkAddins.Close()
                            Exit For
                        End If
                    ElseIf sessionSettings.AddInInstances(i).Typ = mc("uOBb0", "c") OrElse sessionSettings.AddInInstances(i).Typ = mc("Ep78m", "c") Then
                        If chk.Name = mc("a8wQ1", "v") & sessionSettings.AddInInstances(i).Name Then
                            ' Each Replace starts from the original Name, so if several years
                            ' occur in the name, only the removal for the last matching year is
                            ' kept.
                            Dim AddinRegPath As String = sessionSettings.AddInInstances(i).Name
                            For swv As Integer = 0 To sessionSettings.swxInstances.Count - 1


                                If AddinRegPath.Contains(sessionSettings.swxInstances(swv).Jahr) Then
                                    AddinRegPath = Replace(sessionSettings.AddInInstances(i).Name, mc("SseTP", "v") & sessionSettings.swxInstances(swv).Jahr & mc("PBzvT", "c"), "")

                                End If
                            Next
                            ' Opened only to test whether the key exists; after Close the variable
                            ' still tells that, which the unchecked branch relies on.
                            Dim addinInventorRegPath As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(mc("Q4VI7", "v") & AddinRegPath, True)
                            If addinInventorRegPath IsNot Nothing Then addinInventorRegPath.Close()

                            ' A checked box writes ClassID as the default value, which creates the
                            ' key when absent; an unchecked box deletes the whole subtree only
                            ' when the key exists and its default value equals ClassID, so a key
                            ' holding another class is left in place.
                            If chk.Checked = True Then
                                WriteLogFile(mc("P23iu", "v") & sessionSettings.AddInInstances(i).Name & mc("bTXA3", "p"))
                                Try


                                    My.Computer.Registry.SetValue(mc("56ufn", "p") & AddinRegPath, "", sessionSettings.AddInInstances(i).ClassID)
                                    WriteLogFile(mc("juw09", "p") & sessionSettings.AddInInstances(i).Name & mc("cju0u", "p"))

                                Catch ex As Exception
                                    WriteLogFile(mc("9MJTU", "c") & sessionSettings.AddInInstances(i).Name & mc("2xLMS", "p"))
                                End Try

                            Else
                                If addinInventorRegPath IsNot Nothing Then
                                    If My.Computer.Registry.GetValue(mc("0jaoN", "p") & AddinRegPath, "", Nothing) = sessionSettings.AddInInstances(i).ClassID Then
                                        Try


                                            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(mc("21ovc", "v") & AddinRegPath)
                                            WriteLogFile(mc("T8OZ4", "c") & sessionSettings.AddInInstances(i).Name & mc("br4YK", "p"))
                                        Catch ex As Exception
                                            WriteLogFile(mc("Vnoxr", "c") & sessionSettings.AddInInstances(i).Name & mc("43occ", "c"))
                                            ' A failed delete also ends the inner scan, just like
                                            ' the Exit For after a handled match.
                                            Exit For
                                        End Try
                                    End If
                                Else
                                    WriteLogFile(mc("uf6HS", "v") & sessionSettings.AddInInstances(i).Name & mc("FMOEG", "c"))
                                End If
                            End If
                            Exit For
                        End If
                    End If
                End If
            Next i
        Next chk
    End Sub


End Class
