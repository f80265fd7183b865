''' <summary>
''' Stores Name, Path and Version strings plus SWXDelete and Toolbox flags as fields.
''' </summary>
Public Class RegProfileSettings
    Public Name As String
    Public Path As String
    Public Version As String
    Public SWXDelete As Boolean
    Public Toolbox As Boolean
End Class
