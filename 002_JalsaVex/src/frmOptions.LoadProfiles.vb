' Builds the grids on the options dialog and migrates the add-in's registry settings. Each grid
' loader styles a DataGridView, adds its button column and fills one row per entry from the
' matching list in sessionSettings. The SWX-Reg-Profile and Profilzuordnung loaders fill rows only
' when their subkey exists under HKLM. OptionsUmbau makes sure MainRegpath exists under HKLM and
' picks a source path. It then does two rounds of registry export, path text replacement in the
' temp .reg file, and re-import. Last, it deletes the old subkey and the uninstall entries.
Imports System.IO

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region "Optionsdialog"

#Region "Stammdaten"

#Region "SWX-Reg-Profile"

    ''' <summary>
    ''' Sets up the registry profile grid. Column order matters: the three text columns created
    ''' first are moved to indices 1 to 3 by the button column inserted at index 0, and the two
    ''' checkbox columns are appended as indices 4 and 5.
    ''' </summary>
    Private Sub LoadOptionsSWXRegprofile()

        Dim neueSchriftart As Font

        ' The same 8-size font object goes to the column headers, the cells and the row headers,
        ' so all three use one text size.
        neueSchriftart = New System.Drawing.Font(Opt_SWX_Regprofile.dgvRegprofile.ColumnHeadersDefaultCellStyle.Font.Size, 8)

        Opt_SWX_Regprofile.dgvRegprofile.ColumnHeadersDefaultCellStyle.Font = neueSchriftart

        'Eigenschaften der gesamten Tabelle/Liste
        Opt_SWX_Regprofile.dgvRegprofile.DefaultCellStyle.Font = neueSchriftart
        Opt_SWX_Regprofile.dgvRegprofile.RowHeadersDefaultCellStyle.Font = neueSchriftart

        Opt_SWX_Regprofile.dgvRegprofile.AllowUserToResizeColumns = False
        ' Setting ColumnCount here creates three plain text columns, which are named and sized by
        ' index before the button column shifts them right.
        Opt_SWX_Regprofile.dgvRegprofile.ColumnCount = 3

        Opt_SWX_Regprofile.dgvRegprofile.Columns(0).Name = msg(742 >> 1)
        Opt_SWX_Regprofile.dgvRegprofile.Columns(0).Width = 110
        Opt_SWX_Regprofile.dgvRegprofile.Columns(0).ReadOnly = True

        Opt_SWX_Regprofile.dgvRegprofile.Columns(1).Name = msg(1388 >> 1)
        Opt_SWX_Regprofile.dgvRegprofile.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_SWX_Regprofile.dgvRegprofile.Columns(1).ReadOnly = True

        Opt_SWX_Regprofile.dgvRegprofile.Columns(2).Name = msg(2123 >> 1)
        Opt_SWX_Regprofile.dgvRegprofile.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Opt_SWX_Regprofile.dgvRegprofile.Columns(2).ReadOnly = True

        Opt_SWX_Regprofile.dgvRegprofile.TopLeftHeaderCell.Value = ""
        Opt_SWX_Regprofile.dgvRegprofile.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim neueSchriftartHeaderfield As Font
        neueSchriftartHeaderfield = New System.Drawing.Font(Opt_SWX_Regprofile.dgvRegprofile.ColumnHeadersDefaultCellStyle.Font.Size, 20)
        ' The top-left header cell alone gets a size-20 font.
        Opt_SWX_Regprofile.dgvRegprofile.TopLeftHeaderCell.Style.Font = neueSchriftartHeaderfield

        'Spalte mit Hinzufüge-Button
        ' Create button column.
        Dim btn_Add As New DataGridViewButtonColumn()
        ' The column is inserted before its properties are set. That still works because btn_Add
        ' refers to the same column object the grid now holds.
        Opt_SWX_Regprofile.dgvRegprofile.Columns.Insert(0, btn_Add)

        ' Initialize basic DataGridView properties.
        btn_Add.HeaderText = ""
        btn_Add.Text = ("+")

        ' Initialize button column's other properties.
        btn_Add.Name = ("ImportGo")
        btn_Add.Width = 30
        ' With UseColumnTextForButtonValue, every button cell shows the column's "+" text. The
        ' empty first value of each row array is therefore never shown.
        btn_Add.UseColumnTextForButtonValue = True
        'Spalte mit Hinzufüge-Button -> Ende

        Dim dgvSpalteExp As New DataGridViewCheckBoxColumn()
        Opt_SWX_Regprofile.dgvRegprofile.Columns.Add(dgvSpalteExp)
        dgvSpalteExp.HeaderText = msg(1935 >> 1 Xor 914)
        dgvSpalteExp.Name = "ColumnExpand"
        dgvSpalteExp.Width = 50
        dgvSpalteExp.ReadOnly = True

        Dim dgvSpalteConc As New DataGridViewCheckBoxColumn()
        Opt_SWX_Regprofile.dgvRegprofile.Columns.Add(dgvSpalteConc)
        dgvSpalteConc.HeaderText = msg(1918 >> 1 << 1 >> 3)
        dgvSpalteConc.Name = "ColumnConCat"
        dgvSpalteConc.Width = 50
        dgvSpalteConc.ReadOnly = True

        Dim Regprofile() As String = {String.Empty, String.Empty}

        ' Rows are filled only when the RegProfile key that Settings reads exists under HKLM.
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfile", False) IsNot Nothing Then
            For Zaehlung = 0 To sessionSettings.RegProfileInstances.Count - 1
                ' Six values map onto the six columns in order: an empty value for the button,
                ' then Name, Version and Path for the text columns, then SWXDelete and Toolbox for
                ' the two checkbox columns. A Path value, for example, lands in column 3, because
                ' the button insert moved the third text column there.
                Regprofile = New String() {String.Empty, sessionSettings.RegProfileInstances(Zaehlung).Name, sessionSettings.RegProfileInstances(Zaehlung).Version, sessionSettings.RegProfileInstances(Zaehlung).Path, sessionSettings.RegProfileInstances(Zaehlung).SWXDelete, sessionSettings.RegProfileInstances(Zaehlung).Toolbox}
                Opt_SWX_Regprofile.dgvRegprofile.Rows.Add(Regprofile)
            Next
        End If
    End Sub

#End Region

#Region "Profilzuordnung"

    ''' <summary>
    ''' Sets up the profile assignment grid the same way, but with two text columns and a "-" button
    ''' column. This gives three columns after the insert at index 0.
    ''' </summary>
    Private Sub LoadOptionsProfilzuordnung()

        Dim neueSchriftart As Font

        neueSchriftart = New System.Drawing.Font(Opt_Profilzuordnung.dgvProfilzuordnung.ColumnHeadersDefaultCellStyle.Font.Size, 8)

        Opt_Profilzuordnung.dgvProfilzuordnung.ColumnHeadersDefaultCellStyle.Font = neueSchriftart

        'Eigenschaften der gesamten Tabelle/Liste
        Opt_Profilzuordnung.dgvProfilzuordnung.DefaultCellStyle.Font = neueSchriftart
        Opt_Profilzuordnung.dgvProfilzuordnung.RowHeadersDefaultCellStyle.Font = neueSchriftart

        Opt_Profilzuordnung.dgvProfilzuordnung.AllowUserToResizeColumns = False
        Opt_Profilzuordnung.dgvProfilzuordnung.ColumnCount = 2

        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(0).Name = msg(1462 >> 1 Xor 702)
        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(0).Width = 250
        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(0).ReadOnly = True

        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(1).Name = msg(711 >> 1 Xor 504)
        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(1).Width = 250
        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(1).ReadOnly = True
        Opt_Profilzuordnung.dgvProfilzuordnung.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Opt_Profilzuordnung.dgvProfilzuordnung.TopLeftHeaderCell.Value = ""
        Opt_Profilzuordnung.dgvProfilzuordnung.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim neueSchriftartHeaderfield As Font
        neueSchriftartHeaderfield = New System.Drawing.Font(Opt_Profilzuordnung.dgvProfilzuordnung.ColumnHeadersDefaultCellStyle.Font.Size, 20)
        Opt_Profilzuordnung.dgvProfilzuordnung.TopLeftHeaderCell.Style.Font = neueSchriftartHeaderfield

        'Spalte mit Hinzufüge-Button
        ' Create button column.
        Dim btn_Add As New DataGridViewButtonColumn()
        Opt_Profilzuordnung.dgvProfilzuordnung.Columns.Insert(0, btn_Add)

        ' Initialize basic DataGridView properties.
        btn_Add.HeaderText = ""
        btn_Add.Text = ("-")

        ' Initialize button column's other properties.
        btn_Add.Name = ("(x86)ImportGo")
        btn_Add.Width = 30
        btn_Add.UseColumnTextForButtonValue = True
        'Spalte mit Hinzufüge-Button -> Ende

        Dim Profilzuordnung() As String = {String.Empty, String.Empty}

        ' Rows come from sessionSettings, not from this key. The key check only decides whether
        ' any rows are shown, and an empty instance list also leaves the grid empty.
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfileAssignment", False) IsNot Nothing Then
            For Zaehlung = 0 To sessionSettings.RegProfileAssignmentInstances.Count - 1
                ' Three values for three columns: an empty value for the button cell, then
                ' Database in column 1 and Profile in column 2.
                Profilzuordnung = New String() {String.Empty, sessionSettings.RegProfileAssignmentInstances(Zaehlung).Database, sessionSettings.RegProfileAssignmentInstances(Zaehlung).Profile}
                Opt_Profilzuordnung.dgvProfilzuordnung.Rows.Add(Profilzuordnung)
            Next
        End If

    End Sub


#End Region

#End Region

#Region "Zusatzprogramme"

    ''' <summary>
    ''' Sets up the additional programs grid. Unlike the other two loaders, it adds the rows before
    ''' the button column and appends that column at the end rather than inserting it at index 0.
    ''' </summary>
    Private Sub LoadOptionsZusatzprogramme()

        Dim neueSchriftart As Font

        neueSchriftart = New System.Drawing.Font(Opt_MaxxDBParameter.dgvMaxxDBParameter.ColumnHeadersDefaultCellStyle.Font.Size, 8)

        Opt_Zusatzprogramme.dgvZusatzprogramme.ColumnHeadersDefaultCellStyle.Font = neueSchriftart

        'Eigenschaften der gesamten Tabelle/Liste
        Opt_Zusatzprogramme.dgvZusatzprogramme.DefaultCellStyle.Font = neueSchriftart
        Opt_Zusatzprogramme.dgvZusatzprogramme.RowHeadersDefaultCellStyle.Font = neueSchriftart

        Opt_Zusatzprogramme.dgvZusatzprogramme.AllowUserToResizeColumns = False
        Opt_Zusatzprogramme.dgvZusatzprogramme.ColumnCount = 2

        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns(0).Name = msg(632 << 1 Xor 745)
        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns(0).Width = 200
        ' Only the name column can be edited in the grid; the path column is read-only.
        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns(0).ReadOnly = False

        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns(1).Name = msg(867 << 6 >> 6 Xor 1536)
        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns(1).ReadOnly = True

        'Grid nach oben verschieben, da erste Zeile verdeckt ist und ich keine Ahnung habe warum
        Opt_Zusatzprogramme.dgvZusatzprogramme.Location = New System.Drawing.Point(3, 40)

        Opt_Zusatzprogramme.dgvZusatzprogramme.TopLeftHeaderCell.Value = ""
        Opt_Zusatzprogramme.dgvZusatzprogramme.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim neueSchriftartHeaderfield As Font
        neueSchriftartHeaderfield = New System.Drawing.Font(Opt_Zusatzprogramme.dgvZusatzprogramme.ColumnHeadersDefaultCellStyle.Font.Size, 20)
        Opt_Zusatzprogramme.dgvZusatzprogramme.TopLeftHeaderCell.Style.Font = neueSchriftartHeaderfield

        Dim Zusatzprogramme() As String = {String.Empty, String.Empty}

        ' No registry check guards this loop, so the rows always reflect
        ' sessionSettings.ProgramInstances. A list with zero entries adds no rows.
        For Zaehlung = 0 To sessionSettings.ProgramInstances.Count - 1
            ' Two values fill columns 0 and 1. The button column does not exist yet when these
            ' rows are added.
            Zusatzprogramme = New String() {sessionSettings.ProgramInstances(Zaehlung).Name, sessionSettings.ProgramInstances(Zaehlung).Path}
            Opt_Zusatzprogramme.dgvZusatzprogramme.Rows.Add(Zusatzprogramme)
        Next

        'Spalte mit Hinzufüge-Button
        ' Create button column.
        Dim btn_Add As New DataGridViewButtonColumn()
        ' Appended after the rows, this becomes column 2. Its cells in the existing rows show "+"
        ' through UseColumnTextForButtonValue.
        Opt_Zusatzprogramme.dgvZusatzprogramme.Columns.Add(btn_Add)

        ' Initialize basic DataGridView properties.
        btn_Add.HeaderText = ""
        btn_Add.Text = ("+")

        ' Initialize button column's other properties.
        btn_Add.Name = ("ButtonRow")
        btn_Add.Width = 25
        btn_Add.UseColumnTextForButtonValue = True
        'Spalte mit Hinzufüge-Button -> Ende

    End Sub

#End Region

    ''' <summary>
    ''' Moves the stored settings. The first round rewrites the chosen source path to RegpathHKLM;
    ''' the second moves the contents of RegpathHKCU under RegpathHKCU &amp; "SWX-Reg-Profile". Each
    ''' round exports to Reg_Temp.reg, replaces the path text, hands the file to frmMain.AddFile
    ''' together with Reg_New.reg, and imports Reg_New.reg.
    ''' </summary>
    Public Sub OptionsUmbau()

        Dim Sichern As String = ""
        Dim AlterPfadHKCU As String
        Dim NeuerPfadHKCU As String
        Dim NeuerPfadHKLM As String
        Dim Pfad_Temp As String
        Dim NeuerPfadHKCUTemp As String
        Dim Regcontent As String

        'Suche nach dem Pfad und erstelle ggf. nicht existente Pfade
        ' Without write access opening the key throws, which ends here as a missing key does.
        Try
            ' Opening with write access checks both that the key exists and that this process may
            ' write to HKLM.
            If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath, True) Is Nothing Then
                My.Computer.Registry.LocalMachine.CreateSubKey(MainRegpath)
            End If
        Catch ex As Exception
            ' Nothing else is attempted after this message, so no export, import or delete runs
            ' without HKLM access.
            MsgBox(msg(84 << 7) & Delimiter & msg(351 Xor 604), MsgBoxStyle.Information)
            Exit Sub
        End Try

        'Suche nach dem Windows Uninstaller
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall", False) IsNot Nothing Then
            ' The three checks run in order, and each match overwrites Sichern. If the HKCU
            ' settings key exists, RegpathHKCU wins even when the HKLM uninstall entry was found.
            ' If the HKLM entry exists without that key, the source is RegpathHKLM.
            Sichern = RegpathHKCU
        End If
        'Suche nach dem Windows Uninstaller -> Ende
        'Suche nach dem Registryinhalt
        If My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall\PDM-Explorer-AddIns_is1", False) IsNot Nothing Then
            Sichern = RegpathHKLM
        End If

        If My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\PDM Explorer Add-Ins Benutzereinstellungen", True) IsNot Nothing Then
            Sichern = RegpathHKCU
        End If

        AlterPfadHKCU = RegpathHKCU
        NeuerPfadHKCU = RegpathHKCU & "SWX-Reg-Profile"
        NeuerPfadHKLM = RegpathHKLM
        Pfad_Temp = windowsTemp & "Reg_Temp.reg"

        NeuerPfadHKCUTemp = windowsTemp & "Reg_New.reg"

        'Exportiere aktuellen Reg-Inhalt nach "C:\Windows\Reg_Temp.reg", ersetze manuell.
        If CheckFile(Pfad_Temp) = True Then
            ' The old file is deleted first, so the CheckFile after RegistryExport only succeeds
            ' when this export actually wrote the file.
            My.Computer.FileSystem.DeleteFile(Pfad_Temp)
        End If
        RegistryExport(Sichern, Pfad_Temp)

        If CheckFile(Pfad_Temp) = True Then
            Using reader = New StreamReader(Pfad_Temp)
                Regcontent = reader.ReadToEnd()
            End Using

            ' Replace is plain text over the whole .reg file. It changes key paths and any value
            ' data that contains the same text.
            Regcontent = Regcontent.Replace(Sichern, NeuerPfadHKLM)

            Using writer = New StreamWriter(Pfad_Temp, False)
                writer.Write(Regcontent)
            End Using
        End If


        'Registrierungseinträge aus "C:\Windows\Reg_Temp.reg" gem. nachfolgender Selektierung sichern.
        frmMain.AddFile(Pfad_Temp, NeuerPfadHKCUTemp)
        ' The import reads Reg_New.reg, the target given to frmMain.AddFile along with the
        ' rewritten export.
        RegistryImport(NeuerPfadHKCUTemp)

        If CheckFile(Pfad_Temp) = True Then
            My.Computer.FileSystem.DeleteFile(Pfad_Temp)
        End If

        If CheckFile(NeuerPfadHKCUTemp) = True Then
            My.Computer.FileSystem.DeleteFile(NeuerPfadHKCUTemp)
        End If

        If CheckFile(Pfad_Temp) = True Then
            My.Computer.FileSystem.DeleteFile(Pfad_Temp)
        End If

        'Exportiere aktuellen Reg-Inhalt nach "C:\Windows\Reg_Temp.reg", ersetze manuell.
        RegistryExport(AlterPfadHKCU, Pfad_Temp)

        If CheckFile(Pfad_Temp) = True Then
            Using reader = New StreamReader(Pfad_Temp)
                Regcontent = reader.ReadToEnd()
            End Using

            ' The new path starts with the old one, but Replace makes a single pass. Each
            ' occurrence gets the suffix only once, with no repeated expansion.
            Regcontent = Regcontent.Replace(AlterPfadHKCU, NeuerPfadHKCU)

            Using writer = New StreamWriter(Pfad_Temp, False)
                writer.Write(Regcontent)
            End Using
        End If


        'Registrierungseinträge aus "C:\Windows\Reg_Temp.reg" gem. nachfolgender Selektierung sichern.
        frmMain.AddFile(Pfad_Temp, NeuerPfadHKCUTemp)
        ' Both temp files are removed after this import so that the next run starts without
        ' leftovers in windowsTemp.
        RegistryImport(NeuerPfadHKCUTemp)

        If CheckFile(Pfad_Temp) = True Then
            My.Computer.FileSystem.DeleteFile(Pfad_Temp)
        End If

        If CheckFile(NeuerPfadHKCUTemp) = True Then
            My.Computer.FileSystem.DeleteFile(NeuerPfadHKCUTemp)
        End If

        'Lösche ursprüngliche, vorhandene Registrierungseinträge
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\SWX-Reg-Profile", True) IsNot Nothing Then
            Try
                My.Computer.Registry.LocalMachine.DeleteSubKeyTree(MainRegpath & "\SWX-Reg-Profile")
            Catch ex As Exception

            End Try
        End If

        If My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall\PDM-Explorer-AddIns_is1", False) IsNot Nothing Then

            Try
                My.Computer.Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Uninstall\PDM-Explorer-AddIns_is1")
            Catch ex As Exception

            End Try
        End If

        ' The uninstall entry is removed under HKCU as well as HKLM, because either hive may hold
        ' it.
        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall\PDM-Explorer-AddIns_is1", False) IsNot Nothing Then
            Try
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Uninstall\PDM-Explorer-AddIns_is1")
            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region

End Class
