' Helpers for the setup forms: filling and checking text fields, picking folders and profile
' files, checking files, folders and registry keys, and finding add-in class IDs by year. Steps
' that need rights (service control, DLL registration, file copies) run the helper named by
' adminStartTool, wait for it, and read its exit code: 0 is success, 1 means missing rights, and 2
' is reported separately. Registry export and import run the reg tool from My.Resources.Regexe and
' log its output. Service and copy helpers report each step to frmProgress and call
' frmProgress.Zaehlen once per call. Stored paths may hold %VAR% forms, so paths go through
' ChangeEnvVar before the disk is touched.
Imports Microsoft.Win32

Module Funktionen

    ''' <summary>
    ''' These three message texts are module-level and each ServiceStartStop action sets only some
    ''' of them, so a text set by an earlier call stays in place for later calls that do not
    ''' overwrite it.
    ''' </summary>
    Dim displayTextStart As String = Nothing
    Dim displayTextStop As String = Nothing
    Dim AnzeigetextNichts As String = Nothing
    ''' <summary>
    ''' The elevated helper's path, read once from the resources and used by ServiceStartStop,
    ''' DLLRegTool and KopierenDateiAdmin.
    ''' </summary>
    Dim adminStartTool As String = My.Resources.RegAdminTool


#Region "Control-Funktionen"

    ''' <summary>
    ''' An empty field opens the dialog at the desktop; otherwise the field's text, expanded, is
    ''' preselected. On OK the field receives the chosen path as an absolute path, not in %VAR%
    ''' form.
    ''' </summary>
    Function SelectFolder(ByVal field)
        Dim FolderBrowserDialog1 As New System.Windows.Forms.FolderBrowserDialog
        With FolderBrowserDialog1
            .Description = Beschriftungen.Msg("KW_Bitte_Verzeichnis_waehlen")
            .ShowNewFolderButton = True
            If field.Text = Nothing Then
                .RootFolder = Environment.SpecialFolder.Desktop
            Else
                .SelectedPath = ChangeEnvVar(field.text)
            End If
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                field.Text = .SelectedPath
            End If
        End With
        On Error Resume Next
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' The reverse of ChangeEnvVar: the user-profile folder inside a path is replaced by its
    ''' variable name. For example, with USERPROFILE "C:\Users\x", the path "C:\Users\X\Docs"
    ''' becomes "%userprofile%\docs".
    ''' </summary>
    Public Function PfadUmbau(ByVal Pfad As String)

        Dim usersprofile As String = Nothing
        Dim valueUserprofile As String = Nothing
        Dim variable As System.Collections.IDictionaryEnumerator
        Dim value As Object

        variable = Environment.GetEnvironmentVariables().GetEnumerator
        While variable.MoveNext
            value = variable.Current
            ' The comparison is case-insensitive. When several variables match, the one enumerated
            ' last wins, and the enumeration order is not fixed.
            If value.Key = "USERPROFILE" Or value.Key = "UserProfile" Or value.Key = "HOMEPATH" Or value.Key.ToLower.Contains("Homepath") Then
                If Pfad.ToLower.Contains(value.value.ToLower) Then
                    usersprofile = value.key.ToString
                    valueUserprofile = value.value.ToString
                End If
            End If
        End While

        If usersprofile = Nothing OrElse valueUserprofile = Nothing Then
            Return Pfad
        Else
            ' The whole result is lowercased, not only the replaced part. A path that matches no
            ' variable comes back unchanged.
            Return Pfad.ToLower.Replace(valueUserprofile.ToLower, "%" & usersprofile.ToLower & "%")
        End If

    End Function

    ' Wählt den SOLIDWORKS-Profilpfad aus
    Function SelectSWXProfile(ByVal Auswahl As String, ByVal field As Object)
        ' This example displays a File Open dialog.
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        Pfad = Nothing
        dlg.Filter = "TXT-Dateien|*.txt"
        dlg.Title = Beschriftungen.Msg("KW_Bitte_Profil_waehlen")

        ' With an empty field the dialog keeps its own starting folder; otherwise it opens in the
        ' field's folder, expanded.
        If field.Text = Nothing Then
        Else
            dlg.InitialDirectory = ChangeEnvVar(field.text)
        End If
        If dlg.ShowDialog() = DialogResult.OK Then
            ' From here on, errors are skipped. An unreadable file leaves value empty, so it matches
            ' no profile and the field keeps its old value.
            On Error Resume Next
            Pfad = dlg.FileName

            If Pfad = Nothing Then
                Exit Function
            End If
            ' alles klein machen, weil die Schreibweise bei DIS wenn angegeben immer klein ist.
            Dim value As String = ""
            value = IO.File.ReadAllText(dlg.FileName)
            value = value.ToLower
            ' An Auswahl containing both "SOLIDWORKS" and "DriveWorks" skips this branch and is
            ' checked only against "EDMSWXPlugin". If neither branch matches, the file is accepted
            ' nowhere and no message is shown.
            If Auswahl.Contains("SOLIDWORKS") AndAlso Not Auswahl.Contains("DriveWorks") Then
                ' Content is lowercased above, so the marker is lowercased too. For example,
                ' Auswahl "SOLIDWORKS2020" requires "caldarexsolidworks2020" in the file.
                If value.Contains(("caldarex" & Auswahl).ToLower) Then
                    field.Text = dlg.FileName
                    On Error GoTo 0
                Else
                    MsgBox(Beschriftungen.Msg("KW_Profil_entspricht_nicht_richtigem_Profil") & " " & Auswahl)
                End If
            ElseIf Auswahl.Contains("EDMSWXPlugin") Then
                ' The marker is lowercased because the file text was lowercased above.
                If value.Contains("caldarexEDMCustomization".ToLower) Then
                    field.Text = dlg.FileName
                    On Error GoTo 0
                Else
                    MsgBox(Beschriftungen.Msg("KW_Profil_entspricht_nicht_richtigem_Profil") & " " & Auswahl)
                End If
            End If
        End If
    End Function

    'Prüft, ob Eintrag eingetragen wurde.
    Function CheckField(ByVal field, ByVal labelField) As Boolean
        ' Comparing with Nothing is also true for an empty string, so a blank field fails the
        ' check, gets the focus, and the user is told which label's field is missing.
        If field.Text = Nothing Then
            MsgBox(ControlChars.Quote & labelField.text & ControlChars.Quote & " " & Beschriftungen.Msg("KW_muss_ausgefuellt_werden"), MsgBoxStyle.Information)
            field.focus()
            Return False
        Else
            Return True
        End If
    End Function

    ' Wenn member des Configs nicht im Config enthalten ist, dann wird der Default-Wert aus der Registry genommen
    Public Sub FieldWithDefault(ByVal value As String, ByVal field As Object, ByVal key1 As String, ByVal tmpstring As String)
        ' A non-empty config value wins. Otherwise the value named tmpstring is read from key1
        ' under HKEY_LOCAL_MACHINE. When that key is missing, the field is left blank.
        If value = Nothing Then
            If My.Computer.Registry.LocalMachine.OpenSubKey(key1) Is Nothing Then
                field.Text = ""
            Else
                field.Text = My.Computer.Registry.GetValue(Hklm & key1, tmpstring, Nothing)
            End If
        Else
            field.Text = value
        End If
    End Sub

    'Feldwert wird gesetzt
    Public Sub FillField(ByVal field As Object, ByVal value As String)
        ' Nothing and "" both give a blank field.
        If value = Nothing Then
            field.Text = ""
        Else
            field.Text = value
        End If
    End Sub

#End Region
#Region "Service Funktionen"

    ' Service start/stop
    Function ServiceStartStop(ByVal servicename As String, ByVal action As String)
        ' 5 is returned when the helper is not run, and also when it exits with a code other than
        ' 0, 1 or 2. Codes 1 and 2 are passed through, and 0 means success.
        Dim Rueckgabewert As Integer = 5
        ' frmProgress passes the state it asks for as a ServiceControllerStatus number: "2"
        ' (StartPending) starts, "3" (StopPending) stops.
        If action = "2" Then action = "Start"
        If action = "3" Then action = "Stop"
        ' The numeric forms "2" and "3" were already turned into names above, so only names are
        ' tested from here on.
        If action = "Start" Then
            displayTextStart = Beschriftungen.Msg("KW_wird_gestartet")
        End If
        If action = "Stop" Then
            AnzeigetextNichts = Beschriftungen.Msg("KW_wurde_bereits_gestoppt")
        End If
        If action = "Restart" Then
            displayTextStop = Beschriftungen.Msg("KW_wird_gestoppt")
        End If
        If action = "Install" Then
            displayTextStart = Beschriftungen.Msg("KW_wird_installiert")
        End If
        If action = "Uninstall" Then
            AnzeigetextNichts = Beschriftungen.Msg("KW_wird_deinstalliert")
        End If
        If action = "onUninstall" Then
            displayTextStop = Beschriftungen.Msg("KW_wird_deinstalliert")
        End If

        Dim ServiceControllerTest As New ServiceProcess.ServiceController(servicename)

        ' The elevated helper runs for a start or an install, and otherwise only when the status name
        ' is anything other than "Stopped": stopping a stopped service only advances the progress
        ' count. A service to be installed has no entry yet, so it goes by the name given.
        If action = "Start" OrElse action = "Install" OrElse Not ServiceControllerTest.Status.ToString = "Stopped" Then
            frmProgress.FortschrittAnzeige(If(action = "Install", servicename, ServiceControllerTest.DisplayName) & " " & displayTextStart)
            Application.DoEvents()

            Dim proc As Process = Nothing
            ' For action "Start" and a service named "Foo", the helper receives: Start service
            ' "Foo". For an install, the name given is used because no entry exists yet.
            Dim args As String = action & " service """ + If(action = "Install", servicename, ServiceControllerTest.ServiceName) + """"

            proc = Process.Start(adminStartTool, args)
            proc.WaitForExit()

            ' Exit code 1 shows the missing-rights text, 2 shows AnzeigetextNichts, and 0 shows
            ' displayTextStop. Any other code shows nothing.
            If proc.ExitCode = 1 Then
                frmProgress.FortschrittAnzeige(Beschriftungen.Msg("KW_Rechte_fehlen"))
                If Not Rueckgabewert = 0 Then
                    Rueckgabewert = proc.ExitCode
                End If
            ElseIf proc.ExitCode = 2 Then
                frmProgress.FortschrittAnzeige(AnzeigetextNichts)
                If Not Rueckgabewert = 0 Then
                    Rueckgabewert = proc.ExitCode
                End If
            ElseIf proc.ExitCode = 0 Then
                frmProgress.FortschrittAnzeige(displayTextStop)
                Rueckgabewert = proc.ExitCode
            End If

            ' Both branches advance the progress count once, so each call counts as one step
            ' whether or not the helper ran.
            frmProgress.Zaehlen()
            proc.Close()
        Else
            frmProgress.Zaehlen()
        End If
        Return Rueckgabewert
    End Function

#End Region
#Region "DLL Funktionen"

    ' DLL Registration
    Public Sub DLLRegTool(ByVal filename As String)

        Dim proc As Process = Nothing
        Dim args As String = "/dll """ + filename + """"

        proc = Process.Start(adminStartTool, args)
        proc.WaitForExit()

        If proc.ExitCode = 1 Then
            frmMain.WriteLogFile(ControlChars.Quote & filename & ControlChars.Quote & " " & Beschriftungen.Msg("KW_wurde_nicht_registriert"))
        ElseIf proc.ExitCode = 0 Then
            frmMain.WriteLogFile(Beschriftungen.Msg("KW_DLL") & ControlChars.Quote & filename & ControlChars.Quote & " " & Beschriftungen.Msg("KW_wurde_registriert"))
        End If

        proc.Close()
    End Sub

    ''' <summary>
    ''' A mouse click on a list grid's top-left corner cell, where the runtime raises no CellClick
    ''' for it: .NET raises CellClick with -1/-1, Mono only MouseClick. The list pages add an entry
    ''' on that cell, once per click on either.
    ''' </summary>
    Function CornerClickWithoutCellClick(grid As DataGridView, e As MouseEventArgs) As Boolean
        ' The Mono.Runtime type exists only under Mono, so this is always False on .NET, where
        ' CellClick already handles the corner.
        Return System.Type.GetType("Mono.Runtime") IsNot Nothing AndAlso grid.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.TopLeftHeader
    End Function

    Function CheckFile(ByVal filename As String)
        ' The name is expanded first, so "%APPDATA%\x.txt" is checked as a real path.
        If IO.File.Exists(ChangeEnvVar(filename)) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region
