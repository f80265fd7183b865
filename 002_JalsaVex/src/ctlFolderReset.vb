''' <summary>
''' Keeps a grid of folder reset entries, each with a name, a source path, a target path and a
''' difference flag. Clicking the grid's top-left corner opens the shared edit dialog with blank
''' fields, and clicking a row's button cell opens it filled from that row, then writes the result
''' back into the row. Mouse down records the row under the pointer and a drag box around it. Mouse
''' move starts dragging that row once the pointer leaves the box, and the drop handler moves the
''' row to the target position. A right-click makes the clicked row current and opens a context menu
''' whose delete item removes it.
''' </summary>
Public Class ctlFolderReset

    ''' <summary>
    ''' Drag box centred on the last mouse press, or Rectangle.Empty when the press missed every
    ''' row, so no drag can start.
    ''' </summary>
    Private mdrect As Rectangle
    ''' <summary>
    ''' Row index under the last mouse press, or -1 if there was none; the drop handler also uses it
    ''' as the row to remove.
    ''' </summary>
    Private mdindex As Integer

    Private Sub DGV_OrdnerZuruecksetzen_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvResetFolder.MouseClick
        ' Turns a corner click into a synthetic (-1, -1) cell click, so it takes the same path as
        ' the add case below.
        If CornerClickWithoutCellClick(dgvResetFolder, e) Then DGV_OrdnerZuruecksetzen_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    Private Sub DGV_OrdnerZuruecksetzen_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResetFolder.CellClick

        ' Header corner: the dialog opens with empty fields.
        If (e.ColumnIndex = -1 AndAlso e.RowIndex = -1) Then
            Funktion = Msg(2122067139)
            frmFolderResetAdd.txtName.Text = Nothing
            frmFolderResetAdd.txtPathSource.Text = Nothing
            frmFolderResetAdd.txtPathTarget.Text = Nothing
            frmFolderResetAdd.chkDifference.Checked = False
            frmFolderResetAdd.ShowDialog()
        Else
            If (e.ColumnIndex = 0) AndAlso (e.RowIndex >= 0) Then

                ' Column 0 is the button column (its value differs by runtime, so its cell type is tested).
                If TypeOf dgvResetFolder.CurrentCell Is DataGridViewButtonCell Then

                    Funktion = Msg(2126271399)
                    ' Cells 1 to 4, to the right of the button column, fill the dialog's name,
                    ' source, target and difference fields.
                    frmFolderResetAdd.txtName.Text = dgvResetFolder.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Value
                    frmFolderResetAdd.txtPathSource.Text = dgvResetFolder.Rows(e.RowIndex).Cells(e.ColumnIndex + 2).Value
                    frmFolderResetAdd.txtPathTarget.Text = dgvResetFolder.Rows(e.RowIndex).Cells(e.ColumnIndex + 3).Value
                    frmFolderResetAdd.chkDifference.Checked = dgvResetFolder.Rows(e.RowIndex).Cells(e.ColumnIndex + 4).Value
                    frmFolderResetAdd.ShowDialog()
                    ' Funktion is read again after the modal dialog closes; unless it equals this
                    ' message value, the row is overwritten with rowdata.
                    If Funktion <> Msg(2122073029) Then
                        dgvResetFolder.Rows(e.RowIndex).SetValues(rowdata)
                    End If

                End If
            End If
        End If

    End Sub

    Private Sub DGV_OrdnerZuruecksetzen_DragEnter(sender As Object, e As DragEventArgs) Handles dgvResetFolder.DragEnter
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_OrdnerZuruecksetzen_MouseMove(sender As Object, e As MouseEventArgs) Handles dgvResetFolder.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' A drag starts only after the pointer leaves the box; for example, a 4x4 drag size
            ' with a press at (100,50) gives the box (98,48,4,4).
            If mdrect <> Rectangle.Empty AndAlso Not mdrect.Contains(e.X, e.Y) Then
                Dim row As DataGridViewRow = dgvResetFolder.Rows(mdindex)
                dgvResetFolder.DoDragDrop(row, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub DGV_OrdnerZuruecksetzen_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvResetFolder.MouseDown
        mdindex = dgvResetFolder.HitTest(e.X, e.Y).RowIndex
        If mdindex <> -1 Then
            Dim dragsize As Size = SystemInformation.DragSize
            mdrect = New Rectangle(New Point(e.X - (dragsize.Width / 2), e.Y - (dragsize.Height / 2)), dragsize)
        Else
            mdrect = Rectangle.Empty
        End If
    End Sub

    Private Sub DGV_OrdnerZuruecksetzen_DragDrop(sender As Object, e As DragEventArgs) Handles dgvResetFolder.DragDrop
        ' Drag event coordinates are screen coordinates, so they are converted before the hit
        ' test.
        Dim point As Point = dgvResetFolder.PointToClient(New Point(e.X, e.Y))
        Dim dropindex As Integer = dgvResetFolder.HitTest(point.X, point.Y).RowIndex
        If e.Effect = DragDropEffects.Move Then
            Dim row As DataGridViewRow = e.Data.GetData(GetType(DataGridViewRow))
            ' A drop on the header or on empty space gives -1 and leaves the rows unchanged.
            If dropindex <> -1 Then
                dgvResetFolder.Rows.RemoveAt(mdindex)
                dgvResetFolder.Rows.Insert(dropindex, row)
            End If
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvResetFolder.CellMouseUp

        If e.RowIndex >= 0 AndAlso e.Button = MouseButtons.Right Then

            dgvResetFolder.Rows(e.RowIndex).Selected = True

            ' Making column 1 current also sets CurrentRow, which the delete menu item relies on.
            dgvResetFolder.CurrentCell = dgvResetFolder.Rows(e.RowIndex).Cells(1)

            ContextMenuStrip1.Show(dgvResetFolder, e.Location)
            ContextMenuStrip1.Show(Cursor.Position)

        End If

    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click

        ' Removes the row that the right-click made current.
        dgvResetFolder.Rows.Remove(dgvResetFolder.CurrentRow)

    End Sub

End Class
