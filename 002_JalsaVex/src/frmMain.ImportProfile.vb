Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub ImportProfile()
        Dim ofd As New OpenFileDialog

        ' The import runs only with the program closed. Answering No leaves the registry and files
        ' untouched.
        If Process.GetProcessesByName(SWX).Length > 0 Then
            If MsgBox(Msg("60552"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ProzessBeenden(SWX, SWX)
            Else
                Exit Sub
            End If
        End If

        Try
            ' CreateDirectory does nothing if the folder exists. Any failure is ignored so the
            ' import can still go on.
            IO.Directory.CreateDirectory(AppdataPath + BoosterProfile)
        Catch ex As Exception

        End Try

        ofd.Filter = "XML Files (.xml)|*.xml|All Files (*.*)|*.*"
        ofd.Title = Msg("FL91")
        If ofd.ShowDialog = DialogResult.OK Then
            Dim Profilpfad As String = ofd.FileName
            ' The file is lowercased only for matching. RegistryImport reads the file from its
            ' path, unchanged.
            Dim Buffer As String = File.ReadAllText(ofd.FileName)
            Dim CheckImport As String = ""
            Buffer = Buffer.ToLower
            ' Case-insensitive substring match: with Jahr "2022" this looks for "solidworks 2022"
            ' anywhere in the file. swxInstances needs at least four entries, since indices 0 to 3
            ' are read.
            If Buffer.Contains(("solidworks " + sessionSettings.swxInstances(0).Jahr).ToLower) OrElse Buffer.Contains(("solidworks " + sessionSettings.swxInstances(1).Jahr).ToLower) OrElse Buffer.Contains(("solidworks " + sessionSettings.swxInstances(2).Jahr).ToLower) OrElse Buffer.Contains(("solidworks " + sessionSettings.swxInstances(3).Jahr).ToLower) Then
                ' The template and weldment paths are exported here, before RenameRegKey and
                ' RegistryImport overwrite them.
                If MsgBox(Msg("60463"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    SaveTemplates()
                    CheckImport = "Ja"
                End If
                ' Only the first match, checked in order 0 to 3, is passed to RenameRegKey. This
                ' holds even when the file names several versions.
                If Buffer.Contains(("solidworks " + sessionSettings.swxInstances(0).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(0).Jahr, "", "\CALDAREXP_")
                ElseIf Buffer.Contains(("solidworks " + sessionSettings.swxInstances(1).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(1).Jahr, "", "\CALDAREXP_")
                ElseIf Buffer.Contains(("solidworks " + sessionSettings.swxInstances(2).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(2).Jahr, "", "\CALDAREXP_")
                ElseIf Buffer.Contains(("solidworks " + sessionSettings.swxInstances(3).Jahr).ToLower) Then
                    RenameRegKey(sessionSettings.swxInstances(3).Jahr, "", "\CALDAREXP_")
                End If
                ' ImportTemplates has to follow this import so the saved paths land on top of the
                ' imported profile's values.
                RegistryImport(Profilpfad)
                If CheckImport = "Ja" Then
                    ImportTemplates()
                End If
                MsgBox(Msg("60464"))
            Else
                ' No known version was found, so nothing was changed. The message lists all four
                ' versions.
                MsgBox(Msg("60453") & "SOLIDWORKS " & sessionSettings.swxInstances(0).Jahr & ", SOLIDWORKS " & sessionSettings.swxInstances(1).Jahr & ", SOLIDWORKS " & sessionSettings.swxInstances(2).Jahr & ", SOLIDWORKS " & sessionSettings.swxInstances(3).Jahr)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the General and Settings subtrees under HKCU\Software\SolidWorks\&lt;Version&gt;.
    ''' Keys that are absent are skipped, because DeleteSubKeyTree throws when a key does not exist.
    ''' </summary>
    Private Sub RegProfilClean(Version As String)
        Dim Testen As Microsoft.Win32.RegistryKey
        Testen = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" + Version, True)

        ' SchluesselList is shared, so it is emptied before this method's keys are added.
        SchluesselList.Clear()
        SchluesselList.Add("Software\SolidWorks\" + Version + "\General")
        SchluesselList.Add("Software\SolidWorks\" + Version + "\Settings")

        For Each Schluessel In SchluesselList
            Dim Vorhanden As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Schluessel, False)
            If Vorhanden IsNot Nothing Then
                Vorhanden.Close()
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Schluessel)
            End If
        Next
        Testen?.Close()
    End Sub

    Private Sub SaveTemplates()
        ' The registry ignores case, so "Solidworks" matches "SolidWorks". With Jahr "2022" this
        ' gives Software\SolidWorks\Solidworks 2022\User Templates.
        Dim Test_1 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(0).Jahr + "\User Templates"
        Dim Test_2 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(1).Jahr + "\User Templates"
        Dim Test_3 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(2).Jahr + "\User Templates"
        Dim Test_4 As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(3).Jahr + "\User Templates"

        Dim Test_1a As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(0).Jahr + "\Weldment Profiles"
        Dim Test_2a As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(1).Jahr + "\Weldment Profiles"
        Dim Test_3a As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(2).Jahr + "\Weldment Profiles"
        Dim Test_4a As String = "HKEY_CURRENT_USER\Software\SolidWorks\Solidworks " + sessionSettings.swxInstances(3).Jahr + "\Weldment Profiles"


        ' The file names come from Jahr, for example windowsTemp + "\User_Templates_2022.reg".
        ' ImportTemplates rebuilds the same names, so both methods must keep the same pattern.
        Funktionen.RegistryExport(Test_1, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(0).Jahr + ".reg")
        Funktionen.RegistryExport(Test_2, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(1).Jahr + ".reg")
        Funktionen.RegistryExport(Test_3, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(2).Jahr + ".reg")
        Funktionen.RegistryExport(Test_4, windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(3).Jahr + ".reg")

        Funktionen.RegistryExport(Test_1a, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(0).Jahr + ".reg")
        Funktionen.RegistryExport(Test_2a, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(1).Jahr + ".reg")
        Funktionen.RegistryExport(Test_3a, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(2).Jahr + ".reg")
        Funktionen.RegistryExport(Test_4a, windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(3).Jahr + ".reg")
    End Sub

    ''' <summary>
    ''' Restores the paths that SaveTemplates saved, for all four versions, and then removes the
    ''' exported files.
    ''' </summary>
    Private Sub ImportTemplates()
        Dim Test_1 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(0).Jahr + ".reg"
        Dim Test_2 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(1).Jahr + ".reg"
        Dim Test_3 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(2).Jahr + ".reg"
        Dim Test_4 As String = windowsTemp + "\User_Templates_" + sessionSettings.swxInstances(3).Jahr + ".reg"

        Dim Test_1a As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(0).Jahr + ".reg"
        Dim Test_2a As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(1).Jahr + ".reg"
        Dim Test_3a As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(2).Jahr + ".reg"
        Dim Test_4a As String = windowsTemp + "\Weldment_Profile_" + sessionSettings.swxInstances(3).Jahr + ".reg"


        ' VirtualStore holds the per-user redirected copies of machine-level keys. These are
        ' cleared before the saved values are imported.
        Dim Carr_1 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(0).Jahr + "\User Templates"
        Dim Carr_2 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(1).Jahr + "\User Templates"
        Dim Carr_3 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(2).Jahr + "\User Templates"
        Dim Carr_4 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(3).Jahr + "\User Templates"
        Dim Carr_5 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(0).Jahr + "\Weldment Profiles"
        Dim Carr_6 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(1).Jahr + "\Weldment Profiles"
        Dim Carr_7 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(2).Jahr + "\Weldment Profiles"
        Dim Carr_8 As String = "Software\Classes\VirtualStore\MACHINE\SOFTWARE\SOLIDWORKS\SolidWorks " + sessionSettings.swxInstances(3).Jahr + "\Weldment Profiles"

        If RegistryCheckKeyCU(Carr_1) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_1)
        End If
        If RegistryCheckKeyCU(Carr_2) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_2)
        End If
        If RegistryCheckKeyCU(Carr_3) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_3)
        End If
        If RegistryCheckKeyCU(Carr_4) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_4)
        End If

        If RegistryCheckKeyCU(Carr_5) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_5)
        End If
        If RegistryCheckKeyCU(Carr_6) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_6)
        End If
        If RegistryCheckKeyCU(Carr_7) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_7)
        End If
        If RegistryCheckKeyCU(Carr_8) Then
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Carr_8)
        End If

        ' These imports must run after the VirtualStore deletions above, or the new values would
        ' be removed again.
        RegistryImport(Test_1)
        RegistryImport(Test_2)
        RegistryImport(Test_3)
        RegistryImport(Test_4)

        RegistryImport(Test_1a)
        RegistryImport(Test_2a)
        RegistryImport(Test_3a)
        RegistryImport(Test_4a)

        ' Deleting the exports means a later run without SaveTemplates cannot import stale paths.
        DeleteFile(Test_1)
        DeleteFile(Test_2)
        DeleteFile(Test_3)
        DeleteFile(Test_4)

        DeleteFile(Test_1a)
        DeleteFile(Test_2a)
        DeleteFile(Test_3a)
        DeleteFile(Test_4a)
    End Sub

