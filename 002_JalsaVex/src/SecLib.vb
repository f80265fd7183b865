' Checks a product license by reading a key and a key path from the LocalMachine registry under
' Globale_Funktionen_Variablen.MainRegpath and handing them to a native verifier in a 32- or
' 64-bit license DLL, chosen by IntPtr.Size. CheckLicense drives the flow: two RegValue reads, a
' cleanup of the key text, then CheckKey. CheckKey passes a zeroed MyVerifyKey to the DLL and
' copies its six fields into a Resultblock. CheckForLicenseDLLs lets callers test whether the
' matching DLL file sits in the executing assembly's folder. RegValue and SetRegValue report
' problems through a ByRef ErrInfo text instead of exceptions, and ReadLicenseFile pulls a
' 32-character entry from a text file.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module SecLib

    <StructLayoutAttribute(LayoutKind.Explicit, Size:=16)> _
    Public Class MyVerifyKey
        <FieldOffset(0)> _
        Public Serial As Integer
        <FieldOffset(4)> _
        Public Version As Integer
        <FieldOffset(8)> _
        Public Type As Integer
        <FieldOffset(12)> _
        Public Valid As Integer
        <FieldOffset(16)> _
        Public Time As Integer
        <FieldOffset(20)> _
        Public Remain As Integer
    End Class

    ''' <summary>
    ''' Managed copy of the verifier's output, handed back to callers of CheckKey through ByRef.
    ''' </summary>
    Public Structure Resultblock
        Dim Serial As Integer
        Dim Version As Integer
        Dim Type As Integer
        Dim Valid As Integer
        Dim Time As Integer
        Dim Remain As Integer
    End Structure

    ''' <summary>
    ''' Returns True when CheckFile accepts the assembly folder joined with the DLL name for this
    ''' process's bitness. Otherwise it returns False with sName set to that name, so a caller can
    ''' report which file is absent. sPath is always set to the folder.
    ''' </summary>
    Public Function CheckForLicenseDLLs(ByRef sPath As String, ByRef sName As String) As Boolean
        CheckForLicenseDLLs = False
        sPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        sName = ""

        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so the file tested is the
        ' one this process could load.
        If IntPtr.Size = 4 Then
            If CheckFile(sPath & Obfuscator.EString32(itemCheck32)) = True Then
                Return True
            Else
                sName = Obfuscator.EString32(itemCheck32)
            End If
        Else
            If CheckFile(sPath & Obfuscator.EString32(itemCheck64)) = True Then
                Return True
            Else
                sName = Obfuscator.EString32(itemCheck64)
            End If
        End If
    End Function

    Public Class DLLWrapper
        '---------------------------------------------------
        'check for solidworks version and startet appropriate dll
        '----------------------------------------------------
        Declare Function VerifyKey64GUI Lib "CaldarexPLMLicense64.dll" Alias "VerifyKey64GUI" (<MarshalAs(UnmanagedType.LPStruct)> st As MyVerifyKey, ByVal keyToCheck As String, ByVal registryToCheck As String, ByVal version As String, ByVal type As String, ByVal nagscreen As String) As Integer
        ''' <summary>
        ''' Both declarations take the same arguments, and the result object is passed by pointer so
        ''' the DLL can fill it. Declare without a charset marshals the strings as ANSI.
        ''' </summary>
        Declare Function VerifyKey32GUI Lib "CaldarexPLMLicense32.dll" Alias "VerifyKey32GUI" (<MarshalAs(UnmanagedType.LPStruct)> st As MyVerifyKey, keyToCheck As String, registryToCheck As String, version As String, type As String, nagscreen As String) As Integer
    End Class

    ''' <summary>
    ''' Returns the native status unchanged, and CheckLicense treats 0 as a valid license. The six
    ''' result fields are copied into sResult whatever the status is.
    ''' </summary>
    Public Function CheckKey(ByVal keyToCheck As String, registryToCheck As String, ByRef sResult As Resultblock, ByVal type As String, version As String, nagscreen As Boolean) As Integer
        Dim status As Integer
        Dim bNagScreen As String
        Dim sResources As New MyVerifyKey
        ' Fields the DLL leaves untouched read back as 0 in sResult.
        sResources.Remain = 0
        sResources.Serial = 0
        sResources.Time = 0
        sResources.Type = 0
        sResources.Valid = 0
        sResources.Version = 0


        ' The native side takes the flag as the text "TRUE" or "FALSE", not as a Boolean.
        If nagscreen = True Then bNagScreen = "TRUE" Else bNagScreen = "FALSE"

        If IntPtr.Size = 4 Then
            status = DLLWrapper.VerifyKey32GUI(sResources, keyToCheck, registryToCheck, version, type, bNagScreen)
        Else
            status = DLLWrapper.VerifyKey64GUI(sResources, keyToCheck, registryToCheck, version, type, bNagScreen)
        End If
        sResult.Remain = sResources.Remain
        sResult.Serial = sResources.Serial
        sResult.Time = sResources.Time
        sResult.Type = sResources.Type
        sResult.Valid = sResources.Valid
        sResult.Version = sResources.Version
        Return status
    End Function


    ''' <summary>
    ''' Reads every line and returns the first 32 characters of the last line that starts with the
    ''' itemAt string and is at least 32 characters long. With two such lines, the second one wins.
    ''' A file with no matching line, or any file error, yields an empty string.
    ''' </summary>
    Public Function ReadLicenseFile(ByVal LicenseFilePath As String) As String
        Dim FileReadLine As String
        ReadLicenseFile = ""
        On Error GoTo Err_File
        ' Uses the fixed file number 1, so it must not run while other code holds that number
        ' open.
        FileOpen(1, LicenseFilePath, OpenMode.Input)
        Do Until EOF(1)
            FileReadLine = LineInput(1)
            If (StrComp(Left(FileReadLine, 1), Obfuscator.EString32(itemAt)) <> 0 Or Len(FileReadLine) < 32) Then
            Else
                ReadLicenseFile = Left(FileReadLine, 32)
            End If
        Loop
        FileClose(1)
        Exit Function
Err_File:
        ReadLicenseFile = ""
    End Function

    ''' <summary>
    ''' Returns the value as a string, or an empty string when the key or value is absent or reading
    ''' fails. Failures go into ErrInfo as the exception message, or as the itemErrReg text when
    ''' nothing was read.
    ''' </summary>
    Public Function RegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim sSchlüssel As String = ""
        Dim UserRoot As RegistryKey = Nothing
        Dim subkey As RegistryKey

        UserRoot = Nothing

        ' Hive auslesen und zuweisen
        Select Case Hive
            Case RegistryHive.ClassesRoot
                UserRoot = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                UserRoot = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                UserRoot = Registry.CurrentUser
            Case RegistryHive.LocalMachine
                UserRoot = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                UserRoot = Registry.PerformanceData
            Case RegistryHive.Users
                UserRoot = Registry.Users
        End Select
        ' Key öffnen
        Try
            ' A Hive outside the six cases leaves UserRoot as Nothing, so this call throws and the
            ' Catch records the message.
            subkey = UserRoot.OpenSubKey(Key)

            ' Sicherstellen, dass der Key geöffnet wurde
            If Not subkey Is Nothing Then

                ' Registry-Wert auslesen
                sSchlüssel = subkey.GetValue(ValueName)

            End If
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            ' ErrInfo is only filled while it is still empty. A caller that passes in non-empty
            ' text keeps that text.
            If ErrInfo = "" And sSchlüssel = "" Then ErrInfo = Obfuscator.EString32(itemErrReg)
            ' A missing value comes back as Nothing; it is normalised here so callers can always
            ' compare with "".
            If sSchlüssel Is Nothing Then sSchlüssel = ""

        End Try

        Return sSchlüssel
    End Function

    ''' <summary>
    ''' Opens the key for writing and stores Value as a REG_SZ string; a missing key is not created
    ''' and nothing is written. The result is the same text left in ErrInfo: an exception message,
    ''' or otherwise the itemErrWriteReg string.
    ''' </summary>
    Public Function SetRegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, ByVal Value As String, Optional ByRef ErrInfo As String = "") As String
        Dim UserRoot As RegistryKey = Nothing
        Dim subkey As RegistryKey

        UserRoot = Nothing

        ' Hive auslesen und zuweisen
        Select Case Hive
            Case RegistryHive.ClassesRoot
                UserRoot = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                UserRoot = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                UserRoot = Registry.CurrentUser
            Case RegistryHive.LocalMachine
                UserRoot = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                UserRoot = Registry.PerformanceData
            Case RegistryHive.Users
                UserRoot = Registry.Users
        End Select
        ' Key öffnen
        Try
            ' Write access under LocalMachine can throw without elevated rights; the Catch turns
            ' that into ErrInfo.
            subkey = UserRoot.OpenSubKey(Key, True)

            ' Sicherstellen, dass der Key geöffnet wurde
            If Not subkey Is Nothing Then

                ' Registry-Wert schreiben
                subkey.SetValue(ValueName, Value, RegistryValueKind.String)

            End If
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            If ErrInfo = "" Then ErrInfo = Obfuscator.EString32(itemErrWriteReg)

        End Try

        Return ErrInfo
    End Function

    ''' <summary>
    ''' Succeeds only when both registry values exist and CheckKey returns 0. With showNag set, each
    ''' missing value shows its own message.
    ''' </summary>
    Public Function CheckLicense(ByVal regpath As String, ByRef showNag As Boolean, sType As String, sVersion As String) As Boolean
        Dim sRegKey As String = ""
        Dim ErrInfo As String = ""
        Dim KeyStuff As Resultblock

        ' ErrInfo is shared by both reads, so text from the first read stops the second from
        ' replacing it.
        sRegKey = RegValue(RegistryHive.LocalMachine, Globale_Funktionen_Variablen.MainRegpath, Obfuscator.EString32(itemRegKey), ErrInfo)

        If sRegKey = "" Then
            If showNag Then MsgBox(Msg(2447))
            Return False
        Else
            If sRegKey.Contains(Obfuscator.EString32(itemHyp)) Then
                ' Every occurrence of the itemHyp string is replaced with the itemNull string
                ' before the key goes to the verifier.
                sRegKey = Replace(sRegKey, Obfuscator.EString32(itemHyp), Obfuscator.EString32(itemNull))
            End If
        End If

        Dim sRegPath As String = RegValue(RegistryHive.LocalMachine, Globale_Funktionen_Variablen.MainRegpath, Obfuscator.EString32(itemRegKeyPath), ErrInfo)

        If sRegPath = "" Then
            If showNag Then MsgBox(Msg(2448))
            Return False
        Else
            ' The key path goes in as keyToCheck and the cleaned key as registryToCheck; KeyStuff
            ' is filled but only the status is used.
            If CheckKey(sRegPath, sRegKey, KeyStuff, sType, sVersion, showNag) = 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
End Module
