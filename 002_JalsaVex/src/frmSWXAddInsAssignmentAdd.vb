''' <summary>
''' A dialog that adds a database's add-in assignment to the grid on Opt_Zusatzanwendungen, or
''' builds an edited row into the shared rowdata. The shared Funktion value must be set before the
''' form opens: it becomes the save button's caption and picks the branch on save. Cancel overwrites
''' Funktion with Msg("9990"), while a save leaves it unchanged.
''' </summary>
Public Class frmSWXAddInsAssignmentAdd

    Private Sub B_CANCEL_Click(sender As Object, e As EventArgs) Handles btnCANCEL.Click
        Funktion = CStr(Beschriftungen.Msg("9990"))
        Me.Close()
    End Sub


    Private Sub Zusatzanwendung_Zuordnung_hinzufuegen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Cancel is right-aligned 15 px below the group box, and save sits 5 px to its left; e.g.
        ' a box at X=10 with width 300 and 75 px buttons puts cancel at X=235 and save at X=155.
        btnCANCEL.Location = New Point(GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Location.X + GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Width - btnCANCEL.Width, GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Location.Y + GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Height + 15)
        btnSAVE.Location = New Point(btnCANCEL.Location.X - btnSAVE.Width - 5, btnCANCEL.Location.Y)
        cboDatenbank.Width = GB_ZUSATZANWENDUNGEN_ZUORDNUNG.Width
        btnSAVE.Text = Funktion
    End Sub

    Private Sub B_SAVE_Click(sender As Object, e As EventArgs) Handles btnSAVE.Click

        Dim splitData() As String = Nothing
        Dim myrowinhalt As String = Nothing
        
        ' If CheckField returns False, nothing is written and the form stays open.
        If Funktionen.CheckField(cboDatenbank, lbl_Datenbank) Then
            If Funktion = Beschriftungen.Msg("1001") Then
                ' In add mode, a database already in column 1 of any grid row is rejected.
                For i = 0 To Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows.Count - 1
                    If cboDatenbank.Text = Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows(i).Cells(1).Value.ToString Then
                        MsgBox("Die " & cboDatenbank.Text & " " & Beschriftungen.Msg("9145"), MsgBoxStyle.Exclamation)
                        cboDatenbank.Focus()
                        Exit Sub
                    End If
                Next
                ' The row is "anzeige", then the database, then the check state of each panel check
                ' box in panel order. The cells are joined by vbNullChar, which no name holds, so a
                ' ";" in a database name stays in its cell.
                myrowinhalt = "anzeige" & vbNullChar & cboDatenbank.Text
                For Each tbox As Object In FLP_Zusatzanwendungen_Controls.Controls
                    myrowinhalt &= vbNullChar & tbox.Checked
                Next

                splitData = Split(myrowinhalt, vbNullChar)

                Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows.Add(splitData)
            ElseIf Funktion = Beschriftungen.Msg("Geändert") Then
                ' Edit mode builds the same row layout but skips the duplicate check and does not
                ' touch the grid.
                myrowinhalt = "anzeige" & vbNullChar & cboDatenbank.Text
                For Each tbox As Object In FLP_Zusatzanwendungen_Controls.Controls
                    myrowinhalt &= vbNullChar & tbox.Checked
                Next
                rowdata = Split(myrowinhalt, vbNullChar) 'Splitten, damit er in das Grid eingefügt werden kann
                
            End If
            ' The form also closes when Funktion matches neither message, and then nothing is
            ' written.
            Me.Close()
        End If
    End Sub
End Class
