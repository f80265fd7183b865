Imports Microsoft.Win32
Imports SetLicense
Imports Xunit

''' <summary>
''' Each test runs against a freshly emptied tool key and CAD key: the constructor clears both and
''' recreates the tool key, and Dispose clears them again, so values set by one test never reach the
''' next.
''' </summary>
Public Class SetLicenseTests
    Implements IDisposable

    ''' <summary>
    ''' The tool's own key. Its path travels to the dialog inside the second argument built by Open,
    ''' so Value reads exactly where the dialog writes.
    ''' </summary>
    Const RegPath As String = "Software\TestTool"
    ''' <summary>
    ''' The key where the CAD installation keeps its serial; SerialIsCopiedFromTheCadKey shows a
    ''' serial placed here ending up in the tool's key as well.
    ''' </summary>
    Const CadKey As String = "SOFTWARE\Solidworks\Licenses\Serial Numbers"
    ''' <summary>
    ''' Six groups of four digits joined by single spaces, one group per txtSerial field.
    ''' </summary>
    Const Serial As String = "1111 2222 3333 4444 5555 6666"

    Public Sub New()
        ' Dispose runs first so that keys left by an aborted earlier run are gone before the tool
        ' key is created empty.
        Dispose()
        Registry.LocalMachine.CreateSubKey(RegPath).Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteKey(Registry.LocalMachine, RegPath)
        DeleteKey(Registry.LocalMachine, CadKey)
    End Sub

    Private Shared Function Value(name As String) As Object
        ' Relies on the constructor having created RegPath; a value that was never written comes
        ' back as Nothing, which the tests check with Assert.Null.
        Return Registry.LocalMachine.OpenSubKey(RegPath).GetValue(name)
    End Function

    ''' <summary>
    ''' The dialog comes back through ByRef because the return value is already the list Answering
    ''' collects while the dialog is constructed; Show runs outside Answering, so only construction
    ''' is covered by that list.
    ''' </summary>
    Private Shared Function Open(ByRef dlg As LicenseInput) As List(Of String)
        Dim d As LicenseInput = Nothing
        ' Splitting the second argument on ",SWSMW," gives Tool, Software\TestTool, 1024 and 2015;
        ' Tool becomes the dialog's caption, and the second field is the key the dialog writes to.
        Dim shown = Answering(Sub() d = New LicenseInput({"swsmw.exe", "Tool,SWSMW," & RegPath & ",SWSMW,1024,SWSMW,2015"}))
        d.Show()
        dlg = d
        Return shown
    End Function

    <Fact>
    Public Sub JoinedArgumentsShowNameAndSerialAndTheRefusedKeyIsNotStored()
        ' Here the serial sits only in the tool's key, CadKey stays empty, and a key is already
        ' stored.
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & RegPath, "Solidworks", Serial)
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & RegPath, "Serial", "OLD-KEY")
        Dim dlg As LicenseInput = Nothing
        Assert.Empty(Open(dlg))
        Assert.Equal("Tool", dlg.Text)
        Assert.Equal({"1111", "2222", "3333", "4444", "5555", "6666"}, {dlg.txtSerial_1.Text, dlg.txtSerial_2.Text, dlg.txtSerial_3.Text, dlg.txtSerial_4.Text, dlg.txtSerial_5.Text, dlg.txtSerial_6.Text})
        Assert.Equal("UNGÜLTIG", dlg.txtTyp.Text)

        dlg.txtLizenz.Text = "NEW-KEY"
        ' Clicking OK with the refused key shows no message and closes the dialog, yet the stored
        ' key stays OLD-KEY.
        Assert.Empty(Answering(Sub() dlg.OK_Button.PerformClick()))
        Assert.Equal("OLD-KEY", Value("Serial"))
        Assert.True(dlg.IsDisposed)
    End Sub

    <Fact>
    Public Sub TheMainProgramHandsTheToolItsRegistryPathWithItsBackslashes()
        ' The CAD stand-in as swsmw.exe records the arguments it receives.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "setlicense-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SLDWORKS.exe"), IO.Path.Combine(dir, "swsmw.exe"))
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & JalsaVex.MainRegpath, "Pfad", dir)
        Try
            Dim main As JalsaVex.frmMain = Nothing
            Answering(Sub() main = OpenMainWindow())
            ' Call_SetLicense only returns once the tool has ended, so it runs on a task while the
            ' test waits for the tool's record and then kills the tool.
            Dim started = Threading.Tasks.Task.Run(Sub() main.Call_SetLicense())
            ' The launched program's log line starts with its process id, followed by the
            ' arguments it received.
            Dim line = StartRecord(IO.Path.Combine(dir, "swsmw.exe.log")).TrimEnd()
            Process.GetProcessById(CInt(line.Split(" "c)(0))).Kill()
            Assert.True(started.Wait(30000))
            ' Taking the second field after splitting on ",SWSMW," isolates the registry path,
            ' whose backslashes must arrive unchanged.
            Assert.Equal(JalsaVex.MainRegpath, line.Split({",SWSMW,"}, StringSplitOptions.None)(1))
        Finally
            CloseMainWindow()
            ResetProgramRegistry()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheToolStartedByTheMainProgramWithAKeyStoredGetsPastItsKeyCheck()
        ' The real tool and the licence library stand-in beside it, in the tests' folder.
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & JalsaVex.MainRegpath, "Pfad", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c))
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & JalsaVex.MainRegpath, "Serial", "STORED-KEY-1")
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & CadKey, "Solidworks", Serial)
        MonoRuntime.MonoRegistry.Sync()
        Try
            Dim main As JalsaVex.frmMain = Nothing
            Answering(Sub() main = OpenMainWindow())
            Dim started = Threading.Tasks.Task.Run(Sub() main.Call_SetLicense())
            ' Ended with DllNotFoundException within a second or two when the library was not found.
            Assert.False(started.Wait(8000))
            ' Mono names the tool's process mono-sgen: it is found by its command line.
            For Each p In Process.GetProcessesByName("mono-sgen")
                ' cmdline holds the process's arguments separated by NUL characters, so Contains
                ' finds swsmw.exe among them whatever else mono-sgen was given.
                If IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("swsmw.exe") Then p.Kill()
            Next
            ' Once the tool is killed, Call_SetLicense returns.
            Assert.True(started.Wait(30000))
        Finally
            CloseMainWindow()
            ResetProgramRegistry()
        End Try
    End Sub

    <Fact>
    Public Sub SerialIsCopiedFromTheCadKey()
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & CadKey, "Solidworks", Serial)
        Dim dlg As LicenseInput = Nothing
        Assert.Empty(Open(dlg))
        ' The serial found under CadKey is written into the tool's key, split across the six
        ' fields and locked against editing.
        Assert.Equal(Serial, Value("Solidworks"))
        Assert.Equal("6666", dlg.txtSerial_6.Text)
        Assert.True(dlg.txtSerial_1.ReadOnly)
    End Sub

    <Fact>
    Public Sub ShortSerialUnlocksTheFieldsAndOnlyAChangedKeyStoresTheTypedSerial()
        ' Two groups are too few for six fields: one message is shown, and the fields stay empty
        ' and become editable.
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & CadKey, "Solidworks", "1111 2222")
        Dim dlg As LicenseInput = Nothing
        Assert.Single(Open(dlg))
        Assert.False(dlg.txtSerial_1.ReadOnly)
        Assert.Equal("", dlg.txtSerial_1.Text)
        For Each t In {dlg.txtSerial_1, dlg.txtSerial_2, dlg.txtSerial_3, dlg.txtSerial_4, dlg.txtSerial_5, dlg.txtSerial_6}
            t.Text = "9999"
        Next

        ' The key is unchanged (empty): the dialog just closes.
        Answering(Sub() dlg.OK_Button.PerformClick())
        ' The typed serial is not stored because the key did not change.
        Assert.Null(Value("Solidworks"))

        ' A new dialog starts empty again, so the fields are filled a second time before the key
        ' is changed.
        Open(dlg)
        For Each t In {dlg.txtSerial_1, dlg.txtSerial_2, dlg.txtSerial_3, dlg.txtSerial_4, dlg.txtSerial_5, dlg.txtSerial_6}
            t.Text = "9999"
        Next
        dlg.txtLizenz.Text = "TYPED-KEY"
        Answering(Sub() dlg.OK_Button.PerformClick())
        ' The six typed groups are joined with single spaces, while the typed key itself is not
        ' written as Serial.
        Assert.Equal("9999 9999 9999 9999 9999 9999", Value("Solidworks"))
        Assert.Null(Value("Serial"))
    End Sub

End Class
