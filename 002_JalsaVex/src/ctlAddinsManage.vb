''' <summary>
''' An empty class body, so this code gives it no members or behavior.
''' </summary>
Public Class ctlAddinsManage

End Class
