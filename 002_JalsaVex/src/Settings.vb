' Loads the program's configuration from the registry into public lists on a Settings instance
' and, when the Admin flag is 1, also scans the installed Windows services. The constructor starts
' logging and calls ReadSettings, which fills the lists in a fixed order. Main flags come first
' because the Admin flag decides whether services are scanned. The year list comes before the
' add-in steps that loop over it. Add-in assignments come last because they pair each installed
' add-in with each database row. Most list readers count the value names that contain a marker
' substring and then read values numbered 1..N. Add-in entries combine CLSID registration,
' per-year startup keys, user keys and the AddInsManage flags into AddInsSettings records.
Imports Microsoft.Win32
Public Class Settings

    ''' <summary>
    ''' Nothing in this class clears these lists, so each ReadSettings call appends to them.
    ''' Consumers read them as filled by the constructor's single call.
    ''' </summary>
    Public maxxDBInstances As New List(Of MaxxDBSettings)
    Public swxInstances As New List(Of SWXSettings)
    Public RegProfileInstances As New List(Of RegProfileSettings)
    Public RegProfileAssignmentInstances As New List(Of RegProfileAssignmentSettings)
    Public DatabaseResetInstances As New List(Of DatabaseResetSettings)
    Public ServiceInstances As New List(Of ServiceSettings)
    Public FolderResetInstances As New List(Of FolderResetSettings)
    Public ProgramInstances As New List(Of ProgramSettings)
    ''' <summary>
    ''' Holds one MainSettings record per ReadSettings call. ReadSettings reads index 0, so the
    ''' first record read is the one that decides the Admin test.
    ''' </summary>
    Public MainSettings As New List(Of MainSettings)
    Public AddInInstances As New List(Of AddInsSettings)
    Public AddInAssignmentInstances As New List(Of AddInsAssignmentSettings)

    ''' <summary>
    ''' By the time New returns, every list has been filled by one ReadSettings pass, and
    ''' LogClass.StartLogging has run before any registry read.
    ''' </summary>
    Public Sub New()
        LogClass.StartLogging()
        ReadSettings()
    End Sub

    ''' <summary>
    ''' Returns True on every path. A failing reader shows up as an exception, not as False. Because
    ''' the lists are appended to rather than replaced, calling it a second time on the same
    ''' instance adds a second set of entries.
    ''' </summary>
    Public Function ReadSettings() As Boolean

        InitMainSettings()
        InitMaxxDBSettings()
        InitSWXSettings()
        InitRegProfileSettings()
        InitRegProfileAssignmentSettings()
        InitDatabaseResetSettings()

        ' InitMainSettings must run first because MainSettings(0) throws on an empty list. When
        ' Admin is not 1, ServiceInstances is left untouched.
        If MainSettings(0).Admin = 1 Then
            InitServiceSettings()
        End If

        InitFolderResetSettings()
        InitProgramSettings()
        ' InitAddInSettings loops over swxInstances and indexes its last entry, and
        ' InitAddInAssignmentSettings walks AddInInstances. These calls must therefore stay after
        ' InitSWXSettings and in this order.
        InitAddInSettings()
        InitAddInAssignmentSettings()

        Return True
    End Function

#Region "Initialisierung der einzelnen Instanzen"
    Private Sub InitMainSettings()

        ' Registry.GetValue returns the given default only when the key exists but the value is
        ' missing. If the key itself is absent it returns Nothing, so a property can receive
        ' Nothing instead of the 0, 1 or "" shown.
        Dim setting As New MainSettings With {.Debug = My.Computer.Registry.GetValue(RegpathHKCU, "Debug", 0),
                                          .Admin = My.Computer.Registry.GetValue(RegpathHKCU, "Admin", 0),
                                          .Entwicklung = My.Computer.Registry.GetValue(RegpathHKCU, "Entwicklung", 0),
                                          .OptionenAdmin = My.Computer.Registry.GetValue(RegpathHKCU, "OptionenAdmin", 0),
                                          .AutoUpdate = My.Computer.Registry.GetValue(RegpathHKCU & "\Booster", "AutoUpdate", 1),
                                          .OnlineUpdate = My.Computer.Registry.GetValue(RegpathHKLM, "OnlineUpdate", 1),
                                          .Updatepath = My.Computer.Registry.GetValue(RegpathHKLM, "Updatepath", ""),
                                          .GeneralOptionFile = My.Computer.Registry.GetValue(RegpathHKLM, "GeneralOptionFile", ""),
                                          .MaxxDB = My.Computer.Registry.GetValue(RegpathHKLM & "\Booster", "MaxxDB", 0),
                                          .PDM = My.Computer.Registry.GetValue(RegpathHKLM & "\Booster", "PDM", 0),
                                          .Regprofile = My.Computer.Registry.GetValue(RegpathHKLM & "\Booster", "Regprofile", 0)}
        MainSettings.Add(setting)
        ' Stored in Updatedownloadpath, a variable outside this class, and not in the MainSettings
        ' record.
        Updatedownloadpath = My.Computer.Registry.GetValue(RegpathHKLM, "Updatedownloadpath", "http://localhost/")
    End Sub
    ''' <summary>
    ''' Reads the MainRegpath\MaxxDB key read-only and leaves maxxDBInstances unchanged when the key
    ''' is absent. Entries are expected as Name&lt;N&gt;Maxx, Path&lt;N&gt;Maxx and so on, numbered
    ''' from 1 without gaps.
    ''' </summary>
    Private Sub InitMaxxDBSettings()

        Dim MaxxDBRegkey As RegistryKey
        Dim i As Integer = 0

        MaxxDBRegkey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\MaxxDB", False)
        If MaxxDBRegkey Is Nothing Then Exit Sub
        ' N is the count of value names containing "Name" anywhere. With Name1Maxx, Name3Maxx and
        ' Path1Maxx, N is 2. Entry 2 then reads as all Nothing and entry 3 is never read.
        For Each s As String In MaxxDBRegkey.GetValueNames
            If s.Contains("Name") Then i = i + 1
        Next

        For j As Integer = 0 To i - 1
            If Not MaxxDBRegkey Is Nothing Then
                ' For j = 1 the names read are Name2Maxx, Path2Maxx and so on. Any missing value
                ' becomes Nothing.
                Dim setting As New MaxxDBSettings With {.Name = MaxxDBRegkey.GetValue("Name" & j + 1 & "Maxx", Nothing),
                                                        .Path = MaxxDBRegkey.GetValue("Path" & j + 1 & "Maxx", Nothing),
                                                        .Licstring = MaxxDBRegkey.GetValue("Licstring" & j + 1 & "Maxx", Nothing),
                                                        .Odbc = MaxxDBRegkey.GetValue("Odbc" & j + 1 & "Maxx", Nothing),
                                                        .SqlUser = MaxxDBRegkey.GetValue("SqlUser" & j + 1 & "Maxx", Nothing),
                                                        .SqlPass = MaxxDBRegkey.GetValue("SqlPass" & j + 1 & "Maxx", Nothing),
                                                        .Dbtype = MaxxDBRegkey.GetValue("Dbtype" & j + 1 & "Maxx", Nothing)}
                maxxDBInstances.Add(setting)
            End If
        Next
    End Sub
    Private Sub InitSWXSettings()

        ' Cleared first so that each call rebuilds exactly four years rather than adding to an
        ' earlier list.
        Jahresliste.Clear()
        Dim value As String

        ' Slots 1..4 are read from the \Booster values numbered 1 to 4. With current year Y and no
        ' values set, the list becomes Y-2, Y-1, Y, Y+1.
        For i As Integer = 0 To 3
            value = My.Computer.Registry.GetValue(RegpathHKLM & "\Booster", "SOLIDWORKS" & i + 1, Nothing)
            ' In VB a String compared with = Nothing is also True for "", so an empty registry
            ' value falls back to the computed year as well.
            If value = Nothing Then
                Jahresliste.Add(Date.Now.Year + (i - 2))
            Else
                Jahresliste.Add(value)
            End If
        Next


        For Each jahr As String In Jahresliste

            ' Looks for a subkey named with the year appended, e.g. SolidworksInstance followed by
            ' the year from Jahresliste.
            Dim RK As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\SolidworksInstance" & jahr, False)

            If Not RK Is Nothing Then


                ' Path and ComposerPath use value names with the year appended, while the other
                ' values do not. Active comes from the year-suffixed value under
                ' RegpathHKLM\Booster, not from the slot-numbered one read above. Language comes
                ' from RegpathHKCU\Booster.
                Dim setting As New SWXSettings With {.Path = RK.GetValue("Path" & jahr, Nothing),
                                                     .ToolboxPathMaxxDB = RK.GetValue("ToolboxPathMaxxDB", Nothing),
                                                     .ToolboxPathEPDM = RK.GetValue("ToolboxPathEPDM", Nothing),
                                                     .RegPath = RK.GetValue("RegPath", Nothing),
                                                     .RegActive = RK.GetValue("RegActive", 0),
                                                     .RegNotDelete = RK.GetValue("RegNotDelete", 0),
                                                     .ComposerPath = RK.GetValue("ComposerPath" & jahr, Nothing),
                                                     .Jahr = jahr,
                                                     .Version = "SOLIDWORKS " & jahr,
                                                     .ComposerVersion = "ComposerVersion" & jahr,
                                                     .Active = My.Computer.Registry.GetValue(RegpathHKLM & "\Booster", "SOLIDWORKS" & jahr, 0),
                                                     .Language = My.Computer.Registry.GetValue(RegpathHKCU & "\Booster", "Language" & jahr, Nothing)}
                swxInstances.Add(setting)
            Else
                ' Without the subkey, the year still gets a placeholder, so swxInstances gains one
                ' entry per year on both paths. Active is 0, so the add-in readers skip it.
                ' RegNotDelete and Language are left at their type defaults.
                Dim setting As New SWXSettings With {.Path = "",
                                                     .ToolboxPathMaxxDB = "",
                                                     .ToolboxPathEPDM = "",
                                                     .RegPath = "",
                                                     .RegActive = 0,
                                                     .ComposerPath = "",
                                                     .Jahr = jahr,
                                                     .Version = "SOLIDWORKS " & jahr,
                                                     .ComposerVersion = "ComposerVersion" & jahr,
                                                     .Active = 0}
                swxInstances.Add(setting)

            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses the same count-then-read pattern as InitMaxxDBSettings, but the value names carry no
    ''' suffix: Name&lt;N&gt;, Path&lt;N&gt;, Version&lt;N&gt;, SWXDelete&lt;N&gt;,
    ''' Toolbox&lt;N&gt;.
    ''' </summary>
    Private Sub InitRegProfileSettings()

        Dim RegProfileRegKey As RegistryKey
        Dim i As Integer = 0

        RegProfileRegKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfile", False)
        If RegProfileRegKey Is Nothing Then Exit Sub
        For Each s As String In RegProfileRegKey.GetValueNames
            If s.Contains("Name") Then i = i + 1
        Next

        For j As Integer = 0 To i - 1
            If Not RegProfileRegKey Is Nothing Then
                Dim setting As New RegProfileSettings With {.Name = RegProfileRegKey.GetValue("Name" & j + 1, Nothing),
                                                            .Path = RegProfileRegKey.GetValue("Path" & j + 1, Nothing),
                                                            .Version = RegProfileRegKey.GetValue("Version" & j + 1, Nothing),
                                                            .SWXDelete = RegProfileRegKey.GetValue("SWXDelete" & j + 1, Nothing),
                                                            .Toolbox = RegProfileRegKey.GetValue("Toolbox" & j + 1, Nothing)}
                RegProfileInstances.Add(setting)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rows are counted by value names containing "Database". Each row pairs Database&lt;N&gt; with
    ''' Profile&lt;N&gt;.
    ''' </summary>
    Private Sub InitRegProfileAssignmentSettings()

        Dim RegProfileAssignmentRegKey As RegistryKey
        Dim i As Integer = 0

        RegProfileAssignmentRegKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\RegProfileAssignment", False)
        If RegProfileAssignmentRegKey Is Nothing Then Exit Sub
        For Each s As String In RegProfileAssignmentRegKey.GetValueNames
            If s.Contains("Database") Then i = i + 1
        Next

        For j As Integer = 0 To i - 1
            If Not RegProfileAssignmentRegKey Is Nothing Then
                Dim setting As New RegProfileAssignmentSettings With {.Database = RegProfileAssignmentRegKey.GetValue("Database" & j + 1, Nothing),
                                                            .Profile = RegProfileAssignmentRegKey.GetValue("Profile" & j + 1, Nothing)}
                RegProfileAssignmentInstances.Add(setting)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern as InitMaxxDBSettings, counted by "Name" with the Maxx suffix. Each row holds
    ''' the paths and the two service names used for a reset.
    ''' </summary>
    Private Sub InitDatabaseResetSettings()

        Dim DatabaseResetRegKey As RegistryKey
        Dim i As Integer = 0

        DatabaseResetRegKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\DatabaseReset", False)
        If DatabaseResetRegKey Is Nothing Then Exit Sub
        For Each s As String In DatabaseResetRegKey.GetValueNames
            If s.Contains("Name") Then i = i + 1
        Next

        For j As Integer = 0 To i - 1
            If Not DatabaseResetRegKey Is Nothing Then
                Dim setting As New DatabaseResetSettings With {.Name = DatabaseResetRegKey.GetValue("Name" & j + 1 & "Maxx", Nothing),
                                                            .Database = DatabaseResetRegKey.GetValue("Database" & j + 1 & "Maxx", Nothing),
                                                            .SQLDataPath = DatabaseResetRegKey.GetValue("SQLDataPath" & j + 1 & "Maxx", Nothing),
                                                            .SQLDataCopyPath = DatabaseResetRegKey.GetValue("SQLDataCopyPath" & j + 1 & "Maxx", Nothing),
                                                            .DataPath = DatabaseResetRegKey.GetValue("DataPath" & j + 1 & "Maxx", Nothing),
                                                            .DataCopyPath = DatabaseResetRegKey.GetValue("DataCopyPath" & j + 1 & "Maxx", Nothing),
                                                            .SQLServerService = DatabaseResetRegKey.GetValue("SQLServerService" & j + 1 & "Maxx", Nothing),
                                                            .SQLServerAgentService = DatabaseResetRegKey.GetValue("SQLServerAgentService" & j + 1 & "Maxx", Nothing)}
                DatabaseResetInstances.Add(setting)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks every installed service once. Display names with one of the listed prefixes are stored
    ''' by name only. Services whose display name starts with MSSQL are stored together with their
    ''' agent service and data path, or skipped entirely.
    ''' </summary>
    Private Sub InitServiceSettings()

        For Each service As ServiceProcess.ServiceController In ServiceProcess.ServiceController.GetServices()

            ' StartsWith here is case-sensitive and tests DisplayName, not ServiceName.
            If service.DisplayName.StartsWith("solidserver") _
                OrElse service.DisplayName.StartsWith("ACA") _
                OrElse service.DisplayName.StartsWith("bi_") _
                OrElse service.DisplayName.StartsWith("MRS") _
                OrElse service.DisplayName.StartsWith("SWCSS") Then

                Dim setting As New ServiceSettings With {.Name = service.ServiceName,
                                                         .Displayname = service.DisplayName}
                ServiceInstances.Add(setting)
            Else
                ' A database service is only recorded if its matching agent service can be opened,
                ' so the entry always carries a NameAgent and a DisplaynameAgent.
                If service.DisplayName.StartsWith("MSSQL") Then

                    Dim Zusatzordner As String = Nothing
                    Dim RegInst As String = Nothing
                    Dim NameAgent As String = Nothing
                    Dim SQLDataPath As String = Nothing
                    Dim DisplaynameAgent As String = Nothing
                    ' Starts as an empty controller. The agent's display name is read in the Try
                    ' below, where an agent that is not there throws and so skips the service.
                    Dim SQLServiceAgent As New ServiceProcess.ServiceController
                    ' A named instance has a ServiceName like MSSQL$ABC, where the part after "$"
                    ' (here ABC) is the instance name. Both the registry lookup and the agent name
                    ' are built from it.
                    If service.ServiceName.Contains("$") Then
                        ' MSSSQL$compass_new
                        Zusatzordner = service.ServiceName.Split("$"c)(1)
                        ' Maps the instance name to the instance ID under Instance Names\SQL. If
                        ' the instance is not listed there, RegInst stays Nothing and SQLDataPath
                        ' stays Nothing.
                        RegInst = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", Zusatzordner, Nothing)

                        If Not RegInst Is Nothing Then
                            If Not My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Microsoft SQL Server\" & RegInst & "\MSSQLServer", "DefaultData", Nothing) Is Nothing Then
                                SQLDataPath = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Microsoft SQL Server\" & RegInst & "\MSSQLServer", "DefaultData", Nothing)
                            Else
                                SQLDataPath = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Microsoft SQL Server\" & RegInst & "\MSSQLServer", "DefaultData", Nothing)
                            End If
                        End If

                        ' Reading DisplayName on a ServiceController for a service that does not
                        ' exist throws InvalidOperationException. Continue For then drops the
                        ' database service, not just the agent.
                        Try
                            NameAgent = "SQLAgent$" & Zusatzordner
                            SQLServiceAgent = New ServiceProcess.ServiceController(NameAgent)
                            DisplaynameAgent = SQLServiceAgent.DisplayName
                        Catch ex As Exception
                            Continue For
                        End Try
                    Else
                        ' MSSQLSERVER (Default installation)
                        Try
                            ' For the default instance the ID is looked up under the fixed name
                            ' MSSQLSERVER, and the agent has the fixed name SQLSERVERAGENT. Any
                            ' exception in this block, including a missing agent, skips the
                            ' service.
                            RegInst = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", "MSSQLSERVER", Nothing)
                            SQLDataPath = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Microsoft SQL Server\" & RegInst & "\MSSQLServer", "DefaultData", Nothing)

                            NameAgent = "SQLSERVERAGENT"
                            SQLServiceAgent = New ServiceProcess.ServiceController(NameAgent)
                            DisplaynameAgent = SQLServiceAgent.DisplayName
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If

                    ' SQLDataPath can be Nothing here when the instance or its DefaultData value
                    ' is not in the registry.
                    Dim SQLServiceInstance As ServiceSettings = New ServiceSettings With {.Name = service.ServiceName,
                                                             .Displayname = service.DisplayName,
                                                             .NameAgent = NameAgent,
                                                             .DisplaynameAgent = DisplaynameAgent,
                                                             .SQLDataPath = SQLDataPath}
                    ServiceInstances.Add(SQLServiceInstance)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rows are counted by value names containing "Destination", and the mapping is crosswise.
    ''' .Name takes Destination&lt;N&gt;FolderReset, .SourcePath takes Name&lt;N&gt;FolderReset,
    ''' .TargetPath takes Target&lt;N&gt;FolderReset, and .OnlyDifferece takes
    ''' OnlyDifference&lt;N&gt;FolderReset.
    ''' </summary>
    Private Sub InitFolderResetSettings()

        Dim FolderResetregkey As RegistryKey
        Dim i As Integer = 0

        FolderResetregkey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\FolderReset", False)
        If FolderResetregkey Is Nothing Then Exit Sub
        For Each s As String In FolderResetregkey.GetValueNames
            If s.Contains("Destination") Then i = i + 1
        Next

        For j As Integer = 0 To i - 1
            If Not FolderResetregkey Is Nothing Then
                Dim setting As New FolderResetSettings With {.Name = FolderResetregkey.GetValue("Destination" & j + 1 & "FolderReset", Nothing),
                                                         .SourcePath = FolderResetregkey.GetValue("Name" & j + 1 & "FolderReset", Nothing),
                                                         .TargetPath = FolderResetregkey.GetValue("Target" & j + 1 & "FolderReset", Nothing),
                                                         .OnlyDifferece = FolderResetregkey.GetValue("OnlyDifference" & j + 1 & "FolderReset", Nothing)}
                FolderResetInstances.Add(setting)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads Name&lt;N&gt; and Path&lt;N&gt; pairs from MainRegpath\Programs, counted by value
    ''' names containing "Name".
    ''' </summary>
    Private Sub InitProgramSettings()

        Dim Programseq As RegistryKey
        Dim i As Integer = 0

        Programseq = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\Programs", False)
        If Programseq Is Nothing Then Exit Sub
        For Each s As String In Programseq.GetValueNames
            If s.Contains("Name") Then i = i + 1
        Next

        For j As Integer = 0 To i - 1
            If Not Programseq Is Nothing Then
                Dim setting As New ProgramSettings With {.Name = Programseq.GetValue("Name" & j + 1, Nothing),
                                                         .Path = Programseq.GetValue("Path" & j + 1, Nothing)}
                ProgramInstances.Add(setting)
            End If
        Next
    End Sub
