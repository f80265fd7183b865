' Stand-in for the scripting file system object that Funktionen.CheckFolder and CreateFolder create
' by its ProgID ("Scripting.FileSystemObject") before they test and make the folder themselves with
' System.IO. Neither calls a member of it, so it has none.
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
End Class
