Imports System.Security.Principal
Imports JalsaVex.Base.Shared.Helpers

''' <summary>
''' The grid and its menu come from the designer part; a right-click makes its row current, which
''' the menu's delete item removes.
''' </summary>
Public Class ctlStartupAddins

    Private Sub dgvAddinsStartup_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvAddinsStartup.CellMouseUp
        If e.RowIndex >= 0 AndAlso e.Button = MouseButtons.Right Then dgvAddinsStartup.CurrentCell = dgvAddinsStartup.Rows(e.RowIndex).Cells(0)
    End Sub

    Private Sub ZeileLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeileLöschenToolStripMenuItem.Click
        dgvAddinsStartup.Rows.Remove(dgvAddinsStartup.CurrentRow)
    End Sub

End Class
