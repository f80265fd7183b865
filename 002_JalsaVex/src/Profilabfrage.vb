' Asks the user which SolidWorks version's settings under HKEY_CURRENT_USER\Software\SolidWorks to
' act on, then either deletes that registry profile or exports it to a single .reg file. The load
' handler fills the choice list, and the OK handler turns the choice into profileVersion and
' dispatches on the shared Funktion value, which must be set before the form loads because it also
' picks the window title. Export runs regedit once per subkey into a temporary file, appends each
' result to the chosen file, then rewrites that file so only one header remains. SchluesselList
' and Message are shared state reused by the delete and export paths.
Imports Microsoft.Win32
Imports System.IO

Public Class Profilabfrage

    ''' <summary>
    ''' Maps the selection to profileVersion: the all-entry gives "All", otherwise the first of
    ''' instances 0 to 3 whose Version equals the text gives "SOLIDWORKS " plus its Jahr, e.g. Jahr
    ''' 2020 gives "SOLIDWORKS 2020". Text matching none of these keeps the previous profileVersion,
    ''' which export later uses for the default file name.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        If cboVersion.Text = Msg("4288") Then
            profileVersion = "All"
        ElseIf cboVersion.Text = sessionSettings.swxInstances(0).Version Then
            profileVersion = "SOLIDWORKS " & sessionSettings.swxInstances(0).Jahr
        ElseIf cboVersion.Text = sessionSettings.swxInstances(1).Version Then
            profileVersion = "SOLIDWORKS " & sessionSettings.swxInstances(1).Jahr
        ElseIf cboVersion.Text = sessionSettings.swxInstances(2).Version Then
            profileVersion = "SOLIDWORKS " & sessionSettings.swxInstances(2).Jahr
        ElseIf cboVersion.Text = sessionSettings.swxInstances(3).Version Then
            profileVersion = "SOLIDWORKS " & sessionSettings.swxInstances(3).Jahr
        End If

        frmMain.WriteLogFile("Export_SWX_Profil: profileVersion = " & profileVersion)
        frmMain.WriteLogFile("Export_SWX_Profil: Funktion = " & Funktion)

        ' Hidden before dispatch; a Funktion other than the two names below does nothing beyond
        ' hiding the form.
        Me.Hide()

        If Funktion = "DeleteProfil" Then
            DeleteSWXRegistryProfile()
        ElseIf Funktion = "ExportProfil" Then
            ExportSWXRegistryProfile()

        End If

    End Sub
    Private Sub Profilabfrage_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Label- und Gruppenboxtexte übersetzen
        lblVersion.Text = Msg("4286")

        '--- ComboBox zur Auswahl des zu exportierenden Profils füllen
        cboVersion.Items.Clear()

        ' Only instances with Active = 1 whose Version already exists as a subkey under
        ' Software\SolidWorks are offered, so the single-version paths normally find their key;
        ' each Version is used directly as that subkey name.
        For i As Integer = 0 To sessionSettings.swxInstances.Count - 1
            Dim regKey As RegistryKey
            regKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & sessionSettings.swxInstances(i).Version, False)
            If Not regKey Is Nothing Then
                If sessionSettings.swxInstances(i).Active = 1 Then
                    cboVersion.Items.Insert(0, sessionSettings.swxInstances(i).Version)
                End If
            End If
        Next
        ' Sorting orders the version names; the all-entry is added afterwards and selected as the
        ' default choice.
        cboVersion.Sorted = True

        ' Alle anzeigen
        cboVersion.Items.Insert(0, Msg("4288"))
        cboVersion.Text = Msg("4288")

        ' The window title is chosen from Funktion, so Funktion must already hold "ExportProfil"
        ' or "DeleteProfil" when the form loads.
        If Funktion = "ExportProfil" Then
            Me.Text = Msg("ExportProfil")
        ElseIf Funktion = "DeleteProfil" Then
            Me.Text = Msg("DeleteProfil")
        End If

    End Sub
    Private Sub DeleteSWXRegistryProfile()

        If cboVersion.Text = Msg("4288") Then

            ' Subkey names are copied into SchluesselList first, so the deletes below run over a
            ' fixed list instead of the key being changed while it is enumerated.
            Dim regKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks")
            SchluesselList.Clear()
            For Each regItem As Object In regKey.GetSubKeyNames()
                SchluesselList.Add(regItem)
            Next
            For Each item As String In SchluesselList
                ' "All" deletes every subkey under Software\SolidWorks except these two names (in any
                ' case, as registry names ignore it).
                If item.ToUpper <> "SOLIDWORKS 2018" AndAlso item.ToUpper <> "SOLIDWORKS 2020" Then
                    ' DeleteSubKeyTree removes the key together with all its values and descendant
                    ' keys.
                    My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SolidWorks\" & item)
                End If
            Next

            MsgBox(Msg("4394"))

        ElseIf cboVersion.Text = sessionSettings.swxInstances(0).Version Then

            ' Opened read-only just to test for existence, as in the three branches below; a
            ' missing key shows a message ending in "SolidWorks\" plus the Jahr instead of
            ' deleting anything.
            Dim regKey3 As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & sessionSettings.swxInstances(0).Version, False)
            If regKey3 Is Nothing Then
                MsgBox(Msg("4295") & "SolidWorks\" & sessionSettings.swxInstances(0).Jahr)
            Else
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SolidWorks\" & sessionSettings.swxInstances(0).Version)
                MsgBox(Msg("4292"))
            End If
        ElseIf cboVersion.Text = sessionSettings.swxInstances(1).Version Then
            Dim regKey3 As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & sessionSettings.swxInstances(1).Version, False)

            If regKey3 Is Nothing Then
                MsgBox(Msg("4295") & "SolidWorks\" & sessionSettings.swxInstances(1).Jahr)
            Else
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SolidWorks\" & sessionSettings.swxInstances(1).Version)
                MsgBox(Msg("4292"))
            End If
        ElseIf cboVersion.Text = sessionSettings.swxInstances(2).Version Then
            Dim regKey3 As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & sessionSettings.swxInstances(2).Version, False)
            If regKey3 Is Nothing Then
                MsgBox(Msg("4295") & "SolidWorks\" & sessionSettings.swxInstances(2).Jahr)
            Else
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SolidWorks\" & sessionSettings.swxInstances(2).Version)
                MsgBox(Msg("4292"))
            End If
        ElseIf cboVersion.Text = sessionSettings.swxInstances(3).Version Then
            Dim regKey3 As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SolidWorks\" & sessionSettings.swxInstances(3).Version, False)
            If regKey3 Is Nothing Then
                MsgBox(Msg("4295") & "SolidWorks\" & sessionSettings.swxInstances(3).Jahr)
            Else
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SolidWorks\" & sessionSettings.swxInstances(3).Version)
                MsgBox(Msg("4292"))
            End If

        End If
        Me.Hide()
    End Sub
    Private Sub ExportSWXRegistryProfile()
        Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()
        ' CDate of the short date string yields today at midnight; only its date part is used for
        ' the file name.
        Dim datum As Date = CDate(Now.ToShortDateString)
        Dim Username As String = Environment.UserName

        Try
            ' Creates the REG folder under AppdataPath when missing; any failure is ignored and
            ' the export still proceeds, since the target path comes from the dialog.
            Directory.CreateDirectory(AppdataPath & "\REG")
        Catch ex As Exception

        End Try

        SaveFileDialog1.Filter = "Registry Files (*.reg)|*.reg|All Files (*.*)|*.*"
        ' FilterIndex is one-based, so 2 preselects "All Files (*.*)".
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.Title = Msg("4291")
        ' Default name: "<profileVersion>_<user name>_<date as yyyyMMdd, since a short date may
        ' hold "/">_<application version>.reg".
        SaveFileDialog1.FileName = profileVersion & "_" & Username & "_" & datum.ToString("yyyyMMdd") & "_" & My.Application.Info.Version.ToString & ".reg"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim Regfile As String
            Regfile = SaveFileDialog1.FileName
            frmMain.WriteLogFile("Export_SWX_Profil: Regfile = " & Regfile)

            ' AddFile only appends, so an existing target is deleted first; otherwise the new
            ' export would be added after the file's old contents.
            If System.IO.File.Exists(Regfile) Then
                frmMain.WriteLogFile("ExportRegistry: " & Regfile & " existiert. Löschung wird durchgeführt.")
                My.Computer.FileSystem.DeleteFile(Regfile)
                frmMain.WriteLogFile("ExportRegistry: " & Regfile & " gelöscht.")
            Else
                frmMain.WriteLogFile("ExportRegistry: " & Regfile & " existiert nicht.")
            End If

            ' For the all-entry, instances 0 to 3 are exported one after another into the same
            ' Regfile; a version whose key is missing only logs the "existiert nicht" Message and
            ' adds nothing to the file.
            If cboVersion.Text = Msg("4288") Then

                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(0).Version, windowsTemp & "\" & sessionSettings.swxInstances(0).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)

                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(1).Version, windowsTemp & "\" & sessionSettings.swxInstances(1).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)

                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(2).Version, windowsTemp & "\" & sessionSettings.swxInstances(2).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)

                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(3).Version, windowsTemp & "\" & sessionSettings.swxInstances(3).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)

                ' Runs once after all appends, since each regedit output brings its own header
                ' line.
                TextFileAendern(Regfile)
                MsgBox(Msg("4294")) ' Profile exportiert
            ElseIf cboVersion.Text = sessionSettings.swxInstances(0).Version Then
                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(0).Version, windowsTemp & "\" & sessionSettings.swxInstances(0).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)
                TextFileAendern(Regfile)
                MsgBox(Msg("4293"))
            ElseIf cboVersion.Text = sessionSettings.swxInstances(1).Version Then
                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(1).Version, windowsTemp & "\" & sessionSettings.swxInstances(1).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)
                TextFileAendern(Regfile)
                MsgBox(Msg("4293"))
            ElseIf cboVersion.Text = sessionSettings.swxInstances(2).Version Then
                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(2).Version, windowsTemp & "\" & sessionSettings.swxInstances(2).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)
                TextFileAendern(Regfile)
                MsgBox(Msg("4293"))
            ElseIf cboVersion.Text = sessionSettings.swxInstances(3).Version Then
                ExportRegistry("Software\SolidWorks\" & sessionSettings.swxInstances(3).Version, windowsTemp & "\" & sessionSettings.swxInstances(3).Jahr & "_1.reg", Regfile)
                frmMain.WriteLogFile(Message)
                TextFileAendern(Regfile)
                MsgBox(Msg("4293"))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Exports each subkey of HKCU\Key, except one named "acrobat distiller" in any letter case, by
    ''' running regedit into Tempfile and appending that file to Regfile, so Regfile grows by one
    ''' complete regedit output per subkey. Sets and returns Message: "... existiert nicht." when
    ''' the key is missing, otherwise "... exportiert.".
    ''' </summary>
    Private Function ExportRegistry(Key As String, Tempfile As String, Regfile As String)
        Dim regKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Key, False)

        If My.Computer.Registry.CurrentUser.OpenSubKey(Key, False) Is Nothing Then
            ' Wenn der Subkey noch nicht existiert (und nicht angelegt wird), Funktion beenden
            Message = "Registry-Schlüssel " & Key & " existiert nicht."
            Return Message
        End If

        ' Snapshot of the subkey names in the shared SchluesselList, cleared first so entries from
        ' an earlier call are not exported again.
        SchluesselList.Clear()
        For Each regItem As Object In regKey.GetSubKeyNames()
            SchluesselList.Add(regItem)
        Next
        For Each item As String In SchluesselList
            ' Lowercasing makes the filter ignore case; the path handed to regedit still resolves
            ' because registry key names are case-insensitive.
            item = item.ToLower
            If item <> "acrobat distiller" Then
                MonoRegistry.Sync()
                ' regKey.ToString gives the full key name starting with HKEY_CURRENT_USER, the
                ' form regedit /E expects; Wait = True blocks until regedit ends, so AddFile reads
                ' a finished file. Every subkey is written to the same Tempfile.
                Shell("regedit.exe /E """ & Tempfile & """ """ & regKey.ToString & "\" & item & """", AppWinStyle.Hide, True)
                AddFile(Tempfile, Regfile)
            End If
        Next

        ' Removed after the loop; the Message set here is replaced by the next statement.
        If System.IO.File.Exists(Tempfile) Then
            My.Computer.FileSystem.DeleteFile(Tempfile)
            Message = Tempfile & " gelöscht"
        End If

        Message = Key & " exportiert."

        Return Message
    End Function
    ''' <summary>
    ''' Rewrites a merged .reg file in place and must run after all AddFile calls for that file.
    ''' </summary>
    Private Sub TextFileAendern(ByVal File As String)
        Dim gesamtInhalt, zeileVorher As String
        Dim i As Integer = 0

        gesamtInhalt = ""
        zeileVorher = ""

        ' zeileVorher starts as "", so an empty first line is dropped. A dropped header does not
        ' update zeileVorher, so an empty line before it and one after it count as adjacent, and
        ' the second one is dropped.
        For Each zeile As String In System.IO.File.ReadAllLines(File)
            If zeile.Contains("Windows Registry Editor Version") Then
                i += 1
            End If

            ' Every regedit export starts with its own "Windows Registry Editor Version" header,
            ' so the merged file has one header per export. Only the first is kept: three exports
            ' give i = 3, and headers two and three are dropped. An empty line right after another
            ' empty line is dropped as well; repeated data lines (long hex values) are kept.
            If Not zeile.Contains("Windows Registry Editor Version") OrElse i <= 1 Then
                If zeileVorher <> zeile OrElse zeile <> "" Then
                    gesamtInhalt &= zeile & Chr(13) & Chr(10)
                    zeileVorher = zeile
                End If
            End If
        Next

        ' Lines are joined with CR LF and written back as UTF-16 (Encoding.Unicode), the same
        ' encoding AddFile uses when appending.
        System.IO.File.WriteAllText(File, gesamtInhalt, System.Text.Encoding.Unicode)
    End Sub
    ''' <summary>
    ''' Appends all lines of source to target as UTF-16, creating target when it does not exist yet;
    ''' ReadAllLines detects the source encoding from its byte-order mark.
    ''' </summary>
    Private Sub AddFile(source As String, target As String)
        ' Wenn die einzufügende .reg-Datei nicht existiert, nichts machen
        If System.IO.File.Exists(source) Then
            Dim sourceFile As String() = System.IO.File.ReadAllLines(source)

            System.IO.File.AppendAllLines(target, sourceFile, System.Text.Encoding.Unicode)
        End If
    End Sub

End Class
