' Stand-in for the string-hiding runtime of the obfuscator that the main program was built with,
' which is not here. Each call returns the text of its argument unchanged: the number as text, or
' the given text. Nothing is decoded.

Namespace Global.ProtectedStrings
    Public Class StringPool
        Public Shared Function GetString(ByVal id As Integer) As String
            Return CStr(id)
        End Function
    End Class
End Namespace

Public Class SG9KiyIbtdgGDf12qr
    Public Class z2jc63fLkugS1X8Q9N
        Public Shared Function tE1kD1vbB(ByVal id As Integer) As String
            Return CStr(id)
        End Function
    End Class
End Class

Public Module Obfuscator
    ' The item constants hold their own names.
    Public Const itemCheck32 As String = "itemCheck32"
    Public Const itemCheck64 As String = "itemCheck64"
    Public Const itemAt As String = "itemAt"
    Public Const itemErrReg As String = "itemErrReg"
    Public Const itemErrWriteReg As String = "itemErrWriteReg"
    Public Const itemRegKey As String = "itemRegKey"
    Public Const itemRegKeyPath As String = "itemRegKeyPath"
    Public Const itemHyp As String = "itemHyp"
    Public Const itemNull As String = "itemNull"

    Public Function EString32(ByVal text As String) As String
        Return text
    End Function

    Public Function mc(ByVal text As String, ByVal mode As String) As String
        Return text
    End Function
End Module
