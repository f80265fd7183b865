' Stand-in for the CAD program that the main program starts and ends but does not build: SLDWORKS.exe
' (frmMain.SolidworksStart: <Path>SLDWORKS.exe) and, as a copy under their names, the Composer
' programs swDocMgr.exe and FxDocMgr.exe (frmMain.ComposerStart: <ComposerPath>\<name>). It stays
' running until it is killed, and records each start as one line "<pid> <arguments>" in the file
' "<its exe>.log" beside it.
' Mono runs a managed exe as "mono <exe>", and Process.GetProcessesByName names such a process
' "mono-sgen" (after the file of its executable), and a process it started itself by the full path of
' that file. So the stand-in hands over at once to a second process, no child of the program (this
' first one waits for it), that runs it again with a copy of Mono's executable named after the stand-in's file without ".exe", kept
' in the temporary folder: SLDWORKS.exe is then found as "SLDWORKS", as the "already running" check
' and "SOLIDWORKS beenden" look for it.
Imports System.IO
Imports System.Runtime.InteropServices

Module SLDWORKS

    <DllImport("libc", SetLastError:=True)>
    Private Function chmod(path As String, mode As Integer) As Integer
    End Function

    Sub Main(args As String())
        ' The path as started (by the program with "\" before the file name).
        Dim exe = Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar)
        Dim name = Path.GetFileNameWithoutExtension(exe)
        If File.Exists("/proc/self/exe") Then
            Dim host = Path.Combine(Path.GetTempPath(), "standin-" & name, name)
            Dim first = File.ReadAllText("/proc/self/cmdline").Split(ChrW(0))(0)
            If Path.GetFileName(first) <> name Then
                If Not File.Exists(host) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(host))
                    Dim part = host & "." & Process.GetCurrentProcess().Id
                    File.Copy("/proc/self/exe", part, True)
                    chmod(part, &O755)
                    Try
                        File.Move(part, host)
                    Catch ex As IOException
                        File.Delete(part) ' another start was first
                    End Try
                End If
                Dim words = {exe}.Concat(args).Select(Function(a) """" & a.Replace("""", "\""") & """")
                ' Waited for, so that the second process, when it is killed, is reaped by its parent
                ' and does not stay behind under its name as a zombie.
                Process.Start(New ProcessStartInfo(host, String.Join(" ", words)) With {.UseShellExecute = False}).WaitForExit()
                Return
            End If
        End If
        File.AppendAllText(exe & ".log", Process.GetCurrentProcess().Id & " " & String.Join(" ", args) & Environment.NewLine)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
