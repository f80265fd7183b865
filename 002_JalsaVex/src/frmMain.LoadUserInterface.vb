' Builds the main window's layout at startup from sessionSettings and the registry. It shows one
' SolidWorks group and one Composer group per active version slot, and sets up the database radio
' buttons and the add-in panel. It removes the Composer, folder-reset, database-reset and program
' tabs when their settings or registry data are absent. Panels are then sized and chained left to
' right, and the form's width and height are taken from the rightmost and tallest panels.
' FelderposFlaggen places each version's language flags and profile combo.
' Zusatzanwendungen_Inst_Pruefen adds one checkbox per registered add-in class and logs the
' result.
Imports System.ServiceProcess.ServiceController
Imports System.ServiceProcess

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows and hides controls first, then sizes them, and only then measures the form. Each later
    ''' size reads values set earlier: grpDatabases width and height, the radio positions, and the
    ''' add-in menu check.
    ''' </summary>
    Private Sub LoadUserInterface()
        tcrMain.SelectedTab = TP_SOLIDWORKS
        ' Each of the four slots at indexes 0 to 3 is read. A group is shown only when Active is
        ' exactly 1, and any other value hides it.
        If sessionSettings.swxInstances(0).Active = 1 Then
            grpSolidworksVers1.Visible = True
        Else
            grpSolidworksVers1.Visible = False
        End If
        If sessionSettings.swxInstances(1).Active = 1 Then
            grpSolidworksVers2.Visible = True
        Else
            grpSolidworksVers2.Visible = False
        End If
        If sessionSettings.swxInstances(2).Active = 1 Then
            grpSolidworksVers3.Visible = True
        Else
            grpSolidworksVers3.Visible = False
        End If
        If sessionSettings.swxInstances(3).Active = 1 Then
            grpSolidworksVers4.Visible = True
        Else
            grpSolidworksVers4.Visible = False
        End If

        TP_COMPOSER.Visible = True
        ' A Composer group needs its version slot to be active and to have a non-empty
        ' ComposerPath. An active slot with an empty path stays hidden.
        If sessionSettings.swxInstances(0).Active = 1 AndAlso sessionSettings.swxInstances(0).ComposerPath <> "" Then
            grpComposerVers1.Visible = True
        Else
            grpComposerVers1.Visible = False
        End If
        If sessionSettings.swxInstances(1).Active = 1 AndAlso sessionSettings.swxInstances(1).ComposerPath <> "" Then
            grpComposerVers2.Visible = True
        Else
            grpComposerVers2.Visible = False
        End If
        If sessionSettings.swxInstances(2).Active = 1 AndAlso sessionSettings.swxInstances(2).ComposerPath <> "" Then
            grpComposerVers3.Visible = True
        Else
            grpComposerVers3.Visible = False
        End If
        If sessionSettings.swxInstances(3).Active = 1 AndAlso sessionSettings.swxInstances(3).ComposerPath <> "" Then
            grpComposerVers4.Visible = True
        Else
            grpComposerVers4.Visible = False
        End If
        ' The tab is dropped only when no version shows a Composer group, decided from the same
        ' settings: Visible read back is False on a tab page or window not yet shown.
        If Not sessionSettings.swxInstances.Take(4).Any(Function(s) s.Active = 1 AndAlso s.ComposerPath <> "") Then
            tcrMain.TabPages.Remove(TP_COMPOSER)
        End If

        ' The coolOrange key is opened with write access, and any exception hides the combo. When
        ' the key is absent, the combo keeps whatever visibility it had. It is shown only for the
        ' "Maxx DB" instance when its radio button is already checked.
        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            rbtMaxxDB.Visible = True
            Try
                If My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\coolOrange", True) IsNot Nothing Then
                    If MaxxDBInstanzen = "Maxx DB" Then
                        If rbtMaxxDB.Checked Then
                            cboMaxxDB.Visible = True
                        Else
                            cboMaxxDB.Visible = False
                        End If


                    Else
                        cboMaxxDB.Visible = False

                    End If
                End If
            Catch
                cboMaxxDB.Visible = False
            End Try
        Else
            rbtMaxxDB.Visible = False
            cboMaxxDB.Visible = False
        End If
        If sessionSettings.MainSettings(0).PDM = 1 Then
            rbtPDM.Visible = True
        Else
            rbtPDM.Visible = False
        End If


        ' Runs once per version slot, with that slot's combo, flag pictures and radio buttons.
        FelderposFlaggen(cboRegVer1, picVer1German, rbtVer1German, picVer1English, rbtVer1English)
        FelderposFlaggen(cboRegVer2, picVer2German, rbtVer2German, picVer2English, rbtVer2English)
        FelderposFlaggen(cboRegVer3, picVer3German, rbtVer3German, picVer3English, rbtVer3English)
        FelderposFlaggen(cboRegVer4, picVer4German, rbtVer4German, picVer4English, rbtVer4English)

        'Einlesen der Zusatzanwendungen
        LoadAddinsSettings()

        ' The fixed width of 211 leaves room for the MaxxDB combo. Otherwise the group is only as
        ' wide as the PDM radio button plus 20.
        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            If MaxxDBInstanzen = "Maxx DB" Then
                grpDatabases.Width = 211
            Else
                grpDatabases.Width = rbtPDM.Width + 20
            End If

        Else
            grpDatabases.Width = rbtPDM.Width + 20
        End If

        'Mögliche Fälle:
        If sessionSettings.MainSettings(0).MaxxDB = 1 AndAlso sessionSettings.MainSettings(0).PDM = 1 Then
            'Fall 1: maxxDB und PDM aktiv:
            FLP_Datenbanken.Visible = True
            ' Zusatzanwendung is left empty only when both databases are enabled. Each other case
            ' sets it to "Ohne Daten".
            Zusatzanwendung = ""
            ' With both databases on, the three radio buttons stack at Y 19, 42 and 64.
            rbtMaxxDB.Location = New Point(6, 19)
            rbtPDM.Location = New Point(6, 42)
            rbtOhneDB.Location = New Point(6, 64)
            rbtOhneDB.Visible = True
        ElseIf sessionSettings.MainSettings(0).MaxxDB = 1 AndAlso sessionSettings.MainSettings(0).PDM = 0 Then
            'Fall 2: nur maxxDB
            FLP_Datenbanken.Visible = True
            Zusatzanwendung = "Ohne Daten"
            ' Here the hidden PDM button and the no-database button share Y 42, so no gap opens.
            rbtMaxxDB.Location = New Point(6, 19)
            rbtPDM.Location = New Point(6, 42)
            rbtOhneDB.Location = New Point(6, 42)
            rbtOhneDB.Visible = True
        ElseIf sessionSettings.MainSettings(0).MaxxDB = 0 AndAlso sessionSettings.MainSettings(0).PDM = 1 Then
            'Fall 3: nur PDM
            FLP_Datenbanken.Visible = True
            Zusatzanwendung = "Ohne Daten"
            rbtMaxxDB.Location = New Point(6, 19)
            ' The hidden MaxxDB button and the shown PDM button share Y 19, so PDM moves to the
            ' top.
            rbtPDM.Location = New Point(6, 19)
            rbtOhneDB.Location = New Point(6, 42)
            rbtOhneDB.Visible = True
        ElseIf sessionSettings.MainSettings(0).MaxxDB = 0 AndAlso sessionSettings.MainSettings(0).PDM = 0 Then
            'Fall 4: Keine Datenbank:
            FLP_Datenbanken.Visible = False
            Zusatzanwendung = "Ohne Daten"
            rbtOhneDB.Visible = False
            cboMaxxDB.Visible = False
            rbtMaxxDB.Location = New Point(6, 19)
            rbtPDM.Location = New Point(6, 42)
            rbtOhneDB.Location = New Point(6, 42)
        End If
        ' Reads the no-database button's final position, so it must follow the case block. For
        ' example, in case 1 with a button 17 high, the group height is 64 + 17 + 10 = 91.
        grpDatabases.Height = rbtOhneDB.Location.Y + rbtOhneDB.Size.Height + 10

        'Hier noch mal die Zusatzanwendungen (AddIns) prüfen:
        Dim Anzahl As Integer = 0
        ' The state the Zusatzanwendungen menu and SaveSettings write. A missing key or value does
        ' not equal "True", so the add-in panel stays hidden.
        If My.Computer.Registry.GetValue(RegpathHKCU & strRegPathMainProgFix, LannotoRegPath.Zusatzprogrammstarten, Nothing) = "True" Then
            ZusatzanwendungenToolStripMenuItem1.Checked = True
            FLP_Zusatzanwendungen.Visible = True
        Else
            ZusatzanwendungenToolStripMenuItem1.Checked = False
            FLP_Zusatzanwendungen.Visible = False
        End If



        'Ordner Zurücksetzen überprüfung der Regedit
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & Registrynamen(26), False) Is Nothing Then
            tcrMain.TabPages.Remove(TP_ORDNERZURUECKSETZEN)
            FLP_Ordner.Visible = False
        Else
            Dim FolderResetKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & Registrynamen(26))
            Anzahl = 0

            'Abfrage ob Systemkey vorhanden sind. Wenn zu viele existieren können diese den Programmstart verlangsamen
            For Each dataName As String In FolderResetKey.GetValueNames
                ' Only zero versus non-zero matters here, so the exact count has no effect. Entries
                ' are counted as Settings.InitFolderResetSettings counts them.
                If dataName.Contains("Destination") = True Then
                    Anzahl = Anzahl + 1
                End If
            Next
            If Anzahl = 0 Then
                tcrMain.TabPages.Remove(TP_ORDNERZURUECKSETZEN)
                FLP_Ordner.Visible = False
            Else
                FLP_Ordner.Visible = True
                FLP_Ordner.Location = New Point(3, 3)
                FLP_Ordner.Width = grpResetFolder.Width + 10
                FLP_Ordner.Height = grpResetFolder.Height + 10
            End If
        End If


        'Datenbank Zurücksetzen überprüfung der Regedit
        If sessionSettings.MainSettings(0).Admin = 1 Then
            ' The database-reset tab is kept only for admins, and only when its fixed subkey holds
            ' at least one entry.
            If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\DatabaseReset", False) Is Nothing Then
                tcrMain.TabPages.Remove(TP_DATENBANKENZURUECKSETZEN)
                FLP_DatenbankenZuruecksetzen.Visible = False
            Else
                Dim DatabaseResetKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\DatabaseReset")
                Anzahl = 0

                'Abfrage ob Systemkey vorhanden sind. Wenn zu viele existieren können diese den Programmstart verlangsamen
                For Each dataName As String In DatabaseResetKey.GetValueNames
                    ' At least one entry (a "Name" value, as Settings counts them) keeps the tab.
                    If (dataName.Contains("Name")) Then
                        Anzahl = Anzahl + 1
                    End If
                Next
                If Anzahl = 0 OrElse sessionSettings.MainSettings(0).Admin = 0 Then
                    tcrMain.TabPages.Remove(TP_DATENBANKENZURUECKSETZEN)
                    FLP_DatenbankenZuruecksetzen.Visible = False
                Else
                    FLP_DatenbankenZuruecksetzen.Visible = True
                    FLP_DatenbankenZuruecksetzen.Location = New Point(3, 3)
                    FLP_DatenbankenZuruecksetzen.Width = grpResetDatabases.Width + 10
                    FLP_DatenbankenZuruecksetzen.Height = grpResetDatabases.Height + 10
                End If
            End If
        Else
            tcrMain.TabPages.Remove(TP_DATENBANKENZURUECKSETZEN)
            FLP_DatenbankenZuruecksetzen.Visible = False

        End If

        ' The programs panel is only placed at (3, 3); unlike the other panels, it is not resized
        ' here.
        If My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & LannotoRegPath.Programmfelder, False) Is Nothing Then
            tcrMain.TabPages.Remove(TP_PROGRAMME)
            FLP_Programme.Visible = False
        Else
            Dim ProgramsKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & LannotoRegPath.Programmfelder)
            Anzahl = 0

            'Abfrage ob Systemkey vorhanden sind. Wenn zu viele existieren können diese den Programmstart verlangsamen
            For Each dataName As String In ProgramsKey.GetValueNames
                ' At least one program (a "Name" value, as Settings counts them) keeps the tab.
                If (dataName.Contains("Name")) Then
                    Anzahl = Anzahl + 1
                End If
            Next
            If Anzahl = 0 Then
                tcrMain.TabPages.Remove(TP_PROGRAMME)
                FLP_Programme.Visible = False
            Else
                FLP_Programme.Visible = True
                FLP_Programme.Location = New Point(3, 3)
            End If

        End If

        'Wieviele Composer Versionen sind vorhanden
        Anzahl = 0
        'Jahresliste
        For Each dataName As String In Jahresliste
            ' A year counts when its COPDM<year>Setup value is non-empty. A missing key or value
            ' returns Nothing, which compares equal to "", so it is not counted.
            If Not (My.Computer.Registry.GetValue(RegpathHKLM & "\SOFTWARE\Wow6432Node\coolOrange\Wow6432Node\" & dataName, "COPDM" & dataName & "Setup", Nothing) = "") Then
                Anzahl = Anzahl + 1
            End If
        Next
        ' No versions hides the page and leaves the panel size unchanged. For example, with a
        ' group 100 high, one version gives 110 and three give 325.
        If Anzahl = 0 Then
            TP_COMPOSER.Visible = False
        ElseIf Anzahl = 1 Then
            FLP_Composer.Width = grpComposerVers1.Width + 10
            FLP_Composer.Height = (grpComposerVers1.Height * Anzahl) + 10
            TP_COMPOSER.Visible = True
            FLP_Composer.Location = New Point(3, 3)
        Else
            FLP_Composer.Width = grpComposerVers1.Width + 10
            FLP_Composer.Height = (grpComposerVers1.Height * Anzahl) + 25
            TP_COMPOSER.Visible = True
            FLP_Composer.Location = New Point(3, 3)
        End If

        'Wieviele SolidWorksversionen installiert
        Anzahl = 0
        ' Counts the active slots to size the SolidWorks panel. For example, two slots with a
        ' group 80 high give 80 × 2 + 30 = 190.
        If sessionSettings.swxInstances(0).Active = 1 Then Anzahl += 1
        If sessionSettings.swxInstances(1).Active = 1 Then Anzahl += 1
        If sessionSettings.swxInstances(2).Active = 1 Then Anzahl += 1
        If sessionSettings.swxInstances(3).Active = 1 Then Anzahl += 1
        FLP_SOLIDWORKS.Location = New Point(3, 3)
        FLP_SOLIDWORKS.Width = grpSolidworksVers1.Width + 10
        FLP_SOLIDWORKS.Height = (grpSolidworksVers1.Height * Anzahl) + 30

        ' Panels share one top edge. The database panel starts where the SolidWorks panel ends,
        ' and the add-in panel follows it or takes its place.
        FLP_Datenbanken.Location = New Point(FLP_SOLIDWORKS.Location.X + FLP_SOLIDWORKS.Width, FLP_SOLIDWORKS.Location.Y)
        FLP_Datenbanken.Width = grpDatabases.Width + 10
        FLP_Datenbanken.Height = grpDatabases.Height + 20
        If FLP_Datenbanken.Visible Then
            FLP_Zusatzanwendungen.Location = New Point(FLP_Datenbanken.Location.X + FLP_Datenbanken.Width, FLP_Datenbanken.Location.Y)
        Else
            FLP_Zusatzanwendungen.Location = FLP_Datenbanken.Location
        End If

        FLP_Zusatzanwendungen.Width = grpAddins.Width + 10
        FLP_Zusatzanwendungen.Height = grpAddins.Height + 10
        If ZusatzanwendungenToolStripMenuItem1.Checked Then
            ' The form ends 20 past the right edge of the rightmost panel in use.
            Me.Width = FLP_Zusatzanwendungen.Right + 20
        Else
            If FLP_Datenbanken.Visible Then
                Me.Width = FLP_Datenbanken.Right + 20
            Else
                Me.Width = FLP_SOLIDWORKS.Right + 20
            End If
        End If

        ' The height comes from the taller of the SolidWorks and add-in panels. The database
        ' panel's height is not compared.
        If ZusatzanwendungenToolStripMenuItem1.Checked Then
            If FLP_Zusatzanwendungen.Height <= FLP_SOLIDWORKS.Height Then
                Me.Height = FLP_SOLIDWORKS.Height + 110
            Else
                Me.Height = FLP_Zusatzanwendungen.Height + 115
            End If

        Else
            Me.Height = FLP_SOLIDWORKS.Height + 110
        End If

        ' Focus goes to the highest-numbered active version. If no slot is active, nothing is
        ' selected.
        If sessionSettings.swxInstances(3).Active = 1 Then
            btnSolidworksVers4.Select()
        ElseIf sessionSettings.swxInstances(2).Active = 1 Then
            btnSolidworksVers3.Select()
        ElseIf sessionSettings.swxInstances(1).Active = 1 Then
            btnSolidworksVers2.Select()
        ElseIf sessionSettings.swxInstances(0).Active = 1 Then
            btnSolidworksVers1.Select()
        End If

        ' Records the final start size. The two reset groups are sized from it, 35 narrower and
        ' 120 shorter than the form, so this must come after every size change above.
        Starthoehe = Me.Height
        Startbreite = Me.Width
        grpResetFolder.Size = New Size(Startbreite - 35, Starthoehe - 120)
        grpResetDatabases.Size = New Size(Startbreite - 35, Starthoehe - 120)

    End Sub

    ''' <summary>
    ''' The parameters are typed Object and used late-bound, so each argument must have the members
    ''' used here. With a profile list, the flags and radio buttons move up 16 (Y 33 to 17 and 41 to
    ''' 25). The combo stays at (105, 58) in both cases, and each flag sits 15 right of and 8 above
    ''' its radio button.
    ''' </summary>
    Private Sub FelderposFlaggen(ByVal cboField As Object, ByVal picDeutsch As Object, ByVal rbtDeutsch As Object, ByVal picEnglisch As Object, ByVal rbtEnglisch As Object)

        Dim V1D As Drawing.Point = New Point()
        Dim V1E As Drawing.Point = New Point()
        Dim V1DR As Drawing.Point = New Point()
        Dim V1ER As Drawing.Point = New Point()
        Dim V1R As Drawing.Point = New Point()

        ' And evaluates both sides, so Items.Count is read even when Regprofile is not 1. One
        ' entry or none counts as no profile list.
        If sessionSettings.MainSettings(0).Regprofile = 1 And cboField.Items.Count >= 2 Then
            cboField.IntegralHeight = True
            V1D = New Point(120, 17)
            V1DR = New Point(105, 25)
            V1E = New Point(202, 17)
            V1ER = New Point(187, 25)
            V1R = New Point(105, 58)

            picDeutsch.Location = V1D
            picEnglisch.Location = V1E
            rbtDeutsch.Location = V1DR
            rbtEnglisch.Location = V1ER

            cboField.Location = V1R
        Else
            cboField.IntegralHeight = False
            V1D = New Point(120, 33)
            V1DR = New Point(105, 41)
            V1E = New Point(202, 33)
            V1ER = New Point(187, 41)
            V1R = New Point(105, 58)

            picDeutsch.Location = V1D
            picEnglisch.Location = V1E
            rbtDeutsch.Location = V1DR
            rbtEnglisch.Location = V1ER
            cboField.Location = V1R

        End If

    End Sub

    ''' <summary>
    ''' Checks whether the class ID is registered under HKLM SOFTWARE\Classes\CLSID. A missing class
    ''' is only logged. A registered one gets a checkbox in FLP_Zusatzanwendungen_Controls.
    ''' </summary>
    Private Sub Zusatzanwendungen_Inst_Pruefen(ByVal Name As String, ByVal ClassID As String)
        If My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\" & ClassID, False) Is Nothing Then
            WriteLogFile("Zusatzanwendung: " & Name & " CLSID ist nicht vorhanden.")
        Else
            Dim chkZusatzanwendung As New CheckBox
            'Ermittlung und Anlegen der Zusatzanwendungen in der Form.
            With chkZusatzanwendung
                .FlatAppearance.BorderSize = 0
                .FlatStyle = FlatStyle.Standard
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.MiddleCenter
                .AutoSize = True
                .BackColor = Color.Transparent
                .BackgroundImageLayout = ImageLayout.Stretch
                ' The name is built from the add-in name, so two add-ins with the same name
                ' produce controls with the same Name.
                .Name = "chk_" & Name
                .Margin = New Padding(0, 0, 3, 3)
                ' The caption is the CLSID key's default value. When that value is missing,
                ' GetValue returns Nothing and the caption is empty.
                .Text = My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Classes\CLSID\" & ClassID, "", Nothing)
            End With
            FLP_Zusatzanwendungen_Controls.Controls.Add(chkZusatzanwendung)
            ' The same default value sets the check mark: "0" checks the box, and anything else,
            ' including a missing value read as "", clears it.
            If My.Computer.Registry.GetValue(Hklm & "SOFTWARE\Classes\CLSID\" & ClassID, "", "") = "0" Then
                chkZusatzanwendung.Checked = True
            Else
                chkZusatzanwendung.Checked = False
            End If
            WriteLogFile("Zusatzanwendung: " & Name & " wurde gefunden.")
        End If
    End Sub

End Class
