''' <summary>
''' Hands each text box to a shared Funktionen helper when its button is clicked. It keeps the two
''' registry checkboxes enabled only while the profile path box holds text.
''' </summary>
Public Class ctlPathsVer2

    Private Sub btnPathSolidworks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPathSolidworks.Click

        Call Funktionen.SelectFolder(txtPathSolidworks)


    End Sub

    Private Sub btnPathToolboxOhneDB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPathToolboxOhneDB.Click

        Call Funktionen.SelectFolder(txtPathToolboxOhneDB)

    End Sub

    Private Sub btnPathToolboxPDM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPathToolboxPDM.Click

        Call Funktionen.SelectFolder(txtPathToolboxPDM)


    End Sub

    Private Sub btnPathRegfile_Click(sender As Object, e As EventArgs) Handles btnPathRegfile.Click

        ' Uses the version of swxInstances(1) from sessionSettings, so that entry must exist
        ' before this button is used.
        Call Funktionen.SelectSWXProfile(sessionSettings.swxInstances(1).Version, txtPathRegfile)


    End Sub

    Private Sub txtPathRegfile_TextChanged(sender As Object, e As EventArgs) Handles txtPathRegfile.TextChanged


        ' An empty path disables and unchecks both checkboxes, so no registry option stays set
        ' without a file. A non-empty path only re-enables them and leaves their checked state
        ' alone.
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

        Call Funktionen.SelectFolder(txtPathComposer)


    End Sub

    Private Sub ctlPathsVer2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Places both checkboxes 100 pixels left of the group's right edge, 19 pixels apart
        ' vertically. For example, a group 500 wide puts them at x 400.
        chkRegNotDelete.Location = New Point(grpSolidworks.Size.Width - 100, 183)
        chkPathRegfile.Location = New Point(grpSolidworks.Size.Width - 100, 164)

    End Sub

End Class
