''' <summary>
''' Pairs a Database string with a Profile string as public fields, without logic.
''' </summary>
Public Class RegProfileAssignmentSettings
    Public Database As String
    Public Profile As String
End Class
