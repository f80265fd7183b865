' Stand-in for the scripting file system object that the main program creates by its ProgID
' (Funktionen.CheckFolder and CreateFolder). Both only create it and then work with System.IO, so
' no member of it is called and this class has none.
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
End Class
