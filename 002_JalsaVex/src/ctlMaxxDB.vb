''' <summary>
''' Keeps a grid of database parameter rows and edits them through the frmMaxxDBAdd dialog. A click
''' on the top-left header corner opens the dialog with empty fields. A click on a button cell in
''' the first column fills the dialog from that row, and after the dialog closes the row is
''' overwritten from rowdata unless Funktion equals Msg("423"). Rows are reordered by dragging:
''' MouseDown records the row index and a drag box, MouseMove starts the drag once the pointer
''' leaves that box, and DragDrop moves the row. A right-click makes that row current so the context
''' menu's delete item removes it.
''' </summary>
Public Class ctlMaxxDB

    ''' <summary>
    ''' Drag box centred on the mouse-down point and sized by SystemInformation.DragSize; it is
    ''' Rectangle.Empty when the press missed every row, which keeps MouseMove from starting a drag.
    ''' </summary>
    Dim mdrect As Rectangle
    ''' <summary>
    ''' Row index from the last mouse-down hit test, or -1 when no row was hit; DragDrop removes the
    ''' row at this index.
    ''' </summary>
    Dim mdindex As Integer
    Private Sub DGV_MaxxDBParameter_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvMaxxDBParameter.MouseClick
        ' A corner click is passed on with indices (-1, -1), the same pair the cell-click handler
        ' treats as the header corner.
        If CornerClickWithoutCellClick(dgvMaxxDBParameter, e) Then DGV_MaxxDBParameter_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    Private Sub DGV_MaxxDBParameter_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaxxDBParameter.CellClick
        ' Both indices are -1 only for the top-left header corner, which opens the dialog in add
        ' mode with every field cleared.
        If e.ColumnIndex = -1 And e.RowIndex = -1 Then
            Funktion = Beschriftungen.Msg("420")
            frmMaxxDBAdd.txtName.Text = Nothing
            frmMaxxDBAdd.txtPath.Text = Nothing
            frmMaxxDBAdd.cboOdbc.Text = Nothing
            frmMaxxDBAdd.cboDbtype.Text = Nothing
            frmMaxxDBAdd.cboSQLUser.Text = Nothing
            frmMaxxDBAdd.cboSQLPass.Text = Nothing
            frmMaxxDBAdd.txtLicstring.Text = Nothing
            frmMaxxDBAdd.ShowDialog()

        ElseIf e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            ' Only the button of the first column opens the editor.
            If TypeOf dgvMaxxDBParameter.CurrentCell Is DataGridViewButtonCell Then
                Funktion = Beschriftungen.Msg("421")
                ' The seven cells to the right of the button column fill the dialog fields in
                ' order, so changing the column layout shifts every field.
                frmMaxxDBAdd.txtName.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Value
                frmMaxxDBAdd.txtPath.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 2).Value
                frmMaxxDBAdd.cboOdbc.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 3).Value
                frmMaxxDBAdd.cboDbtype.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 4).Value
                frmMaxxDBAdd.cboSQLUser.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 5).Value
                frmMaxxDBAdd.cboSQLPass.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 6).Value
                frmMaxxDBAdd.txtLicstring.Text = dgvMaxxDBParameter.Rows(e.RowIndex).Cells(e.ColumnIndex + 7).Value
                frmMaxxDBAdd.ShowDialog()
                ' ShowDialog blocks until the dialog closes, so Funktion is read here after the
                ' dialog has run.
                If Funktion <> Beschriftungen.Msg("423") Then
                    dgvMaxxDBParameter.Rows(e.RowIndex).SetValues(rowdata)
                End If
            End If
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_DragEnter(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvMaxxDBParameter.DragEnter
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseMove(ByVal sender As System.Object, _
       ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMaxxDBParameter.MouseMove
        ' Example: with a 4x4 DragSize and a press at (100,50), the box spans x 98 to 101; moving
        ' to (103,50) with the left button held starts the drag.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso _
           mdrect <> Rectangle.Empty AndAlso Not mdrect.Contains(e.X, e.Y) Then
            Dim dgvr As DataGridViewRow = dgvMaxxDBParameter.Rows(mdindex)
            dgvMaxxDBParameter.DoDragDrop(dgvr, DragDropEffects.Move)
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseDown(ByVal sender As System.Object, _
       ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMaxxDBParameter.MouseDown
        ' This will get directly the index of the row on which we have clicked.
        mdindex = dgvMaxxDBParameter.HitTest(e.X, e.Y).RowIndex
        If mdindex <> -1 Then
            Dim sz As Size = SystemInformation.DragSize
            mdrect = New Rectangle(New Point(e.X - sz.Width / 2, e.Y - sz.Height / 2), sz)
        Else
            mdrect = Rectangle.Empty
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_DragDrop(ByVal sender As System.Object, _
       ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvMaxxDBParameter.DragDrop

        ' Drag event coordinates are in screen space, so they are converted to client space before
        ' the hit test; a drop outside any row gives -1 and nothing moves.
        Dim pcl As Point = dgvMaxxDBParameter.PointToClient(New Point(e.X, e.Y))
        Dim drindex As Integer = dgvMaxxDBParameter.HitTest(pcl.X, pcl.Y).RowIndex
        If e.Effect = DragDropEffects.Move Then
            Dim dr As DataGridViewRow = CType(e.Data.GetData(GetType(DataGridViewRow)),  _
               DataGridViewRow)
            If drindex <> -1 Then
                dgvMaxxDBParameter.Rows.RemoveAt(mdindex)
                dgvMaxxDBParameter.Rows.Insert(drindex, dr)
            End If
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvMaxxDBParameter.CellMouseUp
        If e.RowIndex >= 0 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.dgvMaxxDBParameter.Rows(e.RowIndex).Selected = True

                ' Setting the current cell also makes this the CurrentRow, which the delete menu
                ' item removes.
                Me.dgvMaxxDBParameter.CurrentCell = Me.dgvMaxxDBParameter.Rows(e.RowIndex).Cells(1)
                Me.ContextMenuStrip1.Show(Me.dgvMaxxDBParameter, e.Location)
                ContextMenuStrip1.Show(Cursor.Position)
            End If
        End If
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        Me.dgvMaxxDBParameter.Rows.Remove(Me.dgvMaxxDBParameter.CurrentRow)

    End Sub

End Class
