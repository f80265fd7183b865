Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The program's callers of the Windows tools (registry export/import, services through the admin tool).
''' </summary>
Public Class ToolTests
    Implements IDisposable

    ''' <summary>
    ''' A service set up only as registry values for the admin tool to act on; Dispose removes it.
    ''' </summary>
    Const ServiceKey As String = "SYSTEM\CurrentControlSet\Services\MSSQL$TEST"

    Public Sub New()
        ResetProgramRegistry()
        ' The shared sessionSettings and the language texts are set up before each test runs the
        ' tools.
        sessionSettings = New Settings
        SetLanguageDescription()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteKey(Registry.CurrentUser, "Software\ExportTest")
        DeleteKey(Registry.LocalMachine, ServiceKey)
        CloseMainWindow()
    End Sub

    <Fact>
    Public Sub ExportedKeyTreeImportsBackIntoAnEmptiedKey()
        ' A string with quotes and a backslash, plus a number in a subkey, check that the round
        ' trip keeps both the text and the number.
        Registry.SetValue("HKEY_CURRENT_USER\Software\ExportTest", "Text", "a ""b"" \c")
        Registry.SetValue("HKEY_CURRENT_USER\Software\ExportTest\Sub", "Zahl", 42)
        Dim file = IO.Path.GetTempFileName()

        Assert.True(RegistryExport("HKEY_CURRENT_USER\Software\ExportTest", file))
        ' The key is deleted between export and import, so the values read afterwards can only
        ' come from the file.
        DeleteKey(Registry.CurrentUser, "Software\ExportTest")
        Assert.True(RegistryImport(file))

        Assert.Equal("a ""b"" \c", Registry.GetValue("HKEY_CURRENT_USER\Software\ExportTest", "Text", Nothing))
        Assert.Equal(42, Registry.GetValue("HKEY_CURRENT_USER\Software\ExportTest\Sub", "Zahl", Nothing))
    End Sub

    <Fact>
    Public Sub ExportOfAMissingKeyAndImportOfANonRegistryFileFail()
        Dim file = IO.Path.GetTempFileName()
        ' ExportTest is not created in this test, so there is nothing to export.
        Assert.False(RegistryExport("HKEY_CURRENT_USER\Software\ExportTest", file))
        IO.File.WriteAllText(file, "kein Registry-Export")
        Assert.False(RegistryImport(file))
    End Sub

    <Fact>
    Public Sub ServiceIsStoppedAndStartedThroughTheAdminToolWithItsExitCodes()
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & ServiceKey, "DisplayName", "MSSQL$TEST")
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & ServiceKey, "Name", "MSSQL$TEST")
        ' Status 4 is the value of ServiceControllerStatus.Running, so the service begins as
        ' running.
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & ServiceKey, "Status", 4)
        Dim service As New ServiceProcess.ServiceController("MSSQL$TEST")

        ' Passing 3 stops the service and passing 2 starts it again, each with exit code 0, and
        ' ServiceController then reads the new status.
        Assert.Equal(0, ServiceStartStop("MSSQL$TEST", "3"))
        Assert.Equal(ServiceProcess.ServiceControllerStatus.Stopped, service.Status)
        Assert.Equal(0, ServiceStartStop("MSSQL$TEST", "2"))
        Assert.Equal(ServiceProcess.ServiceControllerStatus.Running, service.Status)
        ' Nothing to do: the admin tool's exit code 2 is passed on.
        Assert.Equal(2, ServiceStartStop("MSSQL$TEST", "2"))
    End Sub

    <Fact>
    Public Sub AServiceNotYetInstalledGoesToTheAdminToolForItsInstallByTheNameGiven()
        ' The name is passed on even though no service key exists for it; the progress list's last
        ' entry ends with that name and the install text.
        ServiceStartStop("NEU$TEST", "Install")
        Assert.EndsWith("NEU$TEST " & Msg("KW_wird_installiert"), CStr(JalsaVex.My.MyProject.Forms.frmProgress.lstFortschritt.Items.Cast(Of Object).Last()))
    End Sub

End Class
