Imports System.Security.Principal
Imports JalsaVex.Base.Shared.Helpers

''' <summary>
''' This part adds no handlers; the grid and its menu come from the designer part.
''' </summary>
Public Class ctlStartupAddins

End Class
