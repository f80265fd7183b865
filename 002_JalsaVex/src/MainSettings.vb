''' <summary>
''' Holds main program settings as public fields; the integer fields act as flags, and PDM or MaxxDB
''' equal to 1 adds database choices to the assignment dialog.
''' </summary>
Public Class MainSettings
    Public Admin As Integer
    Public Debug As Integer
    Public OptionenAdmin As Integer
    Public Entwicklung As Integer
    Public AutoUpdate As Integer
    Public OnlineUpdate As Integer
    Public Updatepath As String
    Public GeneralOptionFile As String
    Public MaxxDB As Integer
    Public PDM As Integer
    Public Regprofile As Integer
End Class
