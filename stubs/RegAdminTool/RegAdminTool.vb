' Stand-in for the program's elevated helper (RegAdminTool.exe), which is not here. The main program
' starts it by file name from Funktionen.vb with one of:
'   <Start|Stop|Restart> service "<name>"   ServiceStartStop: starts, stops or restarts a service of
'                                           the service manager stand-in (stubs/ServiceController.vb)
'   /dll "<file>"                           DLLRegTool: registers a library. There is no COM here, so
'                                           the work left is to make sure the file is there and readable
'   /copyfile "<dst>" "<src>" "<file>"      KopierenDateiAdmin: copies <src>\<file> to <dst>\<file>
' Exit code 0 done, 1 no rights, 2 nothing to do (the service is already in that state, the file is
' missing), 3 anything else (message on standard error).
Imports System.IO
Imports System.ServiceProcess

Module RegAdminTool

    Function Main(args As String()) As Integer
        Try
            If args.Length = 3 AndAlso args(1).ToLowerInvariant() = "service" Then Return Service(args(0).ToLowerInvariant(), New ServiceController(args(2)))
            If args.Length = 2 AndAlso args(0).ToLowerInvariant() = "/dll" Then Return Dll(args(1))
            If args.Length = 4 AndAlso args(0).ToLowerInvariant() = "/copyfile" Then Return CopyFile(args(1), args(2), args(3))
            Console.Error.WriteLine("Usage: RegAdminTool <Start|Stop|Restart> service ""<name>"" | /dll ""<file>"" | /copyfile ""<dst>"" ""<src>"" ""<file>""")
        Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is Security.SecurityException
            Console.Error.WriteLine(ex.Message)
            Return 1
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        Finally
            MonoRegistry.Sync()
        End Try
        Return 3
    End Function

    Function Service(action As String, sc As ServiceController) As Integer
        Select Case action
            Case "start"
                If sc.Status = ServiceControllerStatus.Running Then Return 2
                sc.Start()
            Case "stop"
                If sc.Status = ServiceControllerStatus.Stopped Then Return 2
                sc.Stop()
            Case "restart"
                If sc.Status <> ServiceControllerStatus.Stopped Then sc.Stop()
                sc.Start()
            Case Else
                Throw New ArgumentException("Unknown service action: " & action)
        End Select
        Return 0
    End Function

    Function Dll(file As String) As Integer
        If Not IO.File.Exists(file) Then Return 2
        IO.File.OpenRead(file).Dispose()
        Return 0
    End Function

    Function CopyFile(target As String, source As String, name As String) As Integer
        ' The program passes a path relative to both folders, with a leading separator (\sub\a.txt).
        name = name.Replace("\"c, Path.DirectorySeparatorChar).TrimStart(Path.DirectorySeparatorChar)
        If Not IO.File.Exists(Path.Combine(source, name)) Then Return 2
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(target, name)))
        IO.File.Copy(Path.Combine(source, name), Path.Combine(target, name), True)
        Return 0
    End Function

End Module
