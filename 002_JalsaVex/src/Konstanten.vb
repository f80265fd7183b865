''' <summary>
''' Feste Namen und Tabellen des Hauptprogramms: Registry-Pfade und Wertnamen, Prozessname,
''' Ordner, Logtexte. Pfade ohne Hive hängen an MainRegpath (LocalMachine/CurrentUser.OpenSubKey),
''' Pfade mit führendem "\" an RegpathHKLM/RegpathHKCU (beide ohne abschliessenden "\").
''' </summary>
Module Konstanten

    ''' <summary>Hive-Präfix für My.Computer.Registry.GetValue vor einem Pfad ohne Hive.</summary>
    Public Const Hklm As String = "HKEY_LOCAL_MACHINE\"

    ' Add-in-Prüfung (Funktionen.vb). Regpath liegt im eigenen HKLM-Baum: RegpathHKLM & Regpath
    ' und Hklm & VersionsregpathhkLM & Regpath nennen denselben Schlüssel; darunter je Jahr die
    ' CLSID-Unterschlüssel mit "Description", daneben die Werte "CLSID<Jahr>".
    Public Const Regpath As String = "\SWX\AddIns\"
    ''' <summary>Regpathapp &amp; Jahr &amp; "\AddInsStartup" trifft den Schlüssel, den Settings.vb liest.</summary>
    Public Const Regpathapp As String = "SOFTWARE\Microsoft\SOLIDWORKS\SOLIDWORKS "

    ''' <summary>Der HKLM-Programmschlüssel ohne Hive (= MainRegpath), vor Regpath.</summary>
    Public ReadOnly Property VersionsregpathhkLM As String
        Get
            Return MainRegpath
        End Get
    End Property

    ''' <summary>Unterordner von ApplicationData (AppdataPath), daher mit führendem "\".</summary>
    Public Const LogoAndAppIconPath As String = "\JalsaVex"
    ''' <summary>Unterordner von AppdataPath für Profil-Importe.</summary>
    Public Const BoosterProfile As String = "\Profile"

    ''' <summary>Text, den jede Optionen-Exportdatei (.reg) enthält: Teil des Schlüsselnamens.</summary>
    Public Const APPLICATION_SHORTNAME As String = "SOLIDWORKS Plugins"
    ''' <summary>
    ''' Teil des Optionsbaums, der exportiert/importiert wird; leer = der ganze Baum unter
    ''' MainRegpath, denn Settings liest aus mehreren Unterschlüsseln und dem Hauptschlüssel.
    ''' </summary>
    Public Const MainRegpath_Common_x64 As String = ""

    ' CAD-Prozess (wie "SLDWORKS" in frmMain.ProfileMenu.vb)
    Public Const SWX As String = "SLDWORKS"
    Public Const SwProgamName As String = "SLDWORKS"
    ''' <summary>Anzeige vor einer Jahreszahl.</summary>
    Public Const strProfile As String = "SOLIDWORKS "

    ' Bohrungsassistent: Schlüssel, Wertname und Werte, die LoadLastSettings liest.
    Public Const strRegPathMainProgFix As String = "Software\CaldarexPLM\CaldarexPDMSettings\frmOption"
    Public Const strRegkeyBHZB As String = "BohrungsassistentDialog"
    Public Const strRegValueAuswahlBehalten As String = "True"
    Public Const strRegValueAuswahlVergessen As String = "False"

    ' MaxxDB-Instanzwerte (SetMaxxDBRegKeys): gelesen als
    ' RegpathHKLM & _RegKeyPath, "PDM_instance_<n>_<Liste>"; geschrieben unter dem Listennamen.
    Public Const partIdentificationList_RegKeyPath As String = "\MaxxDB"
    Public Const partIdentificationList_RegkeyName As String = "partIdentificationList"
    Public Const partIdentificationList_Regvalue As String = "PDM_instance_"
    Public Const partIdentificationList_RegvalueEnde As String = "_partIdentificationList"
    Public Const partSearchSortList_RegkeyName As String = "partSearchSortList"
    Public Const partSearchSortList_RegvalueAnfang As String = "PDM_instance_"
    Public Const partSearchSortList_RegvalueEnde As String = "_partSearchSortList"
    Public Const defaultPartVaultList_RegkeyName As String = "defaultPartVaultList"
    Public Const defaultPartVaultList_RegvalueAnfang As String = "PDM_instance_"
    Public Const defaultPartVaultList_RegvalueEnde As String = "_defaultPartVaultList"

    ''' <summary>Zwischen zwei Meldungstexten einer MsgBox.</summary>
    Public Const Delimiter As String = vbCrLf & vbCrLf

    ''' <summary>
    ''' Registry-Namen aus frmMain.FolderReset.vb. 0-14 Composer-Profile (Schlüssel und Wertnamen wie
    ''' Settings.InitRegProfileSettings), 15-19 Maustasten, 20-25 UI-Sprache (wie Beschriftungen),
    ''' 26 Ordner zurücksetzen (wie Settings.InitFolderResetSettings).
    ''' </summary>
    Public ReadOnly Registrynamen As String() = {
        "\RegProfile", "\RegProfile", "\RegProfile", "Path", "Name",                ' 0-4
        "\RegProfile", "Name", "\RegProfile", "Version", "\RegProfile",            ' 5-9
        "SWXDelete", "Software\SolidWorks\Composer", "Software\SolidWorks\Composer", ' 10-12
        "Path", "Name",                                                            ' 13-14
        "HKEY_CURRENT_USER\Control Panel\Mouse", "SwapMouseButtons",               ' 15-16
        "Control Panel\Mouse", "HKEY_CURRENT_USER\Control Panel\Mouse",            ' 17-18
        "Control Panel\Mouse",                                                     ' 19
        "Language", "LanguageID", "Language", "LanguageID", "Language", "LanguageID", ' 20-25
        "\FolderReset"}                                                            ' 26

    ''' <summary>Logtexte; nur die benutzten Nummern sind belegt, die übrigen sind Nothing.</summary>
    Public ReadOnly Logtexte As String() = Tabelle(151, New Dictionary(Of Integer, String) From {
        {4, " - Benutzer-Registry-Schlüssel ist nicht (mehr) vorhanden."},
        {20, vbTab},
        {21, " importiert."},
        {22, " konnte nicht importiert werden."},
        {109, "Composer-Profil gefunden, Einstellungen werden übernommen."},
        {111, " - Benutzereinstellungen werden vor dem Import gelöscht."},
        {146, "Linke Maustasten Sperre gesetzt."},
        {147, "Rechte Maustasten Sperre gesetzt."},
        {150, "Maustasten-Einstellung konnte nicht geschrieben werden."}})

    ''' <summary>Homepage, Ticketsystem, Fernwartungs-Download (auf diesen Rechner gerichtet).</summary>
    Public ReadOnly Webadressen As String() = {
        "http://localhost/", "http://localhost/tickets/", "http://localhost/download/"}

    ''' <summary>Sprachdateien neben der Exe (Deutsch, Englisch, Chinesisch vereinfacht).</summary>
    Public ReadOnly Sprachdateien As String() = {
        "\Language_deu.resx", "\Language_eng.resx", "\Language_chs.resx"}

    ''' <summary>
    ''' Ordner, die beim Ordner-Zurücksetzen nicht Quelle (0-6) bzw. Ziel (7-11 und 5) sein dürfen;
    ''' %VAR%-Texte werden mit ChangeEnvVar aufgelöst.
    ''' </summary>
    Public ReadOnly GesperrteOrdner As String() = {
        "", "C:\", "%USERPROFILE%", "%SystemRoot%", "%ProgramFiles%", "%SystemDrive%\",  ' 0-5
        "%ProgramFiles(x86)%",                                                          ' 6
        "", "%USERPROFILE%", "%SystemRoot%", "%ProgramFiles%", "%ProgramFiles(x86)%"}   ' 7-11

    ''' <summary>Nur 16 ist belegt: das Laufwerk C:\ als verbotenes Ziel.</summary>
    Public ReadOnly GesperrteZiele As String() = Tabelle(17, New Dictionary(Of Integer, String) From {
        {16, "C:\"}})

    Private Function Tabelle(laenge As Integer, eintraege As Dictionary(Of Integer, String)) As String()
        Dim t(laenge - 1) As String
        For Each e In eintraege
            t(e.Key) = e.Value
        Next
        Return t
    End Function

End Module

''' <summary>Registry-Namen der Datenbank-Zurücksetzung (frmProgress.DatenbankZurücksetzen).</summary>
Public NotInheritable Class Reg
    ''' <summary>Schlüssel-Präfixe mit Hive; der Name des Eintrags wird angehängt.</summary>
    Public Shared ReadOnly Reg_PDM_SET As String = RegpathHKLM & "\DatabaseReset\PDM\"
    Public Shared ReadOnly Reg_LOM_SET As String = RegpathHKLM & "\DatabaseReset\LOM\"
    Public Const INV_PARA_DBName As String = "DBName"
    Public Const PDM_LOCALVIEW2019 As String = "LocalView2019"
    Public Const PDM_LOCALVIEW As String = "LocalView"
End Class

''' <summary>
''' Wertnamen der Menü-Einstellungen (frmMain.ProcessesAndMenus.vb); wo Settings/LoadLastSettings
''' dieselbe Einstellung lesen, deren Namen. Programmfelder: der Programme-Schlüssel (Settings).
''' </summary>
Public NotInheritable Class LannotoRegPath
    Public Const Autoupdate As String = "AutoUpdate"
    Public Const Zusatzprogrammstarten As String = "Zusatzanwendung_offen"
    Public Const BoosterSWstartoffenlassen As String = "Startbildschirm_bei_SWX_Start_anzeigen"
    Public Const KeepLatestFiles As String = "ZuletztGeöffneteDokumente"
    Public Const Programmfelder As String = "\Programs"
End Class

''' <summary>
''' Sprachkennungen einer CAD-Version (SWXSettings.Language), wie LoadLastSettings und
''' frmMain.ImportProfile.vb sie setzen und vergleichen. Eine Klasse mit Texten, kein Enum: ein Enum ergäbe "0"/"1".
''' </summary>
Public NotInheritable Class LanguageEnum
    Public Const german As String = "DE"
    Public Const english As String = "EN"
End Class

Namespace Enumerationen
    ''' <summary>
    ''' Nur über Imports JalsaVex.Enumerationen sichtbar (frmMain.DatabaseSelection.vb): Sprachkennung einer
    ''' CAD-Version (German/English, wie LanguageEnum) und der daraus geschriebene MaxxDB-Wert.
    ''' </summary>
    Public Module Sprachen
        Public Const German As String = LanguageEnum.german
        Public Const English As String = LanguageEnum.english
        Public Const de As String = "de"
        Public Const en As String = "en"
    End Module
End Namespace
