' Main window form whose load handler creates the session settings, applies the language texts,
' and then sets the debug and update menu states from the first main-settings entry. When
' automatic updates are on, the update routine runs during load unless offline mode has no update
' path. General settings checks and the shared load routine run last. The WithEvents fields hold
' the menus, timers, tabs and panels for the SolidWorks, Composer, folder reset, database reset
' and program pages.
Imports System.Data.OleDb

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Dim MaxxDBInstanzen As String

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MausRechtsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TorlalioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MyTorlalioTicketsystemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TorlalioHomepageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SpracheToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeutschToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EnglischToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MouseLeaveTimer As Timer
    Friend WithEvents PanelTimer As Timer
    Friend WithEvents FLP_Ordner As FlowLayoutPanel
    Friend WithEvents grpResetFolder As GroupBox
    Friend WithEvents FLP_Ordner_Controls As FlowLayoutPanel
    Friend WithEvents FLP_Composer As FlowLayoutPanel
    Friend WithEvents grpComposerVers1 As GroupBox
    Friend WithEvents cboRegComposerVers1 As ComboBox
    Friend WithEvents btnComposerVers1 As Button
    Friend WithEvents grpComposerVers2 As GroupBox
    Friend WithEvents cboRegComposerVers2 As ComboBox
    Friend WithEvents btnComposerVers2 As Button
    Friend WithEvents grpComposerVers3 As GroupBox
    Friend WithEvents cboRegComposerVers3 As ComboBox
    Friend WithEvents btnComposerVers3 As Button
    Friend WithEvents grpComposerVers4 As GroupBox
    Friend WithEvents cboRegComposerVers4 As ComboBox
    Friend WithEvents btnComposerVers4 As Button
    Friend WithEvents MaxxDBJedesmalAktivierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FLP_DatenbankenZuruecksetzen As FlowLayoutPanel
    Friend WithEvents grpResetDatabases As GroupBox
    Friend WithEvents FLP_DatenbankenZuruecksetzen_CONTROLS As FlowLayoutPanel
    Friend WithEvents tcrMain As TabControl
    Friend WithEvents TP_SOLIDWORKS As TabPage
    Friend WithEvents TP_COMPOSER As TabPage
    Friend WithEvents TP_ORDNERZURUECKSETZEN As TabPage
    Friend WithEvents TP_DATENBANKENZURUECKSETZEN As TabPage
    Friend WithEvents TP_PROGRAMME As TabPage
    Friend WithEvents DatenbankZurücksetzenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DownloadTeamviewerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AlsAdministratorAusführenToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AlsAdministratorAusführenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MaterialfavoritenBeibehaltenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChinesischvereinfachtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BohrungsassistentAuswahlBeibehaltenToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Lädt die Einstellungen
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This must come first, because every later step in this handler reads sessionSettings.
        sessionSettings = New Settings

        Call SetLanguageDescription()

        'Debugmodus
        If sessionSettings.MainSettings.Item(0).Debug = 1 Then
            DebugmodusToolStripMenuItem.Checked = True
            ' The separator is only made visible here; the Else branch does not change its
            ' visibility.
            ToolStripSeparator6.Visible = True
        Else
            DebugmodusToolStripMenuItem.Checked = False
        End If

        'Automatisches Update checken
        If sessionSettings.MainSettings.Item(0).AutoUpdate = 1 Then
            WriteLogFile("Automatisches Updatecheck aktiviert")

            ' A missing update path only blocks the check when OnlineUpdate is 0. Example:
            ' OnlineUpdate 0 with an empty Updatepath logs the message and unchecks the menu item.
            ' OnlineUpdate 1 with an empty Updatepath checks the item and calls Programmupdate.
            If sessionSettings.MainSettings.Item(0).OnlineUpdate = 0 AndAlso
               String.IsNullOrEmpty(sessionSettings.MainSettings.Item(0).Updatepath) Then

                WriteLogFile("Kein Updatepfad definiert")
                AutomatischAufUpdatesPrüfenToolStripMenuItem.Checked = False

            Else
                AutomatischAufUpdatesPrüfenToolStripMenuItem.Checked = True
                ' The update routine runs inside Load, so it is called before CheckGeneralSetting
                ' and publicLoad.
                Call Programmupdate()
            End If

        Else
            WriteLogFile("Automatisches Updatecheck deaktiviert")
            AutomatischAufUpdatesPrüfenToolStripMenuItem.Checked = False
        End If

        Call CheckGeneralSetting()

        ' Runs last, after the settings object, language texts and menu check states above are in
        ' place.
        publicLoad()

    End Sub

End Class
