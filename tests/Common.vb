Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Helpers of the tests: the registry lives in the temporary folders that the test command names
''' (MONO_REGISTRY_PATH, HOME), and message boxes are answered while the work runs.
''' </summary>
Module Common

    ''' <summary>Runs work, answers each message box it shows, and returns their texts.</summary>
    Public Function Answering(work As Action, Optional answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Dim textField = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           texts.Add(CStr(textField.GetValue(f)))
                                           f.DialogResult = answer
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            work()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>Removes a key tree of the test registry, if it is there.</summary>
    Public Sub DeleteKey(root As RegistryKey, path As String)
        root.DeleteSubKeyTree(path, False)
    End Sub

    ''' <summary>Empties the main program's keys in both hives.</summary>
    Public Sub ResetProgramRegistry()
        DeleteKey(Registry.LocalMachine, JalsaVex.MainRegpath)
        DeleteKey(Registry.CurrentUser, JalsaVex.MainRegpath)
    End Sub

End Module
