' Lets the user keep a grid of database-to-profile assignments. Clicking the header corner or a
' column 0 button refills the combo boxes of frmSWXRegProfileAssignmentAdd from the session
' settings and from LocalMachine registry values, then shows that form modally. MouseDown stores
' the pressed row and a drag box in mdindex and mdrect, MouseMove starts a drag once the pointer
' leaves that box, and DragDrop moves the stored row to the row under the drop point. A
' right-click selects a row and opens a context menu whose item deletes the current row.
Imports Microsoft.Win32

Public Class ctlSWXRegProfileAssignment
    ''' <summary>
    ''' Drag threshold box centered on the mouse-down point, or Rectangle.Empty when the press
    ''' missed a row, so MouseMove then never starts a drag.
    ''' </summary>
    Dim mdrect As Rectangle
    ''' <summary>
    ''' Row index under the last mouse-down, or -1 when no row was hit; DragDrop removes the row at
    ''' this index.
    ''' </summary>
    Dim mdindex As Integer

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub DGV_Profilzuordnung_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvProfilzuordnung.MouseClick
        ' The handler is called with (-1, -1), the same indexes the corner branch of CellClick
        ' checks.
        If CornerClickWithoutCellClick(dgvProfilzuordnung, e) Then DGV_Profilzuordnung_CellClick(sender, New DataGridViewCellEventArgs(-1, -1))
    End Sub

    ''' <summary>
    ''' The combo lists are rebuilt on every click. The header corner cell opens an empty dialog,
    ''' and the button of column 0 opens the dialog with the row's values.
    ''' </summary>
    Private Sub DGV_Profilzuordnung_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProfilzuordnung.CellClick
        Dim tempreg As RegistryKey
        Dim zaehler As Integer

        ' Insert(0) puts each later entry on top, so with PDM and MaxxDB both 1 and two customer
        ' databases the list reads CUST_ entry 2, CUST_ entry 1, DEF_MAXXDB, CUR_PDM, CUR_MSSQL.
        frmSWXRegProfileAssignmentAdd.cboDatabase.Items.Clear()
        If sessionSettings.MainSettings(0).PDM = 1 OrElse sessionSettings.MainSettings(0).MaxxDB = 1 Then
            frmSWXRegProfileAssignmentAdd.cboDatabase.Items.Insert(0, "CUR_MSSQL")
        End If
        If sessionSettings.MainSettings(0).PDM = 1 Then
            frmSWXRegProfileAssignmentAdd.cboDatabase.Items.Insert(0, "CUR_PDM")
        End If
        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            frmSWXRegProfileAssignmentAdd.cboDatabase.Items.Insert(0, "DEF_MAXXDB")
        End If

        ' The key is opened only to count value names containing DATABASE; the values are then
        ' read by number, ~DATABASE1 to ~DATABASEn, through RegpathHKLM.
        tempreg = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\~CUSTOMER~DATABASES")
        zaehler = 0
        If (tempreg IsNot Nothing) Then
            For Each valname As String In tempreg.GetValueNames
                If valname.Contains("DATABASE") Then
                    zaehler = zaehler + 1
                End If
            Next
            tempreg.Close()
            ' With a count of zero the loop does not run; a missing number gives Nothing, and the
            ' item becomes just CUST_.
            For i As Integer = 0 To (zaehler - 1)
                frmSWXRegProfileAssignmentAdd.cboDatabase.Items.Insert(0, "CUST_" & My.Computer.Registry.GetValue(RegpathHKLM & "\~CUSTOMER~DATABASES", "~DATABASE" & (i + 1) & "", Nothing))
            Next
        End If

        ' Profiles follow the same count-then-read pattern, but Add keeps PROFILE1 first.
        tempreg = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\~PROFILES~")
        zaehler = 0
        frmSWXRegProfileAssignmentAdd.cboProfile.Items.Clear()
        If (tempreg IsNot Nothing) Then
            For Each valname As String In tempreg.GetValueNames
                If valname.Contains("PROFILE") Then
                    zaehler = zaehler + 1
                End If
            Next
            tempreg.Close()
            For i As Integer = 0 To (zaehler - 1)
                frmSWXRegProfileAssignmentAdd.cboProfile.Items.Add(My.Computer.Registry.GetValue(RegpathHKLM & "\~PROFILES~", "PROFILE" & (i + 1), Nothing))
            Next
        End If

        ' Msg("43") is always appended as the last profile choice.
        frmSWXRegProfileAssignmentAdd.cboProfile.Items.Add(Msg("43"))
        ' Corner click: a new entry, so Funktion is set to Msg("13") and both combo texts are
        ' cleared.
        If e.ColumnIndex = -1 AndAlso e.RowIndex = -1 Then
            Funktion = Msg("13")
            frmSWXRegProfileAssignmentAdd.cboDatabase.Text = Nothing
            frmSWXRegProfileAssignmentAdd.cboProfile.Text = Nothing
            frmSWXRegProfileAssignmentAdd.ShowDialog()
        ElseIf e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            If TypeOf dgvProfilzuordnung.CurrentCell Is DataGridViewButtonCell Then
                Funktion = Msg("14")
                frmSWXRegProfileAssignmentAdd.cboDatabase.Text = CStr(dgvProfilzuordnung.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Value)
                frmSWXRegProfileAssignmentAdd.cboProfile.Text = CStr(dgvProfilzuordnung.Rows(e.RowIndex).Cells(e.ColumnIndex + 2).Value)
                frmSWXRegProfileAssignmentAdd.ShowDialog()
                ' Unless Funktion equals Msg("109") once the dialog closes, the clicked row is
                ' overwritten with rowdata.
                If Funktion <> Msg("109") Then
                    dgvProfilzuordnung.Rows(e.RowIndex).SetValues(rowdata)
                End If
            End If
        End If
    End Sub

    Private Sub DGV_Profilzuordnung_DragEnter(sender As Object, e As DragEventArgs) Handles dgvProfilzuordnung.DragEnter
        ' Only a DataGridViewRow payload gets Move; otherwise the effect stays None and DragDrop
        ' moves nothing.
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub DGV_Profilzuordnung_MouseMove(sender As Object, e As MouseEventArgs) Handles dgvProfilzuordnung.MouseMove
        Dim dragrow As DataGridViewRow

        ' A drag starts only while a button is held, a row was pressed, and the pointer has left
        ' the drag box.
        If e.Button <> MouseButtons.None AndAlso mdrect <> Rectangle.Empty AndAlso Not mdrect.Contains(e.X, e.Y) Then
            dragrow = dgvProfilzuordnung.Rows(mdindex)
            dgvProfilzuordnung.DoDragDrop(dragrow, DragDropEffects.Move)
        End If
    End Sub

    Private Sub DGV_Profilzuordnung_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvProfilzuordnung.MouseDown
        mdindex = dgvProfilzuordnung.HitTest(e.X, e.Y).RowIndex

        If mdindex <> -1 Then
            Dim dragsize As Size = SystemInformation.DragSize
            ' For a 4 by 4 drag size and a press at (100, 50), the box starts at (98, 48) and
            ' spans 4 by 4.
            mdrect = New Rectangle(New Point(CInt(e.X - dragsize.Width / 2), CInt(e.Y - dragsize.Height / 2)), dragsize)
        Else
            mdrect = Rectangle.Empty
        End If
    End Sub

    Private Sub DGV_Profilzuordnung_DragDrop(sender As Object, e As DragEventArgs) Handles dgvProfilzuordnung.DragDrop
        Dim movintex As Integer
        Dim nRow As DataGridViewRow
        ' Drop coordinates arrive in screen space and are converted to client space before the hit
        ' test.
        Dim cp As Point = dgvProfilzuordnung.PointToClient(New Point(e.X, e.Y))

        movintex = dgvProfilzuordnung.HitTest(cp.X, cp.Y).RowIndex
        If e.Effect = DragDropEffects.Move Then
            nRow = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
            ' A drop outside any row does nothing. Removing first shifts indexes: with rows A-E,
            ' dragging B onto row 3 gives A, C, D, B, E.
            If movintex <> -1 Then
                dgvProfilzuordnung.Rows.RemoveAt(mdindex)
                dgvProfilzuordnung.Rows.Insert(movintex, nRow)
            End If
        End If
    End Sub

    Private Sub DGV_MaxxDBParameter_MouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvProfilzuordnung.CellMouseUp
        ' Header rows are ignored. The current cell moves to column 1 so the delete item acts on
        ' the clicked row.
        If e.RowIndex >= 0 Then
            If e.Button = MouseButtons.Right Then
                dgvProfilzuordnung.Rows(e.RowIndex).Selected = True
                dgvProfilzuordnung.CurrentCell = dgvProfilzuordnung.Rows(e.RowIndex).Cells(1)
                ContextMenuStrip1.Show(dgvProfilzuordnung, e.Location)
                ContextMenuStrip1.Show(Cursor.Position)
            End If
        End If
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        ' Removes CurrentRow, which the right-click handler has set.
        dgvProfilzuordnung.Rows.Remove(dgvProfilzuordnung.CurrentRow)
    End Sub

End Class
