''' <summary>
''' Manages a grid of additional programs, where each row holds a name, an executable path and a
''' browse button. Clicking the grid's top-left corner picks an .exe and appends it as a new row. A
''' row's browse button replaces that row's path and name. The name is the file's version
''' description, or the file name when the description is empty. Rows are reordered by dragging:
''' mouse-down records the row and a threshold rectangle, mouse-move starts the drag once the
''' pointer leaves it, and drop moves the row.
''' </summary>
Public Class Zusatzprogramme

    ''' <summary>
    ''' Threshold area around the mouse-down point; Rectangle.Empty when the press hit no row, so
    ''' MouseMove then starts no drag.
    ''' </summary>
    Dim mdrect As Rectangle
    ''' <summary>
    ''' Row index under the last mouse-down, or -1; DragDrop removes the row at this index, so it
    ''' must still point at the dragged row.
    ''' </summary>
    Dim mdindex As Integer

    Private Sub DGV_Zusatzprogramme_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvZusatzprogramme.MouseClick
        ' A click that CornerClickWithoutCellClick reports is forwarded to CellClick with column
        ' and row -1, which is the add-row case there.
        If CornerClickWithoutCellClick(dgvZusatzprogramme, e) Then DGV_Zusatzprogramme_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    Private Sub DGV_Zusatzprogramme_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZusatzprogramme.CellClick
        ' Both indices at -1 mean the top-left header corner: pick an executable and append it as
        ' a new row.
        If e.ColumnIndex = -1 AndAlso e.RowIndex = -1 Then
            Dim openfile As New OpenFileDialog()
            Dim args As String() = {"", ""}
            openfile.Filter = Msg(&HB990) & " (*.exe)|*.exe"
            openfile.Title = Msg(&H10000020)
            openfile.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            If openfile.ShowDialog() = DialogResult.OK Then
                ' From here on, a failing statement is skipped and execution continues with the
                ' next one.
                On Error Resume Next
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(openfile.FileName)
                Dim fi As System.IO.FileInfo = New System.IO.FileInfo(openfile.FileName)

                ' An empty file name ends without adding anything; a path containing "%Program" is
                ' refused with a message instead.
                If openfile.FileName = "" Then
                    Exit Sub
                ElseIf openfile.FileName.Contains("%Program") Then
                    MsgBox(Msg(&H1EB05), MsgBoxStyle.Critical)
                Else
                    ' A file without a description at C:\Tools\x.exe gives the row {"x.exe",
                    ' "C:\Tools\x.exe"}.
                    If fvi.FileDescription = "" Then
                        args = {fi.Name, openfile.FileName}
                    Else
                        args = {fvi.FileDescription, openfile.FileName}
                    End If

                    ' The row is added through Opt_Zusatzprogramme's grid, with name and path in
                    ' that column order.
                    Opt_Zusatzprogramme.dgvZusatzprogramme.Rows.Add(args)
                End If
            End If
            Exit Sub
        End If

        ' Column 2 holds the browse buttons; the path and name sit at ColumnIndex - 1 and
        ' ColumnIndex - 2.
        If e.ColumnIndex = 2 AndAlso e.RowIndex >= 0 Then ' Klick auf eine der "…"-Buttons in Zelle
            If TypeOf dgvZusatzprogramme.CurrentCell Is DataGridViewButtonCell Then
                Dim openfile As New OpenFileDialog
                openfile.Filter = Msg(&HB990) & " (*.exe)|*.exe"
                openfile.Title = Msg(&H10000020)

                ' The dialog opens in Program Files when the row has no path or holds exactly
                ' "%ProgramFiles%\"; otherwise it starts from what Funktionen.ChangeEnvVar returns
                ' for the stored path.
                If dgvZusatzprogramme.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = Nothing OrElse dgvZusatzprogramme.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = "%ProgramFiles%\" _
                Then
                    openfile.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
                Else
                    openfile.InitialDirectory = Funktionen.ChangeEnvVar(dgvZusatzprogramme.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value)
                End If

                If openfile.ShowDialog() = DialogResult.OK Then
                    On Error Resume Next
                    Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(openfile.FileName)
                    Dim fi As System.IO.FileInfo = New System.IO.FileInfo(openfile.FileName)

                    If openfile.FileName = "" Then
                        Exit Sub
                    ElseIf openfile.FileName.Contains("%Program") Then
                        MsgBox(Msg(&H1EA06), MsgBoxStyle.Critical)
                    Else
                        dgvZusatzprogramme.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value = openfile.FileName

                        If fvi.FileDescription = "" Then
                            dgvZusatzprogramme.Rows(e.RowIndex).Cells(e.ColumnIndex - 2).Value = fi.Name
                        Else
                            dgvZusatzprogramme.Rows(e.RowIndex).Cells(e.ColumnIndex - 2).Value = fvi.FileDescription
                        End If
                    End If
                End If
            End If
            'nachfolgend ist die Funktion die eine angeklickte Datei entsprechend schieben kann
        End If
     End Sub

    Private Sub DGV_Zusatzprogramme_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvZusatzprogramme.DragEnter
        ' Only a dragged grid row gets the Move effect, and DragDrop acts only when Effect is
        ' Move.
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_Zusatzprogramme_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvZusatzprogramme.MouseMove
        If (e.Button And MouseButtons.Left) <> 0 Then
            ' A drag starts only after the pointer leaves the threshold rectangle with the left
            ' button held, so a small jitter during a click does not move rows.
            If mdrect <> Rectangle.Empty AndAlso Not mdrect.Contains(e.X, e.Y) Then
                'Bewegung beginnen
                Dim drv As DataGridViewRow = dgvZusatzprogramme.Rows(mdindex)
                dgvZusatzprogramme.DoDragDrop(drv, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub DGV_Zusatzprogramme_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvZusatzprogramme.MouseDown
        mdindex = dgvZusatzprogramme.HitTest(e.X, e.Y).RowIndex
        If mdindex <> -1 Then
            Dim dragsize As Size = SystemInformation.DragSize
            ' Centres a DragSize rectangle on the press point: with a 4x4 size and a press at
            ' (100, 50), it covers x 98 to 101, so moving to x 102 starts the drag.
            mdrect = New Rectangle(New Point(CInt(e.X - (dragsize.Width / 2)), CInt(e.Y - (dragsize.Height / 2))), dragsize)
        Else
            mdrect = Rectangle.Empty
        End If
    End Sub

    Private Sub DGV_Zusatzprogramme_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvZusatzprogramme.DragDrop
        Dim clientpoint As Point = dgvZusatzprogramme.PointToClient(New Point(e.X, e.Y))
        ' Drop coordinates are screen-based and are converted before hit-testing; a drop outside
        ' any row gives -1 and leaves the grid unchanged.
        Dim dropindex As Integer = dgvZusatzprogramme.HitTest(clientpoint.X, clientpoint.Y).RowIndex
        If e.Effect = DragDropEffects.Move Then
            Dim drv As DataGridViewRow = DirectCast(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
            If dropindex <> -1 Then
                ' Removing first shifts later rows up: dropping row 0 onto row 2 leaves the former
                ' rows 1 and 2 at 0 and 1, and the dragged row is inserted at 2.
                dgvZusatzprogramme.Rows.RemoveAt(mdindex)
                dgvZusatzprogramme.Rows.Insert(dropindex, drv)
            End If
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvZusatzprogramme.CellMouseUp
        If e.RowIndex >= 0 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                dgvZusatzprogramme.Rows(e.RowIndex).Selected = True
                ' Setting CurrentCell makes the right-clicked row the CurrentRow, which the delete
                ' item removes.
                dgvZusatzprogramme.CurrentCell = dgvZusatzprogramme.Rows(e.RowIndex).Cells(1)
                ContextMenuStrip1.Show(dgvZusatzprogramme, e.Location)
                ContextMenuStrip1.Show(Cursor.Position)
            End If
        End If
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        ' Removes whichever row is current, normally the one last right-clicked.
        dgvZusatzprogramme.Rows.Remove(dgvZusatzprogramme.CurrentRow)
    End Sub

    Private Sub grpZusatzprogramme_Enter(sender As Object, e As EventArgs) Handles grpZusatzprogramme.Enter

    End Sub

    Private Sub dgvZusatzprogramme_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZusatzprogramme.CellContentClick

    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub
End Class
