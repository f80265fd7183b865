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

    ''' <summary>
    ''' Clicks a button whether or not its tab is shown (PerformClick clicks only a shown one):
    ''' which tabs show is the main window's matter, not the job's.
    ''' </summary>
    Public Sub ClickButton(button As Button)
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>Removes a key tree of the test registry, if it is there.</summary>
    Public Sub DeleteKey(root As RegistryKey, path As String)
        root.DeleteSubKeyTree(path, False)
    End Sub

    ''' <summary>
    ''' Loads the main window (the default instance the modules address) as Form1_Load does, from
    ''' the settings to the window behind the licence check. Its Load handler, which would run the
    ''' check (always refused here) when the window is shown, is detached first. With inLoad the
    ''' window is filled inside its Load event and shown, as the program does.
    ''' </summary>
    Public Function OpenMainWindow(Optional inLoad As Boolean = False) As JalsaVex.frmMain
        Dim main = JalsaVex.My.MyProject.Forms.frmMain
        RemoveHandler main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), main, "Form1_Load"), EventHandler)
        JalsaVex.sessionSettings = New JalsaVex.Settings
        JalsaVex.SetLanguageDescription()
        If inLoad Then
            AddHandler main.Load, Sub() main.LoadWindow()
            main.Show()
        Else
            main.LoadWindow()
        End If
        Return main
    End Function

    Public Sub CloseMainWindow()
        JalsaVex.My.MyProject.Forms.frmMain = Nothing
    End Sub

    ''' <summary>
    ''' Waits (30 s at most) for the CAD stand-in's start record, the file "&lt;its exe&gt;.log", and
    ''' returns it: "&lt;pid&gt; &lt;arguments&gt;".
    ''' </summary>
    Public Function StartRecord(log As String) As String
        Dim until = Date.Now.AddSeconds(30)
        While Not IO.File.Exists(log) AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        End While
        Return IO.File.ReadAllText(log)
    End Function

    ''' <summary>Empties the main program's keys (MainRegpath and its siblings) in both hives.</summary>
    Public Sub ResetProgramRegistry()
        Dim vendor = IO.Path.GetDirectoryName(JalsaVex.MainRegpath.Replace("\", "/"))
        DeleteKey(Registry.LocalMachine, vendor)
        DeleteKey(Registry.CurrentUser, vendor)
    End Sub

End Module
