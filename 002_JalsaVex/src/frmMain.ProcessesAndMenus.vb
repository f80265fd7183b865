Imports System.IO
Imports System.ServiceProcess
Imports System.Reflection
Imports System.Net

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the combo box picked by a start button or by the version argument. SolidworksStart
    ''' runs after it is set, and it stays Nothing until the first pick.
    ''' </summary>
    Dim Profilfeld As Object = Nothing
    Dim aktuellesJahr As Integer = Date.Now.Year
    Dim WindowsPos As String = ""
    ''' <summary>
    ''' The assembly name is the base for the update and help file names: name plus ".txt" for the
    ''' online version text, ".exe" for the program and ".pdf" for the help file.
    ''' </summary>
    Dim assemblyName As String = My.Application.Info.AssemblyName

    ''' <summary>
    ''' The licence DLL check runs before InitializeComponent, so on failure no controls are
    ''' created. End stops the process at once, because Application.Exit alone would let the
    ''' constructor continue.
    ''' </summary>
    Public Sub New()
        Dim lizenzText As String = ""
        Dim lizenzPfad As String = ""
        If Not SecLib.CheckForLicenseDLLs(lizenzPfad, lizenzText) Then
            MsgBox("Lizenzdateien nicht gefunden: " & lizenzText & " (" & lizenzPfad & ")", MsgBoxStyle.OkOnly)
            Application.Exit()
            End
        End If
        InitializeComponent()
    End Sub

    Private Sub AutomatischAufUpdatesPrüfenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomatischAufUpdatesPrüfenToolStripMenuItem.Click

        ' The Checked state is stored as AutoUpdate 1 or 0 and written under HKCU "\Booster", so
        ' the choice persists between runs.
        If AutomatischAufUpdatesPrüfenToolStripMenuItem.Checked = True Then
            sessionSettings.MainSettings(0).AutoUpdate = 1
        Else
            sessionSettings.MainSettings(0).AutoUpdate = 0
        End If
        My.Computer.Registry.SetValue(RegpathHKCU & "\Booster", LannotoRegPath.Autoupdate, sessionSettings.MainSettings(0).AutoUpdate)

    End Sub
    Sub ProzessBeenden(Prozessname As String, Prozessanzeigename As String)

        ' Every process with this name is killed. A failure is logged and the loop goes on to the
        ' next process, so one locked process does not stop the rest.
        If Process.GetProcessesByName(Prozessname).Length > 0 Then
            For Each p In Process.GetProcessesByName(Prozessname)
                Try
                    p.Kill()
                    WriteLogFile("Prozess " & Prozessname & " beendet")
                Catch ex As Exception
                    WriteLogFile("Prozess " & Prozessname & " konnte nicht beendet werden: " & ex.ToString)
                End Try
            Next

        End If

    End Sub

    Sub ProzessBeendenAktuelleVersion(Prozessname As String, Prozessanzeigename As String, Solidworkspfad As String)
        If Process.GetProcessesByName(Prozessname).Length > 0 Then
            For Each p In Process.GetProcessesByName(Prozessname)
                ' Only the process whose full lowercase path equals the given path is killed. That
                ' path is lowercased, run through ChangeEnvVar, and has "swbooster_ole.exe"
                ' replaced by "swbooster_ole2.exe" with a binary compare. For example,
                ' "C:\App\SWBooster_OLE.exe" becomes "c:\app\swbooster_ole2.exe".
                If p.MainModule.FileName.ToLower = Replace(ChangeEnvVar(Solidworkspfad.ToLower), "swbooster_ole.exe", "swbooster_ole2.exe", 1, -1, CompareMethod.Binary) Then
                    Try
                        p.Kill()
                        WriteLogFile("Prozess " & Prozessname & " beendet")
                    Catch ex As Exception
                        WriteLogFile("Prozess " & Prozessname & " konnte nicht beendet werden: " & ex.ToString)
                    End Try


                End If
            Next
        End If

    End Sub

    Private Sub AufUpdatePrüfenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AufUpdatePrüfenToolStripMenuItem.Click

        ' The available version comes from one of two places. With OnlineUpdate = 1 it is read
        ' from the online text file. Otherwise it is the ProductVersion of the exe in Updatepath.
        ' Each failure shows a message and ends the check.
        Dim statusNetwork As Boolean = My.Computer.Network.IsAvailable
        Dim webverfügbarkeit As String = ""
        Dim InstalledVersion As Version = My.Application.Info.Version
        If statusNetwork = True Then
            '# Check ob Online oder Netzwerk Version updatet wird.
            If sessionSettings.MainSettings.Item(0).OnlineUpdate = 1 Then
                '# Hole verfügbare Programmversion online
                Try
                    webverfügbarkeit = inetReadFile(Updatedownloadpath & assemblyName & ".txt")
                Catch ex As Exception
                    MsgBox(Beschriftungen.Msg("657") & " " & Beschriftungen.Msg("656"), MsgBoxStyle.Critical)
                    Exit Sub
                End Try
            Else
                '# Check ob Updatepfad besteht und hole verfügbare Programmversion aus dem Netzpfad.
                If CheckFolder(sessionSettings.MainSettings.Item(0).Updatepath) = True Then
                    Try
                        webverfügbarkeit = FileVersionInfo.GetVersionInfo(sessionSettings.MainSettings.Item(0).Updatepath & "\" & assemblyName & ".exe").ProductVersion
                    Catch ex As Exception
                        MsgBox(Beschriftungen.Msg("659") & " " & Beschriftungen.Msg("656"), MsgBoxStyle.Critical)
                        Exit Sub
                    End Try
                Else
                    MsgBox(Beschriftungen.Msg("660") & " " & Beschriftungen.Msg("656"), MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
        End If

        '# Versionen Teil für Teil als Zahlen vergleichen (1.10 ist neuer als 1.9), keine gelesene Version zählt als 0.0.
        Dim verfügbar As Version = If(webverfügbarkeit = "", New Version(), New Version(webverfügbarkeit))
        If verfügbar > InstalledVersion Then
            Programmupdate()
        ElseIf verfügbar < InstalledVersion Then
            MsgBox(Beschriftungen.Msg("664"), MsgBoxStyle.Information)
        ElseIf verfügbar = InstalledVersion Then

            ' With equal versions the user may reinstall the same version. Yes downloads the exe
            ' or starts it from the network path, then ends this process.
            If MsgBox(Beschriftungen.Msg("668") & " " & Chr(34) & webverfügbarkeit & Chr(34) & vbCrLf & Beschriftungen.Msg("670"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                If sessionSettings.MainSettings(0).OnlineUpdate = 1 Then
                    Try
                        ' The download uses a 500 ms timeout and overwrites an existing file.
                        ' After Application.Exit, End ends the process at once instead of waiting
                        ' for the message loop.
                        My.Computer.Network.DownloadFile(Updatedownloadpath & assemblyName & ".exe", DownloadUpdate(), "", "", False, 500, True)
                        Process.Start(filePath)
                        Application.Exit()
                        End
                    Catch ex As Exception

                        MsgBox(Beschriftungen.Msg("661"), MsgBoxStyle.Critical)
                        WriteLogFile("Fehler beim Update: " & ex.ToString)
                    End Try
                Else
                    Process.Start(sessionSettings.MainSettings.Item(0).Updatepath & "\" & assemblyName & ".exe")
                    Application.Exit()
                    End

                End If
            End If
        End If

    End Sub

    Public Function inetReadFile(ByVal sURL As String) As String
        ' This sets TLS 1.2 for the whole process and replaces earlier protocol flags. Errors from
        ' DownloadString reach the caller, which shows message 657.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim Client As New WebClient
        Return Client.DownloadString(sURL)
    End Function


    Private Sub Programmbutton_click(sender As Object, e As MouseEventArgs)
        Dim ProgramStarter As New Process

        ' The button name maps to the zero-based instance, so "btn_prog_3" starts
        ' ProgramInstances(2). A right click leaves without starting anything. A failed start is
        ' swallowed, and the loop goes on with the remaining indexes.
        For i As Integer = 0 To sessionSettings.ProgramInstances.Count - 1
            If sender.Name = "btn_prog_" & i + 1 Then
                If e.Button = System.Windows.Forms.MouseButtons.Right Then
                    Exit For
                Else
                    Try
                        ProgramStarter.StartInfo.FileName = ChangeEnvVar(sessionSettings.ProgramInstances.Item(i).Path)
                        ProgramStarter.Start()
                    Catch
                        Continue For
                    End Try
                    Exit For
                End If

            End If
        Next

    End Sub

    Private Sub Programmbutton_MouseHover(sender As Object, e As EventArgs)

        Dim key As Microsoft.Win32.RegistryKey

        ' The program count is the number of value names containing "Name" under the
        ' Programmfelder key, so the key must exist for the loop below.
        key = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & LannotoRegPath.Programmfelder)


        Dim keyValue As Integer = 0
        Dim ProgramStarter As New Process
        For Each valueName In key.GetValueNames
            If valueName.Contains("Name") = True Then
                keyValue = keyValue + 1
            End If
        Next

        For i = 1 To keyValue
            ' Tag is compared with the Integer i through Equals, so it must hold a boxed Integer:
            ' a String "2" never matches. The label text is read from RegpathHKLM, while the count
            ' above comes from MainRegpath.
            If sender.Tag.Equals(i) Then
                StripStatusLabel1.Text = Beschriftungen.Msg("671") & " " & Chr(34) & My.Computer.Registry.GetValue(RegpathHKLM & LannotoRegPath.Programmfelder, "Name" & i, Nothing) & Chr(34)
            End If
        Next
    End Sub
    Private Sub Programmbutton_MouseLeave(sender As Object, e As EventArgs)
        StripStatusLabel1.Text = ""
    End Sub
    Private Sub ZusatzanwendungenToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ZusatzanwendungenToolStripMenuItem1.Click
        ' Visibility follows the check. The choice is stored as the text "True" or "False", and
        ' the interface and application settings are reloaded so the panel reflects the change.
        If ZusatzanwendungenToolStripMenuItem1.Checked = True Then
            FLP_Zusatzanwendungen.Visible = True
        Else
            FLP_Zusatzanwendungen.Visible = False
        End If
        If ZusatzanwendungenToolStripMenuItem1.Checked = True Then
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.Zusatzprogrammstarten, "True")
        Else
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.Zusatzprogrammstarten, "False")
        End If

        Call LoadUserInterface()
        Call LoadApplicationsSettings()
    End Sub
    Private Sub StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Click


        ' The option is written as the string "True" or "False", not as a registry number, so
        ' readers must compare text. Each change is logged with the menu caption.
        If StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked = True Then
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.BoosterSWstartoffenlassen, "True")
            WriteLogFile("Status " & Chr(34) & StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Text & Chr(34) & " wurde auf True gesetzt.")
        Else
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.BoosterSWstartoffenlassen, "False")
            WriteLogFile("Status " & Chr(34) & StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Text & Chr(34) & " wurde auf False gesetzt.")
        End If
    End Sub
    Private Sub ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Click

        ' Same pattern as the option above: a text value under the same HKCU path, plus a log line
        ' naming the menu caption.
        If ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True Then
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.KeepLatestFiles, "True")
            WriteLogFile("Status " & Chr(34) & ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Text & Chr(34) & " wurde auf True gesetzt.")
        Else
            My.Computer.Registry.SetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.KeepLatestFiles, "False")
            WriteLogFile("Status " & Chr(34) & ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Text & Chr(34) & " wurde auf False gesetzt.")
        End If

    End Sub
    Private Sub LizenzinformationenAdminToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LizenzinformationenAdminToolStripMenuItem.Click
        ' Opens the same licence dialog that publicLoad shows after a failed licence check.
        Call_SetLicense()
    End Sub

    Private Sub HilfeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HilfeToolStripMenuItem.Click
        Try
            ' The help is a PDF named after the assembly in the startup folder, opened through the
            ' shell. A missing file or a missing PDF handler shows message 684 and logs the error.
            System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, assemblyName & ".pdf"))
        Catch ex2 As Exception
            MsgBox(Beschriftungen.Msg("684"), MsgBoxStyle.Critical)
            WriteLogFile("Fehler beim Öffnen der Hilfe: " & ex2.ToString)
        End Try
    End Sub
End Class
