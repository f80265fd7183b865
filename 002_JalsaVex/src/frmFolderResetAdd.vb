''' <summary>
''' Adds or changes one folder-reset entry in Opt_OrdnerZuruecksetzen.dgvResetFolder. Funktion sets
''' the mode.
''' </summary>
Public Class frmFolderResetAdd
    Private Sub B_Select_Quellverzeichnis_Click(sender As Object, e As EventArgs) Handles btnPathSource.Click
        SelectFolder(txtPathSource)
    End Sub
    Private Sub B_Select_Zielverzeichnis_Click(sender As Object, e As EventArgs) Handles btnPathTarget.Click
        SelectFolder(txtPathTarget)
    End Sub
    Private Sub B_CANCEL_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Other code can read this caption from Funktion to see that the dialog was cancelled.
        Funktion = Msg("Button_Cancel")
        Me.Close()
    End Sub
    Private Sub B_SAVE_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim rowdata() As String = Nothing
        Dim bool As Boolean

        ' Each failed check leaves the handler, so the dialog stays open.
        bool = CheckField(txtName, lblName)
        If Not bool Then Exit Sub

        bool = CheckField(txtPathSource, lblPathSource)
        If Not bool Then Exit Sub

        bool = CheckField(txtPathTarget, lblPathTarget)
        If Not bool Then Exit Sub

        ' The folder must exist before the protected test, which compares the entered text after
        ' environment variable expansion, as Windows compares folders (OrdnerInListe): "C:\" also
        ' stands for "C:".
        bool = CheckFolder(txtPathSource.Text)
        'Überprüfung, ob Verzeichnis existiert
        If bool Then
            'Schutz für Laufwerke und wichtige Verzeichnisse
            If OrdnerInListe(txtPathSource.Text, "C:\", "%userprofile%", "%localappdata%", "%appdata%", "%allusersprofile%", "%programdata%") Then
                'Dialog
                MsgBox("Protected folder " & txtPathSource.Text & " cannot be used as source!" & Msg("MsgBox_Title_Warning"))
                txtPathSource.Focus()
                Exit Sub
            End If
        Else
            MsgBox(Msg("MsgBox_Folder_Source_Missing"))
            txtPathSource.Focus()
            Exit Sub
        End If
        bool = CheckFolder(txtPathTarget.Text)
        'Überprüfung, ob Verzeichnis existiert
        If bool Then
            'Schutz für Laufwerke und wichtige Verzeichnisse
            If OrdnerInListe(txtPathTarget.Text, "C:\", "%userprofile%", "%localappdata%", "%appdata%", "%allusersprofile%", "%programdata%") Then
                'Dialog
                MsgBox("Protected folder " & txtPathTarget.Text & " cannot be used as destination!" & Msg("MsgBox_Title_Warning"))
                txtPathTarget.Focus()
                Exit Sub
            End If
        Else
            MsgBox(Msg("MsgBox_Folder_Target_Missing"))
            txtPathTarget.Focus()
            Exit Sub
        End If
        ' If Funktion matches neither caption, nothing is written and the dialog just closes.
        If Funktion = Msg("Button_Add") Then
            ' Row layout is an empty first cell, then name, source, target and the sync flag as
            ' "True" or "False".
            rowdata = New String() {"", txtName.Text, txtPathSource.Text, txtPathTarget.Text, CStr(chkDifference.Checked)}
            Opt_OrdnerZuruecksetzen.dgvResetFolder.Rows.Add(rowdata)
        ElseIf Funktion = Msg("Button_Change") Then
            Dim rowindex As Integer
            For rowindex = 0 To Opt_OrdnerZuruecksetzen.dgvResetFolder.Rows.Count - 1
                ' In change mode, every row whose name cell equals ProfilNameCache gets the new
                ' name, and the full new row is left in Globale_Funktionen_Variablen.rowdata.
                If ProfilNameCache = Opt_OrdnerZuruecksetzen.dgvResetFolder.Rows(rowindex).Cells(1).Value.ToString Then
                    Opt_OrdnerZuruecksetzen.dgvResetFolder.Rows(rowindex).Cells(1).Value = txtName.Text
                End If
            Next
            Globale_Funktionen_Variablen.rowdata = New String() {"", txtName.Text, txtPathSource.Text, txtPathTarget.Text, CStr(chkDifference.Checked)}
        End If
        Me.Close()
    End Sub
    Private Sub Ordner_zuruecksetzen_hinzufuegen_Load(sender As Object, e As EventArgs) Handles Me.Load
        btnSave.Text = Funktion
        ' The name before any edit, so that saving a change finds the row under its old name.
        ProfilNameCache = txtName.Text
    End Sub
End Class
