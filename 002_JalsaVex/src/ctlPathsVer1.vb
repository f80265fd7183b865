''' <summary>
''' Lets the user pick folders and a registry profile file into text boxes through Funktionen
''' helpers, and keeps the two registry checkboxes usable only while a registry file path is
''' entered.
''' </summary>
Public Class ctlPathsVer1

    Private Sub btnPathSolidworksVers1_Click(sender As Object, e As EventArgs) Handles btnPathSolidworks.Click
        Funktionen.SelectFolder(txtPathSolidworks)
    End Sub

    Private Sub btnPathToolboxOhneDB_Click(sender As Object, e As EventArgs) Handles btnPathToolboxOhneDB.Click
        Funktionen.SelectFolder(txtPathToolboxOhneDB)
    End Sub

    Private Sub btnPathToolboxPDM_Click(sender As Object, e As EventArgs) Handles btnPathToolboxPDM.Click
        Funktionen.SelectFolder(txtPathToolboxPDM)
    End Sub

    Private Sub btnPathRegfile_Click(sender As Object, e As EventArgs) Handles btnPathRegfile.Click
        ' Uses the version of the first entry in sessionSettings.swxInstances, so that list must
        ' hold at least one instance when the button is clicked.
        Funktionen.SelectSWXProfile(sessionSettings.swxInstances(0).Version, txtPathRegfile)
    End Sub

    Private Sub txtPathRegfile_TextChanged(sender As Object, e As EventArgs) Handles txtPathRegfile.TextChanged
        ' An empty path disables and unchecks both boxes, so no option stays set without a file; a
        ' non-empty path only re-enables them and leaves them unchecked.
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

    Private Sub btnPathComposer_Click(sender As Object, e As EventArgs) Handles btnPathComposer.Click
        Funktionen.SelectFolder(txtPathComposer)
    End Sub

    Private Sub ctlPathsVer1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Places both checkboxes 100 pixels in from the group's right edge at fixed heights, e.g.
        ' a 500-pixel-wide group puts them at x = 400.
        chkRegNotDelete.Location = New System.Drawing.Point(grpSolidworks.Size.Width - 100, 183)
        chkPathRegfile.Location = New System.Drawing.Point(grpSolidworks.Size.Width - 100, 164)
    End Sub
End Class
