' Stand-in for the Windows service manager as seen through System.ServiceProcess.ServiceController,
' which throws NotImplementedException under Mono. The services of this machine are the subkeys of
' HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services in the registry the program sees (under Mono
' the folder MONO_REGISTRY_PATH): one key per service, named by the service name, with the string
' value DisplayName (the service name when missing), the DWord value Status, the state as a
' ServiceControllerStatus number (Stopped when missing), and the string value Name, the service name
' in its own case (Mono keeps key names only in lower case; the key's name when missing).
' Compiled into the main program and into the admin tool stand-in (stubs/RegAdminTool), so the
' program's reads and the tool's start and stop act on the same state. Only the members those two
' use are here. Every access reads the registry anew (MonoRegistry.Sync), so a change made by the
' other process is seen.
Imports Microsoft.Win32

Namespace Global.System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Public Const ServicesKey As String = "SYSTEM\CurrentControlSet\Services"
        Private ReadOnly name As String

        Public Sub New()
            Me.New("")
        End Sub

        ''' <summary>A service given by its name or its display name, as with the framework's class.
        ''' As there, an unknown service throws only when one of its properties is read.</summary>
        Public Sub New(name As String)
            Me.name = name
        End Sub

        Public Shared Function GetServices() As ServiceController()
            Using services = Registry.LocalMachine.OpenSubKey(ServicesKey)
                If services Is Nothing Then Return New ServiceController() {}
                Return services.GetSubKeyNames().Select(Function(n) New ServiceController(n)).ToArray()
            End Using
        End Function

        Public ReadOnly Property ServiceName As String
            Get
                Return NameValue("Name")
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return NameValue("DisplayName")
            End Get
        End Property

        ''' <summary>A name value of the service's key; the key's name when it is missing.</summary>
        Private Function NameValue(valueName As String) As String
            Dim n = KeyName()
            Using key = Registry.LocalMachine.OpenSubKey(ServicesKey & "\" & n)
                Return CStr(key.GetValue(valueName, n))
            End Using
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Using key = Registry.LocalMachine.OpenSubKey(ServicesKey & "\" & KeyName())
                    Return CType(CInt(key.GetValue("Status", ServiceControllerStatus.Stopped)), ServiceControllerStatus)
                End Using
            End Get
        End Property

        ''' <summary>Starts the service; like the framework's, throws when it is already running.</summary>
        Public Sub Start()
            If Status = ServiceControllerStatus.Running Then Throw New InvalidOperationException("An instance of the service is already running.")
            SetStatus(ServiceControllerStatus.Running)
        End Sub

        ''' <summary>Stops the service; like the framework's, throws when it is already stopped.</summary>
        Public Sub [Stop]()
            If Status = ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("The service has not been started.")
            SetStatus(ServiceControllerStatus.Stopped)
        End Sub

        Private Sub SetStatus(value As ServiceControllerStatus)
            Using key = Registry.LocalMachine.OpenSubKey(ServicesKey & "\" & KeyName(), True)
                key.SetValue("Status", CInt(value), RegistryValueKind.DWord)
            End Using
            MonoRegistry.Sync()
        End Sub

        ''' <summary>The key name of the service whose name or display name is the one given (case
        ''' ignored, names first).</summary>
        Private Function KeyName() As String
            MonoRegistry.Sync()
            Using services = Registry.LocalMachine.OpenSubKey(ServicesKey)
                If services IsNot Nothing AndAlso name <> "" Then
                    Dim names = services.GetSubKeyNames()
                    For Each n In names
                        If String.Equals(n, name, StringComparison.OrdinalIgnoreCase) Then Return n
                    Next
                    For Each n In names
                        Using key = services.OpenSubKey(n)
                            If String.Equals(CStr(key.GetValue("DisplayName", n)), name, StringComparison.OrdinalIgnoreCase) Then Return n
                        End Using
                    Next
                End If
            End Using
            Throw New InvalidOperationException("Cannot open " & name & " service on computer '.'.")
        End Function

    End Class

End Namespace
