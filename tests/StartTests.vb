Imports System.IO
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' A version's button starts the CAD program (frmMain.SolidworksStart), a Composer button Composer
''' (frmMain.ComposerStart): each from the configured folder, here a temporary one holding the
''' stand-in (stubs/SLDWORKS), which records its start in "&lt;exe&gt;.log" and runs until killed.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' The user key of version 2023; profile files write into it and the assertions read it back.
    ''' </summary>
    Const Ver As String = "Software\SolidWorks\SOLIDWORKS 2023"
    ''' <summary>
    ''' A fresh folder for each test instance, holding the copied programs and profile files;
    ''' Dispose deletes it with all its contents.
    ''' </summary>
    ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "starttests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The full HKEY_LOCAL_MACHINE path of the program's key, in the form Registry.SetValue needs.
    ''' </summary>
    ReadOnly machine As String = Hklm & MainRegpath
    ''' <summary>
    ''' Process ids gathered by Started, so that Dispose can end every program a test launched.
    ''' </summary>
    ReadOnly pids As New List(Of Integer)

    Public Sub New()
        ' The reset comes first so that keys from an earlier run cannot change the window this
        ' test opens.
        ResetRegistry()
        Directory.CreateDirectory(dir)
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        ' Versions 2022 and 2023 fill the first and second slots, only 2023 is active, and its
        ' folder is the temporary one, so btnSolidworksVers2 starts the copy placed there.
        Registry.SetValue(machine & "\Booster", "SOLIDWORKS1", "2022")
        Registry.SetValue(machine & "\Booster", "SOLIDWORKS2", "2023")
        Registry.SetValue(machine & "\Booster", "SOLIDWORKS2023", 1)
        Registry.SetValue(machine & "\Booster", "MaxxDB", 1)
        Registry.SetValue(machine & "\SolidworksInstance2023", "Path2023", dir & "/")
        Registry.SetValue(machine & "\SolidworksInstance2023", "ToolboxPathMaxxDB", "/toolbox/maxx")
        Registry.SetValue(machine & "\SolidworksInstance2023", "ToolboxPathEPDM", "/toolbox/epdm")
        ' Two databases; only the second has a part identification list, which the MaxxDB tests
        ' expect to see written.
        Registry.SetValue(machine & "\MaxxDB", "Name1Maxx", "Werk A")
        Registry.SetValue(machine & "\MaxxDB", "Name2Maxx", "Werk B")
        Registry.SetValue(machine & "\MaxxDB", "PDM_instance_2_partIdentificationList", "Liste B")
        Registry.LocalMachine.CreateSubKey("SOFTWARE\SOLIDWORKS").Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each pid In pids
            Try
                ' Waited for, so that no later test finds the program still running.
                Dim started = Process.GetProcessById(pid)
                started.Kill()
                started.WaitForExit()
            Catch ex As ArgumentException ' already ended
            End Try
        Next
        CloseMainWindow()
        ResetRegistry()
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub VersionButtonImportsTheProfileKeepsUserValuesWritesMaxxDBAndStartsTheProgram()
        ' RegActive with RegPath makes the version import this .reg file at start; the user values
        ' set below show what the import replaces and what it keeps.
        Registry.SetValue(machine & "\SolidworksInstance2023", "RegActive", 1)
        Registry.SetValue(machine & "\SolidworksInstance2023", "RegPath", RegFile("Profil.reg",
            "[HKEY_CURRENT_USER\" & Ver & "\Colors]", """Hintergrund""=""Profil""",
            "[HKEY_CURRENT_USER\" & Ver & "\Recent File List]", """File1""=""profil.sldprt"""))
        Registry.SetValue("HKEY_CURRENT_USER\" & Ver & "\Recent File List", "File1", "meine.sldprt")
        Registry.SetValue("HKEY_CURRENT_USER\" & Ver & "\Measurement", "Genauigkeit", "3")
        Registry.SetValue("HKEY_CURRENT_USER\" & Ver & "\Alt", "Wert", "alt")
        Registry.SetValue("HKEY_CURRENT_USER\" & Ver & "\ClientDlg", "Lage", "oben")
        ' Without the copy in the folder, the not-found message checked in the last test would
        ' appear instead.
        StandIn("SLDWORKS.exe")
        Dim main = ShownMainWindow()
        ' Keeping recent documents is why File1 stays meine.sldprt even though the profile file
        ' sets profil.sldprt.
        main.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True
        main.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Checked = True
        main.rbtVer2English.Checked = True
        main.rbtMaxxDB.Checked = True
        ' Index 1 is the second database, Werk B, so its name and its list Liste B are written to
        ' MaxxDatabasePath.
        main.cboMaxxDB.SelectedIndex = 1

        ' An empty list means the start ran without any message.
        Assert.Empty(Answering(Sub() main.btnSolidworksVers2.PerformClick()))

        Dim pid = Started("SLDWORKS.exe")
        Assert.Contains(pid, Process.GetProcessesByName(SWX).Select(Function(p) p.Id))
        Assert.Equal("Profil", Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\Colors", "Hintergrund", Nothing))
        ' Alt disappears while Measurement and ClientDlg keep their user values: the import does
        ' not simply add to the existing version key.
        Assert.Null(Registry.CurrentUser.OpenSubKey(Ver & "\Alt"))
        Assert.Equal("meine.sldprt", Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\Recent File List", "File1", Nothing))
        Assert.Equal("3", Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\Measurement", "Genauigkeit", Nothing))
        Assert.Equal("oben", Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\ClientDlg", "Lage", Nothing))
        Assert.Equal("Werk B", Registry.GetValue(RegpathHKCU & "MaxxDatabasePath", "ServerName", Nothing))
        Assert.Equal("Liste B", Registry.GetValue(RegpathHKCU & "MaxxDatabasePath", "partIdentificationList", Nothing))
        Assert.Equal("/toolbox/maxx", Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\User Macro\Directory", "Toolbox", Nothing))
        Assert.Equal(2, Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\General", "UnitSystems", Nothing))
        Assert.Equal("MaxxDB", Registry.GetValue(RegpathHKCU & strRegPathMainProgFix, "DATABASE", Nothing))
        ' After a successful start, the main window is closed and disposed.
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub AfterAMenuToggleAndARestartAVersionStartsAndItsChoicesAreShownAgain()
        ' Version 2022 is activated too and its language stored as EN, which the reloaded window
        ' shows as rbtVer1English.
        Registry.SetValue(machine & "\Booster", "SOLIDWORKS2022", 1)
        Registry.SetValue(machine & "\SolidworksInstance2022", "Path2022", dir & "/")
        Registry.SetValue(RegpathHKCU & "\Booster", "Language2022", "EN")
        StandIn("SLDWORKS.exe")
        ' The menu item is clicked and the window closed before a second window is opened, so the
        ' checks run on what a restart loads.
        ShownMainWindow().MaterialfavoritenBeibehaltenToolStripMenuItem.PerformClick()
        CloseMainWindow()
        Dim main = ShownMainWindow()
        Assert.Equal({True, True}, {main.rbtVer1English.Checked, main.rbtVer2German.Checked})
        main.rbtMaxxDB.Checked = True
        main.cboMaxxDB.SelectedIndex = 1

        Assert.Empty(Answering(Sub() main.btnSolidworksVers2.PerformClick()))

        Started("SLDWORKS.exe")
        CloseMainWindow()
        main = ShownMainWindow()
        ' After the start and another restart, the database choice Werk B is shown again along
        ' with the language choices.
        Assert.Equal({True, True, True}, {main.rbtVer1English.Checked, main.rbtVer2German.Checked, main.rbtMaxxDB.Checked})
        Assert.Equal("Werk B", main.cboMaxxDB.Text)
    End Sub

    <Theory>
    <InlineData(1, "Profil", "/toolbox/profil")>
    <InlineData(0, Nothing, "/toolbox/maxx")>
    Public Sub TheRegistryProfileChosenForAVersionIsImportedAtItsStartStandardprofilNone(chosen As Integer, background As String, toolbox As String)
        ' Two profiles for two versions, as the options save them.
        Registry.SetValue(machine & "\Booster", "Regprofile", 1)
        ' Each entry is number:name:version. For example, 1:Konstruktion:SOLIDWORKS 2023 gives
        ' Name1 Konstruktion, Version1 SOLIDWORKS 2023 and a Path1 pointing to Konstruktion.reg in
        ' the folder.
        For Each p In {"1:Konstruktion:SOLIDWORKS 2023", "2:Vertrieb:SOLIDWORKS 2022"}
            Dim f = p.Split(":"c)
            Registry.SetValue(machine & "\RegProfile", "Name" & f(0), f(1))
            Registry.SetValue(machine & "\RegProfile", "Version" & f(0), f(2))
            Registry.SetValue(machine & "\RegProfile", "Path" & f(0), RegFile(f(1) & ".reg",
                "[HKEY_CURRENT_USER\" & Ver & "\Colors]", """Hintergrund""=""Profil""",
                "[HKEY_CURRENT_USER\" & Ver & "\User Macro\Directory]", """Toolbox""=""/toolbox/profil"""))
            Registry.SetValue(machine & "\RegProfile", "SWXDelete" & f(0), "False")
            Registry.SetValue(machine & "\RegProfile", "Toolbox" & f(0), "False")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\" & Ver & "\Recent File List", "File1", "meine.sldprt")
        Registry.SetValue("HKEY_CURRENT_USER\" & Ver & "\Alt", "Wert", "alt")
        StandIn("SLDWORKS.exe")
        Dim main = ShownMainWindow()
        main.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True
        main.rbtOhneDB.Checked = True
        ' Only the profile for version 2023 is offered for the second version's button, after the
        ' Msg 302 entry at index 0, which imports nothing.
        Assert.Equal({Msg("302"), "Konstruktion"}, main.cboRegVer2.Items.Cast(Of String)())
        main.cboRegVer2.SelectedIndex = chosen

        Assert.Empty(Answering(Sub() main.btnSolidworksVers2.PerformClick()))

        Started("SLDWORKS.exe")
        ' With 1, the profile's Hintergrund and the toolbox /toolbox/profil arrive and Alt is
        ' removed. With 0, Hintergrund stays absent, Alt stays, and the toolbox is the MaxxDB one,
        ' as in the no-database case below.
        Assert.Equal(background, Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\Colors", "Hintergrund", Nothing))
        Assert.Equal(chosen = 0, Registry.CurrentUser.OpenSubKey(Ver & "\Alt") IsNot Nothing)
        Assert.Equal("meine.sldprt", Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\Recent File List", "File1", Nothing))
        Assert.Equal(toolbox, Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\User Macro\Directory", "Toolbox", Nothing))
        ' The chosen entry's text is remembered per version as LastSWX_Ver2023.
        Assert.Equal(main.cboRegVer2.Items(chosen), Registry.GetValue(RegpathHKCU & strRegPathMainProgFix, "LastSWX_Ver2023", Nothing))
    End Sub

    <Fact>
    Public Sub ComposerButtonImportsItsProfileAndStartsComposer()
        ' A profile whose Version is ComposerVersion2023 appears in the Composer list at index 1
        ' and is imported before Composer starts.
        Registry.SetValue(machine & "\Booster", "Regprofile", 1)
        Registry.SetValue(machine & "\SolidworksInstance2023", "ComposerPath2023", dir)
        Registry.SetValue(machine & "\RegProfile", "Name1", "Montage")
        Registry.SetValue(machine & "\RegProfile", "Version1", "ComposerVersion2023")
        Registry.SetValue(machine & "\RegProfile", "SWXDelete1", "False")
        Registry.SetValue(machine & "\RegProfile", "Path1", RegFile("Composer.reg",
            "[HKEY_CURRENT_USER\Software\SolidWorks\Composer\Ansicht]", """Modus""=""Profil"""))
        Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\Composer", "Alt", "alt")
        StandIn("FxDocMgr.exe")
        Dim main = ShownMainWindow()
        main.cboRegComposerVers2.SelectedIndex = 1

        Assert.Empty(Answering(Sub() ClickButton(main.btnComposerVers2)))

        Started("FxDocMgr.exe")
        Assert.Equal("Profil", Registry.GetValue("HKEY_CURRENT_USER\Software\SolidWorks\Composer\Ansicht", "Modus", Nothing))
        ' The existing Composer value Alt is removed, while Ansicht gets the profile's Modus.
        Assert.Null(Registry.GetValue("HKEY_CURRENT_USER\Software\SolidWorks\Composer", "Alt", Nothing))
        ' LastSWX_Composer_Ver2023 remembers the chosen profile name.
        Assert.Equal("Montage", Registry.GetValue(RegpathHKCU & strRegPathMainProgFix, "LastSWX_Composer_Ver2023", Nothing))
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub ComposerTabOfAVersionWithAComposerPathStartsComposerKeepingTheUsersSettings()
        ' A Composer path for 2023 is what brings the Composer tab and its button for the second
        ' version.
        Registry.SetValue(machine & "\SolidworksInstance2023", "ComposerPath2023", dir)
        Registry.SetValue("HKEY_CURRENT_USER\" & "Software\SolidWorks\Composer", "Zuletzt", "teil.smg")
        StandIn("FxDocMgr.exe")
        Dim main As frmMain = Nothing
        Answering(Sub() main = OpenMainWindow(inLoad:=True))
        ' With recent documents kept and no profile chosen, the user's Zuletzt value must survive
        ' the start.
        main.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True
        Assert.Contains(main.TP_COMPOSER, main.tcrMain.TabPages.Cast(Of TabPage))
        main.tcrMain.SelectedTab = main.TP_COMPOSER
        Assert.True(main.grpComposerVers2.Visible)

        Assert.Empty(Answering(Sub() main.btnComposerVers2.PerformClick()))

        Started("FxDocMgr.exe")
        Assert.Equal("teil.smg", Registry.GetValue("HKEY_CURRENT_USER\Software\SolidWorks\Composer", "Zuletzt", Nothing))
    End Sub

    <Theory>
    <InlineData(True, "SkipVaultIntegConnect", 2, "/toolbox/epdm")>
    <InlineData(False, "No", 0, "/toolbox/maxx")>
    Public Sub PdmOrNoDatabaseSetsItsToolboxKeys(pdm As Boolean, toolboxLog As String, value As Integer, toolbox As String)
        ' The EPDM key makes the PDM choice available; ForceIntegration is written as 0 with
        ' either choice.
        Registry.LocalMachine.CreateSubKey("SOFTWARE\SolidWorks\EPDM").Dispose()
        StandIn("SLDWORKS.exe")
        Dim main = ShownMainWindow()
        If pdm Then main.rbtPDM.Checked = True Else main.rbtOhneDB.Checked = True

        Assert.Empty(Answering(Sub() main.btnSolidworksVers2.PerformClick()))

        Started("SLDWORKS.exe")
        Assert.Equal(0, Registry.GetValue("HKEY_CURRENT_USER\Software\SolidWorks\PDM", "ForceIntegration", Nothing))
        ' The PDM choice writes SkipVaultIntegConnect 2 and the EPDM toolbox; the no-database
        ' choice writes No 0 and the MaxxDB toolbox.
        Assert.Equal(value, Registry.GetValue("HKEY_CURRENT_USER\Software\SolidWorks\ToolboxLog", toolboxLog, Nothing))
        Assert.Equal(toolbox, Registry.GetValue("HKEY_CURRENT_USER\" & Ver & "\User Macro\Directory", "Toolbox", Nothing))
    End Sub

    <Fact>
    Public Sub MaxxDBAlreadySetToTheChosenDatabaseIsLeftAsItIs()
        ' MaxxDatabasePath already names Werk B, the database chosen below, so its own list eigene
        ' is not replaced by Liste B.
        Registry.SetValue(RegpathHKCU & "MaxxDatabasePath", "ServerName", "Werk B")
        Registry.SetValue(RegpathHKCU & "MaxxDatabasePath", "partIdentificationList", "eigene")
        StandIn("SLDWORKS.exe")
        Dim main = ShownMainWindow()
        main.rbtMaxxDB.Checked = True
        main.cboMaxxDB.SelectedIndex = 1

        Assert.Empty(Answering(Sub() main.btnSolidworksVers2.PerformClick()))

        Started("SLDWORKS.exe")
        Assert.Equal("eigene", Registry.GetValue(RegpathHKCU & "MaxxDatabasePath", "partIdentificationList", Nothing))
    End Sub

    <Fact>
    Public Sub WithoutTheProgramInItsFolderTheNotFoundMessageShowsAndNothingStarts()
        ' No program is copied, so the program is missing from the configured folder.
        Dim main = ShownMainWindow()

        Dim shown = Answering(Sub() main.btnSolidworksVers2.PerformClick())

        ' Exactly one message appears, starting with the version name; no user keys are written
        ' and the window stays open.
        Assert.StartsWith("SOLIDWORKS 2023 ", shown.Single())
        Assert.DoesNotContain(main.TP_COMPOSER, main.tcrMain.TabPages.Cast(Of TabPage))
        Assert.Null(Registry.CurrentUser.OpenSubKey(Ver))
        Assert.Null(Registry.CurrentUser.OpenSubKey(MainRegpath & "Optionen"))
        Assert.False(main.IsDisposed)
    End Sub

    ' --- helpers ---

    Private Sub ResetRegistry()
        ResetProgramRegistry()
        ' Both SolidWorks trees are removed as well, since the tests write user and machine keys
        ' there.
        DeleteKey(Registry.CurrentUser, "Software\SolidWorks")
        DeleteKey(Registry.LocalMachine, "SOFTWARE\SolidWorks")
    End Sub

    ''' <summary>The main window behind the licence check, shown as the user sees it.</summary>
    Private Function ShownMainWindow() As frmMain
        Dim main As frmMain = Nothing
        Answering(Sub()
                      main = OpenMainWindow()
                      main.Show()
                  End Sub)
        Return main
    End Function

    ''' <summary>Puts the stand-in under the given name into the version's folder.</summary>
    Private Sub StandIn(name As String)
        ' Every name gets a copy of the same program, which records its start in a log named after
        ' that name plus .log.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SLDWORKS.exe"), Path.Combine(dir, name))
    End Sub

    ''' <summary>
    ''' Writes a .reg file in the folder (the export header, an empty line, then the given section
    ''' and value lines) and returns its path for storing in the registry.
    ''' </summary>
    Private Function RegFile(name As String, ParamArray lines As String()) As String
        Dim file = Path.Combine(dir, name)
        IO.File.WriteAllLines(file, {"Windows Registry Editor Version 5.00", ""}.Concat(lines))
        Return file
    End Function

    ''' <summary>Waits for the stand-in's start record and returns its process id (killed at the end).</summary>
    Private Function Started(name As String) As Integer
        ' The first space-separated field of the record is the process id.
        Dim pid = CInt(StartRecord(Path.Combine(dir, name & ".log")).Split(" "c)(0))
        pids.Add(pid)
        Return pid
    End Function

End Class
