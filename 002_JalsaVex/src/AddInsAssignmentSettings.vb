''' <summary>
''' Plain data holder for one add-in assigned to a database; each field stays Nothing until assigned.
''' </summary>
Public Class AddInsAssignmentSettings
    Public Database As String
    Public AddIn As String
    Public Active
End Class