#Region "Verzeichnis- und Dateifunktionen"

    Function CheckFolder(ByVal foldername As String)
        CreateObject("Scripting.FileSystemObject")
        ' Both outcomes are written to the log with the expanded path.
        If (IO.Directory.Exists(ChangeEnvVar(foldername))) Then
            frmMain.WriteLogFile("Path " & ChangeEnvVar(foldername) & ControlChars.Quote & " " & Beschriftungen.Msg("KW_gefunden"))
            Return True
        Else
            frmMain.WriteLogFile(("Path " & ChangeEnvVar(foldername) & ControlChars.Quote & " " & Beschriftungen.Msg("KW_nicht_gefunden")))
            Return False
        End If
    End Function

    Function CreateFolder(ByVal foldername As String)
        CreateObject("Scripting.FileSystemObject")
        ' An existing folder counts as success without any change. CreateDirectory also creates
        ' missing parent folders. A failure is logged with the full exception and returns False.
        If (IO.Directory.Exists(ChangeEnvVar(foldername))) Then
            frmMain.WriteLogFile("Path " & ChangeEnvVar(foldername) & ControlChars.Quote & " " & Beschriftungen.Msg("KW_gefunden_KRAX"))
            Return True
        Else
            Try
                IO.Directory.CreateDirectory(ChangeEnvVar(foldername))
                Return True
            Catch ex As Exception
                frmMain.WriteLogFile(Beschriftungen.Msg("KW_Kann_den_Pfad") & ChangeEnvVar(foldername) & Beschriftungen.Msg("KW_nicht_erstellen") & ex.ToString)
                Return False
            End Try
        End If
    End Function

    Sub KopierenDateiAdmin(ByVal Zielpfad As String, ByVal Quellpfad As String, ByVal Dateiname As String)
        Dim proc As Process = Nothing
        ' The helper receives /copyfile followed by target, source and file name, each in quotes,
        ' in that order.
        Dim args As String = "/copyfile """ + Zielpfad + """ """ + Quellpfad + """ """ + Dateiname + """"

        proc = Process.Start(adminStartTool, args)
        proc.WaitForExit()

        If proc.ExitCode = 1 Then
            frmProgress.FortschrittAnzeige(Beschriftungen.Msg("KW_Rechte_fehlen"))
        ElseIf proc.ExitCode = 2 Then
            ' hier nichts machen, weil es an höherer Stelle ausgegeben wird und es zu Mehrfachausgaben kommt
        ElseIf proc.ExitCode = 0 Then
            frmProgress.FortschrittAnzeige(Dateiname & " " & Beschriftungen.Msg("KW_kopiert"))
            frmMain.WriteLogFile("Datei " & Dateiname & " erstellt.")
        End If

        ' The progress count advances once per copy, whatever the exit code.
        frmProgress.Zaehlen()
        proc.Close()
    End Sub

#End Region
#Region "Add-in Installations- und Versionsüberprüfung"

    Function CheckAddinInstallation(ByVal addinName As String, ByVal classID As String)

        ' Only the key's existence under VersionsregpathhkLM & Regpath & classID is tested;
        ' addinName is not read.
        If My.Computer.Registry.LocalMachine.OpenSubKey(VersionsregpathhkLM & Regpath & classID) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function CheckAddinAppInstallation(ByVal addinName As String)
        If My.Computer.Registry.LocalMachine.OpenSubKey(Regpathapp & addinName) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function CheckAddinJahrInstallation(ByVal addinName As String)
        Dim installiert As Boolean = False
        ' The loop runs through the whole Jahresliste. Any year whose class ID is found and whose
        ' key exists makes the result True.
        For Each s As String In Jahresliste
            Dim classID As String = CheckClassID(addinName, s)
            If Not classID Is Nothing AndAlso Not My.Computer.Registry.LocalMachine.OpenSubKey(VersionsregpathhkLM & Regpath & s & "\" & classID) Is Nothing Then
                installiert = True
            End If
        Next
        Return installiert
    End Function

#End Region
#Region "Dateien löschen"
    Sub DeleteFile(ByVal filename As String)
        Try
            If CheckFile(filename) Then
                My.Computer.FileSystem.DeleteFile(ChangeEnvVar(filename))
                frmMain.WriteLogFile("Datei """ & filename & """ wurde erfolgreich gelöscht.")
            End If
        Catch ex As Exception
            frmMain.WriteLogFile("Problem beim Löschen der Datei """ & filename & """: " & ex.ToString)
        End Try

    End Sub
#End Region
#Region "Environmentvariable, Eigenes Verzeichnis"

    ''' <summary>
    ''' Expands %VAR% forms; the other path helpers call this before touching files or folders.
    ''' </summary>
    Function ChangeEnvVar(ByVal value As String)
        Return wshshell.ExpandEnvironmentStrings(value)
    End Function

    ''' <summary>
    ''' A folder as Windows compares it: variables expanded, in any case, with or without a trailing
    ''' backslash: "C:\" and "c:" give the same text.
    ''' </summary>
    Function Ordnervergleich(ByVal Pfad As String) As String
        Return CStr(ChangeEnvVar(Pfad)).TrimEnd("\"c).ToLower
    End Function

    ''' <summary>
    ''' True when Pfad is one of the given folders, each compared as Ordnervergleich compares them.
    ''' </summary>
    Function OrdnerInListe(ByVal Pfad As String, ByVal ParamArray Ordner() As String) As Boolean
        ' The target is normalized once and compared with each entry; an empty list gives False.
        Dim Vergleich As String = Ordnervergleich(Pfad)
        Return Ordner.Any(Function(o) Ordnervergleich(o) = Vergleich)
    End Function

    Function ChangeToInt(ByVal value As Boolean)
        Dim tmpValue As Integer = 0
        ' True becomes 1 and False becomes 0.
        If value = True Then
            tmpValue = 1
        End If
        Return tmpValue
    End Function
#End Region
#Region "AddInRegister"

    Public Function CreateAddinCheckbox(ByVal Name As String, ByVal Jahr As String)
        ' Searches the AddInsStartup subkeys of the given year for one whose Title equals Name,
        ' and builds a checkbox for the first match.
        Dim AppReg = My.Computer.Registry.LocalMachine.OpenSubKey(Regpathapp & Jahr & "\AddInsStartup")
        If Not AppReg Is Nothing Then
            For Each tmpRegvalue As String In AppReg.GetSubKeyNames
                Dim tmpAddinName As String = My.Computer.Registry.GetValue(Hklm & Regpathapp & Jahr & "\AddInsStartup\" & tmpRegvalue, "Title", Nothing)
                If tmpAddinName = Name Then
                    Dim Checkbox As New CheckBox
                    With Checkbox
                        .FlatAppearance.BorderSize = 0
                        .FlatStyle = FlatStyle.Standard
                        .ForeColor = System.Drawing.Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                        .AutoSize = True
                        .BackColor = System.Drawing.Color.Transparent
                        .BackgroundImageLayout = ImageLayout.Stretch
                        ' The year is appended to the name and text only when the title lacks it.
                        ' For example, title "Tool" with year "2021" gives the text "Tool 2021"
                        ' and the name "CheckBox_Add_in_Tool_2021".
                        If tmpAddinName.Contains(Jahr) Then
                            .Name = "CheckBox_Add_in_" & Name
                        Else
                            .Name = "CheckBox_Add_in_" & Name & "_" & Jahr
                        End If
                        .Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
                        If tmpAddinName.Contains(Jahr) Then
                            .Text = tmpAddinName
                        Else
                            .Text = tmpAddinName & " " & Jahr
                        End If
                    End With
                    Return Checkbox
                End If
            Next
        Else
            ' Also when the key exists but no Title matches, the function ends without a Return
            ' and so yields Nothing.
            Return Nothing
        End If
    End Function

#End Region
#Region "ClassID Prüfung Add-In"

    Function CheckClassID(ByVal Name As String, ByVal Jahr As String)
        Dim value As String = Nothing
        ' The year's list is searched only when the value "CLSID" plus the year is set and reads
        ' as True. A missing value falls back to False, which gives Nothing.
        If My.Computer.Registry.GetValue(RegpathHKLM & Regpath, "CLSID" & Jahr, False) Then
            Dim Reg = My.Computer.Registry.LocalMachine.OpenSubKey(VersionsregpathhkLM & Regpath & Jahr & "\")
            If Not Reg Is Nothing Then
                For Each tmpRegvalue As String In Reg.GetSubKeyNames
                    ' Registry.GetValue takes the full key name, so Hklm is prepended here, while
                    ' OpenSubKey on LocalMachine uses the bare path. The first subkey whose
                    ' Description equals Name wins.
                    If My.Computer.Registry.GetValue(Hklm & VersionsregpathhkLM & Regpath & Jahr & "\" & tmpRegvalue, "Description", Nothing) = Name Then
                        value = tmpRegvalue
                        Exit For
                    End If
                Next
            End If
        End If
        Return value
    End Function

    Function CheckClassIDApplication(ByVal Name As String, ByVal Jahr As String)
        Dim value As String = Nothing
        ' Same search as CheckClassID, but under Regpathapp instead of Regpath.
        If My.Computer.Registry.GetValue(RegpathHKLM & Regpathapp, "CLSID" & Jahr, False) Then
            Dim Reg = My.Computer.Registry.LocalMachine.OpenSubKey(VersionsregpathhkLM & Regpathapp & Jahr & "\")
            If Not Reg Is Nothing Then
                For Each tmpRegvalue As String In Reg.GetSubKeyNames
                    If My.Computer.Registry.GetValue(Hklm & VersionsregpathhkLM & Regpathapp & Jahr & "\" & tmpRegvalue, "Description", Nothing) = Name Then
                        value = tmpRegvalue
                        Exit For
                    End If
                Next
            End If
        End If
        Return value
    End Function

#End Region
#Region "Registry Prozesse"

    Function RegistryExport(ByVal strKey As String, ByVal filePath As String)
        Try
            ' The output is redirected and no window is shown, so the tool's text can go to the
            ' log. Encoding.Default decodes it in the system code page.
            Using p As Process = New Process
                p.StartInfo.FileName = My.Resources.Regexe
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.CreateNoWindow = True
                p.StartInfo.StandardOutputEncoding = System.Text.Encoding.Default
                p.StartInfo.StandardErrorEncoding = System.Text.Encoding.Default
                p.StartInfo.Arguments = "export """ & strKey & """ """ & filePath & """"
                MonoRegistry.Sync()
                p.Start()
                Dim retval As String = p.StandardOutput.ReadToEnd()
                Dim errval As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                ' Export success is decided by empty standard error. Line breaks are stripped so
                ' that each message stays on one log line.
                If String.IsNullOrEmpty(errval) Then
                    frmMain.WriteLogFile("Key """ & strKey & """ erfolgreich exportiert.")
                    frmMain.WriteLogFile("Exportdatei (Name): " & filePath & """")
                    frmMain.WriteLogFile("Ausgabe: " & retval.Replace(Chr(13), "").Replace(Chr(10), ""))
                    Return True
                Else
                    frmMain.WriteLogFile("Problem beim Exportieren des Keys """ & strKey & """.")
                    frmMain.WriteLogFile("Exportdatei (Name): " & filePath & """")
                    frmMain.WriteLogFile(errval.Replace(Chr(13), "").Replace(Chr(10), ""))
                    Return False
                End If
            End Using
        Catch ex As Exception
            frmMain.WriteLogFile("Problem beim Exportieren des Keys """ & strKey & """. Fehlerausgabe: " & ex.ToString)
            Return False
        End Try
    End Function

    Function RegistryImport(ByVal filePath As String)
        Try
            Using p As Process = New Process
                p.StartInfo.FileName = My.Resources.Regexe
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.CreateNoWindow = True
                p.StartInfo.StandardOutputEncoding = System.Text.Encoding.Default
                p.StartInfo.StandardErrorEncoding = System.Text.Encoding.Default
                p.StartInfo.Arguments = "import """ & filePath & """"
                ' MonoRegistry.Sync is called before the tool starts and again after it exits,
                ' around the external change.
                MonoRegistry.Sync()
                p.Start()
                Dim errval As String = p.StandardError.ReadToEnd()
                Dim retval As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                MonoRegistry.Sync()
                ' Import success is decided by empty standard output, and the text from standard
                ' error is logged as the output.
                If String.IsNullOrEmpty(retval) Then
                    frmMain.WriteLogFile("Registry-Einstellungen wurden erfolgreich eingelesen.")
                    frmMain.WriteLogFile("Importdatei (Name): " & filePath & """")
                    frmMain.WriteLogFile("Ausgabe: " & errval.Replace(Chr(13), "").Replace(Chr(10), ""))
                    Return True
                Else
                    frmMain.WriteLogFile("Problem beim Import der Registry-Datei.")
                    frmMain.WriteLogFile("Importdatei (Name): " & filePath & """")
                    frmMain.WriteLogFile(retval.Replace(Chr(13), "").Replace(Chr(10), ""))
                    Return False
                End If
            End Using
        Catch ex As Exception
            frmMain.WriteLogFile("Problem beim Import der Registry-Datei """ & filePath & """. Fehlerausgabe: " & ex.ToString)
            Return False
        End Try
    End Function

    Public Function RegistryCheckKeyCU(ByVal key As String)
        If Registry.CurrentUser.OpenSubKey(key) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function RegistryCheckKeyLM(ByVal key As String)
        If Registry.LocalMachine.OpenSubKey(key) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function RegistryCheckPrivilegesHKLM(ByVal regPath As String)
        frmMain.WriteLogFile("Teste Rechte für diesen Regpath: " & regPath)
        Try
            ' Opening the key writable tests write access. A missing key gives Nothing and so
            ' False, and a denied open throws, which is caught and also gives False.
            If Not Microsoft.Win32.Registry.LocalMachine.OpenSubKey(regPath, True) Is Nothing Then
                frmMain.WriteLogFile("Die Rechte sind vorhanden.")
                Return True
            Else
                frmMain.WriteLogFile("Keine Rechte für diesen Registry Key.")
                Return False
            End If
        Catch ex As Exception
            frmMain.WriteLogFile("Keine Rechte für diesen Registry Key. Siehe Fehlerbeschreibung: " & ex.ToString)
            Return False
        End Try
    End Function

#End Region
#Region "Prüfung ob SOLIDWORKS geschlossen ist"

    Public Function CheckSOLIDWORKSClosed()
        ' Matches the process name without its extension; any running instance blocks the
        ' installation.
        If System.Diagnostics.Process.GetProcessesByName("SLDWorks").Length = 0 Then
            frmMain.WriteLogFile("SOLIDWORKS ist geschlossen. Prozess kann fortgesetzt werden.")
            Return True
        Else
            frmMain.WriteLogFile("SOLIDWORKS ist noch aktiv. Installation wird nicht fortgesetzt.")
            Return False
        End If
    End Function

#End Region

End Module