#Region "Initialisierung der Add-Ins"
    ''' <summary>
    ''' Builds AddInInstances in call order, which is the order consumers see. Entries are not
    ''' deduplicated, so a name passed more than once gets an entry for each call. Requires
    ''' swxInstances to be filled already.
    ''' </summary>
    Private Sub InitAddInSettings()


        ' SOLIDWORKS
        For j As Integer = 0 To swxInstances.Count - 1
            ' Each AddInInstJahr call loops over all instances itself. With four year entries this
            ' makes 4 calls × 4 instances, and every active instance adds one entry per call.
            AddInInstJahr("SOLIDWORKS " & swxInstances(j).Jahr)
        Next

        AddInInst("SolidWorks.Meltz", "MeltzVBCustomCommand.VBConnector")  ' Meltz
        AddInInst("EPDM", "EPDMAddin.EPDMSwAddin")  ' EPDM 
        AddInInstJahr("Maxx CAD Finder")                                   ' Maxx CAD Finder
        AddInInst("IRL CS-Edition", "LivingroomConstitution.LRCSBecker")   ' Livingroom
        ' Uses the ComposerVersion of the last year entry, which is the fourth slot after
        ' InitSWXSettings. This index throws if swxInstances is empty.
        AddInInst("Composer." & swxInstances(swxInstances.Count - 1).ComposerVersion, "Composer.{ED9A88B5-54CE-4B83-B5E2-EAE66CE4D14D}")
        AddInInstJahr("COMPASS")
        AddInInstJahr("ACA Scanserver")
        AddInInstApp("MxdAutoPrintOnOrderAccepted", Nothing, Nothing)
        AddInInstApp("syFilter-Connector", "Filter-Connector", "{2F1C7D38-A81B-11D4-ABCA-DEC2A3ED5D22}")
        AddInInstApp("CH Preview", Nothing, "{AE0DCE00-C4F6-11D1-BCDF-00A02463BC95}")

        ' Office AddIns
        AddInInstJahrApplication("Compass")
        AddInInstJahrApplication("SOLIDWORKS Composer")


        ' AutoCAD
        AddInInst("AutoCAD.AEC", "AutoCADAddin.EDMAECDocMgr")
        AddInInst("AutoCAD.Civil", "AutoCADAddin.EDMCIVDocMgr")
        AddInInst("AutoCAD.Electric", "AutoCADAddin.EDMEDocMgr")
        AddInInst("AutoCAD.Mechanical", "AutoCADAddin.EDMMDocMgr")
        AddInInst("AutoCAD.PlantEngineering", "AutoCADAddin.EDMEPIDDocMgr")
        AddInInst("DAM CAD COCKPIT", "DAM")   ' DAM CAD COCKPIT dnd Begleitformular
        AddInInst("MaxxDBCheckin", "DB-AutoCAD-Addin.DB_AddinCOM")
        AddInInst("Maxx BCP", "MaxxBCP.HookConnector")
        AddInInst("Maxx_LogPre", "MaxxDBLogPre.Connect")
        AddInInst("MxDConvertAutoCAD", "MaxxDBCADConvert_AutoCAD.Will")
        AddInInst("Batch Print Dwgs", "adskDWFPublishAddin.BtnPublishEx")
        AddInInst("conToIni", "ConToIni.ConToIniAddIn")
        AddInInst("EDM", "EDMDocMgr.Main")

        ' EPDM
        AddInInst("MaxxDBCheckin", "DB-SE-Addin.DB_AddinCOM")
        AddInInst("MxDADRLib", "MxDADRLib.MxDADDR")
        AddInInst("SE-Addin", "SE-Addin.MenuConnect")
        AddInInst("Smartvien.SWX.VisualBasic", "Smartvien.SWX.VBExpress.Connect")

        'DMS Addins 
        UmbauBenutzerAddIns("MaxxDBEDM-Addin", "{482B3FDC-50F2-4039-84B3-AE39F888CA4E}")
        AddInInst("MaxxDBADR", "MaxxDBADRAddin.MaxxDBADRAddinClass")

        'Benutzerbezogene Add-Ins
        AddInInstJahr("Maxx CAD Finder")    ' Maxx CAD Finder
        UmbauBenutzerAddIns("langenberg.macf.swconnectaddin.swmain", "{13580887-3D27-4D95-9F47-AC185C05C915}")
        AddInInst("MaxxDBADR", "MaxxDBADRAddin.MaxxDBADRAddinClass")
        UmbauBenutzerAddIns("HB_SwXLib_Addin", "{FE3F263F-E699-4BBA-81CF-F9D1A86FF689}")
        UmbauBenutzerAddIns("syFilter-Connector", "{2F1C7D38-A81B-11D4-ABCA-DEC2A3ED5D22}")
        ' Runs last, after every UmbauBenutzerAddIns call.
        BenutzerAddIns()


    End Sub

    ''' <summary>
    ''' Each value under UserAddIns is tried in two ways. Its name is checked as a per-year add-in,
    ''' giving one entry per active year. Its data is checked as a COM ClassID, giving one more
    ''' entry when that data is not empty.
    ''' </summary>
    Private Sub BenutzerAddIns()
        Dim UserAddInsKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\UserAddIns", False)
        If Not UserAddInsKey Is Nothing Then
            For Each valuename As String In UserAddInsKey.GetValueNames()
                AddInInstJahr(valuename)
                AddInInst(valuename, UserAddInsKey.GetValue(valuename, Nothing))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the ClassID is registered under HKLM Classes\CLSID. It adds Name=ClassID when
    ''' no value with exactly that name exists, and never overwrites. Write failures, such as
    ''' missing rights, are swallowed. When the UserAddIns key is absent, the write creates it, so
    ''' BenutzerAddIns finds the value.
    ''' </summary>
    Private Sub UmbauBenutzerAddIns(ByVal Name As String, ByVal ClassID As String)

        Dim Regkey As RegistryKey
        Dim result As Boolean

        ' Everything below is skipped unless the ClassID has a key under HKLM
        ' SOFTWARE\Classes\CLSID.
        If Not My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\" & ClassID, False) Is Nothing Then
            Regkey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\UserAddIns", False)
            If Not Regkey Is Nothing Then

                result = False
                ' The scan stops at the first value name equal to Name. Only when none matches is
                ' the value written.
                For Each valuename As String In Regkey.GetValueNames()
                    If valuename = Name Then
                        result = True
                        Exit For
                    End If
                Next
                If result = False Then
                    Try
                        My.Computer.Registry.SetValue(RegpathHKLM & "\UserAddIns", Name, ClassID)
                    Catch ex As Exception
                    End Try
                End If

            Else
                Try
                    My.Computer.Registry.SetValue(RegpathHKLM & "\UserAddIns", Name, ClassID)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' A ClassID of Nothing or "" adds no entry. VB compares a Nothing String as "", so both tests
    ''' are the same. Installed tells whether the CLSID key exists, Active whether its default
    ''' value is empty (or the key missing), and Manage comes from the AddInsManage flag.
    ''' </summary>
    Private Sub AddInInst(ByVal Name As String, ByVal ClassID As String)

        If ClassID <> "" OrElse ClassID <> Nothing Then

            Dim Regkey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\" & ClassID, False)
            Dim Active As Boolean = False
            Dim Manage As Boolean = True
            Dim Installed As Boolean = False
            Dim Title As String = Nothing

            If Not Regkey Is Nothing Then
                Installed = True
                Title = Regkey.GetValue(Nothing, Nothing)
            End If

            If My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Classes\CLSID\" & ClassID, "", "") = "" Then
                Active = True
            End If
            ' Manage is read from AddInsManage under the value named by Title, defaulting to True.
            ' When the CLSID key is missing, Title is Nothing, and GetValue(Nothing) reads that
            ' key's default value instead.
            Regkey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInsManage", False)
            If Not Regkey Is Nothing Then
                Manage = Regkey.GetValue(Title, True)
            End If

            Dim addinsetting As New AddInsSettings With {.Name = Name,
                                                         .ClassID = ClassID,
                                                         .Title = Title,
                                                         .Typ = "Add-In",
                                                         .Installed = Installed,
                                                         .Active = Active,
                                                         .Manage = Manage}
            AddInInstances.Add(addinsetting)
        End If
    End Sub
    ''' <summary>
    ''' Adds one "SWX-Add-In" entry for each year entry whose Active is 1, and nothing for the
    ''' others. CheckClassID supplies the identifier that is used both as the CLSID key name and as
    ''' the AddInsStartup subkey for that year.
    ''' </summary>
    Private Sub AddInInstJahr(ByVal Name As String)

        Dim Regkey As RegistryKey

        For j As Integer = 0 To swxInstances.Count - 1
            Dim Active As Boolean = False
            Dim Installed As Boolean = False
            Dim Manage As Boolean = True
            Dim Title As String = Nothing
            Dim SWXTitle As String = Nothing
            Dim ActTitle As String = Nothing

            If swxInstances(j).Active = 1 Then
                ' When CheckClassID returns Nothing, the entry is still added as "<Name> für
                ' <Jahr>" with Installed and Active False.
                Title = CheckClassID(Name, swxInstances(j).Jahr)
                If Not Title Is Nothing Then
                    If My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Classes\CLSID\" & Title, "", "") = "" Then
                        Active = True
                    End If
                    ' Installed means a startup subkey exists for this identifier under that
                    ' year's hive path. When it is missing, SWXTitle and ActTitle stay Nothing, so
                    ' the entry's Name is Nothing.
                    Regkey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\SOLIDWORKS\SOLIDWORKS " & swxInstances(j).Jahr & "\AddInsStartup\" & Title, False)
                    If Not Regkey Is Nothing Then
                        Installed = True
                        SWXTitle = Regkey.GetValue("Title", Name)
                        ' The Title value defaults to Name. If it lacks the year J, both titles
                        ' get the suffix: a title "Finder" becomes "Finder (64bit) für J", and so
                        ' does ActTitle built from Name. If the title already contains J, it is
                        ' kept and ActTitle is plain Name.
                        If Not SWXTitle.Contains(swxInstances(j).Jahr) Then
                            SWXTitle = SWXTitle & " (64bit) für " & swxInstances(j).Jahr
                            ActTitle = Name & " (64bit) für " & swxInstances(j).Jahr
                        Else
                            ActTitle = Name
                        End If
                    End If
                    Regkey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInsManage", False)
                    ' Manage is keyed by SWXTitle, which is the suffixed form when a suffix was
                    ' added, and defaults to True.
                    If Not Regkey Is Nothing Then Manage = Regkey.GetValue(SWXTitle, True)
                Else
                    SWXTitle = Nothing
                    ActTitle = Name & " für " & swxInstances(j).Jahr
                End If

                Dim addinsetting As New AddInsSettings With {.Name = ActTitle,
                                                              .ClassID = Title,
                                                              .Title = SWXTitle,
                                                              .Typ = "SWX-Add-In",
                                                              .Installed = Installed,
                                                              .Active = Active,
                                                              .Manage = Manage}
                AddInInstances.Add(addinsetting)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Adds one "SWX-Application" entry for each year entry whose Active is 1. The year (Jahr) is
    ''' used as the folder name under both Office\ and ElevationPolicy\.
    ''' </summary>
    Private Sub AddInInstJahrApplication(ByVal Name As String)

        Dim Regkeyuser As RegistryKey
        Dim Regkeymachine As RegistryKey

        For j As Integer = 0 To swxInstances.Count - 1
            Dim Active As Boolean = False
            Dim Installed As Boolean = False
            Dim Manage As Boolean = True
            Dim Title As String = Nothing
            Dim SWXTitle As String = Nothing
            Dim ActTitle As String = Nothing

            ' ----------- Title und Version ------------'
            Regkeyuser = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Office\" & swxInstances(j).Jahr & "\" & Name, False)
            ' Both keys are opened for every year entry, but they are only used for active ones.
            Regkeymachine = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer\Low Rights\ElevationPolicy\" & swxInstances(j).Jahr, False)
            ' Installed is set either by the Office\<Jahr>\<Name> key or by a matching
            ' ElevationPolicy subkey below.
            If swxInstances(j).Active = 1 Then
                If Not Regkeyuser Is Nothing Then
                    Installed = True
                End If

                If Not Regkeymachine Is Nothing Then
                    Dim clsidnames() As String = Regkeymachine.GetSubKeyNames
                    ' The first subkey whose name contains Name wins: its name becomes Title and
                    ' its DisplayName becomes ActTitle, and the loop stops. Each non-matching
                    ' subkey before it overwrites SWXTitle, so with no match SWXTitle ends as the
                    ' last subkey's name with " für <Jahr>".
                    For Each classid In clsidnames
                        If classid.Contains(Name) Then
                            Regkeyuser = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer\Low Rights\ElevationPolicy\" & swxInstances(j).Jahr & "\" & classid, False)
                            Installed = True
                            Title = classid
                            ActTitle = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Internet Explorer\Low Rights\ElevationPolicy\" & swxInstances(j).Jahr & "\" & classid, "DisplayName", Nothing)
                            If Not Title.Contains(swxInstances(j).Jahr) Then
                                Title = Title & " (64bit) für " & swxInstances(j).Jahr
                                SWXTitle = classid & " (64bit) für " & swxInstances(j).Jahr
                            Else
                                SWXTitle = classid
                            End If

                            ' ----------------- Status ------------------------'
                            Regkeyuser = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInsManage", False)
                            If Not Regkeyuser Is Nothing Then
                                Manage = Regkeyuser.GetValue(Title, True)
                            End If
                            Exit For
                        Else
                            Title = Nothing
                            SWXTitle = classid & " für " & swxInstances(j).Jahr
                        End If
                    Next
                End If
                ' Active needs both the per-user Office\<Name> key and an HKLM default value for
                ' that key that equals ActTitle.
                If Not My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\" & Name, False) Is Nothing Then
                    If My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Microsoft\Office\" & Name, "", Nothing) = ActTitle Then
                        Active = True
                    End If

                End If
                ' The fields map crosswise. Name takes SWXTitle, ClassID takes the DisplayName in
                ' ActTitle, and Title takes the possibly suffixed subkey name.
                Dim addinsetting As New AddInsSettings With {.Name = SWXTitle,
                                                             .ClassID = ActTitle,
                                                             .Title = Title,
                                                             .Typ = "SWX-Application",
                                                             .Installed = Installed,
                                                             .Active = Active,
                                                             .Manage = Manage}
                AddInInstances.Add(addinsetting)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds exactly one "Application" entry for Name. Title and ClassID are stored as passed and
    ''' are not used in any lookup. Installed, Active and Manage are derived from registry keys
    ''' named after Name.
    ''' </summary>
    Private Sub AddInInstApp(ByVal Name As String, ByVal Title As String, ByVal ClassID As String)

        ' ----------- Title und Version ------------'
        Dim Regkeyuser As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer\Low Rights\ElevationPolicy", False)
        Dim Regkeymachine As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Office\" & Name, False)
        Dim Active As Boolean = False
        Dim Manage As Boolean = True
        Dim Installed As Boolean = False
        Dim addinsetting As AddInsSettings

        If Not Regkeyuser Is Nothing Then
            Dim clsidnames() As String = Regkeyuser.GetValueNames
            ' Each value name containing Name replaces the key to test, so only the last match
            ' counts. If its CLSID key is missing, Installed stays False even when the
            ' Office\<Name> key exists.
            For Each classid In clsidnames
                If classid.Contains(Name) Then
                    Regkeymachine = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\" & classid, False)
                End If
            Next
        End If
        ' With no matching value name, this still tests the HKLM Office\<Name> key opened at the
        ' start.
        If Not Regkeymachine Is Nothing Then
            Installed = True
        End If

        ' ----------- Active User ------------'
        If Not My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\" & Name, False) Is Nothing Then
            ' Active depends only on the per-user key existing, not on any value inside it.
            Active = True
        End If

        ' Manage is keyed by Name in AddInsManage, defaulting to True.
        Regkeymachine = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInsManage", False)
        If Not Regkeymachine Is Nothing Then
            Manage = Regkeymachine.GetValue(Name, True)
        End If
        addinsetting = New AddInsSettings With {.Name = Name,
                                                .ClassID = ClassID,
                                                .Title = Title,
                                                .Typ = "Application",
                                                .Installed = Installed,
                                                .Active = Active,
                                                .Manage = Manage}
        AddInInstances.Add(addinsetting)
    End Sub
#End Region
#End Region
#Region "ReiterSettings"
    ''' <summary>
    ''' Must run after InitAddInSettings, since it reads AddInInstances. Add-ins with Installed
    ''' False get no assignment rows.
    ''' </summary>
    Private Sub InitAddInAssignmentSettings()

        Dim AddInAssignmentRegKey As RegistryKey
        Dim i As Integer = 0

        AddInAssignmentRegKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\AddInAssignment", False)
        If AddInAssignmentRegKey Is Nothing Then Exit Sub
        ' One Database<N> per row; the Active values are one per row and add-in.
        For Each s As String In AddInAssignmentRegKey.GetValueNames
            If s.Contains("Database") Then i = i + 1
        Next

        ' Each row is crossed with each installed add-in. Two Database values and three installed
        ' add-ins give six entries.
        For j As Integer = 0 To i - 1
            If Not AddInAssignmentRegKey Is Nothing Then
                For index As Integer = 0 To AddInInstances.Count - 1
                    If AddInInstances(index).Installed = True Then
                        ' The Active value name joins the row number and the add-in name with
                        ' "::". For row 1 and add-in X that is "Active1::X", and a missing value
                        ' gives Nothing.
                        Dim setting As New AddInsAssignmentSettings With {.Database = AddInAssignmentRegKey.GetValue("Database" & j + 1, Nothing),
                                                                      .Active = AddInAssignmentRegKey.GetValue("Active" & j + 1 & "::" & AddInInstances(index).Name, Nothing),
                                                                      .AddIn = AddInInstances(index).Name}
                        AddInAssignmentInstances.Add(setting)
                    End If
                Next
            End If
        Next
    End Sub
#End Region
End Class
