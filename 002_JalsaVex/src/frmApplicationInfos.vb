''' <summary>
''' Shows name, version, file version and, if set, copyright of the running program.
''' </summary>
Public Class frmApplicationInfos

    Private Sub frmApplicationInfos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Msg("VERSIONSHINWEIS")
        lblInfo.Text = My.Application.Info.Title & vbCrLf &
                       Msg("L_VERSION") & " " & My.Application.Info.Version.ToString & vbCrLf &
                       Msg("L_DATEIVERSION") & " " & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion
        ' Die Copyright-Zeile nur, wenn das Programm eines trägt.
        If My.Application.Info.Copyright <> "" Then
            lblInfo.Text = lblInfo.Text & vbCrLf & My.Application.Info.Copyright
        End If
    End Sub

End Class
