' Drives the options window, where a tree lists the settings pages and a panel shows one page at a
' time. UpdateTreeView builds the tree from the current check boxes and session settings. The
' click handler maps a clicked node's text back to a page, so both must produce the same text for
' every node. UpdateVersiontext renames the four SOLIDWORKS version pages after their years and
' then rebuilds the tree. Two save routines write the profile assignment grid and the MaxxDB
' parameter grid to the registry, removing the old values first, and closing the window hides it
' and hands control back to the main window.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Versionen page is shown first. It is added without the Size and Dock settings that a
    ''' tree click applies.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles Me.Load
        pnlOptions.Controls.Add(Opt_Versionen)
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Save and Cancel end the program by Application.Restart, whose Exit closes this window too:
        ' Mono has closed the main window by then, so only a window the user closes returns to it.
        If e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        Me.Hide()
        ' The main window takes over again through publicLoad once this one is hidden.
        frmMain.publicLoad()
    End Sub
    ''' <summary>
    ''' Each of these public routines swaps the panel's single page for a fixed one. Like the load
    ''' handler, they set no Dock, unlike the tree click.
    ''' </summary>
    Public Sub SOLIDWORKS_Ver1_anzeigen()
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Opt_SWX_Ver1)
    End Sub
    Public Sub SOLIDWORKS_Ver2_anzeigen()
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Opt_SWX_Ver2)
    End Sub

    Public Sub SOLIDWORKS_Ver3_anzeigen()
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Opt_SWX_Ver3)
    End Sub
    Public Sub SOLIDWORKS_Ver4_anzeigen()
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Opt_SWX_Ver4)
    End Sub
    Public Sub MaxxDBParameter_anzeigen()
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Opt_MaxxDBParameter)
    End Sub
    Public Sub Allgemein_anzeigen()
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Opt_Allgemein)
    End Sub
    ''' <summary>
    ''' Needs at least four entries in swxInstances, because indexes 0 to 3 are read. A year of 2022
    ''' gives the name "SWX_Ver_2022" and a group title of Msg("9063") followed by 2022.
    ''' </summary>
    Public Sub UpdateVersiontext()
        Opt_SWX_Ver1.Name = "SWX_Ver_" & sessionSettings.swxInstances(0).Jahr
        Opt_SWX_Ver1.grpSolidworks.Text = Msg("9063") & sessionSettings.swxInstances(0).Jahr

        Opt_SWX_Ver2.Name = "SWX_Ver_" & sessionSettings.swxInstances(1).Jahr
        Opt_SWX_Ver2.grpSolidworks.Text = Msg("9063") & sessionSettings.swxInstances(1).Jahr

        Opt_SWX_Ver3.Name = "SWX_Ver_" & sessionSettings.swxInstances(2).Jahr
        Opt_SWX_Ver3.grpSolidworks.Text = Msg("9063") & sessionSettings.swxInstances(2).Jahr

        Opt_SWX_Ver4.Name = "SWX_Ver_" & sessionSettings.swxInstances(3).Jahr
        Opt_SWX_Ver4.grpSolidworks.Text = Msg("9063") & sessionSettings.swxInstances(3).Jahr

        ' The tree is rebuilt so its version node texts carry the new years, which the click
        ' handler compares against.
        UpdateTreeView()
    End Sub

    Private Sub TVOptionsmenue_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trvOptionsmenue.NodeMouseClick
        ' These two texts belong to header nodes that have no page of their own, so the panel is
        ' left empty.
        If e.Node.Text = Msg("9095") Or e.Node.Text = Msg("9097") Then
            pnlOptions.Controls.Clear()
            Exit Sub
        End If

        '--------------------------------------------------------------
        If e.Node.Text = Msg("9049") Then
            Auswahl = Opt_Allgemein
        ElseIf e.Node.Text = Msg("9021") Then
            Auswahl = Opt_Versionen
        ElseIf e.Node.Text = Msg("9050") Then
            Auswahl = Opt_Datenbanken
        ElseIf e.Node.Text = Msg("9065") Then
            Auswahl = Opt_SWX_Regprofile
        ElseIf e.Node.Text = Msg("9160") Then
            Auswahl = Opt_Profilzuordnung
        ElseIf e.Node.Text = Msg("9068") Then
            Auswahl = Opt_MaxxDBParameter
        ElseIf e.Node.Text = Msg("9537") Then
            Auswahl = Opt_DatenbankenZuruecksetzen
        ElseIf e.Node.Text = Msg("9099") Then
            Auswahl = Opt_Zusatzanwendungen
            '--------------------------------------------------------------
        ElseIf e.Node.Text = "SOLIDWORKS " & sessionSettings.swxInstances(0).Jahr Then
            Auswahl = Opt_SWX_Ver1
        ElseIf e.Node.Text = "SOLIDWORKS " & sessionSettings.swxInstances(1).Jahr Then
            Auswahl = Opt_SWX_Ver2
        ElseIf e.Node.Text = "SOLIDWORKS " & sessionSettings.swxInstances(2).Jahr Then
            Auswahl = Opt_SWX_Ver3
        ElseIf e.Node.Text = "SOLIDWORKS " & sessionSettings.swxInstances(3).Jahr Then
            Auswahl = Opt_SWX_Ver4
        ElseIf e.Node.Text = Msg("9126") Then
            Auswahl = Opt_OrdnerZuruecksetzen
        ElseIf e.Node.Text = Msg("9096") Then
            Auswahl = Opt_Addins
        ElseIf e.Node.Text = Msg("9098") Then
            Auswahl = Opt_Zusatzprogramme
        End If
        '--------------------------------------------------------------
        pnlOptions.Controls.Clear()
        pnlOptions.Controls.Add(Auswahl)
        ' Dock Fill keeps the page sized to the panel when the form is resized.
        Auswahl.Size = pnlOptions.ClientSize
        Auswahl.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' TreeViewAddSub finds each parent by its position among the top-level nodes, so the order of
    ''' the top-level adds decides where every child lands. Here indexes 0 to 2 are Allgemein,
    ''' Versionen and Datenbanken.
    ''' </summary>
    Public Sub UpdateTreeView()
        trvOptionsmenue.Nodes.Clear()
        trvOptionsmenue.BeginUpdate()
        '-----------------------------------------------------------------
        'Ebene 1
        '-----------------------------------------------------------------
        trvOptionsmenue.Nodes.Add(Msg("9049")) 'Allgemein
        trvOptionsmenue.Nodes.Add(Msg("9021")) 'Versionen
        trvOptionsmenue.Nodes.Add(Msg("9050")) 'Datenbanken
        '-----------------------------------------------------------------
        'Ebene 2
        '-----------------------------------------------------------------
        TreeViewAddSub(Opt_Versionen.chkRegprofile.Checked AndAlso sessionSettings.MainSettings(0).MaxxDB = 1 OrElse sessionSettings.MainSettings(0).PDM = 1, CStr(Msg("9160")), 2) 'Profilzuordnung
        TreeViewAddSub(Opt_Datenbanken.chkMaxxDB.Checked, CStr(Msg("9068")), 2) 'MaxxDB Parameter
        TreeViewAddSub(Admin = 1, CStr(Msg("9537")), 2) 'Datenbanken zuruecksetzen
        trvOptionsmenue.Nodes.Add(Msg("9095")) 'SOLIDWORKS Versionen
        '-----------------------------------------------------------------
        'Ebene 3
        '-----------------------------------------------------------------
        TreeViewAddSub(Opt_Versionen.chkSolidworksVer1.Checked, "SOLIDWORKS " & sessionSettings.swxInstances(0).Jahr, 3)
        TreeViewAddSub(Opt_Versionen.chkSolidworksVer2.Checked, "SOLIDWORKS " & sessionSettings.swxInstances(1).Jahr, 3)
        TreeViewAddSub(Opt_Versionen.chkSolidworksVer3.Checked, "SOLIDWORKS " & sessionSettings.swxInstances(2).Jahr, 3)
        TreeViewAddSub(Opt_Versionen.chkSolidworksVer4.Checked, "SOLIDWORKS " & sessionSettings.swxInstances(3).Jahr, 3)
        '-----------------------------------------------------------------
        'Ebene 2
        '-----------------------------------------------------------------
        TreeViewAdd(Opt_Versionen.chkRegprofile.Checked, CStr(Msg("9065"))) 'Registry
        trvOptionsmenue.Nodes.Add(Msg("9126")) 'Ordner zuruecksetzen
        trvOptionsmenue.Nodes.Add(Msg("9097"))
        trvOptionsmenue.Nodes.Add(Msg("9098")) 'Zusatzprogramme
        ' With the Registry node present there are eight top-level nodes and Count - 2 = 6.
        ' Without it there are seven and Count - 2 = 5. Either way the index points at the 9097
        ' node.
        trvOptionsmenue.Nodes(trvOptionsmenue.Nodes.Count - 2).Nodes.Add(Msg("9096")) 'Addins
        '-----------------------------------------------------------------
        'Ebene 3
        '-----------------------------------------------------------------
        TreeViewAddSub(Not (Opt_Datenbanken.chkMaxxDB.Checked = False AndAlso Opt_Datenbanken.chkPDM.Checked = False AndAlso Opt_Versionen.chkRegprofile.Checked = False), CStr(Msg("9071")), trvOptionsmenue.Nodes.Count - 2)

        trvOptionsmenue.EndUpdate()

        trvOptionsmenue.ExpandAll()

    End Sub

    ''' <summary>
    ''' Ebene is the index of the top-level parent node, not a depth in the tree.
    ''' </summary>
    Private Sub TreeViewAddSub(Pruefung As Boolean, Eintrag As String, Ebene As Integer)
        If Pruefung Then
            trvOptionsmenue.Nodes(Ebene).Nodes.Add(Eintrag)
        End If
    End Sub
    Private Sub TreeViewAdd(Pruefung As Boolean, Eintrag As String)
        If Pruefung Then
            trvOptionsmenue.Nodes.Add(Eintrag)
        End If
    End Sub
    Private Sub SaveOptionsProfilzuordnung()
        Dim i As Integer
        ' Deleted first like the other lists, so rows removed from the grid leave no values.
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfileAssignment", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(MainRegpath & "\RegProfileAssignment")
        For i = 0 To Opt_Profilzuordnung.dgvProfilzuordnung.RowCount - 1

            ' Numbering starts at 1, so row 0 writes "Database1" and "Profile1", the names Settings reads.
            SetRegHKLM("RegProfileAssignment", "Database" & i + 1, Opt_Profilzuordnung.dgvProfilzuordnung.Item(1, i).Value.ToString)
            ' Columns 1 and 2 give each pair, and column 0 is not stored. A cell whose Value is
            ' Nothing makes ToString throw.
            SetRegHKLM("RegProfileAssignment", "Profile" & i + 1, Opt_Profilzuordnung.dgvProfilzuordnung.Item(2, i).Value.ToString)

        Next

    End Sub

    Public Sub SaveOptionsMaxxDBParameter()
        Dim i As Integer

        ' The list's own values (<field><N>Maxx) are removed before the rows are written; the
        ' PDM_instance_ values beside them in the same key stay.
        WerteLoeschen(MainRegpath & "\MaxxDB", "Maxx")
        ' Because the old values were removed first, saving three rows after a previous four
        ' leaves only N = 1 to 3 behind, with no stale N = 4.
        For i = 0 To Opt_MaxxDBParameter.dgvMaxxDBParameter.RowCount - 1

            ' Value names are "<field><N>Maxx" with N from 1, as Settings reads them, so row 0
            ' gives "Name1Maxx". Columns 1 to 7 are stored in the loader's order and column 0 is
            ' not. Every cell read must hold a value, because Value.ToString is called without a
            ' check.
            SetRegHKLM("MaxxDB", "Name" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(1, i).Value.ToString)
            SetRegHKLM("MaxxDB", "Path" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(2, i).Value.ToString)
            SetRegHKLM("MaxxDB", "Odbc" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(3, i).Value.ToString)
            SetRegHKLM("MaxxDB", "Dbtype" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(4, i).Value.ToString)
            SetRegHKLM("MaxxDB", "SqlUser" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(5, i).Value.ToString)
            SetRegHKLM("MaxxDB", "SqlPass" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(6, i).Value.ToString)
            SetRegHKLM("MaxxDB", "Licstring" & i + 1 & "Maxx", Opt_MaxxDBParameter.dgvMaxxDBParameter.Item(7, i).Value.ToString)
        Next

    End Sub


End Class
