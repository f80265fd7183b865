' Stand-in for the scripting runtime's file system object (ProgID Scripting.FileSystemObject). The
' main program creates it in Funktionen.CheckFolder and CreateFolder and calls nothing on it; the
' folder work itself is done with System.IO.
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
End Class
