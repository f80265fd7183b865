' Stand-in for the scripting shell object that the main program creates by a scrambled ProgID
' (Globale_Funktionen_Variablen.wshshell). Only ExpandEnvironmentStrings is called; it expands
' %NAME% variables from this process's environment, leaving unknown ones as they are; no text
' (Nothing) gives an empty text, as the COM call does.
Imports System.Runtime.InteropServices

<ProgId("с9KЗAk8K4Ч5bR6Ш4к7ц")>
Public Class ScriptShell
    Public Function ExpandEnvironmentStrings(ByVal value As String) As String
        Return Environment.ExpandEnvironmentVariables(If(value, ""))
    End Function
End Class
