Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the RegProfile key from the grid. The old tree is deleted first so rows removed
    ''' from the grid leave no stale values: with 5 stored rows and 3 in the grid, Name4 and
    ''' Name5 would otherwise remain. The writable open in that check throws if access is denied,
    ''' and nothing here catches it.
    ''' </summary>
    Private Sub SaveOptionsSWX_Regprofile()

        'SWX REGPROFILE

        'Altes Regprofile löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "\RegProfile", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "\RegProfile")

        'DgvSWX_regprofile
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.RowCount - 1

            ' Value names count from 1, so grid row 0 becomes Name1. Column 0 is not saved.
            ' Every cell in columns 1 to 5 must hold a value, since ToString is called on it
            ' directly.
            SetRegHKLM("RegProfile\", "Name" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(1, zeile).Value.ToString)
            SetRegHKLM("RegProfile\", "Version" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(2, zeile).Value.ToString)
            SetRegHKLM("RegProfile\", "Path" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(3, zeile).Value.ToString)
            SetRegHKLM("RegProfile\", "SWXDelete" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(4, zeile).Value.ToString)
            SetRegHKLM("RegProfile\", "Toolbox" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(5, zeile).Value.ToString)

        Next

    End Sub

    Private Sub SaveOptionsDatenbankenZuruecksetzen()

        'DBReset

        'Alte Einträge löschen
        ' Only the values (<field><N>Maxx) go; the PDM and LOM subkeys that the reset reads
        ' (Reg.Reg_PDM_SET, Reg.Reg_LOM_SET) stay.
        WerteLoeschen(Globale_Funktionen_Variablen.MainRegpath & "\DatabaseReset", "Maxx")

        ' Written from grid columns 1 to 8, in the loader's order, as "<field><N>Maxx" from N = 1,
        ' the names Settings reads.
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.RowCount - 1

            SetRegHKLM("DatabaseReset\", "Name" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(1, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "Database" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(2, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "SQLDataPath" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(3, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "SQLDataCopyPath" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(4, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "DataPath" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(5, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "DataCopyPath" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(6, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "SQLServerService" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(7, zeile).Value.ToString)
            SetRegHKLM("DatabaseReset\", "SQLServerAgentService" & zeile + 1 & "Maxx", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(8, zeile).Value.ToString)

        Next

    End Sub

    Private Sub SaveOptionsOrdnerZuruecksetzen()

        'FolderReset

        'Alte Einträge löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "\FolderReset", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "\FolderReset")

        ' Row 0 writes Destination1FolderReset (name), Name1FolderReset (source), Target1FolderReset
        ' and OnlyDifference1FolderReset from columns 1 to 4, the mapping Settings reads.
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.RowCount - 1

            SetRegHKLM("FolderReset\", "Destination" & zeile + 1 & "FolderReset", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(1, zeile).Value.ToString)
            SetRegHKLM("FolderReset\", "Name" & zeile + 1 & "FolderReset", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(2, zeile).Value.ToString)
            SetRegHKLM("FolderReset\", "Target" & zeile + 1 & "FolderReset", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(3, zeile).Value.ToString)
            SetRegHKLM("FolderReset\", "OnlyDifference" & zeile + 1 & "FolderReset", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(4, zeile).Value.ToString)

        Next

    End Sub

    Private Sub SaveOptionsZusatzanwendungZuordnung()

        'AddInAssignment
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "\AddInAssignment", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "\AddInAssignment")

        ' Each row writes Database<N> plus one Active<N>::<add-in> value per entry of AddInList,
        ' the names Settings reads.
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_Zusatzanwendungen.dgvZusatzanwendungen.RowCount - 1

            SetRegHKLM("AddInAssignment\", "Database" & zeile + 1, Globale_Funktionen_Variablen.Opt_Zusatzanwendungen.dgvZusatzanwendungen.Item(1, zeile).Value.ToString)

            'Additional
            For Each spalte As String In AddInList

                ' The grid needs a column named "chb" plus each AddInList entry, e.g. "chbX" for
                ' entry "X", as the loader names them. A missing column makes Item throw.
                SetRegHKLM("AddInAssignment\", "Active" & zeile + 1 & "::" & spalte, Globale_Funktionen_Variablen.Opt_Zusatzanwendungen.dgvZusatzanwendungen.Item("chb" & spalte, zeile).Value.ToString)

            Next

        Next

    End Sub

    ''' <summary>
    ''' Unlike the other save methods, the key is not deleted first. Values whose controls no longer
    ''' exist remain, and controls sharing a title overwrite each other.
    ''' </summary>
    Private Sub SaveOptionsZusatzanwendungenVerwalten()

        For Each ctrl In Globale_Funktionen_Variablen.Opt_Addins.FLP_Zusatzanwendungen_Controls.Controls

            ' The text (the add-in's title) becomes the value name and the check state the data,
            ' as Settings looks up the Manage flag. Both are read late-bound.
            SetRegHKLM("AddInsManage", ctrl.Text, ctrl.Checked)

        Next

    End Sub

    ''' <summary>
    ''' Column 0 goes to Name1, Name2 and so on, column 1 to Path1, Path2 and so on. The two passes
    ''' store the same values as a single pass would.
    ''' </summary>
    Private Sub SaveOptions_Zusatzprogramme()

        'Programs (LannotoRegPath.Programmfelder)

        'Alte Einträge löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & LannotoRegPath.Programmfelder, True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & LannotoRegPath.Programmfelder)

        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.RowCount - 1

            SetRegHKLM("Programs", "Name" & zeile + 1, Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.Item(0, zeile).Value.ToString)

        Next
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.RowCount - 1

            SetRegHKLM("Programs", "Path" & zeile + 1, Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.Item(1, zeile).Value.ToString)

        Next

    End Sub
    ''' <summary>
    ''' Registry.SetValue creates missing keys along the path. A failure only shows a message, so
    ''' the calling loop goes on and a denied save shows one message per value.
    ''' </summary>
    Public Sub SetRegHKLM(ByVal Key As String, ByVal SubKey As String, ByVal Value As String)

        Try
            ' Key is appended after a backslash, and callers pass it both with and without a
            ' trailing one.
            My.Computer.Registry.SetValue(Globale_Funktionen_Variablen.RegpathHKLM & "\" & Key, SubKey, Value)
        Catch ex As Exception
            MsgBox(Msg("16") & vbNewLine & vbNewLine & Msg("17"), MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Checks write access to the main key. Without it, the settings pages and the save button are
    ''' disabled.
    ''' </summary>
    Private Sub Rechte_pruefen()

        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath, False) Is Nothing Then

            'Test auf Erstellberechtigung
            Try
                ' Creating the key is the permission test. On success the key stays created.
                My.Computer.Registry.LocalMachine.CreateSubKey(Globale_Funktionen_Variablen.MainRegpath)
            Catch ex As Exception

                Globale_Funktionen_Variablen.Opt_Allgemein.Enabled = False
                Globale_Funktionen_Variablen.Opt_Datenbanken.Enabled = False
                Globale_Funktionen_Variablen.Opt_MaxxDBParameter.Enabled = False
                Globale_Funktionen_Variablen.Opt_Profilzuordnung.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Regprofile.Enabled = False
                Globale_Funktionen_Variablen.Opt_Zusatzprogramme.Enabled = False
                Globale_Funktionen_Variablen.Opt_Versionen.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver1.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver2.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver3.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver4.Enabled = False
                btnSave.Enabled = False

                MsgBox(Msg("16") & vbNewLine & vbNewLine & Msg("17"), MsgBoxStyle.Information)

            End Try

        Else

            'Test auf SpeicherBerechtigung
            Try
                ' Opening writable throws when write access is denied. The returned key itself is
                ' not used.
                My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath, True)
            Catch ex As Exception

                Globale_Funktionen_Variablen.Opt_Allgemein.Enabled = False
                Globale_Funktionen_Variablen.Opt_Datenbanken.Enabled = False
                Globale_Funktionen_Variablen.Opt_MaxxDBParameter.Enabled = False
                Globale_Funktionen_Variablen.Opt_Profilzuordnung.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Regprofile.Enabled = False
                Globale_Funktionen_Variablen.Opt_Zusatzprogramme.Enabled = False
                Globale_Funktionen_Variablen.Opt_Versionen.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver1.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver2.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver3.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver4.Enabled = False
                btnSave.Enabled = False

                MsgBox(Msg("16") & vbNewLine & vbNewLine & Msg("17"), MsgBoxStyle.Information)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Removes the values of a list whose names end with Endung from the HKLM key Schluessel
    ''' (without hive), leaving its other values and subkeys. A missing key is left alone.
    ''' </summary>
    Private Sub WerteLoeschen(ByVal Schluessel As String, ByVal Endung As String)
        Using Regkey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(Schluessel, True)
            If Regkey Is Nothing Then Exit Sub
            For Each Wertname As String In Regkey.GetValueNames
                If Wertname.EndsWith(Endung) Then Regkey.DeleteValue(Wertname)
            Next
        End Using
    End Sub

End Class
