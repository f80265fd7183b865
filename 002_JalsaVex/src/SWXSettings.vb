''' <summary>
''' A plain holder with no logic: every member is a public field, so callers read and assign values
''' directly and nothing checks or validates them.
''' </summary>
Public Class SWXSettings
    Public Path As String
    ''' <summary>
    ''' Declared as Object, so any value can be stored here without a cast.
    ''' </summary>
    Public PathField As Object
    Public PathLabel As Object
    Public ToolboxPathMaxxDB As String
    Public ToolboxPathMaxxDBLabel As Object
    Public ToolboxPathMaxxDBField As Object
    Public ToolboxPathEPDM As String
    Public RegPath As String
    Public RegActive As Integer
    Public RegNotDelete As Integer
    Public ComposerPath As String
    Public Version As String
    Public Jahr As String
    Public ComposerVersion As String
    Public Active As Integer
    Public Language As String
End Class
