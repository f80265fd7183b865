''' <summary>
''' All members are shared by every form in the process, and the initializers run once, on first
''' access to the module.
''' </summary>
Module Globale_Funktionen_Variablen

    'Kommandozeilen-Parameter
    Public sessionSettings As Settings

    Public Auswahl As Control


    'Pfade
    Public AppdataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & LogoAndAppIconPath
    ''' <summary>
    ''' Read once, so a later change to the desktop folder is not picked up.
    ''' </summary>
    Public Downloadpath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    ''' <summary>
    ''' Adresse des Updateservers (online) mit abschliessendem "/"; Settings liest sie aus RegpathHKLM
    ''' "Updatedownloadpath", Standard ist dieser Rechner.
    ''' </summary>
    Public Updatedownloadpath As String

    ' Temp-Verzeichnis
    Public windowsTemp As String = IO.Path.GetTempPath

    Public username As String = Environment.UserName
    ''' <summary>
    ''' Full paths with their hive, for My.Computer.Registry.GetValue/SetValue; both name the key
    ''' of MainRegpath, so a setting opened by MainRegpath is the same key.
    ''' </summary>
    Public RegpathHKCU As String = "HKEY_CURRENT_USER\Software\Caldarex AG\SOLIDWORKS Plugins"
    Public RegpathHKLM As String = "HKEY_LOCAL_MACHINE\Software\Caldarex AG\SOLIDWORKS Plugins"


    'Variable für die Unterordner-Anlage
    Public MainRegpath As String = "Software\Caldarex AG\SOLIDWORKS Plugins"

    ' Registry Hive
    Public TYPE As String = ""

    ' Registry Values
    Public VERSION As String = "Version"


    Public filenameLogFile As String = "PLMBoosterGo"

    Public filePath As String

    Public Funktion As String

    Public SOLIDWORKSVersion As String


    Public SOLIDWORKSJahr As String


    'Registry Version
    Public ComposerVersion As String

    Public profileVersion As String

    'Reg - Pfade    
    Public solidworksPath As String

    Public composerPath As String

    Public toolboxMaxxDB As String

    Public toolboxEPDM As String

    Public Zusatzanwendung As String


    'Variable für die Anzahl der Profile im Programmverzeichnis
    Public ProfileAnzahl As Integer

    Public StreamRead As IO.StreamReader

    ''' <summary>
    ''' Assigning a new stream to these fields does not close the previous one.
    ''' </summary>
    Public Stream As IO.StreamWriter

    Public Profil As String

    Public ProfilDelete As String

    Public AutoUpdatepfad As String

    Public SchluesselList As New List(Of String)

    ''' <summary>
    ''' These lists live for the whole process and allow duplicates, so clear them before filling
    ''' them again.
    ''' </summary>
    Public SWXVersionenList As New List(Of String)

    Public Jahresliste As New List(Of String)

    'Für die Erkennung der AddIn Version
    Public AddInList As New List(Of String)

    Public Starthoehe As Integer

    Public Startbreite As Integer

    Public StartPosX_BEnd As Integer

    Public StartPosY_BEnd As Integer

    Public Zusatzanwendung_offen As String

    Public Index As Integer

    Public Message As String

    Public rowdata() As String

    Public ProfilNameCache As String


    'Variablen für die Registry
    'SWX Ver1 Pfade
    Public SWX_Ver1_PATH
    Public SWX_Ver2_PATH
    Public SWX_Ver3_PATH
    Public SWX_Ver4_PATH

    Public SWX_Ver1_PATH_Composer
    Public SWX_Ver2_PATH_Composer
    Public SWX_Ver3_PATH_Composer
    Public SWX_Ver4_PATH_Composer

    Public SWX_Ver1_TOOLBOXPATHEPDM
    Public SWX_Ver2_TOOLBOXPATHEPDM
    Public SWX_Ver3_TOOLBOXPATHEPDM
    Public SWX_Ver4_TOOLBOXPATHEPDM

    Public SWX_Ver1_TOOLBOXPATHMAXXDB
    Public SWX_Ver2_TOOLBOXPATHMAXXDB
    Public SWX_Ver3_TOOLBOXPATHMAXXDB
    Public SWX_Ver4_TOOLBOXPATHMAXXDB

    'SWX Ver1 Registry-Pfade
    Public REG_Ver1_PATH
    Public REG_Ver2_PATH
    Public REG_Ver3_PATH
    Public REG_Ver4_PATH

    'SWX Ver1 Registry-Pfade Haken gesetzt
    Public REG_Ver1_ACTIVE
    Public REG_Ver2_ACTIVE
    Public REG_Ver3_ACTIVE
    Public REG_Ver4_ACTIVE

    'MaxxDB Auswahl
    Public MaxxDB_Auswahl As String

    'CADENAS ToolBox Pfade
    Public CADENASPATHMAXXDB As String
    Public CADENASPATHEPDM As String

    Public SWX_Ver1_LANG
    Public SWX_Ver2_LANG
    Public SWX_Ver3_LANG
    Public SWX_Ver4_LANG
    ''' <summary>
    ''' Declared without a type, these are Object under Option Strict Off, so every read and write
    ''' is late-bound and type errors surface only at run time.
    ''' </summary>
    Public DATABASE
    Public LastMaxxDB
    Public LastSWX_Ver1_Reg
    Public LastSWX_Ver2_Reg
    Public LastSWX_Ver3_Reg
    Public LastSWX_Ver4_Reg
    Public LastSWX_Composer_Ver1_Reg
    Public LastSWX_Composer_Ver2_Reg
    Public LastSWX_Composer_Ver3_Reg
    Public LastSWX_Composer_Ver4_Reg
    'Optionen-Fenster
    Public Opt_SWX_Ver1 As New ctlPathsVer1
    ''' <summary>
    ''' Each options page is created once, on first use of the module, and the same instance is
    ''' reused, so its control state persists between openings of the options window.
    ''' </summary>
    Public Opt_SWX_Ver2 As New ctlPathsVer2
    Public Opt_SWX_Ver3 As New ctlPathsVer3
    Public Opt_SWX_Ver4 As New ctlPathsVer4
    Public Opt_Datenbanken As New ctlDatabases
    Public Opt_Versionen As New ctlSWXVersions
    Public Opt_SWX_Regprofile As New ctlSWXRegProfiles
    Public Opt_Profilzuordnung As New ctlSWXRegProfileAssignment
    Public Opt_MaxxDBParameter As New ctlMaxxDB
    Public Opt_Allgemein As New ctlGeneral
    Public Opt_Zusatzprogramme As New Zusatzprogramme
    Public Opt_Zusatzanwendungen As New ctlAddIns
    Public Opt_OrdnerZuruecksetzen As New ctlFolderReset
    Public Opt_DatenbankenZuruecksetzen As New ctlDatabasesReset
    Public Opt_Addins As New ctlAddinsManage

    Public Pfad As String
    ' WICHTIG 64bit IDE!!! Shell ohne 64!
    Public wshshell = CreateObject("с9KЗAk8K4Ч5bR6Ш4к7ц", "")


End Module
