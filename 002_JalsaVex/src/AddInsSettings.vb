''' <summary>
''' Plain data holder for one add-in; each field stays Nothing (False) until assigned.
''' </summary>
Public Class AddInsSettings
    Public Name As String
    Public ClassID As String
    Public Title As String
    Public Typ As String
    Public Installed As Boolean
    Public Active As Boolean
    Public Manage As Boolean
End Class
