Imports System.IO
Imports System.Reflection
Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The CAD user profile and the program's options moved in and out of the registry (menus Extras
''' and Datei) through the reg tool stand-in, with the main window loaded behind the licence check.
''' </summary>
Public Class ProfileTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own folder, named with a GUID without hyphens, so export files of
    ''' other runs cannot collide with it. Dispose deletes the folder recursively.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ProfileTests" & Guid.NewGuid().ToString("N"))).FullName
    Private main As frmMain
    Private ReadOnly year As String
    Private ReadOnly profile As String

    ''' <summary>
    ''' The registry is reset before anything is seeded. year comes from the third entry of
    ''' sessionSettings.swxInstances, which exists only after the window has loaded, so it must be
    ''' read after OpenMainWindow. profile is that year's CAD user key under HKCU.
    ''' </summary>
    Public Sub New()
        ResetProgramRegistry()
        ' Only the key's existence is set up here. The handle is disposed at once, so nothing
        ' keeps it open.
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", "2019")
        ' The window loads inside Answering, so a message box raised during loading is answered
        ' instead of blocking the constructor.
        Answering(Sub() main = OpenMainWindow())
        year = sessionSettings.swxInstances(2).Jahr
        profile = "HKEY_CURRENT_USER\Software\SolidWorks\SOLIDWORKS " & year
    End Sub

    ''' <summary>
    ''' Teardown closes the window first, then drops the cached options form and deletes the HKCU
    ''' trees the tests write. The program registry is reset and the folder removed last.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
        ' Clearing the My.Forms default instance makes the next access build a new options window,
        ' so no state carries over between tests.
        JalsaVex.My.MyProject.Forms.frmOptions = Nothing
        DeleteKey(Registry.CurrentUser, "Software\SolidWorks")
        DeleteKey(Registry.CurrentUser, "Software\Microsoft\Office")
        ResetProgramRegistry()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ExportedProfileIsImportedBackKeepingTheTemplatePaths()
        Registry.SetValue(profile & "\General", "Farbe", "blau")
        ' The template path exported here is "/vorlagen/alt". The import later must not bring it
        ' back.
        Registry.SetValue(profile & "\User Templates", "Pfad", "/vorlagen/alt")
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\" & year).Dispose()
        Dim file = Path.Combine(folder, "profil.reg")
        ' The save dialog is filled with file and confirmed. The reg text must then hold the value
        ' in reg-file syntax, "Farbe"="blau".
        AnsweringDialogs(Sub() main.ProfilExportierenToolStripMenuItem.PerformClick(), file)
        Assert.Contains("""Farbe""=""blau""", IO.File.ReadAllText(file))

        ' Both trees are wiped before the import. A newer template path and a VirtualStore key are
        ' then set up, so the import can be judged on what it restores, keeps and removes.
        DeleteKey(Registry.CurrentUser, "Software\SolidWorks")
        DeleteKey(Registry.CurrentUser, "Software\Microsoft\Office")
        Registry.SetValue(profile & "\User Templates", "Pfad", "/vorlagen/neu")
        Registry.CurrentUser.CreateSubKey("Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " & year & "\User Templates").Dispose()
        ' Yes answers the confirmations. The two message texts are expected in this order and no
        ' others.
        Dim shown = AnsweringDialogs(Sub() main.ProfilImportierenToolStripMenuItem.PerformClick(), file, DialogResult.Yes)
        Assert.Equal({Msg("60463"), Msg("60464")}, shown)
        ' The exported value comes back, the template path set after the export survives, and the
        ' VirtualStore key is gone.
        Assert.Equal("blau", Registry.GetValue(profile & "\General", "Farbe", Nothing))
        Assert.Equal("/vorlagen/neu", Registry.GetValue(profile & "\User Templates", "Pfad", Nothing))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " & year & "\User Templates"))
    End Sub

    <Fact>
    Public Sub DeletingAllProfilesKeepsTheExceptedVersions()
        Registry.SetValue(profile & "\General", "Farbe", "blau")
        ' A 2018 profile stands beside the test year's profile. Only the test year's profile is
        ' expected to be deleted.
        Registry.SetValue("HKEY_CURRENT_USER\Software\SolidWorks\SOLIDWORKS 2018\General", "Farbe", "rot")
        ' As Löschen sets it; the handler ends in publicLoad, whose licence check is refused here.
        Funktion = "DeleteProfil"
        ' The profile dialog is shown modally and confirmed as it stands. The only message
        ' expected is 4394.
        Assert.Equal({Msg("4394")}, AnsweringDialogs(Sub() JalsaVex.My.MyProject.Forms.Profilabfrage.ShowDialog(), Nothing))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\SolidWorks\SOLIDWORKS " & year))
        Assert.Equal("rot", Registry.GetValue("HKEY_CURRENT_USER\Software\SolidWorks\SOLIDWORKS 2018\General", "Farbe", Nothing))
    End Sub

    <Fact>
    Public Sub RenamedProfileIsRenamedBackAsItWas()
        Dim office = "HKEY_CURRENT_USER\Software\Microsoft\Office\" & year
        Registry.SetValue(office, "Name", "Wert")
        Registry.SetValue(office & "\Sub", "Zahl", 7)
        ' After the rename, the top-level value is gone and the former subkey sits one level down,
        ' under CALDAREXP_.
        Answering(Sub() main.ProfilUmbenennenToolStripMenuItem.PerformClick(), DialogResult.Yes)
        Assert.Null(Registry.GetValue(office, "Name", Nothing))
        Assert.Equal(7, Registry.GetValue(office & "\CALDAREXP_\Sub", "Zahl", Nothing))

        ' Renaming back restores the value and the subkey. The only subkey left is expected to be
        ' named "sub" in lower case, so CALDAREXP_ no longer exists.
        Answering(Sub() main.ProfilZurückbenennenToolStripMenuItem.PerformClick(), DialogResult.Yes)
        Assert.Equal("Wert", Registry.GetValue(office, "Name", Nothing))
        Assert.Equal(7, Registry.GetValue(office & "\Sub", "Zahl", Nothing))
        Assert.Equal({"sub"}, Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & year).GetSubKeyNames())
    End Sub

    <Fact>
    Public Sub AProfileWhoseExportFailsIsNotRenamed()
        Dim office = "HKEY_CURRENT_USER\Software\Microsoft\Office\" & year
        Registry.SetValue(office, "Name", "Wert")
        Dim temp = windowsTemp
        ' windowsTemp is shared state. It is pointed at a folder that does not exist, so the
        ' export that comes before the rename has nowhere to write. Finally restores it even if
        ' the click throws.
        windowsTemp = Path.Combine(folder, "fehlt") & Path.DirectorySeparatorChar
        Try
            Answering(Sub() main.ProfilUmbenennenToolStripMenuItem.PerformClick(), DialogResult.Yes)
        Finally
            windowsTemp = temp
        End Try
        ' The value still sits at the top level, so the key was not renamed.
        Assert.Equal("Wert", Registry.GetValue(office, "Name", Nothing))
    End Sub

    <Fact>
    Public Sub ExportedOptionsChangedAndImportedGiveBackTheExportedSettings()
        Dim file = Path.Combine(folder, "optionen.reg")
        AnsweringDialogs(Sub() main.OptionenExportierenToolStripMenuItem.PerformClick(), file)
        ' Both changes are made after the export. The import must undo them: Booster goes back to
        ' 2019 and the new key disappears.
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", "2018")
        Registry.SetValue(RegpathHKLM & "\Neu", "Wert", "1")
        ' The import ends in the options window's save (frmOptions.SaveOptions), not judged here: with
        ' no version active it stops at its first check, before it would restart the program.
        Record.Exception(Sub() AnsweringDialogs(Sub() main.OptionenImportierenToolStripMenuItem.PerformClick(), file, DialogResult.Yes))
        ' The session settings are expected to reflect the exported 2019, not the 2018 written
        ' after the export.
        Assert.Equal("2019", sessionSettings.swxInstances(0).Jahr)
        Assert.Null(Registry.LocalMachine.OpenSubKey(MainRegpath & "\Neu"))
    End Sub

    <Fact>
    Public Sub AFileThatIsNoOptionsExportIsRefused()
        Dim file = Path.Combine(folder, "profil.reg")
        ' This is a well-formed reg file holding only the header and a section for the user
        ' profile key, so it is readable but is no options export.
        IO.File.WriteAllText(file, "Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf & "[" & profile & "]" & vbCrLf)
        ' Only message 89 is shown, and the Booster value stays unchanged.
        Assert.Equal({Msg(89)}, AnsweringDialogs(Sub() main.OptionenImportierenToolStripMenuItem.PerformClick(), file, DialogResult.Yes))
        Assert.Equal("2019", Registry.GetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", Nothing))
    End Sub

    ''' <summary>
    ''' Answering, which also answers each file dialog with file and confirms the profile dialog
    ''' (Profilabfrage) as it stands. The clicks run after the tick, as they open further dialogs.
    ''' </summary>
    Private Function AnsweringDialogs(work As Action, file As String, Optional answer As DialogResult = DialogResult.OK) As List(Of String)
        ' The file dialog's private members are reached by reflection, so the lookups need
        ' non-public instance binding.
        Dim hidden = BindingFlags.NonPublic Or BindingFlags.Instance
        ' Every 300 ms the timer scans the open forms for a visible file dialog or profile dialog
        ' to answer.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   ' The forms are copied to a list first, because answering one
                                   ' can open or close forms while the loop runs.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       Dim button As Button = Nothing
                                       ' The file dialog's window is found by type name. Its
                                       ' private owner field leads to the FileDialog, whose
                                       ' private combo box takes the file name and whose private
                                       ' open/save button confirms it.
                                       If f.Visible AndAlso f.GetType().Name = "DialogForm" Then
                                           Dim dialog = f.GetType().GetField("owner", hidden).GetValue(f)
                                           DirectCast(GetType(FileDialog).GetField("fileNameComboBox", hidden).GetValue(dialog), ComboBox).Text = file
                                           button = GetType(FileDialog).GetField("openSaveButton", hidden).GetValue(dialog)
                                       ElseIf f.Visible AndAlso TypeOf f Is Profilabfrage Then
                                           button = DirectCast(f, Profilabfrage).btnOk
                                       End If
                                       If button IsNot Nothing Then
                                           ' Stopping the timer keeps later ticks from handling
                                           ' the same dialog again before the posted click has
                                           ' run.
                                           timer.Stop()
                                           ' The click is posted so that it runs after this tick
                                           ' returns. The timer is restarted before PerformClick
                                           ' because the click may open a nested modal dialog, and
                                           ' the timer must keep ticking to answer it.
                                           f.BeginInvoke(Sub()
                                                             timer.Start()
                                                             button.PerformClick()
                                                         End Sub)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            Return Answering(work, answer)
        Finally
            ' The timer is disposed even when Answering throws, so it cannot click dialogs of
            ' later tests.
            timer.Dispose()
        End Try
    End Function

End Class
