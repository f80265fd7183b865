Imports System.Reflection
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The jobs of the main window behind the licence check: its tabs from the settings, the last
''' choices, the menus, the command line and the per-version language.
''' </summary>
Public Class MainWindowJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Every machine-side value below is written under RegpathHKLM through this shorter name, e.g.
    ''' lm &amp; "\Booster".
    ''' </summary>
    Private ReadOnly lm As String = RegpathHKLM

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this runs before each one: both hives lose the
    ''' program's keys, the key MainRegpath &amp; "14532" is made (without it the window loads
    ''' reduced with a message, as MainWindowTests shows), and versions 2021 and 2022 are put into
    ''' slots 3 and 4.
    ''' </summary>
    Public Sub New()
        ResetProgramRegistry()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        ' Two versions in the slots 3 and 4 (their reads were inverted).
        Registry.SetValue(lm & "\Booster", "SOLIDWORKS3", "2021")
        Registry.SetValue(lm & "\Booster", "SOLIDWORKS2021", 1)
        Registry.SetValue(lm & "\Booster", "SOLIDWORKS4", "2022")
        Registry.SetValue(lm & "\Booster", "SOLIDWORKS2022", 1)
        ' Both versions get the path "/fehlt/", where no executable is found, so a start of either
        ' reports it, as VersionArgumentStartsThatVersion expects.
        Registry.SetValue(lm & "\SolidworksInstance2021", "Path2021", "/fehlt/")
        Registry.SetValue(lm & "\SolidworksInstance2022", "Path2022", "/fehlt/")
    End Sub

    ''' <summary>
    ''' Runs after each test: the default window is dropped so that the next test builds a new one,
    ''' the program's keys are emptied again, and the user hive's "Control Panel" tree is removed so
    ''' that nothing written there is read by the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
        ResetProgramRegistry()
        Registry.CurrentUser.DeleteSubKeyTree("Control Panel", False)
    End Sub

    ''' <summary>Opens the window as a start with the given arguments after the program path.</summary>
    Private Shared Function Open(ParamArray args As String()) As frmMain
        ' Setting the default instance to Nothing first makes My.MyProject.Forms.frmMain create a
        ' fresh window on its next access, so Kommandozeile is set on that new window before
        ' OpenMainWindow loads it.
        CloseMainWindow()
        ' The arguments follow the program path as on a real command line: Open("x") gives
        ' {"JalsaVex.exe", "x"}.
        JalsaVex.My.MyProject.Forms.frmMain.Kommandozeile = {"JalsaVex.exe"}.Concat(args).ToArray()
        Dim main As frmMain = Nothing
        ' A start with these settings must show no message box; any box text fails Assert.Empty.
        Assert.Empty(Answering(Sub() main = OpenMainWindow()))
        Return main
    End Function

    <Fact>
    Public Sub TabsShowWhatTheOptionsConfigured()
        ' The PDM and MaxxDB flags and the user's Admin value are set together with one entry each
        ' for profiles, programs, folder reset and database reset, so that every tab and choice
        ' they control is filled.
        Registry.SetValue(lm & "\Booster", "MaxxDB", 1)
        Registry.SetValue(lm & "\Booster", "PDM", 1)
        Registry.SetValue(RegpathHKCU, "Admin", 1)
        Registry.SetValue(lm & "\MaxxDB", "Name1Maxx", "Werk")
        Registry.SetValue(lm & "\RegProfile", "Name1", "Konstrukteur")
        Registry.SetValue(lm & "\RegProfile", "Version1", "SOLIDWORKS 2021")
        Registry.SetValue(lm & "\Programs", "Name1", "Editor")
        Registry.SetValue(lm & "\Programs", "Path1", "/bin/true")
        Registry.SetValue(lm & "\Programs", "Name2", "Rechner")
        Registry.SetValue(lm & "\Programs", "Path2", "/bin/false")
        Registry.SetValue(lm & "\FolderReset", "Destination1FolderReset", "Vorlagen")
        Registry.SetValue(lm & "\DatabaseReset", "Name1Maxx", "Testdaten")

        Dim main = Open()
        ' Only slots 3 and 4 hold versions (from the constructor), so only groups 3 and 4 show;
        ' the profile for "SOLIDWORKS 2021" belongs to slot 3 and so appears in cboRegVer3.
        Assert.Equal({False, False, True, True}, {main.grpSolidworksVers1.Visible, main.grpSolidworksVers2.Visible, main.grpSolidworksVers3.Visible, main.grpSolidworksVers4.Visible})
        Assert.Contains("Konstrukteur", main.cboRegVer3.Items.Cast(Of String))
        Assert.True(main.rbtPDM.Visible)
        Assert.Equal("Werk", main.cboMaxxDB.Items(0))
        Assert.Equal(211, main.grpDatabases.Width)
        ' The MaxxDB list is checked for visibility only after its radio button is chosen.
        main.rbtMaxxDB.Checked = True
        Assert.True(main.cboMaxxDB.Visible)
        Assert.Contains(main.TP_PROGRAMME, main.tcrMain.TabPages.Cast(Of TabPage))
        Assert.Contains(main.TP_ORDNERZURUECKSETZEN, main.tcrMain.TabPages.Cast(Of TabPage))
        Assert.Contains(main.TP_DATENBANKENZURUECKSETZEN, main.tcrMain.TabPages.Cast(Of TabPage))
        Assert.Equal(2, main.FLP_Ordner_Controls.Controls.Count) ' the box and its button
        Assert.Equal("Vorlagen", main.FLP_Ordner_Controls.Controls(0).Text)
        Assert.Equal("Testdaten", main.FLP_DatenbankenZuruecksetzen_CONTROLS.Controls(0).Text)
    End Sub

    <Fact>
    Public Sub WithoutEntriesTheResetAndProgramTabsAreRemoved()
        ' With no programs, folder-reset or database-reset entries only the SOLIDWORKS tab is left
        ' besides TP_COMPOSER, which the comparison leaves out; without the PDM flag the PDM
        ' choice is hidden.
        Dim main = Open()
        Assert.Equal({main.TP_SOLIDWORKS}, main.tcrMain.TabPages.Cast(Of TabPage).Where(Function(t) t IsNot main.TP_COMPOSER).ToArray())
        Assert.False(main.rbtPDM.Visible)
    End Sub

    <Fact>
    Public Sub SavedChoicesComeBackAtTheNextStart()
        Registry.SetValue(lm & "\Booster", "PDM", 1)
        Registry.SetValue(lm & "\RegProfile", "Name1", "Konstrukteur")
        Registry.SetValue(lm & "\RegProfile", "Version1", "SOLIDWORKS 2022")
        Dim main = Open()
        main.rbtPDM.Checked = True
        ' The profile is set for 2022, the version of slot 4, so its name is chosen in cboRegVer4.
        main.cboRegVer4.Text = "Konstrukteur"
        main.rbtVer3English.Checked = True
        main.MaterialfavoritenBeibehaltenToolStripMenuItem.Checked = True
        main.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked = True
        ' SaveSettings is not public and is reached by reflection; the second Open then reads back
        ' what it wrote.
        GetType(frmMain).GetMethod("SaveSettings", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)

        main = Open()
        Assert.True(main.rbtPDM.Checked)
        Assert.Equal("Konstrukteur", main.cboRegVer4.Text)
        Assert.True(main.rbtVer3English.Checked)
        Assert.True(main.MaterialfavoritenBeibehaltenToolStripMenuItem.Checked)
        Assert.True(main.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked)
        ' One menu item is left unchecked and must stay so, which shows that the saved values are
        ' read item by item and not all set at once.
        Assert.False(main.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub SettingsMenuTogglesAreReadAtTheNextStart()
        Dim main = Open()
        Dim items = {main.MaxxDBJedesmalAktivierenToolStripMenuItem, main.StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem,
                     main.MaterialfavoritenBeibehaltenToolStripMenuItem, main.ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem,
                     main.BohrungsassistentAuswahlBeibehaltenToolStripMenuItem, main.ZusatzanwendungenToolStripMenuItem1}
        For Each item In items
            ' Each click turns its item on; the asserts after reopening check that all six were
            ' stored, and the last item also shows FLP_Zusatzanwendungen.
            item.PerformClick()
        Next
        Assert.True(main.FLP_Zusatzanwendungen.Visible)
        main.DebugmodusToolStripMenuItem.PerformClick()
        Assert.Equal(1, sessionSettings.MainSettings(0).Debug)
        ' Checked is set first so that the click turns auto-update off; the stored value read back
        ' is therefore 0 beside Debug 1.
        main.AutomatischAufUpdatesPrüfenToolStripMenuItem.Checked = True
        main.AutomatischAufUpdatesPrüfenToolStripMenuItem.PerformClick()

        main = Open()
        Assert.All(items, Sub(i) Assert.True(i.Checked, i.Name))
        Assert.True(main.FLP_Zusatzanwendungen.Visible)
        ' A new Settings reads the stored values afresh rather than taking them from
        ' sessionSettings.
        Dim read = New Settings().MainSettings(0)
        Assert.Equal({1, 0}, {read.Debug, read.AutoUpdate})
        ' No user Settings key is left for CheckV1Settings to convert or delete.
        Assert.Null(Registry.CurrentUser.OpenSubKey(MainRegpath & "\Settings"))
    End Sub

    <Fact>
    Public Sub LogFileFolderThatCannotBeMadeGivesOneMessage()
        Dim main = Open()
        Dim before = AppdataPath
        ' GetTempFileName makes a file, and no folder can be made below a file, so with Debug 1
        ' WriteLogFile fails to create its folder and must show exactly one message; the finally
        ' block puts back AppdataPath and deletes the file.
        Dim blocker = IO.Path.GetTempFileName()
        Try
            sessionSettings.MainSettings(0).Debug = 1
            AppdataPath = blocker & "/JalsaVex"
            Assert.Single(Answering(Sub() main.WriteLogFile("Eintrag")))
        Finally
            AppdataPath = before
            IO.File.Delete(blocker)
        End Try
    End Sub

    <Fact>
    Public Sub MouseMenuWritesWhatTheNextStartShows()
        Dim main = Open()
        ' Each mouse choice shows one message, and the next start shows it checked with the other
        ' one unchecked.
        Assert.Single(Answering(Sub() main.MausLinksToolStripMenuItem.PerformClick()))
        main = Open()
        Assert.True(main.MausLinksToolStripMenuItem.Checked)
        Assert.False(main.MausRechtsToolStripMenuItem.Checked)
        Assert.Single(Answering(Sub() main.MausRechtsToolStripMenuItem.PerformClick()))
        main = Open()
        Assert.False(main.MausLinksToolStripMenuItem.Checked)
        Assert.True(main.MausRechtsToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub LanguageMenuValueRelabelsTheWindowAndEachFileHasEveryKey()
        ' What EnglischToolStripMenuItem_Click writes before the restart.
        Registry.SetValue(RegpathHKCU & Registrynamen(22), Registrynamen(23), Sprachdateien(1))
        Dim main = Open()
        Assert.Equal("File", main.DateiToolStripMenuItem.Text)
        ' Returns the key names of a .resx file in the program's folder.
        Dim keys = Function(f As String) New Resources.ResXResourceSet(Application.StartupPath & f).Cast(Of DictionaryEntry).Select(Function(e) CStr(e.Key)).ToList()
        Dim german = keys(Sprachdateien(0))
        ' Except leaves the German keys that a file lacks, so both lists must be empty for every
        ' German key to be in the other two files.
        Assert.Empty(german.Except(keys(Sprachdateien(1))))
        Assert.Empty(german.Except(keys(Sprachdateien(2))))
    End Sub

    <Theory>
    <InlineData("SLDWORKS", "SOLIDWORKSBeendenToolStripMenuItem")>
    <InlineData("explorer", "ExplorerNeuStartenToolStripMenuItem")>
    Public Sub ProcessMenuEndsItsProcess(name As String, menu As String)
        ' A copy of /bin/sleep named after the process that the menu item ends, so the running
        ' process carries that name; it sleeps 30 seconds unless ended sooner.
        Dim exe = IO.Path.Combine(IO.Path.GetTempPath(), name)
        IO.File.Copy("/bin/sleep", exe, True)
        Dim p = Process.Start(exe, "30")
        Try
            Dim main = Open()
            ' The theory passes only the item's name, so the property is found by reflection,
            ' public or not.
            Dim item = DirectCast(GetType(frmMain).GetProperty(menu, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(main), ToolStripMenuItem)
            ' The confirmation is answered Yes; the process must then exit within 5 seconds.
            Answering(Sub() item.PerformClick(), DialogResult.Yes)
            Assert.True(p.WaitForExit(5000))
        Finally
            ' Kills the process when the menu failed to end it, so that no sleeper outlives the
            ' test.
            If Not p.HasExited Then p.Kill() : p.WaitForExit()
            IO.File.Delete(exe)
        End Try
    End Sub

    <Fact>
    Public Sub VersionArgumentStartsThatVersion()
        Dim main As frmMain = Nothing
        CloseMainWindow()
        ' Set as in Open, but the load here is expected to show a message, so the box texts are
        ' kept instead of asserted empty.
        JalsaVex.My.MyProject.Forms.frmMain.Kommandozeile = {"JalsaVex.exe", "23082:2022"}
        Dim shown = Answering(Sub() main = OpenMainWindow())
        ' SolidworksStart's first step: the version's year, and its missing executable reported.
        Assert.Equal("2022", SOLIDWORKSJahr)
        Assert.StartsWith("SOLIDWORKS 2022", Assert.Single(shown))
    End Sub

    <Fact>
    Public Sub VersionLanguageRadiosStoreLanguageEnumValues()
        Dim main = Open()
        ' The radio buttons store LanguageEnum values into the session's version instances, 0 and
        ' 1 for versions 1 and 2, and choosing German again writes german back.
        main.rbtVer1English.Checked = True
        main.rbtVer2English.Checked = True
        Assert.Equal({LanguageEnum.english, LanguageEnum.english}, {sessionSettings.swxInstances(0).Language, sessionSettings.swxInstances(1).Language})
        main.rbtVer1German.Checked = True
        Assert.Equal(LanguageEnum.german, sessionSettings.swxInstances(0).Language)
    End Sub

End Class
