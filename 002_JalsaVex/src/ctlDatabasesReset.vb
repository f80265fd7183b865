' Manages a grid of database reset entries: row edits go through the frmDatabasesResetAdd dialog,
' and rows can be reordered by drag and drop or deleted from a context menu. A click on the grid's
' top-left corner opens the dialog empty in new mode. The button in column 0 fills the dialog from
' that row's cells in edit mode, then writes rowdata back into the row unless Funktion reports a
' cancel. MouseDown stores mdindex and mdrect, MouseMove reads them to start a drag, and DragDrop
' moves the row at mdindex. DatabaseResetSettings and FolderResetSettings are plain field holders
' for a database entry and a folder entry.
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports JalsaVex.Base.Shared.Helpers

Public Class ctlDatabasesReset

#Region "Member-Variables"
    ''' <summary>
    ''' Drag threshold box centred on the last press. It stays Rectangle.Empty when the press hit no
    ''' row, and then MouseMove never starts a drag.
    ''' </summary>
    Private mdrect As Rectangle
    ''' <summary>
    ''' Row index under the last press, or -1. MouseMove drags this row and DragDrop removes it, so
    ''' both rely on MouseDown having run first.
    ''' </summary>
    Private mdindex As Integer
#End Region

#Region "DGV_Spezial"
    ''' <summary>
    ''' Sends a corner click down the same new-entry path as the header corner cell by passing the
    ''' (-1, -1) indices.
    ''' </summary>
    Private Sub DGV_DatenbankenZuruecksetzen_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvResetDatabases.MouseClick
        If CornerClickWithoutCellClick(dgvResetDatabases, e) Then DGV_DatenbankenZuruecksetzen_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    Private Sub DGV_DatenbankenZuruecksetzen_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResetDatabases.CellClick

        ' Column and row -1 together mean the top-left header cell.
        If e.ColumnIndex = -1 AndAlso e.RowIndex = -1 Then

            Funktion = Beschriftungen.Msg("Neu")

            ' Every field is cleared so that nothing from an earlier use of the dialog shows up in
            ' a new entry.
            frmDatabasesResetAdd.cboName.Text = Nothing
            frmDatabasesResetAdd.cboDatabase.Text = Nothing
            frmDatabasesResetAdd.cboSQLServerService.Text = Nothing
            frmDatabasesResetAdd.cboSQLServerAgentService.Text = Nothing
            frmDatabasesResetAdd.txtSQLServerDataPath.Text = Nothing
            frmDatabasesResetAdd.txtSQLServerDataSourcePath.Text = Nothing
            frmDatabasesResetAdd.txtDataPath.Text = Nothing
            frmDatabasesResetAdd.txtDataSourcePath.Text = Nothing

            ' For a new entry the four path boxes start out disabled.
            frmDatabasesResetAdd.txtDataPath.Enabled = False
            frmDatabasesResetAdd.txtDataSourcePath.Enabled = False
            frmDatabasesResetAdd.txtSQLServerDataPath.Enabled = False
            frmDatabasesResetAdd.txtSQLServerDataSourcePath.Enabled = False

            frmDatabasesResetAdd.ShowDialog()

        ElseIf e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 AndAlso TypeOf dgvResetDatabases.CurrentCell Is DataGridViewButtonCell Then

            ' Edit mode opens only from the button of column 0.
            Funktion = Beschriftungen.Msg("Bearbeiten")

            ' Cell offsets from column 0 are fixed: 1 name, 2 database, 3 and 4 the SQL Server
            ' paths, 5 and 6 the data paths, 7 the server service, 8 the agent service.
            frmDatabasesResetAdd.cboDatabase.Text =
                dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 2).Value

            frmDatabasesResetAdd.cboName.Text =
                dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Value

            ' A stored service matches an instance by Name or Displayname. The combo shows the
            ' Displayname, or DisplaynameAgent for the agent. With no match, the combo stays
            ' empty.
            frmDatabasesResetAdd.cboSQLServerService.Text = Nothing
            frmDatabasesResetAdd.cboSQLServerAgentService.Text = Nothing
            ' Each instance is checked against both stored services, so if several instances
            ' match, the last match sets the combo. For example, if cell 7 holds instance 2's
            ' Name, the server combo gets instance 2's Displayname.
            For Dienste = 0 To sessionSettings.ServiceInstances.Count - 1

                If dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 7).Value =
                    sessionSettings.ServiceInstances.Item(Dienste).Name Or
                    dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 7).Value =
                    sessionSettings.ServiceInstances.Item(Dienste).Displayname Then

                    frmDatabasesResetAdd.cboSQLServerService.Text =
                        sessionSettings.ServiceInstances.Item(Dienste).Displayname
                End If

                If dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 8).Value =
                    sessionSettings.ServiceInstances.Item(Dienste).Name Or
                    dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 8).Value =
                    sessionSettings.ServiceInstances.Item(Dienste).Displayname Then

                    frmDatabasesResetAdd.cboSQLServerAgentService.Text =
                        sessionSettings.ServiceInstances.Item(Dienste).DisplaynameAgent
                End If
            Next

            frmDatabasesResetAdd.txtSQLServerDataPath.Text =
                dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 3).Value

            frmDatabasesResetAdd.txtSQLServerDataSourcePath.Text =
                dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 4).Value

            frmDatabasesResetAdd.txtDataPath.Text =
                dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 5).Value

            frmDatabasesResetAdd.txtDataSourcePath.Text =
                dgvResetDatabases.Rows(e.RowIndex).Cells(e.ColumnIndex + 6).Value

            frmDatabasesResetAdd.ShowDialog()

            ' The row is overwritten from rowdata only when Funktion no longer holds the cancelled
            ' label after the dialog closes.
            If Funktion <> Beschriftungen.Msg("Abgebrochen") Then
                dgvResetDatabases.Rows(e.RowIndex).SetValues(rowdata)
            End If

        End If
    End Sub

    Private Sub DGV_DatenbankenZuruecksetzen_DragEnter(sender As Object, e As DragEventArgs) Handles dgvResetDatabases.DragEnter
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_DatenbankenZuruecksetzen_MouseMove(sender As Object, e As MouseEventArgs) Handles dgvResetDatabases.MouseMove
        ' With a drag size of 4 by 4 and a press at (100, 50), the box spans x 98 to 101 and y 48
        ' to 51. Moving to (103, 50) leaves the box and starts the drag.
        If ((e.Button And MouseButtons.Left) <> 0) AndAlso mdrect <> Rectangle.Empty _
     AndAlso Not (mdrect.Contains(e.X, e.Y)) Then
            Dim dgr As DataGridViewRow = dgvResetDatabases.Rows(mdindex)
            dgvResetDatabases.DoDragDrop(dgr, DragDropEffects.Move)
        End If
    End Sub

    Private Sub DGV_DatenbankenZuruecksetzen_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvResetDatabases.MouseDown
        mdindex = dgvResetDatabases.HitTest(e.X, e.Y).RowIndex
        If Not (mdindex = -1) Then
            Dim dragsize As Size = SystemInformation.DragSize
            ' Half the drag size is subtracted from each coordinate, so the press point sits in
            ' the middle of the box.
            mdrect = New Rectangle(New Point(e.X - (dragsize.Width / 2),
                                                e.Y - (dragsize.Height / 2)),
                                   dragsize)
        Else
            mdrect = Rectangle.Empty
        End If
    End Sub

    Private Sub DGV_DatenbankenZuruecksetzen_DragDrop(sender As Object, e As DragEventArgs) Handles dgvResetDatabases.DragDrop
        ' The drop point comes in screen coordinates, and HitTest needs client coordinates.
        Dim clientpoint As Point = dgvResetDatabases.PointToClient(New Point(e.X, e.Y))
        Dim rindex As Integer = dgvResetDatabases.HitTest(clientpoint.X, clientpoint.Y).RowIndex

        If (e.Effect = DragDropEffects.Move) Then
            Dim dgr As DataGridViewRow = CType(e.Data.GetData(GetType(DataGridViewRow)),
                                DataGridViewRow)

            ' A drop that lands on no row changes nothing. The row is removed before it is
            ' inserted, because a row cannot belong to the grid twice. The target index is then
            ' taken after the removal. With rows A B C D E, dragging B onto D gives A C D B E,
            ' while dragging D onto B gives A D B C E.
            If Not (rindex = -1) Then

                dgvResetDatabases.Rows.RemoveAt(mdindex)
                dgvResetDatabases.Rows.Insert(rindex, dgr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click selects the row and makes its column 1 cell current, so the menu's delete item
    ''' acts on that row.
    ''' </summary>
    Private Sub DGV_MaxxDBParameter_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvResetDatabases.CellMouseUp
        If e.RowIndex >= 0 AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
            Me.dgvResetDatabases.Rows(e.RowIndex).Selected = True

            Me.dgvResetDatabases.CurrentCell = Me.dgvResetDatabases.Rows(e.RowIndex).Cells(1)

            Me.ContextMenuStrip1.Show(dgvResetDatabases, e.Location)
            Me.ContextMenuStrip1.Show(Cursor.Position)
        End If
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        dgvResetDatabases.Rows.Remove(dgvResetDatabases.CurrentRow)
    End Sub
#End Region

End Class

''' <summary>
''' One database reset entry: a name, the database, two pairs of paths and the names of the server
''' and agent services.
''' </summary>
Public Class DatabaseResetSettings

    Public Name As String
    Public Database As String
    Public SQLDataPath As String
    Public SQLDataCopyPath As String
    Public DataPath As String
    Public DataCopyPath As String
    Public SQLServerService As String
    Public SQLServerAgentService As String

End Class

''' <summary>
''' One folder entry with a source path, a target path and the OnlyDifferece flag.
''' </summary>
Public Class FolderResetSettings

    Public Name As String
    Public SourcePath As String
    Public TargetPath As String
    Public OnlyDifferece As Boolean

End Class
