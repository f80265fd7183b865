' Restores the main form's controls from per-user registry values at startup, and appends one text
' file to another. LoadLastSettings first checks whether the settings key exists. If it does not,
' it applies German and no-database defaults, shows the form and returns. Otherwise it reads the
' frmOption values for the database choice, the last version and composer selection of each of
' four instances, and the menu flags. It then pushes these into combo boxes, menu items and radio
' buttons, and sessionSettings decides which database options and menu items apply. AddFile does
' not depend on the rest and copies one file's lines onto the end of another.
Imports System.ServiceProcess
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects sessionSettings.swxInstances to hold at least four entries and MainSettings to hold
    ''' at least one, because both are indexed directly below without a bounds check.
    ''' </summary>
    Private Sub LoadLastSettings()
        ' The values below are read from the frmOption key that SaveSettings and the menu
        ' settings write (RegpathHKCU & strRegPathMainProgFix); this is the same key.
        If My.Computer.Registry.CurrentUser.OpenSubKey(MainRegpath & strRegPathMainProgFix, False) Is Nothing Then
            ' On a first start with no settings key, every version defaults to German and the
            ' database defaults to none. The form is shown here because this early exit skips the
            ' rest, and the rest of the method never calls Show.
            Me.rbtVer1German.Checked = True
            Me.rbtVer2German.Checked = True
            Me.rbtVer3German.Checked = True
            Me.rbtVer4German.Checked = True
            Me.rbtOhneDB.Checked = True
            Me.Show()
            Exit Sub
        End If

        ' GetValue returns Nothing when a value is missing, and the comparisons with "" further
        ' down treat Nothing like an empty string.
        DATABASE = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "DATABASE", Nothing)
        LastMaxxDB = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastMaxxDB", Nothing)
        ' The value name is built from each instance's Jahr, so a Jahr of 2022 reads
        ' "LastSWX_Ver2022". The selection is therefore kept per Jahr, not per slot, and moving an
        ' instance to another slot still finds its value.
        LastSWX_Ver1_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Ver" & sessionSettings.swxInstances(0).Jahr, Nothing)
        LastSWX_Ver2_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Ver" & sessionSettings.swxInstances(1).Jahr, Nothing)
        LastSWX_Ver3_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Ver" & sessionSettings.swxInstances(2).Jahr, Nothing)
        LastSWX_Ver4_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Ver" & sessionSettings.swxInstances(3).Jahr, Nothing)
        LastSWX_Composer_Ver1_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Composer_Ver" & sessionSettings.swxInstances(0).Jahr, Nothing)
        LastSWX_Composer_Ver2_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Composer_Ver" & sessionSettings.swxInstances(1).Jahr, Nothing)
        LastSWX_Composer_Ver3_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Composer_Ver" & sessionSettings.swxInstances(2).Jahr, Nothing)
        LastSWX_Composer_Ver4_Reg = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "LastSWX_Composer_Ver" & sessionSettings.swxInstances(3).Jahr, Nothing)
        Zusatzanwendung_offen = My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "Zusatzanwendung_offen", Nothing)

        'Aktivierte Buttons, Checkboxen und Radiobuttons aus registry auslesen und festsetzen
        'Startbildschirm anzeigen bei SWX-Start 
        If My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "Startbildschirm_bei_SWX_Start_anzeigen", Nothing) = "True" Then
            ' Only the exact text "True" checks the item. A missing value, which compares as "",
            ' or any other text leaves the item unchecked, and the same holds for the flags below.
            StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked = True
        Else
            StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem.Checked = False
        End If

        'Zuletzt geöffnete Dokumente aus Register beibehalten
        If My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "ZuletztGeöffneteDokumente", Nothing) = "True" Then
            ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = True
        Else
            ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem.Checked = False
        End If
        'Materialfavoriten aus Register beibehalten 
        If My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "frmOption_Materialfavoriten", Nothing) = "True" Then
            MaterialfavoritenBeibehaltenToolStripMenuItem.Checked = True
        Else
            MaterialfavoritenBeibehaltenToolStripMenuItem.Checked = False
        End If
        'MaxxDBJedesmalAktivieren
        If My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "MaxxDBJedesmalAktivieren", Nothing) = "True" Then
            ' The checked state is restored even when the item is hidden just below, so it
            ' survives if the MaxxDB setting later turns the item visible.
            MaxxDBJedesmalAktivierenToolStripMenuItem.Checked = True
        Else
            MaxxDBJedesmalAktivierenToolStripMenuItem.Checked = False
        End If
        'Bohrungsassistent Auswahl beibehalten 
        If My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "BohrungsassistentDialog", Nothing) = "True" Then
            BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Checked = True
        Else
            BohrungsassistentAuswahlBeibehaltenToolStripMenuItem.Checked = False
        End If

        ' Only a MaxxDB setting of exactly 1 shows the item, and any other number hides it.
        If sessionSettings.MainSettings(0).MaxxDB = 1 Then
            MaxxDBJedesmalAktivierenToolStripMenuItem.Visible = True
        Else
            MaxxDBJedesmalAktivierenToolStripMenuItem.Visible = False
        End If

        ' Unlike the version boxes below, this combo gets the stored text with no fallback.
        cboMaxxDB.Text = LastMaxxDB

        ' An empty or missing stored selection falls back to a text from Beschriftungen.Msg. Each
        ' of the eight boxes uses its own fixed message id.
        cboRegVer1.Text = If(LastSWX_Ver1_Reg = "", Beschriftungen.Msg("11011"), LastSWX_Ver1_Reg)
        cboRegVer2.Text = If(LastSWX_Ver2_Reg = "", Beschriftungen.Msg("11026"), LastSWX_Ver2_Reg)
        cboRegVer3.Text = If(LastSWX_Ver3_Reg = "", Beschriftungen.Msg("11038"), LastSWX_Ver3_Reg)
        cboRegVer4.Text = If(LastSWX_Ver4_Reg = "", Beschriftungen.Msg("11055"), LastSWX_Ver4_Reg)
        cboRegComposerVers1.Text = If(LastSWX_Composer_Ver1_Reg = "", Beschriftungen.Msg("11060"), LastSWX_Composer_Ver1_Reg)
        cboRegComposerVers2.Text = If(LastSWX_Composer_Ver2_Reg = "", Beschriftungen.Msg("11061"), LastSWX_Composer_Ver2_Reg)
        cboRegComposerVers3.Text = If(LastSWX_Composer_Ver3_Reg = "", Beschriftungen.Msg("11062"), LastSWX_Composer_Ver3_Reg)
        cboRegComposerVers4.Text = If(LastSWX_Composer_Ver4_Reg = "", Beschriftungen.Msg("11063"), LastSWX_Composer_Ver4_Reg)

        ' The global language is used only for a version whose own Language is neither "DE" nor
        ' "EN": the menu language SaveSettings writes as SWLang, "1033" English, else (also when
        ' missing) German as on a first start.
        Dim CurrentSetLanguage As String = If(My.Computer.Registry.GetValue(RegpathHKCU & "Software\CaldarexPLM\CaldarexPDMSettings\frmOption", "SWLang", Nothing) = "1033", "EN", "DE")
        'VER1
        If sessionSettings.swxInstances(0).Language = "DE" Then
            ' The instance's own Language takes precedence. Because CurrentSetLanguage is only
            ' ever "DE" or "EN", the fallback branch always checks one of the two buttons, so no
            ' version is left without a language.
            Me.rbtVer1German.Checked = True
        ElseIf sessionSettings.swxInstances(0).Language = "EN" Then
            Me.rbtVer1English.Checked = True
        Else
            If CurrentSetLanguage = "DE" Then
                Me.rbtVer1German.Checked = True
            ElseIf CurrentSetLanguage = "EN" Then
                Me.rbtVer1English.Checked = True
            End If
        End If

        'VER2
        If sessionSettings.swxInstances(1).Language = "DE" Then
            Me.rbtVer2German.Checked = True
        ElseIf sessionSettings.swxInstances(1).Language = "EN" Then
            Me.rbtVer2English.Checked = True
        Else
            If CurrentSetLanguage = "DE" Then
                Me.rbtVer2German.Checked = True
            ElseIf CurrentSetLanguage = "EN" Then
                Me.rbtVer2English.Checked = True
            End If
        End If

        'VER3
        If sessionSettings.swxInstances(2).Language = "DE" Then
            Me.rbtVer3German.Checked = True
        ElseIf sessionSettings.swxInstances(2).Language = "EN" Then
            Me.rbtVer3English.Checked = True
        Else
            If CurrentSetLanguage = "DE" Then
                Me.rbtVer3German.Checked = True
            ElseIf CurrentSetLanguage = "EN" Then
                Me.rbtVer3English.Checked = True
            End If
        End If

        'VER4
        If sessionSettings.swxInstances(3).Language = "DE" Then
            Me.rbtVer4German.Checked = True
        ElseIf sessionSettings.swxInstances(3).Language = "EN" Then
            Me.rbtVer4English.Checked = True
        Else
            If CurrentSetLanguage = "DE" Then
                Me.rbtVer4German.Checked = True
            ElseIf CurrentSetLanguage = "EN" Then
                Me.rbtVer4English.Checked = True
            End If
        End If


        ' A stored choice is applied only when its matching MainSettings flag is 1. With DATABASE
        ' "MaxxDB" and a MaxxDB flag of 0, for example, no button is changed here, and the buttons
        ' keep the state they already had.
        If DATABASE = "MaxxDB" And sessionSettings.MainSettings(0).MaxxDB = 1 Then
            rbtMaxxDB.Checked = True
        End If
        If DATABASE = "PDM" And sessionSettings.MainSettings(0).PDM = 1 Then
            rbtPDM.Checked = True
            ' The MaxxDB combo is hidden for PDM and for no database. In the MaxxDB case its
            ' visibility is left untouched.
            Me.cboMaxxDB.Visible = False
        End If
        ' A missing DATABASE value also ends up here, because Nothing compares equal to "" in a
        ' Visual Basic string comparison.
        If DATABASE = "" Then
            rbtOhneDB.Checked = True
            Me.cboMaxxDB.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Appends the lines of source to target. A source that does not exist is skipped silently with
    ''' no error, and target is then left as it was.
    ''' </summary>
    Public Sub AddFile(ByVal source As String, ByVal target As String)
        ' ReadAllLines splits on line breaks and AppendAllLines writes each line back followed by
        ' a newline, so the appended block always ends with a line break. The target is created if
        ' it does not exist, and the text is written as UTF-16 whatever the encoding of the
        ' source.
        If IO.File.Exists(source) Then
            'Load the file.
            Dim data As String() = IO.File.ReadAllLines(source)

            'Append the file to the output file.
            IO.File.AppendAllLines(target, data, Encoding.Unicode)
        End If
    End Sub
End Class
