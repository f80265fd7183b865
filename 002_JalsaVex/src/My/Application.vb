Namespace My
    ''' <summary>
    ''' The application framework starts with frmMain, the default instance that the modules address as frmMain.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.JalsaVex.frmMain
        End Sub
    End Class
End Namespace
