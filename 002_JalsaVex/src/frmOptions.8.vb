Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the Regprofile key from the grid. The old tree is deleted first so rows removed
    ''' from the grid leave no stale values: with 5 stored rows and 3 in the grid, Product4 and
    ''' Product5 would otherwise remain. The writable open in that check throws if access is denied,
    ''' and nothing here catches it.
    ''' </summary>
    Private Sub SaveOptionsSWX_Regprofile()

        'SWX REGPROFILE

        'Altes Regprofile löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "Regprofile", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "Regprofile")

        'DgvSWX_regprofile
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.RowCount - 1

            ' Value names count from 1, so grid row 0 becomes Product1. Column 0 is not saved.
            ' Every cell in columns 1 to 5 must hold a value, since ToString is called on it
            ' directly.
            SetRegHKLM("Regprofile\", "Product" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(1, zeile).Value.ToString)
            SetRegHKLM("Regprofile\", "Version" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(2, zeile).Value.ToString)
            SetRegHKLM("Regprofile\", "ServicePack" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(3, zeile).Value.ToString)
            SetRegHKLM("Regprofile\", "Vault" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(4, zeile).Value.ToString)
            SetRegHKLM("Regprofile\", "VaultServer" & zeile + 1, Globale_Funktionen_Variablen.Opt_SWX_Regprofile.dgvRegprofile.Item(5, zeile).Value.ToString)

        Next

    End Sub

    Private Sub SaveOptionsDatenbankenZuruecksetzen()

        'DBReset

        'Altes Regprofile löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "DBReset", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "DBReset")

        ' Same rebuild as the Regprofile key: the tree is deleted, then DB1_ onwards is written
        ' from grid columns 1 to 8.
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.RowCount - 1

            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_Bezeichnung", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(1, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_Product", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(2, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_Version", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(3, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_Servicepack", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(4, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_Vault", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(5, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_VaultServer", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(6, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_StartFolder", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(7, zeile).Value.ToString)
            SetRegHKLM("DBReset\", "DB" & zeile + 1 & "_StartFile", Globale_Funktionen_Variablen.Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Item(8, zeile).Value.ToString)

        Next

    End Sub

    Private Sub SaveOptionsOrdnerZuruecksetzen()

        'ORDNERRESET

        'Altes Regprofile löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "ORDNERRESET", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "ORDNERRESET")

        ' Row 0 writes Ordner1_Product to Ordner1_OrdnerName from columns 1 to 4.
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.RowCount - 1

            SetRegHKLM("ORDNERRESET\", "Ordner" & zeile + 1 & "_Product", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(1, zeile).Value.ToString)
            SetRegHKLM("ORDNERRESET\", "Ordner" & zeile + 1 & "_Version", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(2, zeile).Value.ToString)
            SetRegHKLM("ORDNERRESET\", "Ordner" & zeile + 1 & "_Servicepack", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(3, zeile).Value.ToString)
            SetRegHKLM("ORDNERRESET\", "Ordner" & zeile + 1 & "_OrdnerName", Globale_Funktionen_Variablen.Opt_OrdnerZuruecksetzen.dgvResetFolder.Item(4, zeile).Value.ToString)

        Next

    End Sub

    Private Sub SaveOptionsZusatzanwendungZuordnung()

        'ZUORDNUNGEN
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "ZUORDNUNGEN", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "ZUORDNUNGEN")

        ' Each row writes one server value plus one value per entry of AddInList.
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_Zusatzanwendungen.dgvZusatzanwendungen.RowCount - 1

            SetRegHKLM("ZUORDNUNGEN\", "Zuordnung" & zeile + 1 & "_Server", Globale_Funktionen_Variablen.Opt_Zusatzanwendungen.dgvZusatzanwendungen.Item(1, zeile).Value.ToString)

            'Additional
            For Each spalte As String In AddInList

                ' The grid needs a column named "col" plus each AddInList entry, e.g. "colX" for
                ' entry "X". A missing column makes Item throw.
                SetRegHKLM("ZUORDNUNGEN\", "Zuordnung" & zeile + 1 & "_" & spalte, Globale_Funktionen_Variablen.Opt_Zusatzanwendungen.dgvZusatzanwendungen.Item("col" & spalte, zeile).Value.ToString)

            Next

        Next

    End Sub

    ''' <summary>
    ''' Unlike the other save methods, the key is not deleted first. Values whose controls no longer
    ''' exist remain, and controls sharing a Tag overwrite each other.
    ''' </summary>
    Private Sub SaveOptionsZusatzanwendungenVerwalten()

        For Each ctrl In Globale_Funktionen_Variablen.Opt_Addins.FLP_Zusatzanwendungen_Controls.Controls

            ' Tag becomes the value name and Text the data. Both are read late-bound.
            SetRegHKLM("ZUSATZANWENDUNGEN", ctrl.Tag, ctrl.Text)

        Next

    End Sub

    ''' <summary>
    ''' Column 0 goes to Bez1, Bez2 and so on, column 1 to Pfad1, Pfad2 and so on. The two passes
    ''' store the same values as a single pass would.
    ''' </summary>
    Private Sub SaveOptions_Zusatzprogramme()

        'ZUSATZPROGRAMME

        'Altes Regprofile löschen
        If My.Computer.Registry.LocalMachine.OpenSubKey(Globale_Funktionen_Variablen.MainRegpath & "ZUSATZPROGRAMME", True) IsNot Nothing Then My.Computer.Registry.LocalMachine.DeleteSubKeyTree(Globale_Funktionen_Variablen.MainRegpath & "ZUSATZPROGRAMME")

        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.RowCount - 1

            SetRegHKLM("ZUSATZPROGRAMME", "Bez" & zeile + 1, Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.Item(0, zeile).Value.ToString)

        Next
        For zeile As Integer = 0 To Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.RowCount - 1

            SetRegHKLM("ZUSATZPROGRAMME", "Pfad" & zeile + 1, Globale_Funktionen_Variablen.Opt_Zusatzprogramme.dgvZusatzprogramme.Item(1, zeile).Value.ToString)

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


End Class
