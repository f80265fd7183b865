''' <summary>
''' Groups one database's path, type, license string, name, ODBC and SQL login values as public
''' strings.
''' </summary>
Public Class MaxxDBSettings
    Public Path As String
    Public Dbtype As String
    Public Licstring As String
    Public Name As String
    Public Odbc As String
    Public SqlPass As String
    Public SqlUser As String
End Class
