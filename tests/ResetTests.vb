Imports System.IO
Imports System.ServiceProcess
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Folder reset, database reset and backup, and the Dienste menu, from the main window's controls
''' through frmProgress, the admin tool and the service stand-in.
''' </summary>
Public Class ResetTests
    Implements IDisposable

    ''' <summary>
    ''' Only the path is fixed here. The folder appears with the first Folder call, so Dispose
    ''' deletes it only if it exists.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "reset" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ResetProgramRegistry()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
        ' Dropping the cached backup window makes the next test build it anew, together with its
        ' Shown handlers.
        JalsaVex.My.MyProject.Forms.frmDatabasesSave = Nothing
        ResetProgramRegistry()
        DeleteKey(Registry.LocalMachine, ServiceController.ServicesKey)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
    End Sub

    ''' <summary>Writes the files (relative name, content) into a new folder under dir.</summary>
    Private Function Folder(name As String, ParamArray files As String()) As String
        ' files come in pairs of relative name and content. An odd count leaves the last name
        ' without content and fails on the index.
        Dim p = Path.Combine(dir, name)
        Directory.CreateDirectory(p)
        For i = 0 To files.Length - 1 Step 2
            ' Names with a slash, such as "sub/c.txt", need their subfolder created before the
            ' write.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(p, files(i))))
            File.WriteAllText(Path.Combine(p, files(i)), files(i + 1))
        Next
        Return p
    End Function

    ''' <summary>The files of a folder as "relative name=content", sorted.</summary>
    Private Shared Function Content(p As String) As String()
        ' The names keep their leading separator, for example "/f.txt=saved". Ordinal sorting
        ' makes two folders comparable whatever order the file system lists them in.
        Return Directory.GetFiles(p, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(p.Length) & "=" & File.ReadAllText(f)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    ' A service of the stand-in. The key is closed at once: under Mono a key left open (as
    ' Registry.SetValue leaves it) keeps its values cached, and the admin tool's changes unseen.
    Private Shared Sub Service(name As String, status As ServiceControllerStatus, Optional display As String = Nothing)
        Using key = Registry.LocalMachine.CreateSubKey(ServiceController.ServicesKey & "\" & name)
            key.SetValue("Name", name)
            key.SetValue("DisplayName", If(display, name))
            key.SetValue("Status", CInt(status))
        End Using
    End Sub

    ' Checks every box of the panel, clicks its button and answers Yes. The click goes to OnClick,
    ' as PerformClick would only click on a shown tab, and which tabs show is not this job.
    Private Shared Function CheckAllAndClick(panel As Control, Optional button As Button = Nothing) As List(Of String)
        For Each box In panel.Controls.OfType(Of CheckBox)()
            box.Checked = True
        Next
        ' Without an explicit button, the panel must hold exactly one button, or Single throws.
        Dim b = If(button, panel.Controls.OfType(Of Button).Single())
        Return Answering(Sub() ClickButton(b), DialogResult.Yes)
    End Function

    Private Function FolderResetEntry(target As String, onlyDifference As Boolean, Optional name As String = "template") As String
        ' The template holds three files, one of them in a subfolder. These three files drive the
        ' copy counts below.
        Dim template = Folder(name, "a.txt", "A", "b.txt", "B", "sub/c.txt", "C")
        Registry.SetValue(RegpathHKLM & "\FolderReset", "Destination1FolderReset", "Vorlage")
        Registry.SetValue(RegpathHKLM & "\FolderReset", "Name1FolderReset", template)
        Registry.SetValue(RegpathHKLM & "\FolderReset", "Target1FolderReset", target)
        ' Entry 1 is shown as "Vorlage". OnlyDifference is stored as the text "True" or "False".
        Registry.SetValue(RegpathHKLM & "\FolderReset", "OnlyDifference1FolderReset", onlyDifference.ToString())
        Return template
    End Function

    <Theory>
    <InlineData(True, 2)>
    <InlineData(False, 3)>
    Public Sub FolderResetLeavesTheTargetEqualToTheTemplate(onlyDifference As Boolean, copied As Integer)
        ' The target holds a changed b.txt and two extra files, one in the subfolder old. All of
        ' them must be gone or replaced afterwards.
        Dim target = Folder("target", "b.txt", "changed", "x.txt", "extra", "old/y.txt", "extra")
        Dim template = FolderResetEntry(target, onlyDifference)
        ' a.txt is copied unchanged from the template and b.txt is made a day older. With
        ' OnlyDifference, only b.txt and the missing sub/c.txt count as copied, giving 2. Without
        ' it, all 3 files are copied.
        File.Copy(Path.Combine(template, "a.txt"), Path.Combine(target, "a.txt"))
        File.SetLastWriteTime(Path.Combine(target, "b.txt"), Date.Now.AddDays(-1))
        Dim main = OpenMainWindow()
        Dim shown = CheckAllAndClick(main.FLP_Ordner_Controls)
        Assert.Equal(Content(template), Content(target))
        Assert.False(Directory.Exists(Path.Combine(target, "old")))
        Assert.Equal("Der Ordner Vorlage " & Msg("4") & " " & copied & " " & Msg("5"), shown.Last())
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeCopiedIsNotCountedUnderATemplatePathWithBraces()
        ' A folder under a template file's name in the target: neither copy can write the file. The
        ' braces in the template's path are no format items.
        Dim target = Folder("target", "a.txt/x.txt", "im Weg")
        ' With the folder a.txt in the way, only b.txt and sub/c.txt can be written, so the count
        ' is 2 and not 3.
        FolderResetEntry(target, True, "vorlage{Kunde}")
        Dim main = OpenMainWindow()
        Dim shown = CheckAllAndClick(main.FLP_Ordner_Controls)
        Assert.Equal("Der Ordner Vorlage " & Msg("4") & " 2 " & Msg("5"), shown.Last())
    End Sub

    <Theory>
    <InlineData("C:\")>
    <InlineData("c:")>
    Public Sub TheDriveRootAsTargetIsRefused(root As String)
        FolderResetEntry(root, False)
        Dim main = OpenMainWindow()
        Dim shown = CheckAllAndClick(main.FLP_Ordner_Controls)
        ' Both spellings of the drive root, with and without a trailing separator and in either
        ' case, must be refused with the same messages.
        Assert.Equal({Msg(266), Msg(269) & root & Msg(270) & Msg(4)}, shown)
    End Sub

    ''' <summary>A PDM vault entry: live data, SQL and local-view folders with saved copies.</summary>
    Private Sub DatabaseEntry()
        ' All three services run before the reset. The test later checks that they are running
        ' again afterwards.
        Service("MSSQL$TEST", ServiceControllerStatus.Running)
        Service("SQLAgent$TEST", ServiceControllerStatus.Running)
        Service("SQLWriter", ServiceControllerStatus.Running, "SQL Server VSS Writer")
        ' The live data holds an extra neu/g.txt that the saved copy lacks. The SQL copy folder
        ' starts empty and each test fills it as needed.
        Dim values As New Dictionary(Of String, String) From {
            {"Name", "Tresor"}, {"Database", "PDM"}, {"SQLServerService", "MSSQL$TEST"}, {"SQLServerAgentService", "SQLAgent$TEST"},
            {"DataPath", Folder("data", "f.txt", "live", "neu/g.txt", "live")}, {"DataCopyPath", Folder("datacopy", "f.txt", "saved")},
            {"SQLDataPath", Folder("sql", "Tresor.mdf", "live", "Tresor.ldf", "live", "tempdb.mdf", "live")}, {"SQLDataCopyPath", Folder("sqlcopy")}}
        For Each v In values
            ' Each value is stored as its name plus "1Maxx", which makes it part of entry 1.
            Registry.SetValue(RegpathHKLM & "\DatabaseReset", v.Key & "1Maxx", v.Value)
        Next
        File.SetLastWriteTime(Path.Combine(dir, "datacopy", "f.txt"), Date.Now.AddDays(-1))
        Registry.SetValue(Reg.Reg_PDM_SET & "Tresor", Reg.INV_PARA_DBName, "Tresor")
        ' The local view holds a file at its top level and a part file in a subfolder. Only the
        ' top-level file is expected to survive.
        Registry.SetValue(Reg.Reg_PDM_SET & "Tresor", Reg.PDM_LOCALVIEW, Folder("view", "Cache.dat", "keep", "Teile/p.sldprt", "drop"))
    End Sub

    <Fact>
    Public Sub DatabaseResetCopiesTheSavedStateBackWithTheServicesRunning()
        DatabaseEntry()
        ' Only Tresor.mdf gets a saved copy. Tresor.ldf and tempdb.mdf therefore have to stay
        ' live.
        File.WriteAllText(Path.Combine(dir, "sqlcopy", "Tresor.mdf"), "saved")
        Dim main = OpenMainWindow()
        Dim shown = CheckAllAndClick(main.FLP_DatenbankenZuruecksetzen_CONTROLS)
        Assert.Equal("Datenbanken Tresor wurden zurückgesetzt.", shown.Last())
        ' The data folder ends up equal to the saved copy, and neu/g.txt is removed. The view
        ' keeps only Cache.dat, and every service is running again.
        Assert.Equal({"/f.txt=saved"}, Content(Path.Combine(dir, "data")))
        Assert.Equal({"/Tresor.ldf=live", "/Tresor.mdf=saved", "/tempdb.mdf=live"}, Content(Path.Combine(dir, "sql")))
        Assert.Equal({"/Cache.dat=keep"}, Content(Path.Combine(dir, "view")))
        For Each s In {"MSSQL$TEST", "SQLAgent$TEST", "SQLWriter"}
            Assert.Equal(ServiceControllerStatus.Running, New ServiceController(s).Status)
        Next
    End Sub

    <Fact>
    Public Sub BackupFromTheMenuOpensOnlyWithTheSwitchAndWritesTheCurrentStateToTheCopyFolders()
        DatabaseEntry()
        Registry.SetValue(RegpathHKLM & "\DatabaseReset", "Name2Maxx", "Archiv")
        Dim main = OpenMainWindow()
        Dim dialog = JalsaVex.My.MyProject.Forms.frmDatabasesSave
        Dim listed As String() = Nothing, shown As List(Of String) = Nothing
        ' The handler runs while the modal window is showing, so listed and shown are already set
        ' when PerformClick returns. Only the first listed vault, Tresor, is checked.
        AddHandler dialog.Shown, Sub()
                                     Dim boxes = dialog.FLP_Datenbanken.Controls.OfType(Of CheckBox)().ToArray()
                                     listed = boxes.Select(Function(b) b.Text).ToArray()
                                     boxes(0).Checked = True
                                     shown = Answering(Sub() ClickButton(dialog.btnSave), DialogResult.Yes)
                                 End Sub
        ' Without the Datenbanken switch, the window must not open, so listed stays Nothing.
        main.DatenbankZurücksetzenToolStripMenuItem.PerformClick()
        Assert.Null(listed)
        Registry.SetValue(RegpathHKLM & "\Datenbanken", "Datenbank1", "")
        main.DatenbankZurücksetzenToolStripMenuItem.PerformClick()
        Assert.Equal({"Tresor", "Archiv"}, listed)
        Assert.Equal("Datenbanken Tresor wurden gesichert.", shown.Last())
        Assert.Equal(Content(Path.Combine(dir, "data")), Content(Path.Combine(dir, "datacopy")))
        ' The backup copies Tresor's two SQL files but not tempdb.mdf, and the data copy then
        ' matches the live data.
        Assert.Equal({"/Tresor.ldf=live", "/Tresor.mdf=live"}, Content(Path.Combine(dir, "sqlcopy")))
    End Sub

    <Fact>
    Public Sub AServiceStoppedAndStartedFromTheDiensteMenuShowsItsNewState()
        Registry.SetValue(RegpathHKCU, "Admin", 1)
        Service("MRSDienst", ServiceControllerStatus.Running)
        Dim main = OpenMainWindow()
        ' LoadWindow fills the Dienste menu, which must hold exactly one service item.
        main.LoadWindow()
        Dim item = DirectCast(main.DiensteStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single(), ToolStripMenuItem)
        ' What opening the menu runs (showing it needs the shown window).
        Dim opening = GetType(frmMain).GetMethod("DiensteStripMenuItem_DropDownOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim actions = item.DropDownItems.Cast(Of ToolStripItem).ToArray()
        ' The second action stops the running service with message 61. After the menu refresh, the
        ' item turns MistyRose with only the first action enabled.
        Assert.Equal({"MRSDienst: " & Msg("61")}, Answering(Sub() actions(1).PerformClick()))
        opening.Invoke(main, {Nothing, EventArgs.Empty})
        Assert.Equal({Drawing.Color.MistyRose.Name, "True", "False"}, {item.BackColor.Name, actions(0).Enabled.ToString(), actions(1).Enabled.ToString()})
        ' The first action starts the service again with message 71. After the next refresh, the
        ' item turns LightGreen.
        Assert.Equal({"MRSDienst: " & Msg("71")}, Answering(Sub() actions(0).PerformClick()))
        opening.Invoke(main, {Nothing, EventArgs.Empty})
        Assert.Equal(Drawing.Color.LightGreen, item.BackColor)
    End Sub

End Class
