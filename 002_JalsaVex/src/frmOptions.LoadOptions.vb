' Loads stored options into the session and onto the options pages. Pfade_Lesen_Reg rebuilds one
' entry of sessionSettings.swxInstances from the registry and keeps only its Jahr. LoadOptions
' reads sessionSettings.MainSettings(0) and swxInstances(0) to (3), then sets checkboxes, combo
' boxes and enabled states on the option pages reached through Globale_Funktionen_Variablen. Both
' methods work on the shared sessionSettings object, so LoadOptions shows whatever those entries
' hold when it runs. LoadOptions ends by calling a fixed chain of further loaders, starting with
' Pfade_Lesen.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces swxInstances(instance) with a new SWXSettings built from the registry. The index
    ''' must be valid, and the entry must already hold a Jahr, because every key and value name is
    ''' built from it. For example, with Jahr 2023 it reads Path2023 and ComposerPath2023 from the
    ''' instance key and SOLIDWORKS2023 from the Booster key.
    ''' </summary>
    Sub Pfade_Lesen_Reg(instance As Integer)
        ' The key is opened read-only (False). If the key is missing, the call returns Nothing,
        ' which selects the default branch below instead of throwing.
        Dim regKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(MainRegpath & "\SolidworksInstance" & sessionSettings.swxInstances(instance).Jahr, False)

        Dim versionSwxSettings As SWXSettings

        'Read out the settings
        If Not regKey Is Nothing Then
            ' CInt of a missing value (Nothing) gives 0, so RegActive and RegNotDelete read as off
            ' when absent. Active falls back to 0 and Language to Nothing when their value is
            ' absent. Jahr comes from the entry already stored, so Jahr 2024 opens the key
            ' "SolidworksInstance2024", the names Settings reads and SaveOptions writes.
            versionSwxSettings = New SWXSettings With {
                .Path = regKey.GetValue("Path" & sessionSettings.swxInstances(instance).Jahr, Nothing),
            .ToolboxPathMaxxDB = regKey.GetValue("ToolboxPathMaxxDB", Nothing),
            .ToolboxPathEPDM = regKey.GetValue("ToolboxPathEPDM", Nothing),
            .RegPath = regKey.GetValue("RegPath", Nothing),
            .RegActive = CInt(regKey.GetValue("RegActive", Nothing)),
            .RegNotDelete = CInt(regKey.GetValue("RegNotDelete", Nothing)),
            .ComposerPath = regKey.GetValue("ComposerPath" & sessionSettings.swxInstances(instance).Jahr, Nothing),
            .Jahr = sessionSettings.swxInstances(instance).Jahr,
            .Version = "SOLIDWORKS " & sessionSettings.swxInstances(instance).Jahr,
            .ComposerVersion = "DriveWorks " & sessionSettings.swxInstances(instance).Jahr,
            .Active = My.Computer.Registry.GetValue(RegpathHKLM & "\Booster", "SOLIDWORKS" & sessionSettings.swxInstances(instance).Jahr, 0),
                .Language = My.Computer.Registry.GetValue(RegpathHKCU & "\Booster", "Language" & sessionSettings.swxInstances(instance).Jahr, Nothing)
            }
            ' The whole entry is swapped for the new object, so nothing from the old entry
            ' survives except the Jahr copied into it above.
            sessionSettings.swxInstances(instance) = versionSwxSettings
        Else
            ' Without the key, paths become empty strings rather than Nothing and the flags become
            ' 0. Jahr, Version and ComposerVersion still follow the stored year. Active is forced
            ' to 0 without reading the Booster value, and Language is not assigned in this branch.
            versionSwxSettings = New SWXSettings With {
                .Path = "",
            .ToolboxPathMaxxDB = "",
            .ToolboxPathEPDM = "",
            .RegPath = "",
                .RegActive = 0,
                .RegNotDelete = 0,
            .ComposerPath = "",
            .Jahr = sessionSettings.swxInstances(instance).Jahr,
                .Version = "SOLIDWORKS " & sessionSettings.swxInstances(instance).Jahr,
                .ComposerVersion = "DriveWorks " & sessionSettings.swxInstances(instance).Jahr,
                .Active = 0
            }
            sessionSettings.swxInstances(instance) = versionSwxSettings
        End If


    End Sub

    ''' <summary>
    ''' Pushes the current sessionSettings into the option pages; it only reads settings and
    ''' registry values and writes nothing back. Every flag test compares with 1, so any other
    ''' stored value, including 0, leaves the matching control unchecked.
    ''' </summary>
    Sub LoadOptions()

        'Pruft ob Administratorrechte vorhanden sind
        Rechte_pruefen()

        'Liste der SWX Versionen aufbauen
        For Each myControl As Control In Globale_Funktionen_Variablen.Opt_Versionen.grpSolidworksVersions.Controls
            ' Only ComboBoxes in the group are filled; other controls in it, such as the version
            ' checkboxes, are skipped.
            If TypeOf myControl Is ComboBox Then
                Dim myCombo As ComboBox = DirectCast(myControl, ComboBox)
                ' Clearing first keeps the list from doubling when LoadOptions runs again. The
                ' range runs from 1998 to three years past the current year, so in 2025 each combo
                ' holds 1998 to 2028, 31 entries.
                myCombo.Items.Clear()
                For i As Integer = 1998 To Date.Now.Year + 3
                    myCombo.Items.Add(i)
                Next
            End If
        Next
        'Option Versionen
        Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer1.Text = sessionSettings.swxInstances(0).Jahr
        ' Indexes map in order, 0 to cboSolidworksVer1 through 3 to cboSolidworksVer4.
        ' swxInstances therefore needs at least four entries, or these lines throw.
        Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer2.Text = sessionSettings.swxInstances(1).Jahr
        Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer3.Text = sessionSettings.swxInstances(2).Jahr
        Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer4.Text = sessionSettings.swxInstances(3).Jahr

        'Optionen Allgemein
        Globale_Funktionen_Variablen.Opt_Allgemein.txtOptionsRefile.Text = My.Computer.Registry.GetValue(Globale_Funktionen_Variablen.RegpathHKLM, "GeneralOptionFile", Nothing)

        ' MaxxDB, PDM and Regprofile all come from the first MainSettings entry only.
        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            Globale_Funktionen_Variablen.Opt_Datenbanken.chkMaxxDB.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_Datenbanken.chkMaxxDB.Checked = False
        End If

        ' The PDM flag also decides whether the PDM toolbox path can be edited on all four version
        ' pages, which keeps those fields in step with chkPDM.
        If sessionSettings.MainSettings(0).PDM = 1 Then
            Globale_Funktionen_Variablen.Opt_Datenbanken.chkPDM.Checked = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathToolboxPDM.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathToolboxPDM.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathToolboxPDM.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathToolboxPDM.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_Datenbanken.chkPDM.Checked = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathToolboxPDM.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathToolboxPDM.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathToolboxPDM.Enabled = False
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathToolboxPDM.Enabled = False
        End If

        ' Each version's Active flag both ticks its checkbox and enables its year combo. An
        ' inactive version therefore still shows its year, but the year cannot be changed.
        If sessionSettings.swxInstances(0).Active = 1 Then
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer1.Checked = True
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer1.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer1.Checked = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer1.Enabled = False
        End If

        If sessionSettings.swxInstances(1).Active = 1 Then
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer2.Checked = True
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer2.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer2.Checked = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer2.Enabled = False
        End If

        If sessionSettings.swxInstances(2).Active = 1 Then
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer3.Checked = True
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer3.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer3.Checked = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer3.Enabled = False
        End If

        If sessionSettings.swxInstances(3).Active = 1 Then
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer4.Checked = True
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer4.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_Versionen.chkSolidworksVer4.Checked = False
            Globale_Funktionen_Variablen.Opt_Versionen.cboSolidworksVer4.Enabled = False
        End If

        'Optionen SWX Version 1
        If sessionSettings.swxInstances(0).RegActive = 1 Then
            ' With RegActive 1, both reg-file checkboxes are enabled regardless of what the path
            ' text box holds.
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Checked = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Checked = False
            ' When the reg-file import is off, both reg-file checkboxes stay usable only if
            ' txtPathRegfile already has text. The box is read as it stands at this moment, before
            ' Pfade_Lesen is called further down.
            If Globale_Funktionen_Variablen.Opt_SWX_Ver1.txtPathRegfile.Text = "" Then
                Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Enabled = False
            Else
                Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkPathRegfile.Enabled = True
                Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Enabled = True
            End If
        End If

        'Optionen SWX Version 2
        If sessionSettings.swxInstances(1).RegActive = 1 Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Checked = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Checked = False
            ' Same enabling rule as for version 1, applied to the second page.
            If Globale_Funktionen_Variablen.Opt_SWX_Ver2.txtPathRegfile.Text = "" Then
                Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Enabled = False
            Else
                Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkPathRegfile.Enabled = True
                Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Enabled = True
            End If
        End If

        'Optionen SWX Version 3
        If sessionSettings.swxInstances(2).RegActive = 1 Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Checked = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Checked = False
            If Globale_Funktionen_Variablen.Opt_SWX_Ver3.txtPathRegfile.Text = "" Then
                Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Enabled = False
            Else
                Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkPathRegfile.Enabled = True
                Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Enabled = True
            End If
        End If

        'Optionen SWX Version 4
        If sessionSettings.swxInstances(3).RegActive = 1 Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Checked = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Enabled = True
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Enabled = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Checked = False
            If Globale_Funktionen_Variablen.Opt_SWX_Ver4.txtPathRegfile.Text = "" Then
                Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Enabled = False
                Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Enabled = False
            Else
                Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkPathRegfile.Enabled = True
                Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Enabled = True
            End If
        End If

        'Regfile nach Import nicht löschen!
        If sessionSettings.swxInstances(0).RegNotDelete = 1 Then
            ' The checked state of chkRegNotDelete is set after its enabled state above. A
            ' disabled box can therefore still show as ticked when RegNotDelete is 1.
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver1.chkRegNotDelete.Checked = False
        End If

        If sessionSettings.swxInstances(1).RegNotDelete = 1 Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver2.chkRegNotDelete.Checked = False
        End If

        If sessionSettings.swxInstances(2).RegNotDelete = 1 Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver3.chkRegNotDelete.Checked = False
        End If

        If sessionSettings.swxInstances(3).RegNotDelete = 1 Then
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_SWX_Ver4.chkRegNotDelete.Checked = False
        End If

        'Regprofile
        If sessionSettings.MainSettings(0).Regprofile = 1 Then
            ' Sets only the checkbox and enables or disables nothing.
            Globale_Funktionen_Variablen.Opt_Versionen.chkRegprofile.Checked = True
        Else
            Globale_Funktionen_Variablen.Opt_Versionen.chkRegprofile.Checked = False
        End If

        ' The remaining loaders run after all the flags above are applied, in this fixed order.
        ' Each is called once per LoadOptions, with no arguments and no result checked.
        Pfade_Lesen()

        LoadOptionsMaxxDBParameter()

        LoadOptionsSWXRegprofile()

        LoadOptionsProfilzuordnung()

        LoadOptionsZusatzprogramme()

        LoadOrdnerZuruecksetzen()

        LoadZusatzanwendungenZuordnung()

        LoadZusatzanwendungenVerwalten()

        LoadOptionsDatenbankenZuruecksetzen()

    End Sub

End Class
