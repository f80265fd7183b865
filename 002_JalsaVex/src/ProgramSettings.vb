''' <summary>
''' Holds a Name and a Path string as public fields, with no behaviour.
''' </summary>
Public Class ProgramSettings
    Public Name As String
    Public Path As String
End Class
