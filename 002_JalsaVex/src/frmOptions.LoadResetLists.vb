' Fills the options form's two reset grids from the session settings. One grid lists database
' reset entries with their SQL and file paths and service names; the other lists folder reset
' entries with source, target and a difference flag. Both methods follow the same order: set
' fonts, create the text columns, insert a delete-button column at position 0, then add one row
' per settings entry whose first value is left empty for that button. The database method also
' refills the add-entry dialog's database list and its SQL Server and Agent service lists from the
' current service instances.
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the database reset grid and the add-entry dialog's combo boxes; the row values
    ''' depend on the column layout built first in this method.
    ''' </summary>
    Public Sub LoadOptionsDatenbankenZuruecksetzen()

        ' Builds one 8-point font and applies it to column headers, cells and row headers, so all
        ' three share the same size.
        Dim cellFont As New Font(Opt_DatenbankenZuruecksetzen.dgvResetDatabases.ColumnHeadersDefaultCellStyle.Font.Size, CType(8, Single))
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.ColumnHeadersDefaultCellStyle.Font = cellFont
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.DefaultCellStyle.Font = cellFont
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.RowHeadersDefaultCellStyle.Font = cellFont
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.AllowUserToResizeColumns = False

        'Datagrid header aufbauen
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.ColumnCount = 8
        ' The top-left corner cell gets its own centered caption in a 20-point font, separate from
        ' the 8-point font used elsewhere.
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.TopLeftHeaderCell.Value = ("Überschrift")
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim headerFont As New Font(Opt_DatenbankenZuruecksetzen.dgvResetDatabases.ColumnHeadersDefaultCellStyle.Font.Size, CType(20, Single))
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.TopLeftHeaderCell.Style.Font = headerFont
        ' The eight text columns are named at indexes 0 to 7 here but end up at 1 to 8 once the
        ' button column is inserted below; all are read-only and sized to their content.
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(0).Name = Beschriftungen.Msg(2605)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(0).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(1).Name = Beschriftungen.Msg(2021)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(1).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(2).Name = Beschriftungen.Msg(2600)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(2).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(3).Name = Beschriftungen.Msg(2606)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(3).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(4).Name = Beschriftungen.Msg(2607)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(4).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(5).Name = Beschriftungen.Msg(2608)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(5).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(6).Name = Beschriftungen.Msg(2602)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(6).ReadOnly = True
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(7).Name = Beschriftungen.Msg(2613)
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns(7).ReadOnly = True
        Dim deleteButtonColumn As New DataGridViewButtonColumn()
        ' Inserting at 0 shifts every named column one place right, so the grid has 9 columns and
        ' each row array below needs 9 values with the button first.
        Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Columns.Insert(0, deleteButtonColumn)
        deleteButtonColumn.HeaderText = ""
        deleteButtonColumn.Text = "Löschen"
        deleteButtonColumn.Name = "DeleteButtonColumn"
        deleteButtonColumn.Width = 30
        ' With UseColumnTextForButtonValue every button shows the column's text, so the empty
        ' first value in each row is never displayed.
        deleteButtonColumn.UseColumnTextForButtonValue = True

        'Zu kopierende daten auflisten
        Dim Row As String() = New String() {"", ""}
        ' One row per reset instance: an empty value for the button, then Name, Database,
        ' SQLDataPath, SQLDataCopyPath, DataPath, DataCopyPath, SQLServerService and
        ' SQLServerAgentService, matching columns 1 to 8 in order.
        For Zähler As Integer = 0 To sessionSettings.DatabaseResetInstances.Count - 1
            Row = New String() {"", sessionSettings.DatabaseResetInstances(Zähler).Name _
                                , sessionSettings.DatabaseResetInstances(Zähler).Database _
                                , sessionSettings.DatabaseResetInstances(Zähler).SQLDataPath _
                                , sessionSettings.DatabaseResetInstances(Zähler).SQLDataCopyPath _
                                , sessionSettings.DatabaseResetInstances(Zähler).DataPath _
                                , sessionSettings.DatabaseResetInstances(Zähler).DataCopyPath _
                                , sessionSettings.DatabaseResetInstances(Zähler).SQLServerService _
                                , sessionSettings.DatabaseResetInstances(Zähler).SQLServerAgentService}
            Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Rows.Add(Row)
        Next

        'Setzen der Comboboxen
        Dim databaseItems As Object = frmDatabasesResetAdd.cboDatabase.Items
        ' The list is rebuilt from scratch on each call, so entries do not pile up when the
        ' options are loaded again.
        databaseItems.Clear()
        databaseItems.Add("")
        ' MSSQLSERVER is offered only when this registry key under Wow6432Node opens; otherwise
        ' nothing is added at this point.
        If My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Microsoft SQL Server\Instance Names\SQL", False) Is Nothing Then
        Else
            databaseItems.Add("MSSQLSERVER")
        End If
        ' The list's positions depend on the registry check: with the key present it reads "",
        ' "MSSQLSERVER", "", "", then the four products, putting "PDM" at index 4; without it
        ' "PDM" is at index 3.
        databaseItems.Add("")
        databaseItems.Add("")
        ' The products the reset (frmProgress.DatenbankZurücksetzen) knows, which the dialog
        ' branches on.
        databaseItems.AddRange({"PDM", "Konfigurationsmanagement", "Artificial Intelligence", "ArchiveServer"})
        ' Both service lists are cleared together and filled in the same loop, so an entry's index
        ' in one matches the same service's entry in the other.
        frmDatabasesResetAdd.cboSQLServerService.Items.Clear()
        frmDatabasesResetAdd.cboSQLServerAgentService.Items.Clear()

        For zahler As Integer = 0 To sessionSettings.ServiceInstances.Count - 1
            ' Names starting with "MSSQL$" or "MSSQLSERVER" are the SQL Server services; the
            ' server list gets the service's display name and the agent list gets its agent
            ' display name.
            If sessionSettings.ServiceInstances(zahler).Name.StartsWith("MSSQL$") OrElse sessionSettings.ServiceInstances(zahler).Name.StartsWith("MSSQLSERVER") Then
                frmDatabasesResetAdd.cboSQLServerService.Items.Add(sessionSettings.ServiceInstances(zahler).Displayname)
                frmDatabasesResetAdd.cboSQLServerAgentService.Items.Add(sessionSettings.ServiceInstances(zahler).DisplaynameAgent)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Prepares the folder reset grid with the same font and header steps as the database grid,
    ''' plus a trailing checkbox column.
    ''' </summary>
    Public Sub LoadOrdnerZuruecksetzen()

        ' Same 8-point font for headers, cells and row headers as in the database grid.
        Dim cellFont As New Font(Opt_OrdnerZuruecksetzen.dgvResetFolder.ColumnHeadersDefaultCellStyle.Font.Size, CType(8, Single))
        Opt_OrdnerZuruecksetzen.dgvResetFolder.ColumnHeadersDefaultCellStyle.Font = cellFont
        Opt_OrdnerZuruecksetzen.dgvResetFolder.DefaultCellStyle.Font = cellFont
        Opt_OrdnerZuruecksetzen.dgvResetFolder.RowHeadersDefaultCellStyle.Font = cellFont
        Opt_OrdnerZuruecksetzen.dgvResetFolder.AllowUserToResizeColumns = False

        'Datagrid header aufbauen
        Opt_OrdnerZuruecksetzen.dgvResetFolder.ColumnCount = 3
        Opt_OrdnerZuruecksetzen.dgvResetFolder.TopLeftHeaderCell.Value = ("Überschrift")
        Opt_OrdnerZuruecksetzen.dgvResetFolder.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim headerFont As New Font(Opt_OrdnerZuruecksetzen.dgvResetFolder.ColumnHeadersDefaultCellStyle.Font.Size, CType(20, Single))
        Opt_OrdnerZuruecksetzen.dgvResetFolder.TopLeftHeaderCell.Style.Font = headerFont

        ' Column 0 sizes to its content, while the two path columns use Fill and share whatever
        ' width is left.
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(0).Name = Beschriftungen.Msg(100074)
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(0).ReadOnly = True
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(1).Name = Beschriftungen.Msg(2021)
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(1).ReadOnly = True
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(2).Name = Beschriftungen.Msg(2600)
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns(2).ReadOnly = True
        Dim deleteButtonColumn As New DataGridViewButtonColumn()
        ' After this insert the three text columns move to indexes 1 to 3 and the button sits at
        ' 0.
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns.Insert(0, deleteButtonColumn)
        deleteButtonColumn.HeaderText = ""
        deleteButtonColumn.Text = "Löschen"
        deleteButtonColumn.Name = "DeleteButtonColumn"
        deleteButtonColumn.Width = 30
        deleteButtonColumn.UseColumnTextForButtonValue = True

        'Column für check Unterschied
        Dim chkUnterschied As New DataGridViewCheckBoxColumn()
        ' Added at the end, the checkbox column becomes index 4, after the button column and the
        ' three text columns.
        Opt_OrdnerZuruecksetzen.dgvResetFolder.Columns.Add(chkUnterschied)
        chkUnterschied.HeaderText = Beschriftungen.Msg(604202)
        chkUnterschied.Name = "checkUnterschied"
        ' Read-only, so the flag can only be shown here and not toggled in the grid.
        chkUnterschied.Width = 60  '0 um nicht anzuzeigen
        chkUnterschied.ReadOnly = True
        chkUnterschied.FalseValue = False

        'Zu kopierende daten auflisten
        Dim Row As String() = New String() {"", ""}

        ' Each row has five values: empty for the button, Name, SourcePath, TargetPath, and
        ' OnlyDifferece, which lands in the checkbox column at index 4.
        For Zähler As Integer = 0 To sessionSettings.FolderResetInstances.Count - 1
            Row = New String() {"", sessionSettings.FolderResetInstances(Zähler).Name _
                                , sessionSettings.FolderResetInstances(Zähler).SourcePath _
                                , sessionSettings.FolderResetInstances(Zähler).TargetPath _
                                , sessionSettings.FolderResetInstances(Zähler).OnlyDifferece}
            Opt_OrdnerZuruecksetzen.dgvResetFolder.Rows.Add(Row)
        Next

    End Sub

End Class
