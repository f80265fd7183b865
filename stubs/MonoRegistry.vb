' Part of running on Mono in place of Windows: Mono keeps the registry keys a process has loaded in
' memory, writes changes to disk up to 3 seconds later and never reads back what another process
' wrote, while Windows shares one live registry. Sync writes every loaded key to disk and forgets
' them, so that another process (the reg, regedit and RegAdminTool stand-ins, or the program that
' started them) sees this one's changes, and this one's next read sees theirs. Does nothing off Mono.
Imports System.Reflection

Namespace Global.MonoRuntime
    Public Module MonoRegistry
        Public Sub Sync()
            Dim handler = Type.GetType("Microsoft.Win32.KeyHandler")
            If handler Is Nothing Then Return
            SyncLock handler
                For Each tableName In {"dir_to_handler", "key_to_handler"}
                    Dim table = CType(handler.GetField(tableName, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Hashtable)
                    For Each loaded In table.Values
                        handler.GetMethod("Flush").Invoke(loaded, Nothing)
                    Next
                    table.Clear()
                Next
            End SyncLock
        End Sub
    End Module
End Namespace
