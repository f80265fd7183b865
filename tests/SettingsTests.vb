Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Settings is built from an emptied program registry in every test. The constructor and Dispose
''' both reset it, and tests that write outside it remove those keys themselves.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    Public Sub New()
        ResetProgramRegistry()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ResetProgramRegistry()
    End Sub

    <Fact>
    Public Sub EmptyRegistryGivesFourVersionsWithTheirDefaultYears()
        ' With nothing stored, four versions are made from the current year. In 2025 they would be
        ' 2023, 2024, 2025 and 2026, with the third, at index 2, named SOLIDWORKS 2025 and not
        ' active.
        Dim s As New Settings
        Dim year = Date.Now.Year
        Assert.Equal({CStr(year - 2), CStr(year - 1), CStr(year), CStr(year + 1)}, s.swxInstances.Select(Function(v) v.Jahr).ToArray())
        Assert.Equal("SOLIDWORKS " & year, s.swxInstances(2).Version)
        Assert.Equal(0, CInt(s.swxInstances(2).Active))
        Assert.Empty(s.maxxDBInstances)
        Assert.Empty(s.FolderResetInstances)
    End Sub

    <Fact>
    Public Sub ConfiguredVersionMaxxDBDatabaseAndFolderResetAreFound()
        Dim hklm = "HKEY_LOCAL_MACHINE\" & MainRegpath
        ' SOLIDWORKS2 puts 2021 into the second slot, index 1; SOLIDWORKS2021 then marks that year
        ' active, and SolidworksInstance2021 gives its path.
        Registry.SetValue(hklm & "\Booster", "SOLIDWORKS2", "2021")
        Registry.SetValue(hklm & "\Booster", "SOLIDWORKS2021", 1)
        Registry.SetValue(hklm & "\SolidworksInstance2021", "Path2021", "/opt/cad/2021/")
        ' The number between Name and Maxx pairs a database name with its path, the same way the
        ' FolderReset entries below pair Destination with Target.
        Registry.SetValue(hklm & "\MaxxDB", "Name1Maxx", "Werk")
        Registry.SetValue(hklm & "\MaxxDB", "Path1Maxx", "/srv/maxx")
        Registry.SetValue(hklm & "\FolderReset", "Destination1FolderReset", "Vorlagen")
        Registry.SetValue(hklm & "\FolderReset", "Target1FolderReset", "/tmp/ziel")

        Dim s As New Settings
        Dim v = s.swxInstances(1)
        Assert.Equal("2021", v.Jahr)
        Assert.Equal("/opt/cad/2021/", v.Path)
        Assert.Equal(1, CInt(v.Active))
        Assert.Equal("Werk", s.maxxDBInstances.Single().Name)
        Assert.Equal("/srv/maxx", s.maxxDBInstances.Single().Path)
        Assert.Equal("Vorlagen", s.FolderResetInstances.Single().Name)
        Assert.Equal("/tmp/ziel", s.FolderResetInstances.Single().TargetPath)
    End Sub

    <Fact>
    Public Sub YearAddInWhoseStartupKeyHasNoTitleIsNamedAfterItsName()
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS2", "2021")
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS2021", 1)
        Registry.SetValue(RegpathHKLM & "\SolidworksInstance2021", "Path2021", "/opt/cad/2021/")
        Registry.SetValue(RegpathHKLM & Regpath, "CLSID2021", 1)
        ' The description under the year's add-in key is the only name given; the startup key for
        ' {c0} is created empty, with no title.
        Registry.SetValue(RegpathHKLM & Regpath & "2021\{c0}", "Description", "COMPASS")
        Registry.LocalMachine.CreateSubKey(Regpathapp & "2021\AddInsStartup\{c0}").Dispose()
        Try
            Dim addIn = New Settings().AddInInstances.Single(Function(a) a.ClassID = "{c0}")
            ' Name and Title are both built from the description plus " (64bit) für " and the
            ' year: COMPASS and 2021 give COMPASS (64bit) für 2021.
            Assert.Equal({"COMPASS (64bit) für 2021", "COMPASS (64bit) für 2021"}, {addIn.Name, addIn.Title})
            Assert.True(addIn.Installed)
        Finally
            ' This tree lies outside the program registry that the constructor and Dispose reset,
            ' so it is removed here.
            DeleteKey(Registry.LocalMachine, "SOFTWARE\Microsoft\SOLIDWORKS")
        End Try
    End Sub

    <Fact>
    Public Sub AdminListsSqlInstancesWithTheirAgentAndSkipsOneWithout()
        ' Admin set to 1 in the user key makes Settings list SQL services.
        Registry.SetValue(RegpathHKCU, "Admin", 1)
        Dim sql = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft SQL Server\"
        ' The instance MSSQLSERVER maps to MSSQL15.MSSQLSERVER, whose DefaultData becomes the
        ' listed data path.
        Registry.SetValue(sql & "Instance Names\SQL", "MSSQLSERVER", "MSSQL15.MSSQLSERVER")
        Registry.SetValue(sql & "MSSQL15.MSSQLSERVER\MSSQLServer", "DefaultData", "/srv/sql")
        Dim services = {"MSSQLSERVER", "SQLSERVERAGENT", "MSSQL$OHNEAGENT"}.Select(Function(n) ServiceProcess.ServiceController.ServicesKey & "\" & n).ToList()
        ' Every service key gets a DisplayName equal to the last part of its path, e.g.
        ' MSSQL$OHNEAGENT; only MSSQLSERVER has the SQLSERVERAGENT agent to go with it.
        services.ForEach(Sub(k) Registry.SetValue("HKEY_LOCAL_MACHINE\" & k, "DisplayName", k.Split("\"c).Last()))
        Try
            Dim listed = New Settings().ServiceInstances
            Assert.DoesNotContain(listed, Function(x) x.Displayname = "MSSQL$OHNEAGENT")
            Dim service = listed.Single(Function(x) x.Displayname = "MSSQLSERVER")
            Assert.Equal({"MSSQLSERVER", "SQLSERVERAGENT", "/srv/sql"}, {service.Displayname, service.DisplaynameAgent, service.SQLDataPath})
        Finally
            services.ForEach(Sub(k) DeleteKey(Registry.LocalMachine, k))
            DeleteKey(Registry.LocalMachine, "SOFTWARE\Microsoft\Microsoft SQL Server")
        End Try
    End Sub

    <Fact>
    Public Sub RegisteredUserAddInIsListedFromTheFirstStart()
        ' Only the existence of this class key is set up, and that alone makes the add-in count as
        ' installed.
        Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\CLSID\{482B3FDC-50F2-4039-84B3-AE39F888CA4E}").Dispose()
        Try
            Assert.True(New Settings().AddInInstances.Single(Function(a) a.Name = "MaxxDBEDM-Addin").Installed)
        Finally
            DeleteKey(Registry.LocalMachine, "SOFTWARE\Classes")
        End Try
    End Sub

End Class
