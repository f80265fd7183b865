' Drives a progress window for maintenance jobs on local SQL Server instances and their data
' folders: starting, stopping and restarting a service pair, resetting a folder from a template,
' and restoring or backing up a database's files. For database jobs, DatenbankZurücksetzen must
' run first. It looks up the selected instance in sessionSettings, fills the shared path and
' service fields, and sets the progress maximum. It then hands off to KopierenDatenbank or
' SichernDatenbank, which read those fields. File work goes through KopierenVerzeichnis,
' KopierenDatei and LoeschenDatei, which advance the bar through Zaehlen and log through
' frmMain.WriteLogFile. The work runs synchronously inside these calls, so FortschrittAnzeige and
' Zaehlen call Application.DoEvents to let the form repaint between steps.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32

Public Class frmProgress

    Dim MSSQLSERVER As String = "MSSQLSERVER"
    Dim SQLSERVERAGENT As String = "SQLSERVERAGENT"
    ''' <summary>
    ''' KopierenDatenbank and SichernDatenbank stop this service together with the instance and
    ''' agent, and start it again afterwards.
    ''' </summary>
    Dim SQLWriter As String = "SQL Server VSS Writer"
    Dim ConisioDbServer As String = "Cadenas Asset Vault $CONISIODB"
    Dim ArchiveServerService As String = "Cadenas Asset Vault $ARCHIVSERVERDB"
    Dim MySQL As String = "MySQL57"
    ''' <summary>
    ''' DatenbankZurücksetzen fills these fields for the selected instance, and KopierenDatenbank
    ''' and SichernDatenbank read them. They keep a previous run's values until they are
    ''' overwritten. LokaleAnsicht is only set for PDM instances.
    ''' </summary>
    Dim Dateiname As String = Nothing
    Dim LokaleAnsicht As String = Nothing
    Dim Daten As String = Nothing
    Dim Daten_Kopiervorlage As String = Nothing
    Dim SQLData As String = Nothing
    Dim SQLData_Kopiervorlage As String = Nothing
    Dim SQLServerInstanzDienst As String = Nothing
    Dim SQLServerAgentDienst As String = Nothing
    Dim DatenbankAktuell As String = Nothing
    Dim Datenbankname As String = Nothing
    Dim ServerDienste As String = My.Computer.Name
    ''' <summary>
    ''' Work lists of KopierenVerzeichnis: source files, target files not yet matched to a source
    ''' (leftovers are deleted), and the relative paths actually copied, whose count is the return
    ''' value. They are cleared at the start of each call whose source folder exists.
    ''' </summary>
    Dim DatenListQuelle As New List(Of String)
    Dim DatenListZiel As New List(Of String)
    Dim DatenMengeKopiert As New List(Of String)

    ''' <summary>
    ''' Starts the server service, then the optional agent service. The comments here mark "2" as
    ''' start and "3" as stop. If the server start returns 0, the agent's result is ignored;
    ''' otherwise Ergebnis takes the agent's result, and with no agent the server's result decides
    ''' alone. 0 selects message 71, 2 selects 72, any other value selects 73.
    ''' </summary>
    Public Sub SQLStart(SQLServerdienst As String, SQLAgentdienst As String, Anzeigename As String)
        Dim Ergebnis As Integer = 5
        lstFortschritt.Items.Clear()
        Me.Text = Anzeigename + ": " & Beschriftungen.Msg("70")
        PBFortschritt.Minimum = 0
        PBFortschritt.Maximum = 2
        PBFortschritt.Value = 0
        Me.Show()
        'Dienste starten
        Ergebnis = ServiceStartStop(SQLServerdienst, "2")
        If SQLAgentdienst <> Nothing Then
            If Ergebnis = 0 Then
                ServiceStartStop(SQLAgentdienst, "2")
            Else
                Ergebnis = ServiceStartStop(SQLAgentdienst, "2")
            End If
        End If
        'Prüfen, ob Dienste gestartet wurden
        If Ergebnis = 0 Then
            MsgBox(Anzeigename + ": " & Beschriftungen.Msg("71"), MsgBoxStyle.Information)
        ElseIf Ergebnis = 2 Then
            MsgBox(Anzeigename + ": " & Beschriftungen.Msg("72"), MsgBoxStyle.Information)
        Else
            MsgBox(Anzeigename + ": " & Beschriftungen.Msg("73"), MsgBoxStyle.Information)
        End If
        Me.Hide()

    End Sub

    'Dienste anhalten
    Public Sub SQLStop(SQLServerdienst As String, SQLAgentdienst As String, Anzeigename As String)
        ' Stops in the reverse order of SQLStart: agent first, then server. Ergebnis starts at 5,
        ' so with no agent the else branch runs and the server's result decides. If the agent stop
        ' returns 0, the server's result is ignored. Example: agent 0 and server 1 still give
        ' message 61.
        Dim Ergebnis As Integer = 5
        lstFortschritt.Items.Clear()
        Me.Text = Anzeigename + ": " & Beschriftungen.Msg("60")
        PBFortschritt.Minimum = 0
        PBFortschritt.Maximum = 2
        PBFortschritt.Value = 0
        Me.Show()
        If SQLAgentdienst <> Nothing Then
            Ergebnis = ServiceStartStop(SQLAgentdienst, "3")
        End If
        If Ergebnis = 0 Then
            ServiceStartStop(SQLServerdienst, "3")
        Else
            Ergebnis = ServiceStartStop(SQLServerdienst, "3")
        End If
        'Prüfen, ob Dienste gestoppt wurden
        If Ergebnis = 0 Then
            MsgBox(Anzeigename + ": " & Beschriftungen.Msg("61"), MsgBoxStyle.Information)
        ElseIf Ergebnis = 2 Then
            MsgBox(Anzeigename + ": " & Beschriftungen.Msg("62"), MsgBoxStyle.Information)
        Else
            MsgBox(Anzeigename + ": " & Beschriftungen.Msg("63"), MsgBoxStyle.Information)
        End If
        Me.Hide()
    End Sub

    'Dienste Restart
    Public Sub SQLRestart(SQLServerdienst As String, SQLAgentdienst As String, Anzeigename As String)
        ' Stops the agent and then the server, then starts the server and then the agent. No
        ' result is kept, so message 65 appears whatever ServiceStartStop returned.
        lstFortschritt.Items.Clear()
        Me.Text = Anzeigename + ": " & Beschriftungen.Msg("64")
        PBFortschritt.Minimum = 0
        PBFortschritt.Maximum = 4
        PBFortschritt.Value = 0
        Me.Show()

        'Dienst anhalten
        If SQLAgentdienst <> Nothing Then
            ServiceStartStop(SQLAgentdienst, "3")
        End If
        ServiceStartStop(SQLServerdienst, "3")

        'Dienst starten
        ServiceStartStop(SQLServerdienst, "2")
        If SQLAgentdienst <> Nothing Then
            ServiceStartStop(SQLAgentdienst, "2")
        End If

        MsgBox(Anzeigename + " " & Beschriftungen.Msg("65"), MsgBoxStyle.Information)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Resets Zielverzeichnis from Quellverzeichnis. With Dateipruefung 0 the target is deleted and
    ''' its folder tree rebuilt before copying. With any other value the target is kept and only
    ''' synchronized. The copy always runs in date-compare mode (third argument 1), so the message
    ''' reports how many files were actually copied.
    ''' </summary>
    Public Sub OrdnerZuruecksetzen(Quellverzeichnis As String, Zielverzeichnis As String, Name As String, Dateipruefung As Integer)
        lstFortschritt.Items.Clear()
        Me.Text = Beschriftungen.Msg("7") & " " & Chr(34) & Name & Chr(34)
        Me.Show()
        FortschrittAnzeige(Beschriftungen.Msg("3"))
        PBFortschritt.Value = 0
        PBFortschritt.Minimum = 0
        ' The maximum starts as the source file count. A full reset adds the target files and
        ' folders that LoeschenVerzeichnis may count and the source folders counted by
        ' ErstellenVerzeichnisStruktur. Example: 10 source files, 4 target files, 2 target folders
        ' and 3 source folders give 19.
        PBFortschritt.Maximum = DatenListeErstellen(Quellverzeichnis).Count
        If Dateipruefung = 0 Then
            PBFortschritt.Maximum = PBFortschritt.Maximum + DatenListeErstellen(Zielverzeichnis).Count + OrdnerListeErstellen(Zielverzeichnis).Count + OrdnerListeErstellen(Quellverzeichnis).Count
            PBFortschritt.Value = 0
        End If
        If Dateipruefung = 0 Then
            LoeschenVerzeichnis(Zielverzeichnis)
            ErstellenVerzeichnisStruktur(Zielverzeichnis, Quellverzeichnis)
        End If
        'KopierenVerzeichnis
        Dim Erg As Int16 = KopierenVerzeichnis(Zielverzeichnis, Quellverzeichnis, 1)
        MsgBox("Der Ordner " + Name + " " & Beschriftungen.Msg("4") & " " & Erg.ToString & " " & Beschriftungen.Msg("5"), MsgBoxStyle.Information)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Returns every file path under Pfad, recursively, or an empty list when the folder is
    ''' missing. GetFiles builds the whole array before the loop starts. One unreadable subfolder
    ''' therefore makes the call throw, and the result stays empty apart from a log entry.
    ''' </summary>
    Private Function DatenListeErstellen(Pfad As String)
        Dim DirInf As New DirectoryInfo(Pfad)
        Dim DatenList As New List(Of String)
        DatenList.Clear()
        If Directory.Exists(Pfad) Then
            Try
                For Each sDatei As FileInfo In DirInf.GetFiles("*", IO.SearchOption.AllDirectories)
                    DatenList.Add(sDatei.FullName)
                Next
            Catch ex As Exception
                frmMain.WriteLogFile("Fehler beim Kopieren " + ex.Message)
            End Try
        End If
        Return DatenList
    End Function


    ''' <summary>
    ''' Returns every subfolder under Pfad, recursively but without Pfad itself, in reverse
    ''' GetDirectories order. A folder can only be found after its parent, so reversing puts
    ''' children before their parents. This lets the non-recursive Directory.Delete in
    ''' LoeschenVerzeichnisPDM remove nested empty folders bottom-up. DatenList_reverse refers to
    ''' the same list, and Reverse works in place.
    ''' </summary>
    Private Function OrdnerListeErstellen(Pfad As String)
        Dim DirInf As New DirectoryInfo(Pfad)
        Dim DatenList As New List(Of String)

        If Directory.Exists(Pfad) Then
            DatenList.Clear()
            Try
                For Each sDatei As DirectoryInfo In DirInf.GetDirectories("*", IO.SearchOption.AllDirectories)
                    DatenList.Add(sDatei.FullName)
                Next
            Catch ex As Exception
                frmMain.WriteLogFile("Fehler beim Kopieren " + ex.Message)
            End Try
        End If
        Dim DatenList_reverse As List(Of String) = DatenList
        DatenList_reverse.Reverse()
        Return DatenList_reverse
    End Function


    ''' <summary>
    ''' Works like OrdnerListeErstellen but has no Try. A failure in GetDirectories therefore
    ''' reaches the caller instead of producing an empty list.
    ''' </summary>
    Private Function OrdnerListeErstellenPDM(Pfad As String)
        Dim DirInf As New DirectoryInfo(Pfad)
        Dim DatenList As New List(Of String)

        If Directory.Exists(Pfad) Then
            DatenList.Clear()
            For Each sDatei As DirectoryInfo In DirInf.GetDirectories("*", IO.SearchOption.AllDirectories)
                DatenList.Add(sDatei.FullName)
            Next
        End If
        Dim DatenList_reverse As List(Of String) = DatenList
        DatenList_reverse.Reverse()
        Return DatenList_reverse
    End Function


    ''' <summary>
    ''' Advances the bar one step and shows the percentage in the title. Example: Value 3 of Maximum
    ''' 8 shows 37.5%. If the new value would exceed Maximum (including a Maximum of 0), the setter
    ''' throws. The empty catch hides this, so steps beyond the estimate leave the bar full and the
    ''' title unchanged.
    ''' </summary>
    Public Sub Zaehlen()
        Try
            PBFortschritt.Value += 1
            Dim part As Decimal = (PBFortschritt.Value / (PBFortschritt.Maximum)) * 100
            Me.Text = Math.Round(part, 2) & "%"
        Catch ex As Exception
        End Try
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Removes Zielpfad with the shell's rd /s /q and waits without a timeout (Wait True, -1). The
    ''' quotes keep paths with spaces as one argument. The file and folder lists are built after rd
    ''' finishes, so the loops only delete and count what rd left behind. A failed item is listed
    ''' with message 15 instead of stopping the run.
    ''' </summary>
    Private Sub LoeschenVerzeichnis(Zielpfad As String)
        If Directory.Exists(Zielpfad) Then
            FortschrittAnzeige(Zielpfad + " " & Beschriftungen.Msg("6"))
            frmMain.WriteLogFile("Pfad " + Zielpfad + " wird gelöscht")
            Shell("cmd.exe /c rd /s /q """ + Zielpfad + """", AppWinStyle.Hide, True, -1)
            For Each Datei In DatenListeErstellen(Zielpfad)
                Try
                    My.Computer.FileSystem.DeleteFile(Datei, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, RecycleOption.DeletePermanently)
                    Zaehlen()
                Catch ex As Exception
                    FortschrittAnzeige(Datei & " " & Beschriftungen.Msg("15"))
                    frmMain.WriteLogFile("Fehler: " + ex.Message)
                End Try
            Next
            For Each Ordner In OrdnerListeErstellen(Zielpfad)
                Try
                    My.Computer.FileSystem.DeleteDirectory(Ordner, DeleteDirectoryOption.DeleteAllContents)
                    Zaehlen()
                Catch ex As Exception
                    FortschrittAnzeige(Ordner & " " & Beschriftungen.Msg("15"))
                    frmMain.WriteLogFile("Fehler: " + ex.Message)
                End Try
            Next
            FortschrittAnzeige(Beschriftungen.Msg("17"))
            frmMain.WriteLogFile("Abgeschlossen")
        End If
    End Sub

    ''' <summary>
    ''' Empties a local view folder but keeps files whose names contain Cache or DataDictionary and
    ''' folders whose names contain DataDictionary. Directory.Delete here is not recursive. A folder
    ''' that still holds kept files therefore fails, is logged, and the loop goes on.
    ''' </summary>
    Private Sub LoeschenVerzeichnisPDM(Zielpfad As String)
        If Directory.Exists(Zielpfad) Then
            FortschrittAnzeige(Zielpfad + " " & Beschriftungen.Msg("6"))
            frmMain.WriteLogFile("Pfad " + Zielpfad + " wird gelöscht")
            For Each Datei In DatenListeErstellen(Zielpfad)
                If Not (IO.Path.GetFileName(Datei).Contains("Cache") Or IO.Path.GetFileName(Datei).Contains("DataDictionary")) Then
                    Try
                        LoeschenDatei(Datei)
                        ' LoeschenDatei already counts a step for an existing file, so each file
                        ' processed here advances the bar twice.
                        Zaehlen()
                    Catch ex As Exception
                        FortschrittAnzeige(Datei & " " & Beschriftungen.Msg("15"))
                        frmMain.WriteLogFile("Fehler: " + ex.Message)
                    End Try
                End If
            Next
            For Each Ordner In OrdnerListeErstellen(Zielpfad)
                If Ordner = Zielpfad Or IO.Path.GetFileName(Ordner).Contains("DataDictionary") Then
                    'nichts ausführen
                Else
                    Try
                        Directory.Delete(Ordner)
                        Zaehlen()
                    Catch ex As Exception
                        FortschrittAnzeige(Ordner & " " & Beschriftungen.Msg("15"))
                        frmMain.WriteLogFile("Fehler: " + ex.Message)
                    End Try
                End If
            Next
            FortschrittAnzeige(Beschriftungen.Msg("17"))
            frmMain.WriteLogFile("Abgeschlossen")
        End If
    End Sub

    ''' <summary>
    ''' Recreates the source's folder tree under Zielpfad, counting one step per folder. Each folder
    ''' is made relative by removing Quellpfad: C:\V\A\B with Quellpfad C:\V gives \A\B, created as
    ''' Zielpfad\A\B. CreateDirectory also makes missing parents and accepts existing folders. Any
    ''' failure ends the loop and is only logged.
    ''' </summary>
    Private Sub ErstellenVerzeichnisStruktur(Zielpfad As String, Quellpfad As String)
        Try
            frmMain.WriteLogFile("Pfad " + Zielpfad + " wird erstellt")
            Directory.CreateDirectory(Zielpfad)
            For Each Name As Object In OrdnerListeErstellen(Quellpfad)
                Dim Pfad As String = Name.Replace(Quellpfad, "")
                Directory.CreateDirectory(Zielpfad + Pfad)
                Zaehlen()
            Next
            frmMain.WriteLogFile("Abgeschlossen")
        Catch ex As Exception
            frmMain.WriteLogFile("Fehler beim erstellen des Verzeichnisses " + Zielpfad + " " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a single folder if it is missing; a failure is only logged.
    ''' </summary>
    Private Sub ErstellenVerzeichnis(Zielpfad As String)
        Try
            If Directory.Exists(Zielpfad) = False Then
                frmMain.WriteLogFile("Pfad " + Zielpfad + " wird erstellt")
                Directory.CreateDirectory(Zielpfad)
                frmMain.WriteLogFile("Abgeschlossen")
            End If
        Catch ex As Exception
            frmMain.WriteLogFile("Fehler beim erstellen des Verzeichnisses " + Zielpfad + " " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the file existed, its read-only flag could be cleared, and the delete
    ''' succeeded. A missing file returns False with no log entry and no progress step. An existing
    ''' file always counts one step, whether it was deleted or not.
    ''' </summary>
    Private Function LoeschenDatei(ByVal filepath)
        Dim blnGeloescht As Boolean = False
        If System.IO.File.Exists(filepath) = True Then
            frmMain.WriteLogFile("Lösche Datei " + Chr(34) & filepath & Chr(34) & " Änderungsdatum ")
            Try
                If RemoveWriteProtection(filepath) = True Then
                    My.Computer.FileSystem.DeleteFile(filepath)
                    blnGeloescht = True
                End If
            Catch ex As Exception
                FortschrittAnzeige(filepath & " " & Beschriftungen.Msg("15"))
                frmMain.WriteLogFile("Fehler: " + ex.Message)
            End Try
            Zaehlen()
            frmMain.WriteLogFile("Abgeschlossen")
        End If
        Return blnGeloescht
    End Function

    ''' <summary>
    ''' Copies Quellpfad\Dateiname to the same name under Zielpfad, but only when the target is
    ''' absent. An existing target is left untouched and counts no step. Callers that want a fresh
    ''' copy therefore delete the target first with LoeschenDatei. Dateiname may include a relative
    ''' subpath.
    ''' </summary>
    Private Sub KopierenDatei(Zielpfad As String, Quellpfad As String, Dateiname As String)
        If File.Exists(Zielpfad + "\" + Dateiname) = False Then
            Try
                frmMain.WriteLogFile("Kopiere Datei " + Dateiname + " wird kopiert")
                My.Computer.FileSystem.CopyFile(Quellpfad + "\" + Dateiname, Zielpfad + "\" + Dateiname, True)
                frmMain.WriteLogFile("Abgeschlossen")
            Catch ex As Exception
                ' If the copy fails, this falls back to KopierenDateiAdmin. If the file is still
                ' missing after that, the failure is logged. The file still counts as a progress
                ' step.
                Try
                    KopierenDateiAdmin(Zielpfad, Quellpfad, Dateiname)
                Catch ex2 As Exception
                End Try
                If File.Exists(Zielpfad + "\" + Dateiname) = False Then
                    frmMain.WriteLogFile("Fehler beim Kopieren " + Dateiname + ": " + ex.Message)
                End If
            End Try
            Zaehlen()
        End If

    End Sub

    ''' <summary>
    ''' Copies Quellpfad's files into Zielpfad. With Dateipruefung 1 it synchronizes: a file is
    ''' replaced only when its modification time differs from the target's, and target files and
    ''' folders with no source counterpart are deleted. Any other value replaces every file. Only
    ''' mode 1 records copied files, so mode 0 returns 0.
    ''' </summary>
    Private Function KopierenVerzeichnis(Zielpfad As String, Quellpfad As String, Dateipruefung As Integer)
        Dim QuellDatum As String = Nothing
        Dim ZielDatum As String = Nothing
        'Gesamtliste der Dateien um die Anzahl zu bestimmen auslesen
        If Directory.Exists(Quellpfad) Then
            DatenListQuelle.Clear()
            DatenListZiel.Clear()
            DatenMengeKopiert.Clear()

            DatenListQuelle.AddRange(DatenListeErstellen(Quellpfad))
            If Dateipruefung = 1 Then
                'Zielliste erstellen und ausgeben
                If Directory.Exists(Zielpfad) Then
                    DatenListZiel.AddRange(DatenListeErstellen(Zielpfad))
                End If
            End If
            FortschrittAnzeige(Zielpfad + " " & Beschriftungen.Msg("88"))
            frmMain.WriteLogFile("Pfad " + Zielpfad + " wird kopiert")

            For Each Datei As String In DatenListQuelle
                ' Makes the path relative for matching: C:\Q\sub\a.txt with Quellpfad C:\Q gives
                ' \sub\a.txt, which is looked up under Zielpfad.
                Dim Datei_Rel As String = Datei.Replace(Quellpfad, "")

                If Dateipruefung = 1 Then
                    'Abgleich der Änderungsdaten (ohne Zieldatei bleibt kein Datum der vorigen Datei stehen)
                    ZielDatum = Nothing
                    If System.IO.File.Exists((Quellpfad + Datei_Rel)) = True Then
                        Try
                            QuellDatum = FileDateTime(Quellpfad + Datei_Rel).ToString
                        Catch ex As Exception
                            ' The fallback values 1 and 2 differ, so a date that cannot be read on
                            ' either side always forces a copy.
                            QuellDatum = 1
                            frmMain.WriteLogFile("Kein Datum ausgelesen " + Quellpfad + Datei_Rel + ".")
                        End Try
                    End If
                    If System.IO.File.Exists((Zielpfad + Datei_Rel)) = True Then
                        Try
                            ZielDatum = FileDateTime(Zielpfad + Datei_Rel).ToString
                        Catch ex As Exception
                            ZielDatum = 2
                            frmMain.WriteLogFile("Kein Datum ausgelesen " + Zielpfad + Datei_Rel + ".")
                        End Try
                        'Datei aus Löschliliste streichen
                        DatenListZiel.Remove(Zielpfad + Datei_Rel)
                    End If

                    ' The dates are compared as text from FileDateTime. A missing target leaves
                    ' ZielDatum as Nothing, which differs from any source date, so that file is
                    ' copied.
                    If QuellDatum = ZielDatum Then
                        'Wenn Datum gleich nichts ausführen
                        Zaehlen()
                    Else
                        ' The delete is needed because KopierenDatei skips existing targets. If
                        ' the delete fails, the old file stays and is not recorded as copied. A
                        ' replaced file can advance the bar up to three steps: in LoeschenDatei,
                        ' in KopierenDatei, and here.
                        Try
                            'Alte Datei löschen
                            LoeschenDatei(Zielpfad + Datei_Rel)
                            'Neue Datei kopieren
                            KopierenDatei(Zielpfad, Quellpfad, Datei_Rel)
                            If File.Exists(Zielpfad + Datei_Rel) Then DatenMengeKopiert.Add(Datei_Rel)
                            Zaehlen()
                        Catch ex As Exception
                            frmMain.WriteLogFile("Fehler: " + ex.Message)
                        End Try
                    End If
                Else
                    Try
                        'Alte Datei löschen
                        LoeschenDatei(Zielpfad + Datei_Rel)
                        'Neue Datei kopieren
                        KopierenDatei(Zielpfad, Quellpfad, Datei_Rel)
                        Zaehlen()
                    Catch ex As Exception
                        frmMain.WriteLogFile("Fehler: " + ex.Message)
                    End Try
                End If
            Next
            'Nicht mehr existente Daten löschen
            If Dateipruefung = 1 Then
                ' Each remaining entry had no source file with the same relative path, so it is
                ' deleted.
                For Each Datei As String In DatenListZiel
                    Try
                        LoeschenDatei(Datei)
                    Catch ex As Exception
                        frmMain.WriteLogFile("Fehler: " + ex.Message)
                    End Try
                Next
                'Restliche Verzeichnisse leer nicht mehr existente Verzeichnisse löschen
                DatenListZiel.Clear()
                Dim dirQuelle As New DirectoryInfo(Quellpfad)

                'OrdnerListe (Reverse) hinzufügen
                DatenListZiel.AddRange(OrdnerListeErstellen(Zielpfad))
                ' The target folder list is rebuilt, and every folder that mirrors a source folder
                ' is struck out. The rest are deleted with their contents. Example: source folder
                ' \A and target folders \A and \B mean only \B is deleted.
                For Each sUnterVerzeichnis As DirectoryInfo In dirQuelle.GetDirectories("*", IO.SearchOption.AllDirectories)
                    Dim sUnterVerzeichnisRelativ As String = sUnterVerzeichnis.FullName.Replace(Quellpfad, "")
                    'Datei aus Löschliste streichen, sobald im Zielpfad angelegt
                    DatenListZiel.Remove(Zielpfad + sUnterVerzeichnisRelativ)
                Next
                For Each Eintrag As String In DatenListZiel
                    Try
                        My.Computer.FileSystem.DeleteDirectory(Eintrag, DeleteDirectoryOption.DeleteAllContents)
                    Catch ex As Exception
                        frmMain.WriteLogFile("Fehler: " + ex.Message)
                    End Try
                Next
            End If
            FortschrittAnzeige(Beschriftungen.Msg("17"))
        End If
        Return DatenMengeKopiert.Count
    End Function

    ''' <summary>
    ''' Returns False for a missing file or when the attribute change throws, and True otherwise,
    ''' including when the flag was never set. Xor runs only after the ReadOnly bit tested as set,
    ''' so it clears just that bit and keeps the other attributes.
    ''' </summary>
    Function RemoveWriteProtection(ByVal sFile As String) As Boolean
        'Schreibschutz entfernen
        Dim blnOhneSchreibschutz As Boolean = True
        If Not IO.File.Exists(sFile) Then
            blnOhneSchreibschutz = False
        Else
            Dim fileInfo As New System.IO.FileInfo(sFile)
            Try
                If (fileInfo.Attributes And IO.FileAttributes.ReadOnly) <> 0 Then
                    fileInfo.Attributes = fileInfo.Attributes Xor IO.FileAttributes.ReadOnly
                End If
            Catch ex As Exception
                blnOhneSchreibschutz = False
            End Try
            fileInfo = Nothing
        End If
        Return blnOhneSchreibschutz
    End Function

    ''' <summary>
    ''' Entry point for a restore ("SQLRestore") or a backup ("SQLBackup"). It takes the first
    ''' instance whose name matches Auswahl and fills the shared fields. It checks the needed
    ''' folders with CheckFolder, stopping with message 114 and the path if one fails, estimates the
    ''' bar maximum, and then calls KopierenDatenbank or SichernDatenbank. Durchlauf and Gesamt
    ''' number this run within a batch.
    ''' </summary>
    Public Sub DatenbankZurücksetzen(Auswahl As String, Durchlauf As Integer, Gesamt As Integer, Funktion As String, DBListString As String, Dateipruefung As Integer)
        lstFortschritt.Items.Clear()
        frmMain.Hide()
        Me.Show()

        'Gesamtliste der Kopiervorgänge um die Anzahl zu bestimmen auslesen
        PBFortschritt.Maximum = 0
        PBFortschritt.Minimum = 0
        PBFortschritt.Value = 0

        'Datenbank bestimmen
        For i As Integer = 0 To sessionSettings.DatabaseResetInstances.Count - 1
            If Auswahl = ChangeEnvVar(sessionSettings.DatabaseResetInstances.Item(i).Name) Then
                'Datenbank ermitteln
                DatenbankAktuell = sessionSettings.DatabaseResetInstances(i).Database
                'Pfade ermitteln
                SQLData = ChangeEnvVar(sessionSettings.DatabaseResetInstances(i).SQLDataPath)
                SQLData_Kopiervorlage = sessionSettings.DatabaseResetInstances(i).SQLDataCopyPath
                SQLServerInstanzDienst = sessionSettings.DatabaseResetInstances(i).SQLServerService
                SQLServerAgentDienst = sessionSettings.DatabaseResetInstances(i).SQLServerAgentService
                Daten = sessionSettings.DatabaseResetInstances(i).DataPath
                Daten_Kopiervorlage = sessionSettings.DatabaseResetInstances(i).DataCopyPath
                If DatenbankAktuell = "PDM" Then
                    ' PDM and Konfigurationsmanagement instances read the database file name from
                    ' the registry, and the AI type uses the instance name. SichernDatenbank uses
                    ' this name to seed an empty SQL backup folder.
                    Dateiname = My.Computer.Registry.GetValue(Reg.Reg_PDM_SET + Auswahl, Reg.INV_PARA_DBName, Nothing)
                    'Ansicht
                    LokaleAnsicht = My.Computer.Registry.GetValue(Reg.Reg_PDM_SET + Auswahl, Reg.PDM_LOCALVIEW2019, Nothing)
                    ' The 2019 local view value takes precedence. The older value is read only
                    ' when that one is empty or absent, because Nothing compares equal to "" here.
                    If LokaleAnsicht = "" Then
                        LokaleAnsicht = My.Computer.Registry.GetValue(Reg.Reg_PDM_SET + Auswahl, Reg.PDM_LOCALVIEW, Nothing)
                    End If
                ElseIf DatenbankAktuell = "Konfigurationsmanagement" Then
                    Dateiname = My.Computer.Registry.GetValue(Reg.Reg_LOM_SET + Auswahl, Reg.INV_PARA_DBName, Nothing)
                ElseIf DatenbankAktuell = "Artificial Intelligence" Then
                    Dateiname = sessionSettings.DatabaseResetInstances.Item(i).Name
                End If

                If Funktion = "SQLRestore" AndAlso DatenbankAktuell = "PDM" Then
                    ' The local view is only checked for PDM restores, since only
                    ' KopierenDatenbank clears it.
                    If CheckFolder(LokaleAnsicht) = False Then
                        MsgBox(Beschriftungen.Msg("114") & Chr(34) & LokaleAnsicht & Chr(34), MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
                If CheckFolder(Daten) = False Then
                    MsgBox(Beschriftungen.Msg("114") & Chr(34) & Daten & Chr(34), MsgBoxStyle.Critical)
                    Exit Sub
                End If
                If CheckFolder(SQLData) = False Then
                    MsgBox(Beschriftungen.Msg("114") & Chr(34) & SQLData & Chr(34), MsgBoxStyle.Critical)
                    Exit Sub
                End If

                If Funktion = "SQLRestore" Then
                    'Daten Kopievorlage
                    If CheckFolder(Daten_Kopiervorlage) = False Then
                        MsgBox(Beschriftungen.Msg("114") & Chr(34) & Daten_Kopiervorlage & Chr(34), MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                    If CheckFolder(SQLData_Kopiervorlage) = False Then
                        MsgBox(Beschriftungen.Msg("114") & Chr(34) & SQLData_Kopiervorlage & Chr(34), MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                    ' Restore estimate: 6 fixed steps plus the data template's files and folders
                    ' and the SQL template files. A full reset adds the files and folders that
                    ' will be deleted. Example: 20 template files, 5 template folders and 2 SQL
                    ' files give 33 before those additions.
                    PBFortschritt.Maximum = PBFortschritt.Maximum + 6 + DatenListeErstellen(Daten_Kopiervorlage).Count + OrdnerListeErstellen(Daten_Kopiervorlage).Count + DatenListeErstellen(SQLData_Kopiervorlage).Count
                    If Dateipruefung = 0 Then
                        PBFortschritt.Maximum = PBFortschritt.Maximum + DatenListeErstellen(SQLData_Kopiervorlage).Count + DatenListeErstellen(Daten).Count + OrdnerListeErstellen(Daten).Count
                    End If
                End If

                If Funktion = "SQLBackup" Then
                    ' Backup estimate: 10 fixed steps plus the live data's files and folders. Full
                    ' mode adds the SQL data files and the old backup's files and folders.
                    PBFortschritt.Maximum = PBFortschritt.Maximum + 10 + DatenListeErstellen(Daten).Count + OrdnerListeErstellen(Daten).Count
                    If Dateipruefung = 0 Then
                        PBFortschritt.Maximum = PBFortschritt.Maximum + DatenListeErstellen(SQLData).Count + DatenListeErstellen(Daten_Kopiervorlage).Count + OrdnerListeErstellen(Daten_Kopiervorlage).Count
                    End If
                End If

                'Zeitberechnung bei PDM Restore
                If DatenbankAktuell = "PDM" AndAlso Funktion = "SQLRestore" Then
                    ' A PDM restore also counts each local view file that LoeschenVerzeichnisPDM
                    ' will delete, using the same Cache and DataDictionary filter.
                    For Each namedir As Object In DatenListeErstellen(LokaleAnsicht)
                        If Not (IO.Path.GetFileName(namedir).Contains("Cache") Or IO.Path.GetFileName(namedir).Contains("DataDictionary")) Then
                            Try
                                PBFortschritt.Maximum = PBFortschritt.Maximum + 1
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                End If
                ' Only the first matching instance is used.
                Exit For
            End If
        Next

        Dim DirInf As New DirectoryInfo(SQLData)
        ' Before an ArchiveServer restore, each tempdb .mdf in the live SQL folder is taken
        ' offline on its instance.
        If Funktion = "SQLRestore" AndAlso DatenbankAktuell = "ArchiveServer" Then
            For Each SQLDatei As FileInfo In DirInf.GetFiles()
                If SQLDatei.ToString.Contains("tempdb") Then
                    If SQLDatei.ToString.EndsWith(".mdf") = True Then
                        ' The instance is the part of the service name after $: a service named
                        ' X$INST targets <computer>\INST. A ] in the database name is doubled so
                        ' the name stays inside its brackets.
                        Dim Instanzname As String = SQLServerInstanzDienst.Split("$"c)(1)
                        Dim DBName As String = IO.Path.GetFileNameWithoutExtension(SQLDatei.ToString)
                        SQLAbfrage("ALTER DATABASE [" + DBName.Replace("]", "]]") + "] SET OFFLINE WITH ROLLBACK IMMEDIATE", My.Computer.Name + "\" + Instanzname)
                    End If
                End If
            Next
        End If

        'Starte Kopieren
        If Funktion = "SQLRestore" Then
            KopierenDatenbank(Durchlauf, Gesamt, DBListString, Dateipruefung)
        End If

        'Sichern
        If Funktion = "SQLBackup" Then
            SichernDatenbank(Durchlauf, Gesamt, DBListString, Dateipruefung)
        End If
    End Sub

    ''' <summary>
    ''' Runs one statement on the SQL Server instance Server with the Windows login. A failure is
    ''' only logged, so the caller goes on as with the other steps here.
    ''' </summary>
    Private Sub SQLAbfrage(SQL As String, Server As String)
        Try
            ' Using closes the connection even when ExecuteNonQuery throws.
            Using Verbindung As New SqlClient.SqlConnection(New SqlClient.SqlConnectionStringBuilder With {.DataSource = Server, .IntegratedSecurity = True}.ConnectionString)
                Verbindung.Open()
                Using Befehl As New SqlClient.SqlCommand(SQL, Verbindung)
                    Befehl.ExecuteNonQuery()
                End Using
            End Using
            frmMain.WriteLogFile("SQL auf " + Server + " ausgeführt: " + SQL)
        Catch ex As Exception
            frmMain.WriteLogFile("Fehler: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores from the templates chosen in DatenbankZurücksetzen. The agent, the instance and the
    ''' VSS writer are stopped first, because SQL Server keeps its database files open while it
    ''' runs. At the end they are started again, instance before agent. Full mode deletes the data
    ''' folder, and both modes then rebuild its tree and copy or synchronize it.
    ''' </summary>
    Private Sub KopierenDatenbank(Durchlauf As Integer, Gesamt As Integer, DBListString As String, Dateipruefung As Integer)
        'Dienste stoppen
        ServiceStartStop(SQLServerAgentDienst, "3")
        ServiceStartStop(SQLServerInstanzDienst, "3")
        ServiceStartStop(SQLWriter, "3")
        'Ansicht löschen
        If DatenbankAktuell = "PDM" Then
            LoeschenVerzeichnisPDM(LokaleAnsicht)
        End If
        'Dateien löschen und Dateistruktur aus einer Referenz erstellen
        If Dateipruefung = 0 Then
            LoeschenVerzeichnis(Daten)
        End If
        ErstellenVerzeichnisStruktur(Daten, Daten_Kopiervorlage)
        'Dateien Archiv löschen und neue aus einer Referenz kopieren
        KopierenVerzeichnis(Daten, Daten_Kopiervorlage, Dateipruefung)
        'Alte Dateien löschen und neue aus einer Referenz kopieren
        Dim DirInfOrigin As New DirectoryInfo(SQLData_Kopiervorlage)
        ' FileNm.Name, not ToString: ToString is the name alone on .NET Framework but the full path
        ' under Mono.
        For Each FileNm As FileInfo In DirInfOrigin.GetFiles()
            ' Each SQL template file except tempdb files replaces the live file. The delete comes
            ' first because KopierenDatei skips existing targets.
            If Not FileNm.Name.Contains("tempdb") Then
                LoeschenDatei(SQLData + "\" + FileNm.Name)
                KopierenDatei(SQLData, SQLData_Kopiervorlage, FileNm.Name)
            End If
        Next
        'Dienste starten
        ServiceStartStop(SQLServerInstanzDienst, "2")
        ServiceStartStop(SQLServerAgentDienst, "2")
        ServiceStartStop(SQLWriter, "2")
        'Meldung starten
        If Durchlauf = Gesamt Then
            If MsgBox("Datenbanken " + DBListString + " wurden zurückgesetzt.", MsgBoxStyle.Information) = MsgBoxResult.Ok Then
                Me.Hide()
                frmMain.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors KopierenDatenbank in the other direction: live data and SQL files are copied into
    ''' the template paths, with the same service order. Full mode deletes the data backup folder
    ''' first. The SQL backup folder is only created if missing and is never cleared here.
    ''' </summary>
    Private Sub SichernDatenbank(Durchlauf As Integer, Gesamt As Integer, DBListString As String, Dateipruefung As Integer)
        'Dienste stoppen
        ServiceStartStop(SQLServerAgentDienst, "3")
        ServiceStartStop(SQLServerInstanzDienst, "3")
        ServiceStartStop(SQLWriter, "3")

        'Kopiervorlage löschen und neue Struktur und Dateien aus Referenz kopieren
        If Dateipruefung = 0 Then
            LoeschenVerzeichnis(Daten_Kopiervorlage)
        End If
        ErstellenVerzeichnis(SQLData_Kopiervorlage)
        ErstellenVerzeichnisStruktur(Daten_Kopiervorlage, Daten)
        KopierenVerzeichnis(Daten_Kopiervorlage, Daten, Dateipruefung)

        Dim DirInfOrigin As New DirectoryInfo(SQLData_Kopiervorlage)

        ' An empty SQL backup folder is first seeded with Dateiname.mdf and .ldf. The loop calls
        ' GetFiles again, so seeded files are copied a second time. The SQL files backed up are
        ' whatever already sits in the backup folder, e.g. X.mdf and X.ldf for Dateiname X.
        If DirInfOrigin.GetFiles.Count = 0 Then
            KopierenDatei(SQLData_Kopiervorlage, SQLData, Dateiname + ".mdf")
            KopierenDatei(SQLData_Kopiervorlage, SQLData, Dateiname + ".ldf")
        End If

        'Daten kopieren
        For Each FileNm As FileInfo In DirInfOrigin.GetFiles()
            If Not FileNm.Name.Contains("tempdb") Then
                LoeschenDatei(SQLData_Kopiervorlage + "\" + FileNm.Name)
                KopierenDatei(SQLData_Kopiervorlage, SQLData, FileNm.Name)
            End If
        Next
        ServiceStartStop(SQLServerInstanzDienst, "2")
        ServiceStartStop(SQLServerAgentDienst, "2")
        ServiceStartStop(SQLWriter, "2")
        'Meldung starten
        If Durchlauf = Gesamt Then
            If MsgBox("Datenbanken " + DBListString + " wurden gesichert.", MsgBoxStyle.Information) = MsgBoxResult.Ok Then
                Me.Hide()
                frmMain.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a line with a timestamp, scrolls it into view through TopIndex, and repaints. The
    ''' DoEvents calls let the form redraw while the caller keeps the thread busy.
    ''' </summary>
    Public Sub FortschrittAnzeige(Text As String)
        Me.Refresh()
        Application.DoEvents()
        lstFortschritt.Items.Add(Date.Now.ToString("dd.MM.yyyy HH:mm:ss ") + Text)
        lstFortschritt.TopIndex = lstFortschritt.Items.Count - 1
        lstFortschritt.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The close is not cancelled; whenever this form closes, frmMain is shown again, including
    ''' after runs that stopped early or were not last in a batch.
    ''' </summary>
    Private Sub Fortschritt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        frmMain.Show()
    End Sub


End Class
