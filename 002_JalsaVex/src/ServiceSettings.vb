''' <summary>
''' Holds the names, display names and SQL data path for a service and its agent.
''' </summary>
Public Class ServiceSettings
    Public Name As String
    Public Displayname As String
    Public NameAgent As String
    Public DisplaynameAgent As String
    Public SQLDataPath As String

End Class
