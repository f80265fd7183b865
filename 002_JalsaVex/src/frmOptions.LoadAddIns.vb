' Builds the add-in and database pages of the options form from sessionSettings and the registry.
' LoadZusatzanwendungenZuordnung lays out the assignment grid with a button column, a user column
' and one checkbox column per installed add-in. For each such add-in it also places a matching
' checkbox in frmSWXAddInsAssignmentAdd's panel and records the name in AddInList, then adds one
' row per numbered "Database" registry value. The Checkbox_erstellen helpers extend the same three
' structures in step, while LoadZusatzanwendungenVerwalten and LoadOptionsMaxxDBParameter fill the
' management panel and the database grid. Row cells are found through AddInList by the "chb"
' prefix, so the columns and the list must be filled first.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid, the dialog's checkbox panel and AddInList are all built together here, so every
    ''' add-in column has one matching checkbox and one list entry.
    ''' </summary>
    Public Sub LoadZusatzanwendungenZuordnung()
        ' One 8-point font is shared by the column headers, the cells and the row headers, so all
        ' grid text is the same size.
        Dim dateFont As Drawing.Font = New Drawing.Font(CStr(Opt_Zusatzanwendungen.dgvZusatzanwendungen.ColumnHeadersDefaultCellStyle.Font.Size), 8)
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.ColumnHeadersDefaultCellStyle.Font = dateFont
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.DefaultCellStyle.Font = dateFont
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.RowHeadersDefaultCellStyle.Font = dateFont
        ' Column widths are fixed in code (30 for the button, 120 per add-in), so user resizing is
        ' turned off.
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.AllowUserToResizeColumns = False
        '---------------------------------------------------------------------------------------------------------
        '-----Datagridview
        '---------------------------------------------------------------------------------------------------------
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.ColumnCount = 1
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.TopLeftHeaderCell.Value = "Users"
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Only the top-left "Users" header gets the larger 20-point font, which sets it apart from
        ' the column headers.
        Dim dateFont_Bigger As Drawing.Font = New Drawing.Font(CStr(Opt_Zusatzanwendungen.dgvZusatzanwendungen.ColumnHeadersDefaultCellStyle.Font.Size), 20)
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.TopLeftHeaderCell.Style.Font = dateFont_Bigger
        ''---------------------------------------------------------------------------------------------------------
        ' '-----Benutzer
        ' '---------------------------------------------------------------------------------------------------------
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns(0).Name = CStr(Msg("Benutzer"))
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns(0).ReadOnly = True

        '---------------------------------------------------------------------------------------------------------
        '-----Buttons
        '---------------------------------------------------------------------------------------------------------
        Dim buttonBereich As New DataGridViewButtonColumn()
        ' Inserting at index 0 pushes the user column to index 1, which is why rows address it by
        ' name and not by position. With UseColumnTextForButtonValue, every row's button shows
        ' ">".
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns.Insert(0, buttonBereich)
        buttonBereich.HeaderText = ""
        buttonBereich.Text = ">"
        buttonBereich.Name = "btnBereich"
        buttonBereich.Width = 30
        buttonBereich.UseColumnTextForButtonValue = True

        '---------------------------------------------------------------------------------------------------------
        '-----Zusatzanwendungen anzeigen
        '---------------------------------------------------------------------------------------------------------
        frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.Clear()
        Dim itemPosition As New Dictionary(Of String, Integer)

        ' The add dialog's panel and AddInList are both reset before the loop, so they hold only
        ' what this pass creates.
        AddInList.Clear()


        ' Only installed add-ins get a column and a checkbox. For an add-in with Name "Pdf", the
        ' column and the checkbox are both named "chbPdf" and both show its Title.
        For n = 0 To sessionSettings.AddInInstances.Count - 1
            If (sessionSettings.AddInInstances(n).Installed) Then
                Dim ColumnPosition = New DataGridViewCheckBoxColumn()
                Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns.Add(ColumnPosition)
                ColumnPosition.HeaderText = sessionSettings.AddInInstances(n).Title
                ColumnPosition.Name = "chb" & sessionSettings.AddInInstances(n).Name
                ColumnPosition.Width = 120
                ' The checkbox cells only display the stored assignment; they cannot be toggled in
                ' the grid.
                ColumnPosition.ReadOnly = True

                ' This checkbox copies the column's name and header, so a checkbox in the add
                ' dialog can be matched to its grid column by Name.
                Dim _cb As New CheckBox

                With _cb
                    .FlatAppearance.BorderSize = 0
                    .FlatStyle = FlatStyle.Standard
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.MiddleCenter
                    .AutoSize = True
                    .BackColor = Color.Transparent
                    .BackgroundImageLayout = ImageLayout.Stretch
                    .Name = ColumnPosition.Name
                    .Margin = New Padding(0, 0, 3, 3)
                    .Text = ColumnPosition.HeaderText
                End With

                ' AddInList keeps the add-in Name, not the Title, in column order. Row filling
                ' uses it to build both the cell name "chb<Name>" and the registry value name
                ' "Active<i>::<Name>".
                AddInList.Add(sessionSettings.AddInInstances(n).Name)
                frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.Add(_cb)
            End If
        Next

        ''---------------------------------------------------------------------------------------------------------
        ' '-----Anzahl Mitglieder
        ' '---------------------------------------------------------------------------------------------------------
        Dim mykey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInAssignment")
        Dim userCount As Integer = 0
        ' The loop runs only when the AddInAssignment key exists; otherwise the grid keeps its
        ' columns and gets no rows.
        If Not My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInAssignment", False) Is Nothing Then
            Dim valueNames() As String
            valueNames = mykey.GetValueNames()
            Dim valueName As String
            ' This counts every value whose name contains "Database". The loop below then reads
            ' indices 1 through userCount.
            For Each valueName In valueNames
                ''--- Anzahl Nutzer ermitteln
                If valueName.Contains("Database") Then
                    userCount = userCount + 1
                End If
            Next
            ' One row is appended per counted user. With three "Database" values, the rows read
            ' Database1, Database2 and Database3 in that order, so the numbering must run without
            ' gaps from 1.
            For i = 0 To (userCount) - 1
                Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows.Add()
                ' The row just added is taken as the last row of the grid, and its cells are
                ' filled by column name.
                Dim rows As DataGridViewRow = Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows(Opt_Zusatzanwendungen.dgvZusatzanwendungen.Rows.Count - 1)
                ' Values are numbered from 1, as the saver writes them and Settings reads them. For
                ' example, i = 0 reads "Database1", and its add-in flags are "Active1::<Name>".
                Dim user As String = ChangeEnvVar(CStr(My.Computer.Registry.GetValue(RegpathHKLM & "\AddInAssignment", "Database" & CStr(i + 1), Nothing)))
                ' Every backslash is replaced by the Msg("Benutzer") label, and only if there is
                ' none, every slash by the Msg("Gruppe") label. A stored "\name" is shown as
                ' "<Benutzer>: name", and a value with neither separator is shown unchanged.
                If user.Contains("\") Then
                    user = Replace(user, "\", Msg("Benutzer") & ": ")
                Else
                    If user.Contains("/") Then
                        user = Replace(user, "/", Msg("Gruppe") & ": ")
                    End If
                End If

                ' The cell is found by the same Msg("Benutzer") string used to name the column, so
                ' the two lookups must give the same text.
                rows.Cells(CStr(Msg("Benutzer"))).Value = user
                For Each itm In AddInList
                    Try
                        ' A missing "Active" value reads as False, so the box stays unchecked. Any
                        ' exception for one add-in leaves that cell as it is, and the loop goes on
                        ' with the next add-in.
                        rows.Cells("chb" & itm).Value = My.Computer.Registry.GetValue(RegpathHKLM & "\AddInAssignment", "Active" & CStr(i + 1) & "::" & itm, False)
                    Catch ex As Exception

                    End Try
                Next
            Next
        End If

    End Sub


    ''' <summary>
    ''' Adds one checkbox per installed add-in to the management panel, named "chb" plus the add-in
    ''' Name and labelled with its Title. The panel is not cleared first, so each call appends a new
    ''' set.
    ''' </summary>
    Public Sub LoadZusatzanwendungenVerwalten()
        '---------------------------------------------------------------------------------------------------------
        '-----Zusatzanwendungen anzeigen
        '---------------------------------------------------------------------------------------------------------
        For n = 0 To sessionSettings.AddInInstances.Count - 1
            If (sessionSettings.AddInInstances(n).Installed) Then
                Dim _cb As New CheckBox

                With _cb
                    .FlatAppearance.BorderSize = 0
                    .FlatStyle = FlatStyle.Standard
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.MiddleCenter
                    .AutoSize = True
                    .BackColor = Color.Transparent
                    .BackgroundImageLayout = ImageLayout.Stretch
                    .Name = "chb" & sessionSettings.AddInInstances(n).Name
                    .Margin = New Padding(0, 0, 3, 3)
                    .Text = sessionSettings.AddInInstances(n).Title
                End With
                Opt_Addins.FLP_Zusatzanwendungen_Controls.Controls.Add(_cb)
                ' A box is checked only when the add-in's Manage flag is set; all others keep the
                ' default unchecked state.
                If (sessionSettings.AddInInstances(n).Manage) Then
                    _cb.Checked = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one add-in column, a matching dialog checkbox and an AddInList entry. The header text
    ''' is the default value of the CLSID key for ClassID, while the column name and the list entry
    ''' come from Beschreibung.
    ''' </summary>
    Private Sub Checkbox_erstellen_Inst(ByVal Beschreibung As String, ClassID As String)
        '------------------------------------------------------------------------------------------------------
        '-----Checkbox für Zuordnung Zusatzanwendungen erstellen
        '------------------------------------------------------------------------------------------------------
        Dim ColumnPosition = New DataGridViewCheckBoxColumn()
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns.Add(ColumnPosition)
        ' The empty value name reads the key's default value; the checkbox below copies this text
        ' as its label.
        ColumnPosition.HeaderText = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CLASSES\CLSID\" & ClassID, "", Nothing))
        ColumnPosition.Name = "chb" & Beschreibung
        ColumnPosition.Width = 120
        ColumnPosition.ReadOnly = True

        Dim _cb As New CheckBox

        With _cb
            .FlatAppearance.BorderSize = 0
            .FlatStyle = FlatStyle.Standard
            .ForeColor = Color.Black
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .BackColor = Color.Transparent
            .BackgroundImageLayout = ImageLayout.Stretch
            .Name = ColumnPosition.Name
            .Margin = New Padding(0, 0, 3, 3)
            .Text = ColumnPosition.HeaderText
        End With
        AddInList.Add(Beschreibung)
        frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.Add(_cb)
    End Sub
    ''' <summary>
    ''' Same as the ClassID variant, except that header, column name and list entry all come from
    ''' Beschreibung.
    ''' </summary>
    Private Sub Checkbox_erstellen_App(ByVal Beschreibung As String)
        '------------------------------------------------------------------------------------------------------
        '-----Checkbox für Zuordnung Zusatzanwendungen erstellen
        '------------------------------------------------------------------------------------------------------
        Dim ColumnPosition = New DataGridViewCheckBoxColumn()
        Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns.Add(ColumnPosition)
        ColumnPosition.HeaderText = Beschreibung
        ColumnPosition.Name = "chb" & Beschreibung
        ColumnPosition.Width = 120
        ColumnPosition.ReadOnly = True

        Dim _cb As New CheckBox

        With _cb
            .FlatAppearance.BorderSize = 0
            .FlatStyle = FlatStyle.Standard
            .ForeColor = Color.Black
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .BackColor = Color.Transparent
            .BackgroundImageLayout = ImageLayout.Stretch
            .Name = ColumnPosition.Name
            .Margin = New Padding(0, 0, 3, 3)
            .Text = ColumnPosition.HeaderText
        End With
        AddInList.Add(Beschreibung)
        frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.Add(_cb)
    End Sub

    ''' <summary>
    ''' Adds a column only when the registry flag "___" plus Jahr under SWX\AddIns is true and
    ''' CreateAddinCheckbox returns a checkbox. The column name and the AddInList entry come from
    ''' that checkbox's Text, not from Beschreibung.
    ''' </summary>
    Private Sub Checkbox_erstellen_Inst_Jahr(ByVal Beschreibung As String, Jahr As String)
        '------------------------------------------------------------------------------------------------------
        '-----Checkbox für Zuordnung Zusatzanwendungen erstellen
        '------------------------------------------------------------------------------------------------------
        Dim _cb As New CheckBox

        ' If the value or the key is absent, the default False or Nothing converts to False, so
        ' nothing is added.
        If (My.Computer.Registry.GetValue(RegpathHKLM & "\SWX\AddIns", "___" & Jahr, False)) Then


            ' The checkbox made above is replaced by the one CreateAddinCheckbox returns, and that
            ' one goes into the panel.
            _cb = CreateAddinCheckbox(Beschreibung, Jahr)
            If IsNothing(_cb) = False Then
                Dim ColumnPosition = New DataGridViewCheckBoxColumn()
                Opt_Zusatzanwendungen.dgvZusatzanwendungen.Columns.Add(ColumnPosition)
                ColumnPosition.HeaderText = _cb.Text
                ColumnPosition.Name = "chb" & _cb.Text
                ColumnPosition.Width = 120
                ColumnPosition.ReadOnly = True
                AddInList.Add(_cb.Text)
                frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.Add(_cb)
            End If
        End If
    End Sub

#Region "Options"
    ''' <summary>
    ''' Lays out the database grid with seven data columns plus a leading button column, then adds
    ''' one row per database instance in sessionSettings.
    ''' </summary>
    Public Sub LoadOptionsMaxxDBParameter()
        '---------------------------------------------------------------------------------------------------------
        '-----Formatierung der Dataagridview
        '---------------------------------------------------------------------------------------------------------
        Dim dateFont As Drawing.Font = New Drawing.Font(CStr(Opt_MaxxDBParameter.dgvMaxxDBParameter.ColumnHeadersDefaultCellStyle.Font.Size), 8)
        Opt_MaxxDBParameter.dgvMaxxDBParameter.ColumnHeadersDefaultCellStyle.Font = dateFont
        Opt_MaxxDBParameter.dgvMaxxDBParameter.DefaultCellStyle.Font = dateFont
        Opt_MaxxDBParameter.dgvMaxxDBParameter.RowHeadersDefaultCellStyle.Font = dateFont
        Opt_MaxxDBParameter.dgvMaxxDBParameter.AllowUserToResizeColumns = False

        '---------------------------------------------------------------------------------------------------------
        '-----Datagridview
        '---------------------------------------------------------------------------------------------------------
        Opt_MaxxDBParameter.dgvMaxxDBParameter.ColumnCount = 7

        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(0).Name = CStr(Msg("Name"))
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(0).Width = 110
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(0).ReadOnly = True
        ' AutoSizeMode AllCells sizes the column to its content, which overrides the width of 110
        ' set just before.
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(1).Name = CStr(Msg("Pfad"))
        ' The path column fills whatever width the other columns leave over.
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(1).ReadOnly = True

        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(2).Name = CStr(Msg("Datenbank"))
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(2).Width = 110
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(2).ReadOnly = True

        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(3).Name = CStr(Msg("Typ"))
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(3).Width = 80
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(3).ReadOnly = True

        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(4).Name = CStr(Msg("SQL User:"))
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(4).Width = 65
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(4).ReadOnly = True

        ' The password stays in the row for editing and saving, but is not shown in the list.
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(5).Name = CStr(Msg("SQL Pass:"))
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(5).Width = 65
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(5).ReadOnly = True
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(5).Visible = False

        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(6).Name = CStr(Msg("Lizenziert"))
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(6).Width = 110
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns(6).ReadOnly = True
        ' The top-left header shows a large "+" in the same style as the assignment grid's "Users"
        ' header.
        Opt_MaxxDBParameter.dgvMaxxDBParameter.TopLeftHeaderCell.Value = "+"
        Opt_MaxxDBParameter.dgvMaxxDBParameter.TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim dateFont_Bigger As Drawing.Font = New Drawing.Font(CStr(Opt_MaxxDBParameter.dgvMaxxDBParameter.ColumnHeadersDefaultCellStyle.Font.Size), 20)
        Opt_MaxxDBParameter.dgvMaxxDBParameter.TopLeftHeaderCell.Style.Font = dateFont_Bigger

        '---------------------------------------------------------------------------------------------------------
        '-----Buttons
        '---------------------------------------------------------------------------------------------------------
        Dim buttonBereich As New DataGridViewButtonColumn()
        ' Inserting the button column at index 0 shifts the seven data columns to indices 1 to 7.
        ' Every row's button shows "-".
        Opt_MaxxDBParameter.dgvMaxxDBParameter.Columns.Insert(0, buttonBereich)

        buttonBereich.HeaderText = ""
        buttonBereich.Text = "-"
        buttonBereich.Name = "btnBereich"
        buttonBereich.Width = 30
        buttonBereich.UseColumnTextForButtonValue = True

        '---------------------------------------------------------------------------------------------------------
        '-----Datenbank Parameter eintragen
        '---------------------------------------------------------------------------------------------------------

        Dim Rowdata As String() = {"", ""}
        ' Each array has eight entries to match the eight columns. The leading "" belongs to the
        ' button column, and then come Name, Path, Odbc under the database header, Dbtype,
        ' SqlUser, SqlPass in the hidden column, and Licstring.
        For n = 0 To sessionSettings.maxxDBInstances.Count - 1
            Rowdata = {"", sessionSettings.maxxDBInstances.Item(n).Name, sessionSettings.maxxDBInstances.Item(n).Path, sessionSettings.maxxDBInstances.Item(n).Odbc, sessionSettings.maxxDBInstances.Item(n).Dbtype, sessionSettings.maxxDBInstances.Item(n).SqlUser, sessionSettings.maxxDBInstances.Item(n).SqlPass, sessionSettings.maxxDBInstances.Item(n).Licstring}
            Opt_MaxxDBParameter.dgvMaxxDBParameter.Rows.Add(Rowdata)
        Next

    End Sub

#End Region
End Class
