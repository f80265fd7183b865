Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml.XPath
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Visio
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorksTools
Imports SolidWorksTools.File

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the registry profile (RegProfile) whose expanded name equals Profilfeld.Text and whose
    ''' version equals SOLIDWORKSVersion, then imports that profile's file into the user's registry.
    ''' It does nothing unless Regprofile is 1.
    ''' </summary>
    Private Sub VersRegProfil(ByVal SOLIDWORKSVersion As String, ByVal Profilfeld As Object)
        If sessionSettings.MainSettings(0).Regprofile = 1 Then

            Dim regSOLIDWORKSKey As Microsoft.Win32.RegistryKey
            Dim OpenKeyRead As String = MainRegpath

            regSOLIDWORKSKey = My.Computer.Registry.LocalMachine.OpenSubKey(OpenKeyRead & "\RegProfile")
            Dim count As Integer
            Dim Anz As Integer = 0
            ' Entries are numbered values (Name1, Version1, Path1, SWXDelete1, ...), as the options
            ' save them. Anz counts every value name containing "Name", and the loop below probes
            ' indices 1 to Anz. For example, Name1 and Name2 give Anz = 2.
            If My.Computer.Registry.LocalMachine.OpenSubKey(OpenKeyRead & "\RegProfile", False) IsNot Nothing Then
                For Each valueName As String In regSOLIDWORKSKey.GetValueNames()
                    If valueName.Contains("Name") Then
                        Anz = Anz + 1
                    End If
                Next
            End If

            For count = 0 To Anz - 1
                ' Both the path and the platform must match. Only the first match is handled,
                ' because of the Exit For below.
                If ChangeEnvVar(CStr(My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Name" & CStr(count + 1), Nothing))) = Profilfeld.Text And (My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Version" & CStr(count + 1), Nothing) = SOLIDWORKSVersion) Then


                    WriteLogFile("Profile Settings")
                    ' Unless the entry's SWXDelete ("Profil nicht löschen") is set, the user's whole
                    ' settings tree for this version is deleted before the import.
                    If My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "SWXDelete" & CStr(count + 1), Nothing) = False Then
                        WriteLogFile("Keine Benutzereinstellungen für " & SOLIDWORKSVersion & " vorhanden.")
                        If My.Computer.Registry.CurrentUser.OpenSubKey("Software\SOLIDWORKS\" & SOLIDWORKSVersion, False) Is Nothing Then
                            WriteLogFile("SubKey Software\SOLIDWORKS\" & SOLIDWORKSVersion & " nicht  vorhanden")
                        Else
                            My.Computer.Registry.CurrentUser.DeleteSubKeyTree("" & "Software\SOLIDWORKS\" & SOLIDWORKSVersion)
                            WriteLogFile("SubKey Software\SOLIDWORKS\" & SOLIDWORKSVersion & " gelöscht")
                        End If
                    Else
                        WriteLogFile("Falls vorhanden alte Benutzereinstellungen für " & SOLIDWORKSVersion & " bereinigen.")
                    End If

                    Try
                        ' The import runs in both branches. RegProfilClean runs only if the import
                        ' did not throw.
                        RegistryImport(ChangeEnvVar(CStr(My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Path" & CStr(count + 1), Nothing))))
                        RegProfilClean(SOLIDWORKSVersion)
                        WriteLogFile("Profilpfad:" & vbTab & """" & My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Name" & CStr(count + 1), Nothing) & """" & vbTab & """" & ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Path" & CStr(count + 1), Nothing)) & """")
                    Catch ex As Exception
                        ' A failure logs the same line as success, and processing continues with
                        ' the next step of startup.
                        WriteLogFile("Profilpfad:" & vbTab & """" & My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Name" & CStr(count + 1), Nothing) & """" & vbTab & """" & ChangeEnvVar(My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Path" & CStr(count + 1), Nothing)) & """")
                    End Try

                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the user's Toolbox path for one version. Without profile handling (Regprofile not 1) or
    ''' with Profilfeld unchecked, the given Toolbox is written directly. Otherwise the matching
    ''' registry profile decides what is written.
    ''' </summary>
    Private Sub VersRegProfilTB(ByVal SOLIDWORKSVersion As String, ByVal Profilfeld As Object, ByVal Toolbox As String)
        If sessionSettings.MainSettings(0).Regprofile = 1 Then

            Dim regSOLIDWORKSKey As Microsoft.Win32.RegistryKey
            Dim OpenKeyRead As String = MainRegpath

            regSOLIDWORKSKey = My.Computer.Registry.LocalMachine.OpenSubKey(OpenKeyRead & "\RegProfile")
            Dim count As Integer
            Dim Anz As Integer = 0
            If My.Computer.Registry.LocalMachine.OpenSubKey(OpenKeyRead & "\RegProfile", False) IsNot Nothing Then
                ' SelectedIndex and Text are read late-bound, so Profilfeld must be a combo box;
                ' index 0 is its "no profile" entry (LoadSWXRegProfilesSettings).
                If (Profilfeld.SelectedIndex > 0) Then
                    For Each valueName As String In regSOLIDWORKSKey.GetValueNames()
                        If valueName.Contains("Name") Then
                            Anz = Anz + 1
                        End If
                    Next
                    For count = 0 To Anz - 1
                        If ChangeEnvVar(CStr(My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Name" & CStr(count + 1), Nothing))) = Profilfeld.Text And (My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Version" & CStr(count + 1), Nothing) = SOLIDWORKSVersion) Then
                            If My.Computer.Registry.GetValue(RegpathHKLM & "\RegProfile", "Path" & CStr(count + 1), Nothing) = "" Then
                                WriteLogFile("Importierte Profile suchen")
                                If My.Computer.Registry.CurrentUser.OpenSubKey("Software\SOLIDWORKS\" & SOLIDWORKSVersion, False) Is Nothing Then
                                    WriteLogFile("SubKey Software\SOLIDWORKS\" & SOLIDWORKSVersion & " nicht  vorhanden")
                                    ' If the user has no settings tree for this version, the
                                    ' method leaves without writing any Toolbox path.
                                    Exit Sub

                                Else
                                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Toolbox)
                                    WriteLogFile(Toolbox & "-Pfad setzen.")

                                    Try
                                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Toolbox)
                                    Catch ex As Exception
                                        WriteLogFile("Toolbox Pfad in Registry " & Toolbox & " SOLIDWORKS " & SOLIDWORKSVersion & " Fehler: " + ex.ToString)
                                    End Try
                                    Exit Sub
                                End If
                            Else
                                ' With a profile file (Path) set, the passed Toolbox is not
                                ' applied. The value already under the user's key is written back
                                ' instead.
                                WriteLogFile("Toolbox Pfad anpassen")
                                Try
                                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Nothing))
                                Catch ex As Exception
                                    WriteLogFile("Toolbox Pfad in Registry " & Toolbox & " SOLIDWORKS " & SOLIDWORKSVersion & " Fehler: " + ex.ToString)
                                End Try
                                ' Only the first matching entry is handled.
                                Exit Sub

                            End If
                        End If
                    Next
                Else
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Toolbox)
                    WriteLogFile(Toolbox & "-Pfad setzen.")
                    Try
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Toolbox)
                    Catch ex As Exception
                        WriteLogFile("Toolbox Pfad in Registry " & Toolbox & " SOLIDWORKS " & SOLIDWORKSVersion & " Fehler: " + ex.ToString)
                    End Try
                End If
            End If
        Else
            ' Without profile handling, the path is written regardless of any registry profile.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Toolbox)
            WriteLogFile(Toolbox & "-Pfad setzen.")
            Try
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\SOLIDWORKS\" & SOLIDWORKSVersion & "\User Macro\Directory", "Toolbox", Toolbox)
            Catch ex As Exception
                WriteLogFile("Toolbox Pfad in Registry " & Toolbox & " SOLIDWORKS " & SOLIDWORKSVersion & " Fehler: " + ex.ToString)
            End Try

        End If
    End Sub

End Class
