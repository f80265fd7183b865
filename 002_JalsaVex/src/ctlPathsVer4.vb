''' <summary>
''' Wires the control's browse buttons to the shared Funktionen helpers, handing each helper the
''' text box that belongs to that button. The text box holding the registry-file path drives whether
''' its two checkboxes can be used. On load, those checkboxes are placed relative to the width of
''' grpSolidworks.
''' </summary>
Public Class ctlPathsVer4

    Private Sub btnPathSolidworks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathSolidworks.Click
        Call Funktionen.SelectFolder(txtPathSolidworks)
    End Sub

    Private Sub btnPathToolboxOhneDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathToolboxOhneDB.Click
        Call Funktionen.SelectFolder(txtPathToolboxOhneDB)
    End Sub

    Private Sub btnPathToolboxPDM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathToolboxPDM.Click
        Call Funktionen.SelectFolder(txtPathToolboxPDM)
    End Sub

    Private Sub btnPathRegfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathRegfile.Click
        ' Passes the Version of entry 3 of sessionSettings.swxInstances along with the text box,
        ' so a collection with fewer than four entries throws here.
        Call Funktionen.SelectSWXProfile(Globale_Funktionen_Variablen.sessionSettings.swxInstances(3).Version, txtPathRegfile)
    End Sub

    Private Sub txtPathRegfile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPathRegfile.TextChanged
        ' An empty path both disables and unchecks the two checkboxes, so no option stays ticked
        ' without a file. A non-empty path only re-enables them and leaves their check state as
        ' the user set it.
        If txtPathRegfile.Text = "" Then
            chkPathRegfile.Enabled = False
            chkPathRegfile.Checked = False
            chkRegNotDelete.Enabled = False
            chkRegNotDelete.Checked = False
        Else
            chkPathRegfile.Enabled = True
            chkRegNotDelete.Enabled = True
        End If
    End Sub

    Private Sub btnPathComposer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathComposer.Click
        Call Funktionen.SelectFolder(txtPathComposer)
    End Sub

    Private Sub ctlPathsVer4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places both checkboxes 100 pixels left of the group's right edge at fixed heights, so a
        ' width of 600 puts them at x 500, with y values 183 and 164.
        chkRegNotDelete.Location = New Point(grpSolidworks.Size.Width - 100, 183)
        chkPathRegfile.Location = New Point(grpSolidworks.Size.Width - 100, 164)
    End Sub
End Class
