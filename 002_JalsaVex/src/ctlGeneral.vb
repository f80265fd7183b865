''' <summary>
''' Handles the general options page, covering the offline update folder, the choice between online
''' and offline updates, and a registry file picked for the options. The two radio-button handlers
''' keep the update modes mutually exclusive. They also enable the offline path box and its browse
''' button only while offline mode is checked. The registry picker reads the chosen .reg file and
''' puts its path in the text box only when the file's text contains the application's short name.
''' Otherwise it shows a message and leaves the box unchanged.
''' </summary>
Public Class ctlGeneral

    '********************************************************************************************************
    '* ctlGeneral - Control-Modul "Allgemeine Einstellungen" in den Optionen
    '********************************************************************************************************

    '********************************************************************************************************
    'Einstellungen verzeichnis wählen
    '********************************************************************************************************
    Private Sub B_SELPATH_Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateOfflinePath.Click
        '----------------------------------
        'Verzeichnis wählen
        SelectFolder(txtUpdateOfflinePath)
    End Sub


    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, but only the checked transition acts,
    ''' disabling the offline path controls.
    ''' </summary>
    Private Sub RB_UPDATE_ONLINE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtUpdateOnline.CheckedChanged
        If rbtUpdateOnline.Checked = True Then
            rbtUpdateOffline.Checked = False
            txtUpdateOfflinePath.Enabled = False
            btnUpdateOfflinePath.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the online handler: when checked, it clears the online option and re-enables
    ''' the path box and browse button.
    ''' </summary>
    Private Sub RB_UPDATE_OFFLINE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtUpdateOffline.CheckedChanged
        If rbtUpdateOffline.Checked = True Then
            rbtUpdateOnline.Checked = False
            txtUpdateOfflinePath.Enabled = True
            btnUpdateOfflinePath.Enabled = True
        End If
    End Sub


    Private Sub B_SELREGPATH_OPTIONEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptionsRefile.Click


        Dim objOpenFileDialog As New OpenFileDialog 'Klasse öffnen
        ' Empty until the file is read, so a file that can't be read is refused below.
        Dim strFileContent As String = ""
        Dim objFilePath As String

        With objOpenFileDialog
            .Filter = "registry file (*.reg) |*.reg"
            .Title = Msg("WP_FILESELECTION1")
        End With

        ' A cancelled dialog does nothing, so the text box keeps whatever path it already had.
        If objOpenFileDialog.ShowDialog() = DialogResult.OK Then

            ' From here on, a failing statement is skipped instead of raising, so a read error
            ' falls through to the content check.
            On Error Resume Next
            objFilePath = objOpenFileDialog.FileName

            If objFilePath = "" Then Exit Sub
            strFileContent = System.IO.File.ReadAllText(objOpenFileDialog.FileName)
            ' Both sides are lowercased, so the match ignores case, and a file naming the
            ' application in capitals is still accepted.
            strFileContent = strFileContent.ToLower
            If strFileContent.Contains(APPLICATION_SHORTNAME.ToLower) Then
                txtOptionsRefile.Text = objFilePath
                On Error GoTo 0
            Else
                MsgBox(Msg("MSG_ERR_NO_HTML_FILE"))
            End If
        End If

    End Sub

End Class
