Imports JalsaVex
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The main window as the program loads it behind the licence check (frmMain.LoadWindow).
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts with the program's keys gone from both hives.
    ''' </summary>
    Public Sub New()
        ResetProgramRegistry()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
        ResetProgramRegistry()
    End Sub

    <Fact>
    Public Sub WithoutTheProgramKeyTheWindowIsReducedWithAMessage()
        Dim main As frmMain = Nothing
        ' Without the key MainRegpath & "14532" the load shows exactly one message and hides the
        ' tab control.
        Dim shown = Answering(Sub() main = OpenMainWindow())
        Assert.Single(shown)
        Assert.False(main.tcrMain.Visible)
    End Sub

    <Fact>
    Public Sub EmptyRegistryShowsFourVersionGroupsAndTheLanguageTexts()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        Dim main As frmMain = Nothing
        Assert.Empty(Answering(Sub() main = OpenMainWindow()))
        ' With no versions configured the four groups are labelled from the current year Y: Y-2,
        ' Y-1, Y, Y+1.
        Dim year = Date.Now.Year
        Assert.Equal({"SOLIDWORKS " & (year - 2), "SOLIDWORKS " & (year - 1), "SOLIDWORKS " & year, "SOLIDWORKS " & (year + 1)},
                     {main.grpSolidworksVers1.Text, main.grpSolidworksVers2.Text, main.grpSolidworksVers3.Text, main.grpSolidworksVers4.Text})
        ' Without a language value the German texts are used.
        Assert.Equal("Datei", main.DateiToolStripMenuItem.Text)
        Assert.Equal("Auswahl der Datenbank", main.grpDatabases.Text)
    End Sub

    <Fact>
    Public Sub TwoConfiguredVersionsGiveTheirGroupsTheirYears()
        Registry.LocalMachine.CreateSubKey(MainRegpath & "14532").Dispose()
        ' Only slots 1 and 3 are configured, and their groups take those years.
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS1", "2019")
        Registry.SetValue(RegpathHKLM & "\Booster", "SOLIDWORKS3", "2023")
        Dim main As frmMain = Nothing
        Answering(Sub() main = OpenMainWindow())
        Assert.Equal("SOLIDWORKS 2019", main.grpSolidworksVers1.Text)
        Assert.Equal("SOLIDWORKS 2023", main.grpSolidworksVers3.Text)
    End Sub

End Class
