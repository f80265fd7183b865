''' <summary>
''' User control whose browse buttons each pass their matching path text box to a shared selection
''' helper. Any change to the registry file text box sets its two check boxes: a path enables them,
''' and clearing it disables and unchecks both.
''' </summary>
Public Class ctlPathsVer3

    Private Sub btnPathSolidworks_Click(sender As Object, e As EventArgs) Handles btnPathSolidworks.Click
        Call SelectFolder(txtPathSolidworks)
    End Sub

    Private Sub btnPathToolboxOhneDB_Click(sender As Object, e As EventArgs) Handles btnPathToolboxOhneDB.Click
        Call SelectFolder(txtPathToolboxOhneDB)
    End Sub

    Private Sub btnPathToolboxPDM_Click(sender As Object, e As EventArgs) Handles btnPathToolboxPDM.Click
        Call SelectFolder(txtPathToolboxPDM)
    End Sub

    Private Sub btnPathRegfile_Click(sender As Object, e As EventArgs) Handles btnPathRegfile.Click
        ' Reads the version from the third entry of swxInstances (index 2), so that entry must
        ' exist when the button is clicked.
        Call SelectSWXProfile(sessionSettings.swxInstances(2).Version, txtPathRegfile)
    End Sub

    Private Sub txtPathRegfile_TextChanged(sender As Object, e As EventArgs) Handles txtPathRegfile.TextChanged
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
        Call SelectFolder(txtPathComposer)
    End Sub

    Private Sub ctlPathsVer3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Places both check boxes 100 pixels in from the group box's right edge, at the fixed
        ' heights 164 and 183.
        Me.chkRegNotDelete.Location = New Point(Me.grpSolidworks.Size.Width - 100, 183)
        Me.chkPathRegfile.Location = New Point(Me.grpSolidworks.Size.Width - 100, 164)
    End Sub
End Class
