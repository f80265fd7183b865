' A dialog that takes a database and profile pair and passes it on, either as a new row in the
' Opt_Profilzuordnung grid or through rowdata, chosen by the mode text held in Funktion. In add
' mode, saving refuses a database that already has an assignment in the registry.
Imports JalsaVex.Funktionen

Public Class frmSWXRegProfileAssignmentAdd
  Private Sub B_CANCEL_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

    Funktion = Beschriftungen.Msg("113")

    Me.Close()

  End Sub

  Private Sub SWX_Profilzuordnung_Hinzufuegen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    ' The caption shows the mode, which the save handler compares with message texts.
    btnSave.Text = Funktion

  End Sub

  Private Sub B_SAVE_Click(sender As Object, e As EventArgs) Handles btnSave.Click

    Dim array() As String = Nothing

    'check validity of the assignment settings
    If CheckField(cboDatabase, lblDatabase) AndAlso
        CheckField(cboProfile, lblProfile) Then

      'Database assignment
      Dim lmKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfileAssignment")

      Dim SWXProfileCount As Integer = 0

      If Funktion = Beschriftungen.Msg("MSG_PLACEHOLDER") Then

        'get the saved assignments (Database<N>, as Settings reads them) from registry
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfileAssignment", False) IsNot Nothing Then

          Dim regElements() As String = lmKey.GetValueNames()

          For Each element As String In regElements

            ' Any value name containing "Database" counts, but the check below reads only
            ' Database1 to DatabaseN.
            If element.Contains("Database") Then
              SWXProfileCount += 1
            End If

          Next

          'check for duplicate database assignment
          For i As Integer = 0 To SWXProfileCount - 1
            ' With two Database values, Database1 and Database2 are read, from a path built on
            ' RegpathHKLM rather than MainRegpath.
            If My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfileAssignment", "Database" & i + 1, Nothing) = cboDatabase.Text Then

              MsgBox("Für die Datenbank " & cboDatabase.Text & " existiert bereits eine Anmeldeprofilzuordnung. " &
                    vbCrLf & vbCrLf & Beschriftungen.Msg("292"),
                    MsgBoxStyle.Exclamation)

              cboDatabase.Focus()

              ' Leaves the dialog open so the user can pick another database.
              Exit Sub

            End If
          Next

        End If

        array = New String() {"", cboDatabase.Text, cboProfile.Text}

        Opt_Profilzuordnung.dgvProfilzuordnung.Rows.Add(array)

      ElseIf Funktion = Beschriftungen.Msg("53") Then

        ' In edit mode only rowdata is set; no grid row is added here.
        rowdata = New String() {"", cboDatabase.Text, cboProfile.Text}

      End If

      ' Reached only when both fields pass CheckField.
      Me.Close()

    End If

  End Sub

End Class
