Imports System.Reflection
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The options window as "Optionen" opens it (frmOptions.publicupdate on the default instance),
''' behind the licence check. Save and Cancel end in Application.Restart: in the test domain there
''' is no entry assembly, so Mono's Restart refuses with NotSupportedException before it ends or
''' starts anything; the save's own code runs up to that point.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    ''' <summary>
    ''' This is a folder per test instance. It is made in the constructor and deleted in Dispose.
    ''' </summary>
    Private ReadOnly cad As String = IO.Path.Combine(IO.Path.GetTempPath(), "i8-cad-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ResetProgramRegistry()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        ' The stand-in CAD folder: what the save's checks look for in the chosen folders, named as
        ' the start names them.
        IO.Directory.CreateDirectory(cad)
        For Each f In {"SLDWORKS.exe", "SWToolBoxCmd.exe", "epdmcmd.exe", "JalsaVex.exe", "optionen.reg"}
            IO.File.WriteAllText(IO.Path.Combine(cad, f), "")
        Next
        ' The main window is open before each test, since the options window is reached from it.
        Answering(Sub() OpenMainWindow())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The default options instance is disposed first, so the next test's OpenOptions builds a
        ' new one. The main window and the registry follow.
        JalsaVex.My.MyProject.Forms.frmOptions = Nothing
        CloseMainWindow()
        ResetProgramRegistry()
        IO.Directory.Delete(cad, True)
    End Sub

    <Fact>
    Public Sub SavedPagesAreReadAtTheNextStartAndShownAgain()
        Dim opt = OpenOptions()
        Opt_Versionen.chkSolidworksVer1.Checked = True
        Opt_Versionen.cboSolidworksVer1.Text = "2019"
        Opt_Versionen.chkSolidworksVer3.Checked = True
        Opt_Versionen.cboSolidworksVer3.Text = "2023"
        Opt_Datenbanken.chkPDM.Checked = True
        ' A click on a version's node shows its page, the hidden-string page (Ver3) as the others.
        ShowPage(opt, "SOLIDWORKS 2023")
        Assert.Same(Opt_SWX_Ver3, opt.pnlOptions.Controls(0))
        ' The pages are held as Object, so late binding finds txtPathSolidworks and the toolbox
        ' boxes on each page's own type.
        For Each page In New Object() {Opt_SWX_Ver1, Opt_SWX_Ver3}
            page.txtPathSolidworks.Text = cad
            page.txtPathToolboxOhneDB.Text = cad
            page.txtPathToolboxPDM.Text = cad
        Next
        Opt_Allgemein.rbtUpdateOffline.Checked = True
        Opt_Allgemein.txtUpdateOfflinePath.Text = cad
        Opt_Allgemein.txtOptionsRefile.Text = IO.Path.Combine(cad, "optionen.reg")
        ' An empty list means the save showed no messages before it reached the restart.
        Assert.Empty(Save(opt))

        Dim s As New Settings
        ' Index 0 is version 1 and index 2 is version 3. Active reads 1, 0, 1 because only those
        ' two boxes were checked.
        Assert.Equal({"2019", "2023"}, {s.swxInstances(0).Jahr, s.swxInstances(2).Jahr})
        Assert.Equal({1, 0, 1}, {s.swxInstances(0).Active, s.swxInstances(1).Active, s.swxInstances(2).Active})
        Assert.Equal({cad, cad, cad}, {s.swxInstances(2).Path, s.swxInstances(2).ToolboxPathMaxxDB, s.swxInstances(2).ToolboxPathEPDM})
        ' PDM is 1 from chkPDM. OnlineUpdate is 0 because the offline option was chosen.
        Assert.Equal({1, 0, 0}, {s.MainSettings(0).PDM, s.MainSettings(0).MaxxDB, s.MainSettings(0).OnlineUpdate})
        Assert.Equal(cad, s.MainSettings(0).Updatepath)
        Assert.Equal(IO.Path.Combine(cad, "optionen.reg"), s.MainSettings(0).GeneralOptionFile)

        ' The main window is reopened from the saved registry. The group captions carry the chosen
        ' years.
        CloseMainWindow()
        Dim main As frmMain = Nothing
        Answering(Sub() main = OpenMainWindow())
        Assert.Equal({"SOLIDWORKS 2019", "SOLIDWORKS 2023"}, {main.grpSolidworksVers1.Text, main.grpSolidworksVers3.Text})
        JalsaVex.My.MyProject.Forms.frmOptions = Nothing
        OpenOptions()
        Assert.Equal({True, False, True}, {Opt_Versionen.chkSolidworksVer1.Checked, Opt_Versionen.chkSolidworksVer2.Checked, Opt_Versionen.chkSolidworksVer3.Checked})
        Assert.Equal({"2019", "2023"}, {Opt_Versionen.cboSolidworksVer1.Text, Opt_Versionen.cboSolidworksVer3.Text})
        Assert.Equal({cad, cad, cad}, {Opt_SWX_Ver1.txtPathSolidworks.Text, Opt_SWX_Ver3.txtPathSolidworks.Text, Opt_SWX_Ver3.txtPathToolboxOhneDB.Text})
        Assert.True(Opt_Datenbanken.chkPDM.Checked)
        Assert.True(Opt_Allgemein.rbtUpdateOffline.Checked)
        Assert.Equal({cad, IO.Path.Combine(cad, "optionen.reg")}, {Opt_Allgemein.txtUpdateOfflinePath.Text, Opt_Allgemein.txtOptionsRefile.Text})
    End Sub

    <Fact>
    Public Sub ASavedListIsInTheRegistrysFilesBeforeTheRestart()
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", "2019")
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS2019", "1")
        Registry.SetValue(RegpathHKLM & "\SolidworksInstance2019", "Path2019", cad)
        Registry.SetValue(RegpathHKLM & "\SolidworksInstance2019", "ToolboxPathMaxxDB", cad)
        Registry.SetValue(RegpathHKLM & "\Programs", "Name1", "Editor")
        Registry.SetValue(RegpathHKLM & "\Programs", "Path1", "/usr/bin/editor")
        Registry.SetValue(RegpathHKLM & "\Programs", "Name2", "Rechner")
        Registry.SetValue(RegpathHKLM & "\Programs", "Path2", "/usr/bin/rechner")
        ' The settings are rebuilt after the registry writes, so the options window loads these
        ' values and saves them again.
        sessionSettings = New Settings
        Assert.Empty(Save(OpenOptions()))
        ' Another process reads the registry from its files, as the restarted program does.
        Dim file = IO.Path.Combine(cad, "programs.reg")
        ' The reg.exe next to the test assembly exports the Programs key into a file in cad. The
        ' key and the file name are each quoted.
        Dim info As New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "reg.exe"), "export ""HKLM\" & MainRegpath & "\Programs"" """ & file & """") With {.UseShellExecute = False}
        Process.Start(info).WaitForExit()
        Dim text = IO.File.ReadAllText(file)
        Assert.Contains("""Name1""=""Editor""", text)
        Assert.Contains("""Path2""=""/usr/bin/rechner""", text)
    End Sub

    <Fact>
    Public Sub AnEmptyRequiredPathIsRefusedWithItsMessageAndNothingIsSaved()
        Dim opt = OpenOptions()
        ' Only the toolbox path of version 3 is filled in. The SOLIDWORKS path stays empty, which
        ' is what the save must refuse.
        Opt_Versionen.chkSolidworksVer3.Checked = True
        Opt_SWX_Ver3.txtPathToolboxOhneDB.Text = cad
        ' btnSave_Click is called directly, not through Save, because a refused save returns
        ' before Application.Restart, so no NotSupportedException is expected.
        Dim shown = Answering(Sub() opt.btnSave_Click(Nothing, EventArgs.Empty))
        Assert.Equal({ControlChars.Quote & "SOLIDWORKS-Pfad:" & ControlChars.Quote & " muss ausgefüllt werden."}, shown)
        Assert.Same(Opt_SWX_Ver3, opt.pnlOptions.Controls(0))
        ' The Booster key was never written, so the refusal came before anything was saved.
        Assert.Null(Registry.LocalMachine.OpenSubKey(MainRegpath & "\Booster"))
    End Sub

    <Fact>
    Public Sub CancelLeavesTheSettingsUnchanged()
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", "2019")
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS2019", "1")
        Registry.SetValue(RegpathHKLM & "\SolidworksInstance2019", "Path2019", cad)
        sessionSettings = New Settings
        Dim opt = OpenOptions()
        Assert.Equal(cad, Opt_SWX_Ver1.txtPathSolidworks.Text)
        Opt_Versionen.cboSolidworksVer1.Text = "2020"
        Opt_SWX_Ver1.txtPathSolidworks.Text = "/anderswo"
        ' Cancel also ends in Application.Restart, and it must show no message on the way there.
        Assert.Empty(Answering(Sub() Assert.Throws(Of NotSupportedException)(Sub() opt.btnCancel.PerformClick())))
        Dim s As New Settings
        ' A fresh Settings reads the registry. The year and path seeded above must still be there.
        Assert.Equal({"2019", cad}, {s.swxInstances(0).Jahr, s.swxInstances(0).Path})
        Assert.Equal(1, s.swxInstances(0).Active)
    End Sub

    ''' <summary>What "Optionen" does: builds, loads and shows the default instance.</summary>
    Private Function OpenOptions() As frmOptions
        ' This is the default instance, which Dispose clears after each test.
        Dim opt = JalsaVex.My.MyProject.Forms.frmOptions
        Answering(Sub() opt.publicupdate())
        Return opt
    End Function

    Private Sub ShowPage(opt As frmOptions, text As String)
        ' Top-level nodes are searched as well as their children. The first node whose text
        ' matches is clicked.
        Dim node = opt.trvOptionsmenue.Nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode))).First(Function(n) n.Text = text)
        GetType(frmOptions).GetMethod("TVOptionsmenue_NodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(opt, {opt.trvOptionsmenue, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
    End Sub

    ''' <summary>Saves as the Save button does, up to the restart; returns the messages shown.</summary>
    Private Function Save(opt As frmOptions) As List(Of String)
        ' Save ends in Application.Restart, which throws NotSupportedException here. Assert.Throws
        ' expects that, and Answering returns the messages shown up to it.
        Return Answering(Sub() Assert.Throws(Of NotSupportedException)(Sub() opt.btnSave_Click(Nothing, EventArgs.Empty)))
    End Function

End Class
