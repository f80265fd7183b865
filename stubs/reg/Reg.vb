' Stand-in for the Windows registry console tool (reg.exe, My.Resources.Regexe) and, built a second
' time as regedit.exe (stubs/regedit), for the registry editor's command-line export. It works on
' the registry this machine's programs see (Mono's: HKEY_LOCAL_MACHINE in the folder
' MONO_REGISTRY_PATH, HKEY_CURRENT_USER under $HOME/.mono/registry).
'   reg export "<key>" "<file>"   writes the key tree to a .reg file (Funktionen.RegistryExport)
'   reg import "<file>"           reads such a file into the registry (Funktionen.RegistryImport)
'   regedit /E "<file>" "<key>"   the same export (Profilabfrage.ExportRegistry)
' Keys are given with their hive, long (HKEY_CURRENT_USER\...) or short (HKCU\...). The file is the
' "Windows Registry Editor Version 5.00" text in UTF-16 with string, dword, qword (hex(b)), binary
' (hex), multi-string (hex(7)) and expand-string (hex(2)) values; an import also takes REGEDIT4 files,
' lines continued with "\", "[-key]" (deletes the key tree) and "name"=- (deletes the value).
' As the callers read it: an export reports success on standard output and errors on standard
' error; an import reports success on standard error and errors on standard output.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Module Reg

    Const Header As String = "Windows Registry Editor Version 5.00"

    Function Main(args As String()) As Integer
        Dim verb = If(args.Length > 0, args(0).ToLowerInvariant(), "")
        Try
            If verb = "export" AndAlso args.Length >= 3 Then
                Export(args(1), args(2))
                Console.WriteLine("The operation completed successfully.")
            ElseIf verb = "/e" AndAlso args.Length = 3 Then
                Export(args(2), args(1))
            ElseIf verb = "import" AndAlso args.Length = 2 Then
                Import(args(1))
                Console.Error.WriteLine("The operation completed successfully.")
            Else
                Throw New ArgumentException("Invalid syntax. Use: reg export ""<key>"" ""<file>"" | reg import ""<file>"" | regedit /E ""<file>"" ""<key>""")
            End If
            Return 0
        Catch ex As Exception
            If verb = "import" Then Console.WriteLine("ERROR: " & ex.Message) Else Console.Error.WriteLine("ERROR: " & ex.Message)
            Return 1
        Finally
            MonoRegistry.Sync()
        End Try
    End Function

    ''' <summary>Opens (or, with create, creates) the key named with its hive; fullName gets its name
    ''' with the long hive name.</summary>
    Function OpenKey(path As String, create As Boolean, ByRef fullName As String) As RegistryKey
        Dim parts = path.Trim().TrimEnd("\"c).Split({"\"c}, 2)
        Dim root As RegistryKey
        Select Case parts(0).ToUpperInvariant()
            Case "HKEY_LOCAL_MACHINE", "HKLM" : root = Registry.LocalMachine
            Case "HKEY_CURRENT_USER", "HKCU" : root = Registry.CurrentUser
            Case "HKEY_CLASSES_ROOT", "HKCR" : root = Registry.ClassesRoot
            Case "HKEY_USERS", "HKU" : root = Registry.Users
            Case "HKEY_CURRENT_CONFIG", "HKCC" : root = Registry.CurrentConfig
            Case Else : Throw New ArgumentException("Invalid key name: " & path)
        End Select
        If parts.Length = 1 Then fullName = root.Name : Return root
        fullName = root.Name & "\" & parts(1)
        If create Then Return root.CreateSubKey(parts(1))
        Return root.OpenSubKey(parts(1))
    End Function

    Sub Export(path As String, file As String)
        Dim name As String = Nothing
        Using key = OpenKey(path, False, name)
            If key Is Nothing Then Throw New ArgumentException("The system was unable to find the specified registry key: " & path)
            Dim text As New StringBuilder(Header & vbCrLf & vbCrLf)
            WriteKey(key, name, text)
            IO.File.WriteAllText(file, text.ToString(), Encoding.Unicode)
        End Using
    End Sub

    Sub WriteKey(key As RegistryKey, name As String, text As StringBuilder)
        text.Append("[" & name & "]" & vbCrLf)
        For Each valueName In key.GetValueNames()
            text.Append(If(valueName = "", "@", Quote(valueName)) & "=" & Data(key, valueName) & vbCrLf)
        Next
        text.Append(vbCrLf)
        For Each subName In key.GetSubKeyNames()
            Using subKey = key.OpenSubKey(subName)
                WriteKey(subKey, name & "\" & subName, text)
            End Using
        Next
    End Sub

    Function Data(key As RegistryKey, valueName As String) As String
        Dim value = key.GetValue(valueName, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
        Select Case key.GetValueKind(valueName)
            Case RegistryValueKind.String : Return Quote(CStr(value))
            Case RegistryValueKind.DWord : Return "dword:" & CInt(value).ToString("x8")
            Case RegistryValueKind.QWord : Return "hex(b):" & Hex(BitConverter.GetBytes(CLng(value)))
            Case RegistryValueKind.ExpandString : Return "hex(2):" & Hex(Encoding.Unicode.GetBytes(CStr(value) & vbNullChar))
            Case RegistryValueKind.MultiString : Return "hex(7):" & Hex(Encoding.Unicode.GetBytes(String.Concat(CType(value, String()).Select(Function(s) s & vbNullChar)) & vbNullChar))
            Case Else : Return "hex:" & Hex(CType(value, Byte()))
        End Select
    End Function

    Function Quote(s As String) As String
        Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    Function Hex(bytes As Byte()) As String
        Return String.Join(",", bytes.Select(Function(b) b.ToString("x2")))
    End Function

    Sub Import(file As String)
        ' Lines ending in "\" go on in the next line (long hex data).
        Dim lines As New List(Of String)
        Dim continued = False
        For Each line In IO.File.ReadAllLines(file, Encoding.Default)
            If continued Then lines(lines.Count - 1) = lines(lines.Count - 1).TrimEnd("\"c) & line.Trim() Else lines.Add(line.Trim())
            continued = line.TrimEnd().EndsWith("\")
        Next
        Dim first = lines.FirstOrDefault(Function(l) l <> "")
        If first <> Header AndAlso first <> "REGEDIT4" Then Throw New InvalidDataException("The specified file is not a registry script: " & file)
        Dim text = If(first = "REGEDIT4", Encoding.Default, Encoding.Unicode)
        Dim key As RegistryKey = Nothing
        Try
            For Each line In lines.SkipWhile(Function(l) l <> first).Skip(1)
                If line = "" OrElse line.StartsWith(";") Then Continue For
                If line.StartsWith("[") Then
                    key?.Close()
                    key = Nothing
                    Dim path = line.Substring(1, line.LastIndexOf("]"c) - 1)
                    If path.StartsWith("-") Then
                        Dim root = OpenKey(path.Substring(1).Split("\"c)(0), False, Nothing)
                        If path.Contains("\") Then root.DeleteSubKeyTree(path.Substring(path.IndexOf("\"c) + 1), False)
                    Else
                        key = OpenKey(path, True, Nothing)
                    End If
                ElseIf key IsNot Nothing Then
                    Dim name = ""
                    Dim i = 1
                    If line.StartsWith("""") Then name = Unquote(line, i) Else If Not line.StartsWith("@") Then Throw New InvalidDataException("Invalid line: " & line)
                    Dim rest = line.Substring(i).TrimStart().Substring(1).Trim() ' after "="
                    If rest = "-" Then key.DeleteValue(name, False) Else SetData(key, name, rest, text)
                End If
            Next
        Finally
            key?.Close()
        End Try
    End Sub

    ''' <summary>Reads the quoted text that starts at i (the opening quote) and leaves i after the
    ''' closing quote.</summary>
    Function Unquote(line As String, ByRef i As Integer) As String
        Dim s As New StringBuilder
        i = line.IndexOf(""""c) + 1
        While line(i) <> """"c
            If line(i) = "\"c Then i += 1
            s.Append(line(i))
            i += 1
        End While
        i += 1
        Return s.ToString()
    End Function

    Sub SetData(key As RegistryKey, name As String, data As String, text As Encoding)
        If data.StartsWith("""") Then key.SetValue(name, Unquote(data, 0), RegistryValueKind.String) : Return
        If data.ToLowerInvariant().StartsWith("dword:") Then key.SetValue(name, Integer.Parse(data.Substring(6), NumberStyles.HexNumber), RegistryValueKind.DWord) : Return
        Dim colon = data.IndexOf(":"c)
        If colon < 0 OrElse Not data.ToLowerInvariant().StartsWith("hex") Then Throw New InvalidDataException("Invalid value data: " & data)
        Dim bytes = data.Substring(colon + 1).Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(b) Byte.Parse(b.Trim(), NumberStyles.HexNumber)).ToArray()
        Select Case data.Substring(0, colon).ToLowerInvariant()
            Case "hex(b)" : key.SetValue(name, BitConverter.ToInt64(bytes.Concat(New Byte(7) {}).ToArray(), 0), RegistryValueKind.QWord)
            Case "hex(4)" : key.SetValue(name, BitConverter.ToInt32(bytes.Concat(New Byte(3) {}).ToArray(), 0), RegistryValueKind.DWord)
            Case "hex(2)" : key.SetValue(name, text.GetString(bytes).TrimEnd(vbNullChar), RegistryValueKind.ExpandString)
            Case "hex(7)"
                Dim s = text.GetString(bytes).TrimEnd(vbNullChar)
                key.SetValue(name, If(s = "", New String() {}, s.Split(vbNullChar)), RegistryValueKind.MultiString)
            Case Else : key.SetValue(name, bytes, RegistryValueKind.Binary)
        End Select
    End Sub

End Module