#Region "btnClick"

    ''' <summary>
    ''' Ver1 maps to swxInstances(0), Ver2 to 1, Ver3 to 2 and Ver4 to 3. Clicking a picture both
    ''' checks its radio button and stores the language code.
    ''' </summary>
    Private Sub picVer1English_Click(sender As Object, e As EventArgs) Handles picVer1English.Click
        rbtVer1English.Checked = True
        sessionSettings.swxInstances(0).Language = LanguageEnum.english
    End Sub

    Private Sub picVer1German_Click(sender As Object, e As EventArgs) Handles picVer1German.Click
        rbtVer1German.Checked = True
        sessionSettings.swxInstances(0).Language = LanguageEnum.german
    End Sub

    Private Sub picVer2German_Click(sender As Object, e As EventArgs) Handles picVer2German.Click
        rbtVer2German.Checked = True
        sessionSettings.swxInstances(1).Language = LanguageEnum.german
    End Sub

    Private Sub picVer2English_Click(sender As Object, e As EventArgs) Handles picVer2English.Click
        rbtVer2English.Checked = True
        sessionSettings.swxInstances(1).Language = LanguageEnum.english
    End Sub

    Private Sub picVer3German_Click(sender As Object, e As EventArgs) Handles picVer3German.Click
        rbtVer3German.Checked = True
        sessionSettings.swxInstances(2).Language = LanguageEnum.german
    End Sub

    Private Sub picVer3English_Click(sender As Object, e As EventArgs) Handles picVer3English.Click
        rbtVer3English.Checked = True
        sessionSettings.swxInstances(2).Language = LanguageEnum.english
    End Sub

    Private Sub picVer4English_Click(sender As Object, e As EventArgs) Handles picVer4English.Click
        rbtVer4English.Checked = True
        sessionSettings.swxInstances(3).Language = LanguageEnum.english
    End Sub

    Private Sub picVer4German_Click(sender As Object, e As EventArgs) Handles picVer4German.Click
        rbtVer4German.Checked = True
        sessionSettings.swxInstances(3).Language = LanguageEnum.german
    End Sub

    Private Sub rbtVer1German_CheckedChanged(sender As Object, e As EventArgs) Handles rbtVer1German.CheckedChanged
        sessionSettings.swxInstances(0).Language = LanguageEnum.german
    End Sub

    Private Sub rbtVer1English_CheckedChanged(sender As Object, e As EventArgs) Handles rbtVer1English.CheckedChanged
        sessionSettings.swxInstances(0).Language = LanguageEnum.english
    End Sub

#End Region

End Class
