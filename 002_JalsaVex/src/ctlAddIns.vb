''' <summary>
''' A user control whose grid lists add-in assignments. A corner click opens the assignment dialog
''' blank, and a click on a row's button cell opens it filled from that row. Rows can be reordered
''' by dragging or deleted from a right-click menu. Mouse-down stores the pressed row and a drag
''' threshold in two fields, which mouse-move and drag-drop then read. The dialog hands its result
''' back through Funktion and rowdata, which are read after ShowDialog returns.
''' </summary>
Public Class ctlAddIns

    ''' <summary>
    ''' mdindex is the row under the last mouse press, or -1 off the rows; mdrect is then Empty.
    ''' </summary>
    Private mdrect As Rectangle, mdindex As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub DGV_Zusatzanwendungen_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvZusatzanwendungen.MouseClick
        ' The cell handler is called with column and row -1, which it treats as a corner click and
        ' opens the dialog blank.
        If CornerClickWithoutCellClick(dgvZusatzanwendungen, e) Then DGV_Zusatzanwendungen_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    Private Sub DGV_Zusatzanwendungen_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZusatzanwendungen.CellClick

        ' The list is rebuilt on every click, and each item goes in at position 0, so it ends up
        ' in reverse order. With PDM=1, MaxxDB=0 and no profiles, the list reads "PDM", then "-
        ' keine -".
        frmSWXAddInsAssignmentAdd.cboDatenbank.Items.Clear()

        If sessionSettings.MainSettings(0).PDM = 1 OrElse sessionSettings.MainSettings(0).MaxxDB = 1 Then
            frmSWXAddInsAssignmentAdd.cboDatenbank.Items.Insert(0, "- keine -")
        End If

        If sessionSettings.MainSettings(0).PDM = 1 Then
            frmSWXAddInsAssignmentAdd.cboDatenbank.Items.Insert(0, "PDM")
        End If

        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            frmSWXAddInsAssignmentAdd.cboDatenbank.Items.Insert(0, "MaxxDB")
            For index = 0 To sessionSettings.maxxDBInstances.Count - 1
                frmSWXAddInsAssignmentAdd.cboDatenbank.Items.Insert(0, "MaxxDB - " & sessionSettings.maxxDBInstances(index).Name)
            Next
        End If

        For index = 0 To sessionSettings.RegProfileInstances.Count - 1
            frmSWXAddInsAssignmentAdd.cboDatenbank.Items.Insert(0, Beschriftungen.Msg("RegistryProfile") & " - " & sessionSettings.RegProfileInstances(index).Name)
        Next

        If e.ColumnIndex = -1 AndAlso e.RowIndex = -1 Then
            ' Null setzen
            Funktion = Beschriftungen.Msg("Unbelegt")
            frmSWXAddInsAssignmentAdd.cboDatenbank.Text = ""
            For Each chk In frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.OfType(Of CheckBox)
                chk.Checked = False
            Next
            frmSWXAddInsAssignmentAdd.ShowDialog()
            Exit Sub
        End If

        ' Column 0 is the button column; its button opens the editor.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 AndAlso TypeOf dgvZusatzanwendungen.CurrentCell Is DataGridViewButtonCell Then

            Funktion = Beschriftungen.Msg("Geändert")
            ' The column after the button holds the database name. The columns after that hold the
            ' checkbox states, in the same order as the checkboxes in the panel.
            frmSWXAddInsAssignmentAdd.cboDatenbank.Text = CStr(dgvZusatzanwendungen.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Value)
            Dim cnt = frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.OfType(Of CheckBox).Count
            ' The inner loop moves i on itself, so the outer loop runs once. With 3 checkboxes
            ' they take cells 2, 3 and 4, and i ends at 6, beyond 4. With no checkboxes, nothing
            ' runs.
            For i = 2 To cnt + 1
                For Each chk In frmSWXAddInsAssignmentAdd.FLP_Zusatzanwendungen_Controls.Controls.OfType(Of CheckBox)
                    chk.Checked = dgvZusatzanwendungen.Rows(e.RowIndex).Cells(e.ColumnIndex + i).Value
                    i = i + 1
                Next
            Next
            frmSWXAddInsAssignmentAdd.ShowDialog()
            ' The row is only overwritten when the dialog did not leave the cancel text in
            ' Funktion.
            If Funktion <> Beschriftungen.Msg("Abgebrochen") Then
                dgvZusatzanwendungen.Rows(e.RowIndex).SetValues(rowdata)
            End If

        End If
    End Sub


    Private Sub DGV_Zusatzanwendungen_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvZusatzanwendungen.DragEnter
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_Zusatzanwendungen_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvZusatzanwendungen.MouseMove

        If (e.Button = MouseButtons.None) Then Return
        ' A drag starts only once the pointer leaves the DragSize rectangle around the press
        ' point; presses off the rows leave mdrect Empty, so they never drag.
        If (mdrect = Rectangle.Empty OrElse mdrect.Contains(e.X, e.Y)) Then Return
        Dim dgvr = dgvZusatzanwendungen.Rows(mdindex)
        dgvZusatzanwendungen.DoDragDrop(dgvr, DragDropEffects.Move)

    End Sub

    Private Sub DGV_Zusatzanwendungen_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvZusatzanwendungen.MouseDown

        mdindex = dgvZusatzanwendungen.HitTest(e.X, e.Y).RowIndex
        If mdindex = -1 Then mdrect = Rectangle.Empty : Return

        Dim dragsize = SystemInformation.DragSize

        ' The rectangle is centred on the press: DragSize 4x4 at (100,50) gives a 4x4 box starting
        ' at (98,48).
        mdrect = New Rectangle(New Point(CType(e.X - (dragsize.Width / 2), Integer), CType(e.Y - (dragsize.Height / 2), Integer)), dragsize)

    End Sub

    Private Sub DGV_Zusatzanwendungen_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvZusatzanwendungen.DragDrop

        ' The drop point arrives in screen coordinates and must be converted before HitTest.
        Dim pt = dgvZusatzanwendungen.PointToClient(New Point(e.X, e.Y))
        Dim nidx = dgvZusatzanwendungen.HitTest(pt.X, pt.Y).RowIndex
        If (e.Effect = DragDropEffects.Move) Then
            Dim rw = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)

            ' Drops outside any row are ignored. The source row is removed before the insert, so
            ' later indices shift: in A B C D E, dragging B onto D gives A C D B E.
            If nidx <> -1 Then
                dgvZusatzanwendungen.Rows.RemoveAt(mdindex)
                dgvZusatzanwendungen.Rows.Insert(nidx, rw)
            End If
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvZusatzanwendungen.CellMouseUp

        If e.RowIndex >= 0 Then
            ' Only a right click on a row acts here. It makes that row current so the menu's
            ' delete item removes it.
            If e.Button <> MouseButtons.Right Then
            Else
                dgvZusatzanwendungen.Rows(e.RowIndex).Selected = True
                dgvZusatzanwendungen.CurrentCell = dgvZusatzanwendungen.Rows(e.RowIndex).Cells(1)
                ContextMenuStrip1.Show(dgvZusatzanwendungen, e.Location)
                ContextMenuStrip1.Show(Cursor.Position)
            End If
        End If
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        dgvZusatzanwendungen.Rows.Remove(dgvZusatzanwendungen.CurrentRow)
    End Sub
End Class
