Imports System.IO


Public Class Programmupdatemsg
    ''' <summary>
    ''' Base name of the running assembly; both the update executable and the release-notes file are
    ''' named after it.
    ''' </summary>
    Dim assemblyName As String = My.Application.Info.AssemblyName
    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        ' OnlineUpdate 1 downloads the executable from Updatedownloadpath to
        ' frmMain.DownloadUpdate, overwriting it, with no progress dialog and a 500 ms timeout;
        ' any other value starts the executable from the configured Updatepath folder.
        If sessionSettings.MainSettings(0).OnlineUpdate = 1 Then
            Try
                My.Computer.Network.DownloadFile(Updatedownloadpath & assemblyName & ".exe", frmMain.DownloadUpdate, "", "", False, 500, True)
                Process.Start(filePath)
                ' End after Application.Exit stops the process at once, so nothing after this
                ' runs.
                Application.Exit()
                End
            Catch ex As Exception
                ' A failed download or start only closes this dialog and leaves the current
                ' program running.
                MsgBox(Msg("NoUpdate"), MsgBoxStyle.Critical)
                frmMain.WriteLogFile("SetupLaden: " & ex.ToString)
                Me.Close()
                Exit Sub
            End Try
        Else
            Process.Start(sessionSettings.MainSettings(0).Updatepath & "\" & assemblyName & ".exe")
            Application.Exit()
            End
        End If
    End Sub

    Private Sub llblReleasenotes_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblReleasenotes.LinkClicked
        If File.Exists(windowsTemp & "\PLMBooster\" & assemblyName & "_ReleaseNotes.txt") Then
            Try
                ' The old copy is removed first so that a failed download ends in the error
                ' message below rather than old notes; a failed delete is only logged.
                File.Delete(windowsTemp & "\PLMBooster\" & assemblyName & "_ReleaseNotes.txt")
            Catch ex As Exception
                frmMain.WriteLogFile("ReleaseNotes: " & ex.ToString)
            End Try
        End If
        ' Der Zielordner: DownloadFile legt ihn unter .NET Framework selbst an, unter Mono nicht.
        CreateFolder(windowsTemp & "\PLMBooster")
        Try
            My.Computer.Network.DownloadFile(Updatedownloadpath & assemblyName & "_ReleaseNotes.txt", windowsTemp & "\PLMBooster\" & assemblyName & "_ReleaseNotes.txt")
        Catch ex As Exception
            frmMain.WriteLogFile("llblReleasenotes: " & ex.ToString)
        End Try
        Try
            frmReleasenotes.Show()
            ' Encoding.Default reads the text in the system's ANSI code page.
            frmReleasenotes.txt_Releasenotes.Lines = File.ReadAllLines(windowsTemp & "\PLMBooster\" & assemblyName & "_ReleaseNotes.txt", System.Text.Encoding.Default)
            ' Select(0, 0) puts the caret at the start with nothing highlighted.
            frmReleasenotes.txt_Releasenotes.Select(0, 0)
        Catch ex As Exception
            MsgBox(Msg("UpdateLaden"), MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        Me.Hide()
    End Sub
End Class
