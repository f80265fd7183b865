Public Class frmMaxxDBAdd
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Private Sub B_CANCEL_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Overwriting Funktion makes it match neither the add nor the edit caption.
        Funktion = Beschriftungen.Msg("490")
        Close()
    End Sub

    Private Sub B_SAVE_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim row As String()
        ' AndAlso stops at the first failing field; the licence string is optional.
        If Funktionen.CheckField(txtName, lblName) AndAlso Funktionen.CheckField(txtPath, lblPath) AndAlso Funktionen.CheckField(cboOdbc, lblOdbc) AndAlso Funktionen.CheckField(cboDbtype, lblDbtype) AndAlso Funktionen.CheckField(cboSQLUser, lblSQLUser) AndAlso Funktionen.CheckField(cboSQLPass, lblSQLPass) Then

            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "\Tasks")
            ' Add or edit mode is chosen by comparing Funktion with the localised captions; if
            ' neither matches, the dialog closes without storing anything.
            If Funktion = Beschriftungen.Msg("odbcdbs") Then 'Name darf bei der Neuanlage noch nicht existieren (Check und Fehleranzeige)

                For I As Integer = 0 To sessionSettings.maxxDBInstances.Count - 1
                    If txtName.Text = sessionSettings.maxxDBInstances(I).Name Then
                        MsgBox("236" & txtName.Text & "255" & Beschriftungen.Msg("36"), MsgBoxStyle.Exclamation)
                        txtName.Focus()
                        Exit Sub
                    End If
                Next
                ' The first column stays empty, and the order must match the grid's columns.
                row = New String() {"", txtName.Text, txtPath.Text, cboOdbc.Text, cboDbtype.Text, cboSQLUser.Text, cboSQLPass.Text, txtLicstring.Text}
                Opt_MaxxDBParameter.dgvMaxxDBParameter.Rows.Add(row)

            ElseIf Funktion = Beschriftungen.Msg("odbcdbm") Then 'Anpassung einer bestehenden Datenbank-Instanz

                ' Assignment rows name an instance as the add-in assignment's database list does:
                ' "MaxxDB - <name>".
                For I As Integer = 0 To Opt_Profilzuordnung.dgvProfilzuordnung.Rows.Count - 1
                    If "MaxxDB - " & ProfilNameCache = Opt_Profilzuordnung.dgvProfilzuordnung.Rows(I).Cells(1).Value.ToString Then
                        Opt_Profilzuordnung.dgvProfilzuordnung.Rows(I).Cells(1).Value = "MaxxDB - " & txtName.Text
                    End If
                Next

                For I As Integer = 0 To Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows.Count - 1
                    If "MaxxDB - " & ProfilNameCache = Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows(I).Cells(1).Value.ToString Then
                        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows(I).Cells(1).Value = "MaxxDB - " & txtName.Text
                    End If
                Next

                ' In edit mode the grid row itself is not changed here; the new values are only
                ' placed in rowdata.
                rowdata = New String() {"", txtName.Text, txtPath.Text, cboOdbc.Text, cboDbtype.Text, cboSQLUser.Text, cboSQLPass.Text, txtLicstring.Text}

            End If
            Close()
        End If
    End Sub

    Private Sub B_Select_PFAD_Click(sender As Object, e As EventArgs) Handles btnPath.Click
        Funktionen.SelectFolder(txtPath)
    End Sub


    Private Sub MaxxDBInstanzhinzufuegen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Captures the name before any edit, so that on save rows still pointing at the old
        ' "MaxxDB - " name can be renamed.
        ProfilNameCache = txtName.Text

        btnSave.Text = Funktion

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI")
        Dim regliste As New List(Of String)
        regliste.Clear()
        ' Without any ODBC data source the key is missing and the list stays empty.
        If regKey IsNot Nothing Then
            For Each KEY In regKey.GetSubKeyNames() 'odbc auslesen und auflisten
                regliste.Add(KEY)
            Next
        End If

        cboOdbc.Items.Clear()
        For Each Konfiguration In regliste
            ' This subkey lists the DSN names and is not a data source itself.
            If Konfiguration <> "ODBC Data Sources" Then
                cboOdbc.Items.Add(Konfiguration)
            End If
        Next

    End Sub

End Class
