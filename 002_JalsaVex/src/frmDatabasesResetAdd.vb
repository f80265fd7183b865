''' <summary>
''' Collects one database-reset entry: a database kind, a name, the SQL Server data folder and its
''' copy template, the application data folder and its copy template, and the SQL Server service and
''' agent service. Choosing a kind in cboDatabase relabels the fields, enables or disables them, and
''' fills cboName. For PDM and ArchiveServer the names come from registry subkeys; for Artificial
''' Intelligence they come from .mdf files in the SQL data folder. Choosing a service fills the SQL
''' data folder and the agent service from sessionSettings.ServiceInstances. Save checks every field
''' in a fixed order, checks folders and files or offers to create folders, then adds a grid row or,
''' in edit mode, renames the matching row and fills rowdata. Load caches the starting name in
''' ProfilNameCache and copies Funktion to the save button, and Funktion decides which path Save
''' takes.
''' </summary>
Public Class frmDatabasesResetAdd
    Private Sub B_SELPATH_Daten_Click(sender As Object, e As EventArgs) Handles B_SELPATH_Daten.Click
        ' Each browse button passes its own text box to SelectFolder. The copy-template handler
        ' below reads its box right after the call, so the chosen folder is expected to arrive in
        ' the box.
        SelectFolder(txtDataPath)
    End Sub
    Private Sub B_SELPATH_Daten_Kopiervorlage_Click(sender As Object, e As EventArgs) Handles B_SELPATH_Daten_Kopiervorlage.Click
        SelectFolder(txtDataSourcePath)
    End Sub
    Private Sub B_SELPATH_SQLServerData_Click(sender As Object, e As EventArgs) Handles B_SELPATH_SQLServerData.Click
        SelectFolder(txtSQLServerDataPath)
    End Sub

    Private Sub B_SELPATH_SQLServerData_Kopiervorlage_Click(sender As Object, e As EventArgs) Handles B_SELPATH_SQLServerData_Kopiervorlage.Click
        SelectFolder(txtSQLServerDataSourcePath)
        ' In a VB string comparison an empty box counts as equal to Nothing, so an empty selection
        ' skips the derivation below.
        If txtSQLServerDataSourcePath.Text <> Nothing Then
            ' The fields hold folders, as the save and the reset take them. When the chosen folder
            ' does not already contain the instance name, ignoring case, it stays the SQL copy
            ' template (the save looks for <name>.bak in it) and its subfolder named after the
            ' instance becomes the data copy template: folder X with name DB1 gives X and X\DB1.
            ' An empty name is contained in every path, so nothing is appended.
            If Not txtSQLServerDataSourcePath.Text.ToLower.Contains(cboName.Text.ToLower) Then
                txtDataSourcePath.Text = txtSQLServerDataSourcePath.Text & "\" & cboName.Text
            End If
        End If

    End Sub
    Private Sub cb_Datenbank_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDatabase.SelectedIndexChanged
        ' Switching the kind clears the name list and the data path first, so values from the
        ' previous kind do not stay behind. The branches below refill them where they can.
        cboName.Items.Clear()
        txtDataPath.Text = Nothing
        ' Only four kinds are handled. Any other text leaves the labels and enabled states as they
        ' were, with the name list and data path already cleared.
        If cboDatabase.Text = "PDM" Then
            lblDataPath.Text = Beschriftungen.Msg("L_BACKUPFILE_KOPIERVORLAGE")
            lblDataSourcePath.Text = Beschriftungen.Msg("L_BACKUPTEXT_KOPIERVORLAGE")
            lblName.Text = Beschriftungen.Msg("L_DATABASENAME")
            cboName.Enabled = True
            txtDataPath.Enabled = True
            txtDataSourcePath.Enabled = True
            txtSQLServerDataPath.Enabled = False
            txtSQLServerDataSourcePath.Enabled = True
            cboName.DropDownStyle = ComboBoxStyle.DropDownList
            ' PDM names are the subkeys of Ruecksicherungsdatei under a key named after this
            ' computer in the current user's hive. OpenSubKey returns Nothing when the key is
            ' missing, which leaves the list empty.
            Dim rkey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Calvonix\" & My.Computer.Name & "\Ruecksicherungsdatei")
            ' Errors while reading the subkeys are swallowed, so the list keeps whatever names
            ' were added before the failure.
            Try
                If Not rkey Is Nothing Then
                    For Each subKeyName As String In rkey.GetSubKeyNames
                        cboName.Items.Add(subKeyName)
                    Next
                End If
            Catch ex As Exception

            End Try
        ElseIf cboDatabase.Text = "Konfigurationsmanagement" Then
            lblDataPath.Text = Beschriftungen.Msg("L_PFAD_KOPIERVORLAGE")
            lblDataSourcePath.Text = Beschriftungen.Msg("L_PFAD_BACKUPDATEI")
            lblName.Text = Beschriftungen.Msg("L_BACKUPFILE_KOPIERVORLAGE")
            cboName.Enabled = True
            txtDataPath.Enabled = True
            txtDataSourcePath.Enabled = True
            txtSQLServerDataPath.Enabled = False
            txtSQLServerDataSourcePath.Enabled = True
            txtDataPath.Text = Nothing
            txtDataSourcePath.Text = Nothing
            ' Konfigurationsmanagement lets the user type a name, so the list style is DropDown and the
            ' database text is prefilled.
            cboName.DropDownStyle = ComboBoxStyle.DropDown
            cboName.Text = cboDatabase.Text
            ' Registry.GetValue returns the given default, Nothing, when the key or value is
            ' absent, so either path string can be Nothing here.
            Dim PfadData As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Calvonix\CalvonixFlow Recovery", "CalvonixFlow Recovery", Nothing)
            Dim PfadSetup As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Calvonix\Split-Ordner", "Split-Ordner", Nothing)
            ' Without a recovery path the data path stays empty.
            If PfadData <> Nothing Then
                ' The recovery folder name inside the stored path is swapped for the split folder
                ' name: C:\A\CalvonixFlow Recovery with split folder S gives C:\A\S. If the split
                ' folder value is missing, Replace gets Nothing as the replacement and removes the
                ' name instead.
                txtDataPath.Text = PfadData.Replace("CalvonixFlow Recovery", PfadSetup)
            End If
        ElseIf cboDatabase.Text = "ArchiveServer" Then
            lblDataPath.Text = Beschriftungen.Msg("L_DATAFILE_KOPIERVORLAGE")
            lblDataSourcePath.Text = Beschriftungen.Msg("L_JOBJETTEXT_KOPIERVORLAGE")
            lblName.Text = Beschriftungen.Msg("L_DATABASENAME")
            cboName.Enabled = True
            txtDataPath.Enabled = True
            txtDataSourcePath.Enabled = True
            txtSQLServerDataPath.Enabled = False
            txtSQLServerDataSourcePath.Enabled = True
            cboName.DropDownStyle = ComboBoxStyle.DropDownList

            ' ArchiveServer names are the instance subkeys under the local machine hive. A missing
            ' key gives an empty list and read errors are swallowed, as for PDM.
            Dim rkey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\JobJet Software\JobJet Server 4.0\Instances")
            Try
                If Not rkey Is Nothing Then
                    For Each subKeyName As String In rkey.GetSubKeyNames
                        cboName.Items.Add(subKeyName)
                    Next
                End If
            Catch ex As Exception

            End Try

        ElseIf cboDatabase.Text = "Artificial Intelligence" Then
            lblDataPath.Text = Beschriftungen.Msg("L_DATAFILE_KOPIERVORLAGE")
            lblDataSourcePath.Text = Beschriftungen.Msg("L_TEXTFILE_KOPIERVORLAGE")
            lblName.Text = Beschriftungen.Msg("L_INSTANCE_NAME")
            cboName.DropDownStyle = ComboBoxStyle.DropDownList
            cboName.Text = cboDatabase.Text
            ' The name box stays disabled until getCTitems runs, which enables it again and lists
            ' the database files.
            cboName.Enabled = False
            txtDataPath.Enabled = True
            txtDataSourcePath.Enabled = True
            txtSQLServerDataPath.Enabled = False
            txtSQLServerDataSourcePath.Enabled = True
            ' The .mdf files are listed only once a service is chosen, because the service choice
            ' fills the SQL data folder that getCTitems reads. Without a service, the service
            ' handler lists them later.
            If cboSQLServerService.Text <> "" Then
                getCTitems()
            End If
        End If
    End Sub

    Private Sub cb_SQLServerDienst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSQLServerService.SelectedIndexChanged
        ' This is a linear search by display name. The first match fills the SQL data folder and
        ' the agent service; no match leaves both fields unchanged.
        For i As Integer = 0 To sessionSettings.ServiceInstances.Count - 1
            If cboSQLServerService.Text = sessionSettings.ServiceInstances(i).Displayname Then
                txtSQLServerDataPath.Text = sessionSettings.ServiceInstances(i).SQLDataPath
                cboSQLServerAgentService.Text = sessionSettings.ServiceInstances(i).DisplaynameAgent
                ' For Artificial Intelligence the name list depends on the SQL data folder just
                ' filled in, so it is rebuilt here.
                If cboDatabase.Text = "Artificial Intelligence" Then
                    getCTitems()
                End If
                ' Returning at the first match means duplicate display names resolve to the
                ' earlier instance.
                Return
            End If
        Next
    End Sub

    Private Function GetSQLData(instanzname As String)
        ' Reads the DefaultData value from the MSSQLServer key of the named instance, with Nothing
        ' as the default when it is absent.
        Return CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft SQL Server\" & instanzname & "\MSSQLServer", "DefaultData", Nothing))
    End Function

    Private Function GetSQLDataSetup(instanzname As String)
        ' The backslash is appended after the lookup, so a missing SQLDataRoot still yields a lone
        ' backslash: root D:\SQL gives D:\SQL\.
        Return CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft SQL Server\" & instanzname & "\Setup", "SQLDataRoot", Nothing) & "\")
    End Function

    Private Sub cb_Name_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboName.SelectedIndexChanged
        ' For PDM the data path is the default value of the Ruecksicherungsdatei key joined with
        ' the chosen name, so D:\Backup with DB1 gives D:\Backup\DB1. Every other kind clears the
        ' data path.
        If cboDatabase.Text = "PDM" Then
            txtDataPath.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Calvonix\Ruecksicherungsdatei", "", Nothing) & "\" & cboName.Text
        Else
            txtDataPath.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds cboName for Artificial Intelligence from the .mdf files found in the folder in
    ''' txtSQLServerDataPath.
    ''' </summary>
    Private Sub getCTitems()
        ' Because of the Return at the end, the body runs once when there is at least one service
        ' instance and not at all when the list is empty.
        For i As Integer = 0 To sessionSettings.ServiceInstances.Count - 1
            If cboDatabase.Text = "Artificial Intelligence" Then
                cboName.Enabled = True
                cboName.Items.Clear()
                Try
                    ' An empty or missing folder path throws here or in GetFiles. The catch then
                    ' leaves the list empty but enabled.
                    Dim di As New IO.DirectoryInfo(txtSQLServerDataPath.Text)
                    For Each aFile As IO.FileInfo In di.GetFiles("*.mdf")
                        ' Array.Contains compares names exactly, including case: master.mdf is
                        ' skipped, MASTER.mdf is listed.
                        If Not {"L_DATABASENAME", "master", "tempdb", "MSDB"}.Contains(IO.Path.GetFileNameWithoutExtension(aFile.Name)) Then
                            ' Removing the extension text leaves the database name, so Sales.mdf
                            ' gives Sales.
                            cboName.Items.Add(aFile.Name.Replace(aFile.Extension, ""))
                        End If
                    Next
                Catch Ex As Exception

                End Try
            End If
            Return
        Next
    End Sub
    Private Sub B_CANCEL_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Restores the add caption, which Load copies to the save button the next time the dialog
        ' is opened.
        Funktion = Beschriftungen.Msg("L_ADD")
        Me.Close()
    End Sub

    Private Sub B_SAVE_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Fields are checked in screen order. The first CheckField that does not return True ends
        ' the save with nothing changed.
        If CheckField(cboDatabase, lblDatabase) = True Then
            If CheckField(cboName, lblName) = True Then
                If CheckField(txtSQLServerDataPath, lblSQLServerDataPath) = True Then
                    If CheckField(txtSQLServerDataSourcePath, lblSQLServerDataSourcePath) = True Then
                        If CheckField(cboSQLServerService, lblSQLServerService) = True Then
                            If CheckField(cboSQLServerAgentService, lblSQLServerAgentService) = True Then
                                If CheckField(txtDataPath, lblDataPath) = True Then
                                    If CheckField(txtDataSourcePath, lblDataSourcePath) = True Then
                                        ' The SQL data folder must exist and, depending on the
                                        ' kind, must hold the expected file. Any failure shows a
                                        ' message, focuses that box and aborts the save.
                                        If CheckFolder(txtSQLServerDataPath.Text) = False Then
                                            MsgBox(Beschriftungen.Msg("M_FOLDER_NOT_EXISTS"), vbCritical, lblSQLServerDataPath.Text)
                                            txtSQLServerDataPath.Focus()
                                            Exit Sub
                                        Else
                                            If cboDatabase.Text <> "Konfigurationsmanagement" Then
                                                If cboDatabase.Text = "PDM" Then
                                                    ' For PDM the file name comes from the default
                                                    ' value of the instance key named after cboName,
                                                    ' giving <data folder>\<value>.mdf.
                                                    Dim Name As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL\" & cboName.Text, "", Nothing)
                                                    If CheckFile(txtSQLServerDataPath.Text & "\" & Name & ".mdf") = False Then
                                                        MsgBox(Beschriftungen.Msg("M_FILE_NOT_EXISTS"), vbCritical, lblSQLServerDataPath.Text)
                                                        txtSQLServerDataPath.Focus()
                                                        Exit Sub
                                                    End If
                                                ElseIf cboDatabase.Text = "ArchiveServer" Then
                                                    ' For ArchiveServer "data.mdf" is appended straight after
                                                    ' the registry value, so a value of "JJ" gives
                                                    ' "JJdata.mdf".
                                                    Dim Name As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JobJet Software\JobJet Server 4.0\Instances\" & cboName.Text, "", Nothing)
                                                    If CheckFile(txtSQLServerDataPath.Text & "\" & Name & "data.mdf") = False Then
                                                        MsgBox(Beschriftungen.Msg("M_FILE_NOT_EXISTS"), vbCritical, lblSQLServerDataPath.Text)
                                                        txtSQLServerDataPath.Focus()
                                                        Exit Sub
                                                    End If
                                                Else
                                                    ' Artificial Intelligence and any other kind expect
                                                    ' <folder>\<name>.mdf, the same name form that
                                                    ' getCTitems lists.
                                                    If CheckFile(txtSQLServerDataPath.Text & "\" & cboName.Text & ".mdf") = False Then
                                                        MsgBox(Beschriftungen.Msg("M_FILE_NOT_EXISTS"), vbCritical, lblSQLServerDataPath.Text)
                                                        txtSQLServerDataPath.Focus()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Else
                                                ' Konfigurationsmanagement has no .mdf. Instead, root.aspx must
                                                ' be present in the folder.
                                                If CheckFile(txtSQLServerDataPath.Text & "\root.aspx") = False Then
                                                    MsgBox(Beschriftungen.Msg("M_FILE_NOT_EXISTS"), vbCritical, lblSQLServerDataPath.Text)
                                                    txtSQLServerDataPath.Focus()
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                        ' A missing SQL copy-template folder can be created on
                                        ' request. An existing one is checked for the file that
                                        ' fits its kind instead.
                                        If CheckFolder(txtSQLServerDataSourcePath.Text) = False Then
                                            If MsgBox(Beschriftungen.Msg("M_FOLDER_SRC_NOT_EXISTS") & vbNewLine & Beschriftungen.Msg("M_FOLDER_NOT_EXISTS_CREATE"), vbYesNo, lblSQLServerDataSourcePath.Text) = vbNo Then
                                                txtSQLServerDataSourcePath.Focus()
                                                Exit Sub
                                            Else
                                                CreateFolder(txtSQLServerDataSourcePath.Text)
                                            End If
                                        Else
                                            If cboDatabase.Text <> "Konfigurationsmanagement" Then
                                                ' For database kinds the template must hold
                                                ' <name>.bak. Answering Yes only calls CreateFolder
                                                ' on this folder and then continues.
                                                If CheckFile(txtSQLServerDataSourcePath.Text & "\" & cboName.Text & ".bak") = False Then
                                                    If MsgBox(Beschriftungen.Msg("M_FILE_SRC_NOT_EXISTS") & vbNewLine & Beschriftungen.Msg("M_FILE_NOT_EXISTS_CREATE"), vbYesNo, lblSQLServerDataSourcePath.Text) = vbNo Then
                                                        txtSQLServerDataPath.Focus()
                                                        Exit Sub
                                                    Else
                                                        CreateFolder(txtSQLServerDataSourcePath.Text)
                                                    End If
                                                End If
                                            Else
                                                ' Konfigurationsmanagement expects root.aspx in the
                                                ' template folder, the same file it needs in the SQL
                                                ' data folder.
                                                If CheckFile(txtSQLServerDataSourcePath.Text & "\root.aspx") = False Then
                                                    If MsgBox(Beschriftungen.Msg("M_FILE_NOT_EXISTS") & vbNewLine & Beschriftungen.Msg("M_FILE_NOT_EXISTS_CREATE"), vbYesNo, lblSQLServerDataSourcePath.Text) = vbNo Then
                                                        txtSQLServerDataPath.Focus()
                                                        Exit Sub
                                                    Else
                                                        CreateFolder(txtSQLServerDataSourcePath.Text)
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' The data folder must exist and, unlike the copy
                                        ' templates, is never offered for creation.
                                        If CheckFolder(txtDataPath.Text) = False Then
                                            MsgBox(Beschriftungen.Msg("M_FILE_NOT_EXISTS"), vbCritical, lblDataPath.Text)
                                            txtDataPath.Focus()
                                            Exit Sub
                                        End If
                                        ' The data copy template is the last path checked. A
                                        ' missing one can be created before anything is saved.
                                        If CheckFolder(txtDataSourcePath.Text) = False Then
                                            If MsgBox(Beschriftungen.Msg("M_FOLDER_SRC_NOT_EXISTS") & vbNewLine & Beschriftungen.Msg("M_FOLDER_NOT_EXISTS_CREATE"), vbYesNo, lblDataSourcePath.Text) = vbNo Then
                                                txtDataSourcePath.Focus()
                                                Exit Sub
                                            Else
                                                CreateFolder(txtDataSourcePath.Text)
                                            End If
                                        End If
                                        ' Funktion, compared with the localized captions, picks
                                        ' the add or the edit path. Any other value saves nothing,
                                        ' but the dialog still closes.
                                        If Funktion = Beschriftungen.Msg("L_ADD") Then

                                            ' In add mode the name must not match any entry in
                                            ' sessionSettings.DatabaseResetInstances. A match
                                            ' keeps the dialog open with the name focused.
                                            For i As Integer = 0 To sessionSettings.DatabaseResetInstances.Count - 1
                                                If cboName.Text = sessionSettings.DatabaseResetInstances(i).Name Then
                                                    MsgBox("""" & cboName.Text & """ " & Beschriftungen.Msg("M_PROFILFILENAME_ALREADY_EXISTS"), vbExclamation)
                                                    cboName.Focus()
                                                    Exit Sub
                                                End If
                                            Next

                                            ' The new grid row has nine cells: an empty first
                                            ' cell, then name, kind, SQL data folder, SQL
                                            ' template, data folder, data template, service and
                                            ' agent service.
                                            Dim newrow() As String = {"", cboName.Text, cboDatabase.Text, txtSQLServerDataPath.Text, txtSQLServerDataSourcePath.Text, txtDataPath.Text, txtDataSourcePath.Text, cboSQLServerService.Text, cboSQLServerAgentService.Text}
                                            Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Rows.Add(newrow)

                                        ElseIf Funktion = Beschriftungen.Msg("L_EDIT") Then
                                            For i As Integer = 0 To Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Rows.Count - 1
                                                ' Edit finds rows by comparing cell 1 with the name
                                                ' cached at load, so renaming works even after
                                                ' cboName was changed. Every matching row gets the
                                                ' new name.
                                                If ProfilNameCache = Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Rows(i).Cells(1).Value.ToString Then
                                                    Opt_DatenbankenZuruecksetzen.dgvResetDatabases.Rows(i).Cells(1).Value = cboName.Text
                                                End If
                                            Next
                                            ' The other values are not written to the grid here.
                                            ' All nine are handed over through rowdata, in the
                                            ' same order as a new row.
                                            rowdata = {"", cboName.Text, cboDatabase.Text, txtSQLServerDataPath.Text, txtSQLServerDataSourcePath.Text, txtDataPath.Text, txtDataSourcePath.Text, cboSQLServerService.Text, cboSQLServerAgentService.Text}
                                        End If
                                        ' Close runs only after a successful add or edit, or when
                                        ' Funktion matches neither caption.
                                        Me.Close()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Datenbanken_zuruecksetzen_hinzufuegen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Keeps the name shown at load time, which the edit path uses to find the grid row to
        ' rename.
        ProfilNameCache = cboName.Text
        ' The save button shows Funktion, so its caption reflects the add or edit mode the dialog
        ' was opened in.
        btnSave.Text = Funktion
    End Sub
End Class
