' Imports a settings profile file (a registry export) for one of up to four configured application
' instances, and holds the language picker click handlers. ImportProfile first makes sure the
' process named by SWX is not running. It then checks which instance year the chosen file mentions
' and hands the file to RegistryImport. If the user asks to keep their templates, SaveTemplates
' exports the User Templates and Weldment Profiles keys of all four instances to temp .reg files
' before the import, and ImportTemplates writes them back afterwards. Both helpers build the same
' temp file names from swxInstances(i).Jahr, so the years must not change between the two calls.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub ImportProfile()
        Dim ofd As New OpenFileDialog

        ' The import goes on only if no process named SWX is running, or if the user agrees to end
        ' it; answering No leaves the method without touching any files or keys.
        If Process.GetProcessesByName(SWX).Length > 0 Then
            If MsgBox(Msg("60552"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ProzessBeenden(SWX, SWX)
            Else
                Exit Sub
            End If
        End If

        ' Any failure to create the profile folder is swallowed, and the import goes ahead
        ' regardless.
        Try
            IO.Directory.CreateDirectory(AppdataPath + BoosterProfile)
        Catch ex As Exception

        End Try

        ofd.Filter = "XML Files (.xml)|*.xml|All Files (*.*)|*.*"
        ofd.Title = Msg("FL91")
        If ofd.ShowDialog = DialogResult.OK Then
            Dim Profilpfad As String = ofd.FileName
            Dim Buffer As String = File.ReadAllText(ofd.FileName)
            Dim CheckImport As String = ""
            ' The file text and each search phrase are both lowercased, so the match ignores case.
            ' For example, a year of 2022 looks for "solidworks 2022", which also matches
            ' "SolidWorks 2022" inside a key path.
            Buffer = Buffer.ToLower
            ' Every branch indexes swxInstances 0 to 3, so the settings must hold at least four
            ' instances or this line throws. A file that names none of the four years is rejected
            ' by the Else branch without any registry change.
            If Buffer.Contains(("solidworks " + sessionSettings.swxInstances(0).Jahr).ToLower) OrElse Buffer.Contains(("solidworks " + sessionSettings.swxInstances(1).Jahr).ToLower) OrElse Buffer.Contains(("solidworks " + sessionSettings.swxInstances(2).Jahr).ToLower) OrElse Buffer.Contains(("solidworks " + sessionSettings.swxInstances(3).Jahr).ToLower) Then
                ' Only a Yes here sets CheckImport, which later decides whether the saved template
                ' keys are restored. SaveTemplates runs before RegistryImport, so it captures the
                ' values from before the import.
                If MsgBox(Msg("60463"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    SaveTemplates()
                    CheckImport = "Ja"
                End If
                ' The ElseIf chain picks the first instance, in index order, whose year appears in
                ' the file, so RenameRegKey runs for that one instance only, even if the file
                ' mentions several years.
                If Buffer.Contains(("solidworks " + sessionSettings.swxInstances(0).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(0).Jahr, "", "\CALDAREXP_")
                ElseIf Buffer.Contains(("solidworks " + sessionSettings.swxInstances(1).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(1).Jahr, "", "\CALDAREXP_")
                ElseIf Buffer.Contains(("solidworks " + sessionSettings.swxInstances(2).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(2).Jahr, "", "\CALDAREXP_")
                ElseIf Buffer.Contains(("solidworks " + sessionSettings.swxInstances(3).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(3).Jahr, "", "\CALDAREXP_")
                End If
                ' The whole selected file is imported, not just the part for the matched year.
                RegistryImport(Profilpfad)
                ' ImportTemplates runs after RegistryImport, so the saved template and weldment
                ' keys overwrite whatever the profile just wrote under those paths.
                If CheckImport = "Ja" Then
                    ImportTemplates()
                End If
                MsgBox(Msg("60464"))
            Else
                ' The message lists all four configured years, showing the user which versions a
                ' profile must mention to be accepted.
                MsgBox(Msg("60453") & "SOLIDWORKS " & sessionSettings.swxInstances(0).Jahr & ", SOLIDWORKS " & sessionSettings.swxInstances(1).Jahr & ", SOLIDWORKS " & sessionSettings.swxInstances(2).Jahr & ", SOLIDWORKS " & sessionSettings.swxInstances(3).Jahr)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the General and Settings subtrees under the given version key in HKEY_CURRENT_USER.
    ''' Subtrees that do not exist are skipped, so nothing is thrown for them.
    ''' </summary>
    Private Sub RegProfilClean(Version As String)
        Dim Versionsschluessel As Microsoft.Win32.RegistryKey
        Versionsschluessel = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" + Version, True)

        ' SchluesselList is a shared field. Clearing it first means any earlier content is
        ' discarded and only these two paths are processed.
        SchluesselList.Clear()
        SchluesselList.Add("Software\SolidWorks\" + Version + "\General")
        SchluesselList.Add("Software\SolidWorks\" + Version + "\Settings")

        For Each Schluessel In SchluesselList
            ' The key is opened read-only just to test that it exists. It is closed before
            ' DeleteSubKeyTree, so this code holds no open handle on the tree being deleted.
            Dim Vorhanden As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Schluessel, False)
            If Vorhanden IsNot Nothing Then
                Vorhanden.Close()
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Schluessel)
            End If
        Next
        ' The null-conditional close covers the case where OpenSubKey returned Nothing because the
        ' version key is missing.
        Versionsschluessel?.Close()
    End Sub

    ''' <summary>
    ''' Exports the User Templates and Weldment Profiles keys of all four instances to windowsTemp,
    ''' with one file per key and year, for example User_Templates_&lt;Jahr&gt;.reg. Registry key
    ''' names ignore case, so "Solidworks" here names the same key as other spellings.
    ''' </summary>
    Private Sub SaveTemplates()
        Dim UserTemplates_1 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(0).Jahr + "\User Templates"
        Dim UserTemplates_2 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(1).Jahr + "\User Templates"
        Dim UserTemplates_3 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(2).Jahr + "\User Templates"
        Dim UserTemplates_4 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(3).Jahr + "\User Templates"

        Dim WeldmentProfiles_1 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(0).Jahr + "\Weldment Profiles"
        Dim WeldmentProfiles_2 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(1).Jahr + "\Weldment Profiles"
        Dim WeldmentProfiles_3 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(2).Jahr + "\Weldment Profiles"
        Dim WeldmentProfiles_4 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(3).Jahr + "\Weldment Profiles"


        ' The file names built here must match the ones ImportTemplates reads back; changing the
        ' pattern in only one of the two methods breaks the restore.
        Funktionen.RegistryExport(UserTemplates_1, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(0).Jahr + ".reg")
        Funktionen.RegistryExport(UserTemplates_2, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(1).Jahr + ".reg")
        Funktionen.RegistryExport(UserTemplates_3, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(2).Jahr + ".reg")
        Funktionen.RegistryExport(UserTemplates_4, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(3).Jahr + ".reg")

        Funktionen.RegistryExport(WeldmentProfiles_1, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(0).Jahr + ".reg")
        Funktionen.RegistryExport(WeldmentProfiles_2, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(1).Jahr + ".reg")
        Funktionen.RegistryExport(WeldmentProfiles_3, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(2).Jahr + ".reg")
        Funktionen.RegistryExport(WeldmentProfiles_4, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(3).Jahr + ".reg")
    End Sub

    ''' <summary>
    ''' Restores the eight temp .reg files written by SaveTemplates and then deletes them. Because
    ''' the paths come from the current Jahr values, it has to run in the same ImportProfile call as
    ''' SaveTemplates.
    ''' </summary>
    Private Sub ImportTemplates()
        Dim UserTemplates_1 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(0).Jahr + ".reg"
        Dim UserTemplates_2 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(1).Jahr + ".reg"
        Dim UserTemplates_3 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(2).Jahr + ".reg"
        Dim UserTemplates_4 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(3).Jahr + ".reg"

        Dim WeldmentProfiles_1 As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(0).Jahr + ".reg"
        Dim WeldmentProfiles_2 As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(1).Jahr + ".reg"
        Dim WeldmentProfiles_3 As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(2).Jahr + ".reg"
        Dim WeldmentProfiles_4 As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(3).Jahr + ".reg"


        ' These are the VirtualStore copies of the same keys under HKEY_CURRENT_USER, as opposed
        ' to the keys SaveTemplates exported.
        Dim VirtualStoreUserTemplates_1 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(0).Jahr + "\User Templates"
        Dim VirtualStoreUserTemplates_2 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(1).Jahr + "\User Templates"
        Dim VirtualStoreUserTemplates_3 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(2).Jahr + "\User Templates"
        Dim VirtualStoreUserTemplates_4 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(3).Jahr + "\User Templates"
        Dim VirtualStoreWeldmentProfiles_1 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(0).Jahr + "\Weldment Profiles"
        Dim VirtualStoreWeldmentProfiles_2 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(1).Jahr + "\Weldment Profiles"
        Dim VirtualStoreWeldmentProfiles_3 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(2).Jahr + "\Weldment Profiles"
        Dim VirtualStoreWeldmentProfiles_4 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(3).Jahr + "\Weldment Profiles"

        ' Each VirtualStore copy is deleted only if RegistryCheckKeyCU reports it exists, so
        ' missing keys are skipped. The deletes come before the imports so that only the freshly
        ' imported values remain.
        If RegistryCheckKeyCU(VirtualStoreUserTemplates_1) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreUserTemplates_1)
        End If
        If RegistryCheckKeyCU(VirtualStoreUserTemplates_2) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreUserTemplates_2)
        End If
        If RegistryCheckKeyCU(VirtualStoreUserTemplates_3) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreUserTemplates_3)
        End If
        If RegistryCheckKeyCU(VirtualStoreUserTemplates_4) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreUserTemplates_4)
        End If

        If RegistryCheckKeyCU(VirtualStoreWeldmentProfiles_1) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreWeldmentProfiles_1)
        End If
        If RegistryCheckKeyCU(VirtualStoreWeldmentProfiles_2) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreWeldmentProfiles_2)
        End If
        If RegistryCheckKeyCU(VirtualStoreWeldmentProfiles_3) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreWeldmentProfiles_3)
        End If
        If RegistryCheckKeyCU(VirtualStoreWeldmentProfiles_4) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(VirtualStoreWeldmentProfiles_4)
        End If

        ' Imports the saved files in a fixed order: templates first, then weldment profiles.
        RegistryImport(UserTemplates_1)
        RegistryImport(UserTemplates_2)
        RegistryImport(UserTemplates_3)
        RegistryImport(UserTemplates_4)

        RegistryImport(WeldmentProfiles_1)
        RegistryImport(WeldmentProfiles_2)
        RegistryImport(WeldmentProfiles_3)
        RegistryImport(WeldmentProfiles_4)

        ' The temp files are deleted only after all eight imports have run.
        DeleteFile(UserTemplates_1)
        DeleteFile(UserTemplates_2)
        DeleteFile(UserTemplates_3)
        DeleteFile(UserTemplates_4)

        DeleteFile(WeldmentProfiles_1)
        DeleteFile(WeldmentProfiles_2)
        DeleteFile(WeldmentProfiles_3)
        DeleteFile(WeldmentProfiles_4)
    End Sub

#Region "btnClick"

    ''' <summary>
    ''' Each picture click checks its radio button and sets that instance's language directly.
    ''' Indexes 0 to 3 match Ver1 to Ver4.
    ''' </summary>
    Private Sub picVer1English_Click(sender As Object, e As EventArgs) Handles picVer1English.Click
        rbtVer1English.Checked = True
        sessionSettings.swxInstances(0).Language = LanguageEnum.english
    End Sub

    ''' <summary>
    ''' Same as the English picture, but selects German for instance 1.
    ''' </summary>
    Private Sub picVer1German_Click(sender As Object, e As EventArgs) Handles picVer1German.Click
        rbtVer1German.Checked = True
        sessionSettings.swxInstances(0).Language = LanguageEnum.german
    End Sub

    ''' <summary>
    ''' Instance 2 (index 1) is set to German.
    ''' </summary>
    Private Sub picVer2German_Click(sender As Object, e As EventArgs) Handles picVer2German.Click
        rbtVer2German.Checked = True
        sessionSettings.swxInstances(1).Language = LanguageEnum.german
    End Sub

    ''' <summary>
    ''' Instance 2 (index 1) is set to English.
    ''' </summary>
    Private Sub picVer2English_Click(sender As Object, e As EventArgs) Handles picVer2English.Click
        rbtVer2English.Checked = True
        sessionSettings.swxInstances(1).Language = LanguageEnum.english
    End Sub

    ''' <summary>
    ''' Instance 3 (index 2) is set to German.
    ''' </summary>
    Private Sub picVer3German_Click(sender As Object, e As EventArgs) Handles picVer3German.Click
        rbtVer3German.Checked = True
        sessionSettings.swxInstances(2).Language = LanguageEnum.german
    End Sub

    ''' <summary>
    ''' Instance 3 (index 2) is set to English.
    ''' </summary>
    Private Sub picVer3English_Click(sender As Object, e As EventArgs) Handles picVer3English.Click
        rbtVer3English.Checked = True
        sessionSettings.swxInstances(2).Language = LanguageEnum.english
    End Sub

    ''' <summary>
    ''' Instance 4 (index 3) is set to English.
    ''' </summary>
    Private Sub picVer4English_Click(sender As Object, e As EventArgs) Handles picVer4English.Click
        rbtVer4English.Checked = True
        sessionSettings.swxInstances(3).Language = LanguageEnum.english
    End Sub

    ''' <summary>
    ''' Instance 4 (index 3) is set to German.
    ''' </summary>
    Private Sub picVer4German_Click(sender As Object, e As EventArgs) Handles picVer4German.Click
        rbtVer4German.Checked = True
        sessionSettings.swxInstances(3).Language = LanguageEnum.german
    End Sub

    ''' <summary>
    ''' Only the Ver1 radio buttons have CheckedChanged handlers here. CheckedChanged fires whenever
    ''' the state changes, whether the button is being checked or unchecked, and when a picture is
    ''' clicked this handler and the picture handler both set the same language.
    ''' </summary>
    Private Sub rbtVer1German_CheckedChanged(sender As Object, e As EventArgs) Handles rbtVer1German.CheckedChanged
        sessionSettings.swxInstances(0).Language = LanguageEnum.german
    End Sub

    ''' <summary>
    ''' The English counterpart for instance 1. It also fires whenever the button's checked state
    ''' changes.
    ''' </summary>
    Private Sub rbtVer1English_CheckedChanged(sender As Object, e As EventArgs) Handles rbtVer1English.CheckedChanged
        sessionSettings.swxInstances(0).Language = LanguageEnum.english
    End Sub

#End Region

End Class
