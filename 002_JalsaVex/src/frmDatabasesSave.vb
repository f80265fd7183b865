''' <summary>
''' The backup counterpart of the database-reset tab: one check box per database-reset entry, and a
''' button that saves the checked ones into their copy folders through frmProgress ("SQLBackup").
''' </summary>
Public Class frmDatabasesSave

    Private Sub frmDatabasesSave_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Msg("L_DATENBANKEN_SICHERN")
        btnSave.Text = Msg("L_DATENBANKEN_SICHERN")

        ' frmProgress.DatenbankZurücksetzen findet den Eintrag über den Text der Box.
        FLP_Datenbanken.Controls.Clear()
        For i As Integer = 0 To sessionSettings.DatabaseResetInstances.Count - 1
            Dim chk As New CheckBox
            chk.AutoSize = True
            chk.Text = ChangeEnvVar(sessionSettings.DatabaseResetInstances.Item(i).Name)
            FLP_Datenbanken.Controls.Add(chk)
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim ausgewaehlteDatenbanken As New List(Of String)
        For Each datenbankCheckBox As CheckBox In FLP_Datenbanken.Controls.OfType(Of CheckBox)()
            If datenbankCheckBox.Checked Then
                ausgewaehlteDatenbanken.Add(datenbankCheckBox.Text)
            End If
        Next

        If ausgewaehlteDatenbanken.Count = 0 Then
            MsgBox(Msg("M_KEINE_DATENBANK"), vbCritical)
            Exit Sub
        End If

        Dim datenbankListe As String = String.Join(", ", ausgewaehlteDatenbanken)
        If MsgBox(Msg("M_DATENBANKEN_SICHERN") & datenbankListe & "?", vbYesNo) = vbYes Then
            ' Wie beim Zurücksetzen: Position in der Auswahl und Gesamtzahl, Abgleich nur geänderter Dateien (1).
            Me.Hide()
            For i As Integer = 0 To ausgewaehlteDatenbanken.Count - 1
                My.Forms.frmProgress.DatenbankZurücksetzen(ausgewaehlteDatenbanken(i), i + 1, ausgewaehlteDatenbanken.Count, "SQLBackup", datenbankListe, 1)
            Next
        End If
    End Sub

End Class
