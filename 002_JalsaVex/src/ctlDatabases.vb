''' <summary>
''' Records the state of the PDM and MaxxDB checkboxes as 1/0 flags in the first MainSettings entry,
''' then rebuilds the options tree on frmOptions and reselects its third top-level node. The PDM
''' handler also keeps the same checkbox on Opt_Datenbanken in step and enables or disables the
''' toolbox PDM path box on all four Opt_SWX_Ver forms.
''' </summary>
Public Class ctlDatabases

    Private Sub CHB_EPDM_CheckedChanged(sender As Object, e As EventArgs) Handles chkPDM.CheckedChanged

        If chkPDM.Checked = True Then
            sessionSettings.MainSettings(0).PDM = 1
            Opt_Datenbanken.chkPDM.Checked = True
            Opt_SWX_Ver1.txtPathToolboxPDM.Enabled = True
            Opt_SWX_Ver2.txtPathToolboxPDM.Enabled = True
            Opt_SWX_Ver3.txtPathToolboxPDM.Enabled = True
            Opt_SWX_Ver4.txtPathToolboxPDM.Enabled = True
        Else
            sessionSettings.MainSettings(0).PDM = 0
            Opt_Datenbanken.chkPDM.Checked = False
            Opt_SWX_Ver1.txtPathToolboxPDM.Enabled = False
            Opt_SWX_Ver2.txtPathToolboxPDM.Enabled = False
            Opt_SWX_Ver3.txtPathToolboxPDM.Enabled = False
            Opt_SWX_Ver4.txtPathToolboxPDM.Enabled = False
        End If

        ' The tree is rebuilt first so the database change is reflected in it; Nodes(2) is the
        ' third root node and must exist after the rebuild, or the indexer throws.
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(2)

    End Sub

    Private Sub CHB_MAXXDB_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaxxDB.CheckedChanged

        If chkMaxxDB.Checked = True Then
            sessionSettings.MainSettings(0).MaxxDB = 1
        Else
            sessionSettings.MainSettings(0).MaxxDB = 0
        End If

        ' Same rebuild-then-reselect sequence as the PDM handler, so both checkboxes return the
        ' user to the same tree node.
        frmOptions.UpdateTreeView()
        frmOptions.trvOptionsmenue.SelectedNode = frmOptions.trvOptionsmenue.Nodes(2)

    End Sub

    Private Sub GB_Datenbanken_Enter(sender As Object, e As EventArgs) Handles grpDatabases.Enter

    End Sub

End Class
