' User control that lists registry profiles in dgvRegprofile and edits them through the
' frmSWXRegProfilesAdd dialog. A click on the grid's top-left corner opens the dialog empty for a
' new profile, and a click on a row's button cell opens it filled from that row. MouseDown,
' MouseMove and DragDrop share mdindex and mdrect to let a row be dragged to a new position, and a
' right-click menu deletes a row. The dialog reports back through the shared Funktion and rowdata
' values.
Imports System.Drawing
Public Class ctlSWXRegProfiles

    ''' <summary>
    ''' Drag-start rectangle centred on the last MouseDown point; Empty when that press was not on a
    ''' row.
    ''' </summary>
    Private mdrect As Rectangle
    ''' <summary>
    ''' Row under the last MouseDown, later used as the dragged row and as the index removed on
    ''' drop.
    ''' </summary>
    Private mdindex As Integer

    Private Sub DGV_Regprofile_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvRegprofile.MouseClick
        ' When CornerClickWithoutCellClick reports a corner click, the add path in CellClick is
        ' reached by passing the indices (-1, -1).
        If CornerClickWithoutCellClick(dgvRegprofile, e) Then DGV_Regprofile_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    Private Sub DGV_Regprofile_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRegprofile.CellClick
        ' Rebuilt on every click so the list matches the currently active instances. The leading
        ' blank allows no version, and each active instance adds two entries.
        frmSWXRegProfilesAdd.cboSolidworksVersion.Items.Clear()
        frmSWXRegProfilesAdd.cboSolidworksVersion.Items.Add("")
        For i = 0 To sessionSettings.swxInstances.Count - 1
            If sessionSettings.swxInstances(i).Active = 1 Then
                frmSWXRegProfilesAdd.cboSolidworksVersion.Items.Add(sessionSettings.swxInstances(i).Version)
                frmSWXRegProfilesAdd.cboSolidworksVersion.Items.Add(sessionSettings.swxInstances(i).ComposerVersion)
            End If
        Next

        ' (-1, -1) means adding: the path controls are disabled and all fields are cleared.
        If e.ColumnIndex = -1 And e.RowIndex = -1 Then
            Funktion = Msg(2711)
            frmSWXRegProfilesAdd.txtPathRegprofil.Enabled = False
            frmSWXRegProfilesAdd.btnPathRegprofil.Enabled = False
            frmSWXRegProfilesAdd.txtName.Text = Nothing
            frmSWXRegProfilesAdd.cboSolidworksVersion.Text = Nothing
            frmSWXRegProfilesAdd.txtPathRegprofil.Text = Nothing
            frmSWXRegProfilesAdd.chkDeleteProfile.Checked = False
            frmSWXRegProfilesAdd.chkRegToolbox.Checked = False


            frmSWXRegProfilesAdd.ShowDialog()

        ElseIf (e.ColumnIndex = 0) And (e.RowIndex >= 0) Then
            ' Column 0 is the button column (its value differs by runtime, so its cell type is tested).
            If TypeOf Me.dgvRegprofile.CurrentCell Is DataGridViewButtonCell Then
                Funktion = Msg(6200)

                frmSWXRegProfilesAdd.txtPathRegprofil.Enabled = True
                frmSWXRegProfilesAdd.btnPathRegprofil.Enabled = True
                ' Cells after the button column map in order: +1 name, +2 version, +3 path, +4
                ' delete flag, +5 toolbox flag. Reordering the grid columns breaks this mapping.
                frmSWXRegProfilesAdd.txtName.Text = dgvRegprofile.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Value
                frmSWXRegProfilesAdd.cboSolidworksVersion.Text = dgvRegprofile.Rows(e.RowIndex).Cells(e.ColumnIndex + 2).Value
                frmSWXRegProfilesAdd.txtPathRegprofil.Text = dgvRegprofile.Rows(e.RowIndex).Cells(e.ColumnIndex + 3).Value
                frmSWXRegProfilesAdd.chkDeleteProfile.Checked = dgvRegprofile.Rows(e.RowIndex).Cells(e.ColumnIndex + 4).Value
                frmSWXRegProfilesAdd.chkRegToolbox.Checked = dgvRegprofile.Rows(e.RowIndex).Cells(e.ColumnIndex + 5).Value
                frmSWXRegProfilesAdd.ShowDialog()

                ' Unless the dialog left Funktion equal to Msg(2105), the row is overwritten with
                ' rowdata, so the dialog must have filled rowdata in that case.
                If Not Funktion = Msg(2105) Then
                    dgvRegprofile.Rows(e.RowIndex).SetValues(rowdata)
                End If
            End If
        End If

    End Sub


    Private Sub DGV_Regprofile_DragEnter(sender As Object, e As DragEventArgs) Handles dgvRegprofile.DragEnter
        ' Only drags that carry a DataGridViewRow are accepted, as a move.
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_Regprofile_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvRegprofile.MouseMove
        ' A drag starts only while a button is held, the press was on a row, and the pointer has
        ' left the rectangle.
        If e.Button = MouseButtons.None OrElse mdrect = Rectangle.Empty OrElse mdrect.Contains(e.X, e.Y) Then Return
        Dim row As DataGridViewRow = dgvRegprofile.Rows(mdindex)
        dgvRegprofile.DoDragDrop(row, DragDropEffects.Move)
    End Sub

    Private Sub DGV_Regprofile_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvRegprofile.MouseDown
        mdindex = dgvRegprofile.HitTest(e.X, e.Y).RowIndex
        Dim dragSize = SystemInformation.DragSize
        If (mdindex = -1) Then
            mdrect = Rectangle.Empty
            Return
        End If

        ' With a DragSize of 4×4 and a press at (100, 50), the rectangle spans (98, 48) to (102,
        ' 52). The Doubles are converted to Integer when the Point is built.
        Dim x As Double = (e.X - (dragSize.Width / 2))
        Dim y As Double = e.Y - dragSize.Height / 2
        mdrect = New Rectangle(New Point(x, y), dragSize)
    End Sub

    Private Sub DGV_Regprofile_DragDrop(sender As Object, e As DragEventArgs) Handles dgvRegprofile.DragDrop
        ' DragEventArgs gives screen coordinates; HitTest needs client coordinates.
        Dim clientPoint As Point = dgvRegprofile.PointToClient(New Point(e.X, e.Y))

        Dim rowIndex As Integer = dgvRegprofile.HitTest(clientPoint.X, clientPoint.Y).RowIndex

        If (e.Effect = DragDropEffects.Move) Then
            Dim row As DataGridViewRow = e.Data.GetData(GetType(DataGridViewRow))
            ' A drop below the last row or outside the rows is ignored.
            If (rowIndex = -1) Then
                Return
            End If
            ' The row is removed first, so the target index applies to the shortened list.
            ' Dragging row 1 onto row 3 therefore leaves it at index 3.
            dgvRegprofile.Rows.RemoveAt(mdindex)
            dgvRegprofile.Rows.Insert(rowIndex, row)

        End If
    End Sub

    Private Sub dgvRegprofile_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvRegprofile.CellMouseUp
        If e.RowIndex >= 0 Then
            If e.Button = MouseButtons.Right Then

                dgvRegprofile.Rows(e.RowIndex).Selected = True
                ' Column 1 is used instead of the button column, so CurrentRow becomes the clicked
                ' row, which the delete handler removes.
                dgvRegprofile.CurrentCell = dgvRegprofile.Rows(e.RowIndex).Cells(1)
                ContextMenuStrip1.Show(dgvRegprofile, e.Location)
                ContextMenuStrip1.Show(Cursor.Position)

            End If
        End If
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        dgvRegprofile.Rows.Remove(dgvRegprofile.CurrentRow)
    End Sub

End Class
