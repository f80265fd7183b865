Imports System.IO

''' <summary>
''' Starts the log file of this run. It runs from New Settings, before sessionSettings exists, so it
''' reads Debug from the registry as InitMainSettings does, and writes into the same file as
''' frmMain.WriteLogFile, only when Debug is 1.
''' </summary>
Public Class LogClass

    Public Shared Sub StartLogging()
        If My.Computer.Registry.GetValue(RegpathHKCU, "Debug", 0) = 1 Then
            Try
                'Protokollordner anlegen und Startzeile schreiben
                Directory.CreateDirectory(AppdataPath)
                Using Protokoll As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(AppdataPath & "\" & filenameLogFile, True)
                    Protokoll.WriteLine(Date.Now & " : " & "Start " & My.Application.Info.Title & " " & My.Application.Info.Version.ToString)
                End Using
            Catch ex As Exception
                ' Ohne Protokoll geht der Start weiter; eine Meldung ist vor dem Laden der Sprache nicht möglich.
            End Try
        End If
    End Sub

End Class
