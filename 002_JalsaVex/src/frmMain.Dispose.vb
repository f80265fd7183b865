' Stores the drilling-assistant "keep selection" menu choice under the current user's registry key
' and logs each write. Also releases designer components when the form is disposed.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Private Sub BohrungsassistentAuswahlBeibehaltenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Click
        ' Both branches write the same value name, so each click overwrites the stored choice with
        ' the value for the current check state.
        If BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Checked = True Then
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, strRegkeyBHZB, strRegValueAuswahlBehalten)
            WriteLogFile("Set the following Registry Value: " & BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Text & " = " & strRegValueAuswahlBehalten)
        Else
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, strRegkeyBHZB, strRegValueAuswahlVergessen)
            WriteLogFile("Set the following Registry Value: " & BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Text & " = " & strRegValueAuswahlVergessen)
        End If
    End Sub


    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are only disposed on explicit disposal, not from finalization, and only
            ' if any exist.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base cleanup happens even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
