''' <summary>
''' Sets the release-notes window title from the application's title when the form loads.
''' </summary>
Public Class frmReleasenotes
    Private Sub frmReleasenotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "PLM-Booster GO " & My.Application.Info.Title
    End Sub

End Class
