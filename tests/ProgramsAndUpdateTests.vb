Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Program buttons, the update check (menu "Auf Update prüfen", which ends in the start-up check
''' Programmupdate), release notes and version information, behind the licence check.
''' </summary>
Public Class ProgramsAndUpdateTests
    Implements IDisposable

    ''' <summary>
    ''' A random folder is created per instance and deleted recursively in Dispose.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub New()
        ' The registry is reset before the key is created, so no state of an earlier test leaks
        ' in.
        ResetProgramRegistry()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
        ResetProgramRegistry()
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub TwoConfiguredProgramsStartFromTheirButtons()
        For n = 1 To 2
            Dim prog = Path.Combine(dir, "prog" & n)
            ' Each script touches "<its own path>.ran" when run, which lets the test see that it
            ' started. chmod must finish before the window reads the entries, or the files would
            ' not be executable.
            File.WriteAllText(prog, "#!/bin/sh" & vbLf & "touch ""$0.ran""" & vbLf)
            Process.Start("chmod", "+x " & prog).WaitForExit()
            Registry.SetValue(RegpathHKLM & "\Programs", "Name" & n, "Programm " & n)
            Registry.SetValue(RegpathHKLM & "\Programs", "Path" & n, prog)
        Next
        Dim main = OpenMainWindow()
        ' The buttons are expected in entry order, exactly one per configured pair.
        Dim buttons = main.FLP_Programme.Controls.OfType(Of Button).ToList()
        Assert.Equal(2, buttons.Count)
        For n = 1 To 2
            ' Hovering must put message 671 and the quoted program name in the status bar. A left
            ' mouse-down then starts the program.
            Raise(buttons(n - 1), "OnMouseHover", EventArgs.Empty)
            Assert.Equal(Msg("671") & " ""Programm " & n & """", main.StripStatusLabel1.Text)
            Raise(buttons(n - 1), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Next
        ' The programs start asynchronously, so the test waits up to 10 seconds for both marker
        ' files.
        Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(Path.Combine(dir, "prog1.ran")) AndAlso File.Exists(Path.Combine(dir, "prog2.ran")), 10000))
    End Sub

    <Fact>
    Public Sub NewerBuildInTheUpdateFolderIsOfferedWithItsReleaseNotes()
        NewBuild(Path.Combine(dir, "JalsaVex.exe"), "9.0.0.0")
        ' The start-up check reads the build as Updatepath & assemblyName (its separator and
        ' extension are blank strings), so the folder is given with its separator and holds that too.
        File.Copy(Path.Combine(dir, "JalsaVex.exe"), Path.Combine(dir, "JalsaVex"))
        Registry.SetValue(RegpathHKLM, "OnlineUpdate", 0)
        Registry.SetValue(RegpathHKLM, "Updatepath", dir & "/")
        ' Serve points Updatedownloadpath at a local listener. Leaving the Using block closes it,
        ' which ends the server thread.
        Using server = Serve("Neu in 9.0")
            Dim main = OpenMainWindow()
            Dim offer As String = Nothing, notes As String() = Nothing
            ' The offer text is captured, the release notes link is clicked, and the notes
            ' window's lines are read before that window is closed. The update dialog is then
            ' cancelled, so no update runs. No message box is expected.
            Dim shown = Closing(Of Programmupdatemsg)(Sub() main.AufUpdatePrüfenToolStripMenuItem.PerformClick(),
                                                      Sub(f)
                                                          offer = f.lblMessage.Text
                                                          Raise(f.lblReleasenotes, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
                                                          notes = JalsaVex.My.MyProject.Forms.frmReleasenotes.txt_Releasenotes.Lines
                                                          JalsaVex.My.MyProject.Forms.frmReleasenotes.Close()
                                                      End Sub)
            Assert.Empty(shown)
            Assert.Contains("9.0.0.0", offer)
            Assert.Equal({"Neu in 9.0"}, notes)
        End Using
    End Sub

    <Fact>
    Public Sub EqualBuildInTheUpdateFolderOffersTheReinstall()
        ' A copy of the program's own assembly has the same version, so the check shows the
        ' reinstall question. Answering No keeps anything from being installed.
        File.Copy(GetType(frmMain).Assembly.Location, Path.Combine(dir, "JalsaVex.exe"))
        Registry.SetValue(RegpathHKLM, "OnlineUpdate", 0)
        Registry.SetValue(RegpathHKLM, "Updatepath", dir)
        Dim main = OpenMainWindow()
        Dim shown = Answering(Sub() main.AufUpdatePrüfenToolStripMenuItem.PerformClick(), DialogResult.No)
        Assert.Equal({Msg("668") & " ""1.0.0.0""" & vbCrLf & Msg("670")}, shown)
    End Sub

    <Fact>
    Public Sub OfflineTheUpdateEntriesShowOnlyWithAnUpdateFolder()
        Registry.SetValue(RegpathHKLM, "OnlineUpdate", 0)
        Dim main = OpenMainWindow()
        ' Without Updatepath all three entries must be hidden. After Updatepath is set, all three
        ' must show on a newly opened window.
        Assert.False(main.AufUpdatePrüfenToolStripMenuItem.Available Or main.AutomatischAufUpdatesPrüfenToolStripMenuItem.Available Or main.ReleasenotesÖffnenToolStripMenuItem.Available)
        CloseMainWindow()
        Registry.SetValue(RegpathHKLM, "Updatepath", dir)
        main = OpenMainWindow()
        Assert.True(main.AufUpdatePrüfenToolStripMenuItem.Available And main.AutomatischAufUpdatesPrüfenToolStripMenuItem.Available And main.ReleasenotesÖffnenToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub UnreachableUpdateServerShowsItsErrorAndTheProgramGoesOn()
        ' FreePort yields a port with no listener left on it, so the connection is refused.
        ' Messages 657 and 656 must appear joined by a space, and the window must survive.
        Registry.SetValue(RegpathHKLM, "Updatedownloadpath", "http://127.0.0.1:" & FreePort() & "/")
        Dim main = OpenMainWindow()
        Assert.Equal({Msg("657") & " " & Msg("656")}, Answering(Sub() main.AufUpdatePrüfenToolStripMenuItem.PerformClick()))
        Assert.False(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub ReleaseNotesFillTheirWindow()
        ' The menu reads StartupPath & assemblyName: its separator and extension are blank strings.
        Dim notesFile = Application.StartupPath & "JalsaVex"
        ' The notes file is written next to the program and deleted in Finally, even if the test
        ' fails.
        File.WriteAllLines(notesFile, {"Version 1.0.0.0", "Erste Ausgabe"})
        Try
            Dim main = OpenMainWindow()
            Dim lines As String() = Nothing
            Assert.Empty(Closing(Of frmReleasenotes)(Sub() main.ReleasenotesÖffnenToolStripMenuItem.PerformClick(), Sub(f) lines = f.txt_Releasenotes.Lines))
            Assert.Equal({"Version 1.0.0.0", "Erste Ausgabe"}, lines)
        Finally
            File.Delete(notesFile)
        End Try
    End Sub

    <Fact>
    Public Sub VersionInformationShowsTheProgramsVersion()
        Dim main = OpenMainWindow()
        Dim info As String = Nothing
        Closing(Of frmApplicationInfos)(Sub() main.VersionshinweisToolStripMenuItem.PerformClick(), Sub(f) info = f.lblInfo.Text)
        Assert.Contains(Msg("L_VERSION") & " 1.0.0.0", info)
    End Sub

    ''' <summary>Calls a control's protected On... method, as the user's mouse would.</summary>
    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        ' The method is matched on the exact runtime type of e. An argument of a derived type
        ' finds no match, and Invoke then fails on Nothing. Protected methods declared on base
        ' classes are found too.
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' Runs work; each dialog of type T that it shows is handed to look and then closed. Returns the
    ''' texts of the message boxes shown meanwhile (answered OK).
    ''' </summary>
    Private Shared Function Closing(Of T As Form)(work As Action, look As Action(Of T)) As List(Of String)
        ' The timer polls every 50 ms for visible dialogs of type T.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.OfType(Of T)().Where(Function(x) x.Visible).ToList()
                                       ' The timer stops before look runs, so a later tick cannot
                                       ' re-enter it while it opens and closes other windows.
                                       timer.Stop()
                                       look(f)
                                       ' Setting DialogResult on a modal form closes it, here with
                                       ' Cancel.
                                       f.DialogResult = DialogResult.Cancel
                                   Next
                               End Sub
        timer.Start()
        Try
            Return Answering(work)
        Finally
            timer.Dispose()
        End Try
    End Function

    ''' <summary>Writes a program file with the given file and product version.</summary>
    Private Shared Sub NewBuild(file As String, version As String)
        ' The dynamic assembly is saved into the target's folder. Its assembly version gives the
        ' file version.
        Dim build = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("Update") With {.Version = New Version(version)}, AssemblyBuilderAccess.Save, Path.GetDirectoryName(file))
        ' The module is named after the target file, so the assembly is saved under that file
        ' name.
        build.DefineDynamicModule("Update", Path.GetFileName(file))
        ' The version resource carries product name JalsaVex and the given product version.
        build.DefineVersionInfoResource("JalsaVex", version, "", "", "")
        build.Save(Path.GetFileName(file))
    End Sub

    Private Shared Function FreePort() As Integer
        ' Binding to port 0 lets the system choose a free port. The port is only free at that
        ' moment, so another process could take it before it is used.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>
    ''' An update server on this machine, set as Updatedownloadpath: the release notes file answers
    ''' notes, every other address the version 9.0.0.0.
    ''' </summary>
    Private Shared Function Serve(notes As String) As HttpListener
        Dim server As New HttpListener
        ' The prefix must end in a slash, and the same string becomes Updatedownloadpath.
        server.Prefixes.Add("http://127.0.0.1:" & FreePort() & "/")
        server.Start()
        Registry.SetValue(RegpathHKLM, "Updatedownloadpath", server.Prefixes.First())
        ' The background thread cannot keep the process alive. Each request gets the notes when
        ' its path ends in _ReleaseNotes.txt and the version text otherwise. Closing the response
        ' sends it.
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  Dim c = server.GetContext()
                                                  Dim body = Text.Encoding.UTF8.GetBytes(If(c.Request.Url.AbsolutePath.EndsWith("_ReleaseNotes.txt"), notes, "9.0.0.0"))
                                                  c.Response.OutputStream.Write(body, 0, body.Length)
                                                  c.Response.Close()
                                              Loop
                                          Catch ex As Exception
                                          End Try
                                      End Sub) With {.IsBackground = True}
        t.Start()
        Return server
    End Function

End Class
