''' <summary>
''' Keeps up to four SolidWorks version slots in step across the options pages, indexed 0 to 3 in
''' sessionSettings.swxInstances. Each checkbox enables or disables its slot's group box on the
''' matching Opt_SWX_VerN page and its year combo box on Opt_Versionen, then rebuilds the frmOptions
''' tree. Each year combo rejects a year already chosen in another slot; otherwise it stores the
''' year, derives the version label and has frmOptions re-read that slot's paths from the registry
''' and then the general paths.
''' </summary>
Public Class ctlSWXVersions

    ''' <summary>
    ''' Slot 1 maps to Opt_SWX_Ver1 and index 0; the other three checkbox handlers repeat this
    ''' pattern for their own slot.
    ''' </summary>
    Private Sub CHB_SWX_Ver1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSolidworksVer1.CheckedChanged
        If chkSolidworksVer1.Checked = True Then
            Opt_SWX_Ver1.grpSolidworks.Enabled = True
            Opt_Versionen.cboSolidworksVer1.Enabled = True
        ElseIf chkSolidworksVer1.Checked = False Then
            Opt_SWX_Ver1.grpSolidworks.Enabled = False
            Opt_Versionen.cboSolidworksVer1.Enabled = False
        End If
        ' The tree is rebuilt after the enabled states change, so it sees the new states; Nodes(1)
        ' is then reselected to keep the user on the same options page.
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(1)
    End Sub

    ''' <summary>
    ''' Same as slot 1, for Opt_SWX_Ver2 and cboSolidworksVer2.
    ''' </summary>
    Private Sub CHB_SWX_Ver2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSolidworksVer2.CheckedChanged
        If chkSolidworksVer2.Checked = True Then
            Opt_SWX_Ver2.grpSolidworks.Enabled = True
            Opt_Versionen.cboSolidworksVer2.Enabled = True
        ElseIf chkSolidworksVer2.Checked = False Then
            Opt_SWX_Ver2.grpSolidworks.Enabled = False
            Opt_Versionen.cboSolidworksVer2.Enabled = False
        End If
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(1)
    End Sub

    ''' <summary>
    ''' Same as slot 1, for Opt_SWX_Ver3 and cboSolidworksVer3.
    ''' </summary>
    Private Sub CHB_SWX_Ver3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSolidworksVer3.CheckedChanged
        If chkSolidworksVer3.Checked = True Then
            Opt_SWX_Ver3.grpSolidworks.Enabled = True
            Opt_Versionen.cboSolidworksVer3.Enabled = True
        ElseIf chkSolidworksVer3.Checked = False Then
            Opt_SWX_Ver3.grpSolidworks.Enabled = False
            Opt_Versionen.cboSolidworksVer3.Enabled = False
        End If
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(1)
    End Sub

    ''' <summary>
    ''' Same as slot 1, for Opt_SWX_Ver4 and cboSolidworksVer4.
    ''' </summary>
    Private Sub CHB_SWX_Ver4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSolidworksVer4.CheckedChanged
        If chkSolidworksVer4.Checked = True Then
            Opt_SWX_Ver4.grpSolidworks.Enabled = True
            Opt_Versionen.cboSolidworksVer4.Enabled = True
        ElseIf chkSolidworksVer4.Checked = False Then
            Opt_SWX_Ver4.grpSolidworks.Enabled = False
            Opt_Versionen.cboSolidworksVer4.Enabled = False
        End If
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(1)
    End Sub

    ''' <summary>
    ''' Enables no controls; it only rebuilds the tree and reselects Nodes(1), as the version
    ''' checkboxes do.
    ''' </summary>
    Private Sub CB_Regprofile_CheckedChanged(sender As Object, e As EventArgs) Handles chkRegprofile.CheckedChanged
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(1)
    End Sub

    Private Sub CB_Versionskennung1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSolidworksVer1.SelectedIndexChanged
        ' Compares the text against all three other combos, including disabled ones. On a match it
        ' shows message code 066 with the year and text 090, puts back the year stored in
        ' swxInstances(0) and exits before any state changes. For example, picking 2020 while slot
        ' 3 already shows 2020 restores slot 1's previous year.
        If Opt_Versionen.cboSolidworksVer2.Text = Opt_Versionen.cboSolidworksVer1.Text _
            OrElse Opt_Versionen.cboSolidworksVer3.Text = Opt_Versionen.cboSolidworksVer1.Text _
            OrElse Opt_Versionen.cboSolidworksVer4.Text = Opt_Versionen.cboSolidworksVer1.Text Then MsgBox("066 " & Opt_Versionen.cboSolidworksVer1.Text & " " & Beschriftungen.Msg("090"), MsgBoxStyle.Critical) : Opt_Versionen.cboSolidworksVer1.Text = sessionSettings.swxInstances(0).Jahr : Exit Sub

        ' The year is stored first because the path readers below work from swxInstances(0).
        sessionSettings.swxInstances(0).Jahr = Opt_Versionen.cboSolidworksVer1.Text
        ' The label is derived from the year, so a year of 2021 gives "SolidWorks 2021".
        sessionSettings.swxInstances(0).Version = "SolidWorks " & sessionSettings.swxInstances(0).Jahr
        frmOptions.UpdateVersiontext()
        ' The registry paths for slot 0 are read before Pfade_Lesen is called.
        frmOptions.Pfade_Lesen_Reg(0)
        frmOptions.Pfade_Lesen()
    End Sub

    ''' <summary>
    ''' Slot 2 version of the slot 1 handler: message code 067, index 1.
    ''' </summary>
    Private Sub CB_Versionskennung2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSolidworksVer2.SelectedIndexChanged
        If Opt_Versionen.cboSolidworksVer1.Text = Opt_Versionen.cboSolidworksVer2.Text _
            OrElse Opt_Versionen.cboSolidworksVer3.Text = Opt_Versionen.cboSolidworksVer2.Text _
            OrElse Opt_Versionen.cboSolidworksVer4.Text = Opt_Versionen.cboSolidworksVer2.Text Then MsgBox("067 " & Opt_Versionen.cboSolidworksVer2.Text & " " & Beschriftungen.Msg("090"), MsgBoxStyle.Critical) : Opt_Versionen.cboSolidworksVer2.Text = sessionSettings.swxInstances(1).Jahr : Exit Sub

        sessionSettings.swxInstances(1).Jahr = Opt_Versionen.cboSolidworksVer2.Text
        sessionSettings.swxInstances(1).Version = "SolidWorks " & sessionSettings.swxInstances(1).Jahr
        frmOptions.UpdateVersiontext()
        frmOptions.Pfade_Lesen_Reg(1)
        frmOptions.Pfade_Lesen()
    End Sub

    ''' <summary>
    ''' Slot 3 version of the slot 1 handler: message code 068, index 2.
    ''' </summary>
    Private Sub CB_Versionskennung3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSolidworksVer3.SelectedIndexChanged
        If Opt_Versionen.cboSolidworksVer1.Text = Opt_Versionen.cboSolidworksVer3.Text _
            OrElse Opt_Versionen.cboSolidworksVer2.Text = Opt_Versionen.cboSolidworksVer3.Text _
            OrElse Opt_Versionen.cboSolidworksVer4.Text = Opt_Versionen.cboSolidworksVer3.Text Then MsgBox("068 " & Opt_Versionen.cboSolidworksVer3.Text & " " & Beschriftungen.Msg("090"), MsgBoxStyle.Critical) : Opt_Versionen.cboSolidworksVer3.Text = sessionSettings.swxInstances(2).Jahr : Exit Sub

        sessionSettings.swxInstances(2).Jahr = Opt_Versionen.cboSolidworksVer3.Text
        sessionSettings.swxInstances(2).Version = "SolidWorks " & sessionSettings.swxInstances(2).Jahr
        frmOptions.UpdateVersiontext()
        frmOptions.Pfade_Lesen_Reg(2)
        frmOptions.Pfade_Lesen()
    End Sub

    ''' <summary>
    ''' Slot 4 version of the slot 1 handler: message code 069, index 3.
    ''' </summary>
    Private Sub CB_Versionskennung4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSolidworksVer4.SelectedIndexChanged
        If Opt_Versionen.cboSolidworksVer1.Text = Opt_Versionen.cboSolidworksVer4.Text _
            OrElse Opt_Versionen.cboSolidworksVer2.Text = Opt_Versionen.cboSolidworksVer4.Text _
            OrElse Opt_Versionen.cboSolidworksVer3.Text = Opt_Versionen.cboSolidworksVer4.Text Then MsgBox("069 " & Opt_Versionen.cboSolidworksVer4.Text & " " & Beschriftungen.Msg("090"), MsgBoxStyle.Critical) : Opt_Versionen.cboSolidworksVer4.Text = sessionSettings.swxInstances(3).Jahr : Exit Sub

        sessionSettings.swxInstances(3).Jahr = Opt_Versionen.cboSolidworksVer4.Text
        sessionSettings.swxInstances(3).Version = "SolidWorks " & sessionSettings.swxInstances(3).Jahr
        frmOptions.UpdateVersiontext()
        frmOptions.Pfade_Lesen_Reg(3)
        frmOptions.Pfade_Lesen()
    End Sub

End Class
