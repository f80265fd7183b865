' Reads licence data from the registry or from a text file and checks it through a native library,
' picking the 32- or 64-bit export to match the running process. CheckLicense reads two string
' values under a LocalMachine key and hands them to CheckKey. CheckKey fills a MyVerifyKey by
' reference through the native call and copies its six fields into the caller's Resultblock. The
' registry helpers map a RegistryHive to its root key and report problems through a ByRef text
' argument instead of throwing.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module SecLib
   
    ''' <summary>
    ''' Both declarations share one signature and differ only in library and entry point, so
    ''' CheckKey can choose between them at run time.
    ''' </summary>
    Class DLLWrapper
        <DllImport("TorlalioLicense32.dll", EntryPoint:="VerifyKey32GUI")>
        Shared Function VerifyKey32GUI(<MarshalAs(UnmanagedType.LPStruct)> ByVal st As MyVerifyKey, ByVal keyToCheck As String, ByVal registryToCheck As String, ByVal version As String, ByVal type As String, ByVal nagscreen As String) As Integer
            'Function Declaration
        End Function
        <DllImport("TorlalioLicense64.dll", EntryPoint:="VerifyKey64GUI")>
        Shared Function VerifyKey64GUI(<MarshalAs(UnmanagedType.LPStruct)> ByVal st As MyVerifyKey, ByVal keyToCheck As String, ByVal registryToCheck As String, ByVal version As String, ByVal type As String, ByVal nagscreen As String) As Integer
            'Function Declaration
        End Function
    End Class
    ''' <summary>
    ''' Returns the native return code unchanged; CheckLicense counts only 0 as a pass. sResult is
    ''' overwritten field by field after the call.
    ''' </summary>
    Function CheckKey(ByVal keyToCheck As String, ByVal registryToCheck As String, ByRef sResult As Resultblock, ByVal type As String, ByVal version As String, ByVal nagscreen As Boolean) As Integer
        Dim mk As New MyVerifyKey
        'Initialisierungsarbeiten

        mk.Remain = 0
        mk.Serial = 0
        mk.Time = 0
        mk.Type = 0
        mk.Valid = 0
        mk.Version = 0

        Dim retcode As Integer
        Dim siNag As String
        ' The native side takes the nag flag as text, so True becomes "1" and False becomes "0".
        If nagscreen = True Then
            siNag = "1"
        Else
            siNag = "0"
        End If

        ' A 4-byte IntPtr means a 32-bit process, which can only load the 32-bit library; any
        ' other size uses the 64-bit one.
        If IntPtr.Size = 4 Then
            retcode = DLLWrapper.VerifyKey32GUI(mk, keyToCheck, registryToCheck, version, type, siNag)

        Else
            retcode = DLLWrapper.VerifyKey64GUI(mk, keyToCheck, registryToCheck, version, type, siNag)
        End If
        ' The results are read back from mk after the call, so sResult holds whatever the native
        ' function left in the structure.
        sResult.Remain = mk.Remain
        sResult.Serial = mk.Serial
        sResult.Time = mk.Time
        sResult.Type = mk.Type
        sResult.Valid = mk.Valid
        sResult.Version = mk.Version
        Return retcode
    End Function
    ''' <summary>
    ''' Skips lines that start with "#", and takes the first 32 characters of any line with at least
    ''' 32 characters; a later such line replaces an earlier one. It returns "" when no line
    ''' qualifies or any error occurs.
    ''' </summary>
    Function ReadLicenseFile(ByVal LicenseFilePath As String) As String
        Dim tmp, lic As String
        lic = ""
        On Error GoTo eh
        FileOpen(1, LicenseFilePath, OpenMode.Input)
        While Not EOF(1)
            tmp = LineInput(1)
            If StrComp(Left(tmp, 1), "#") <> 0 Then
                If Len(tmp) >= 32 Then
                    lic = Left(tmp, 32)
                End If
            End If
        End While
        FileClose(1)
        Return lic
eh:
        Return ""
    End Function
    ''' <summary>
    ''' Returns "" when the subkey or value is missing and then sets ErrInfo to a fixed message, so
    ''' an existing but empty value reads the same as a missing one.
    ''' </summary>
    Function RegValue(ByVal Hive As RegistryHive, ByVal Key As String, _
                           ByVal ValueName As String, _
                           Optional ByRef ErrInfo As String = "") As String
        Dim RvReturnValue As String = ""
        Dim HiveKey As RegistryKey = Nothing

        ' A hive outside these six leaves HiveKey as Nothing, so OpenSubKey fails inside the Try
        ' and ErrInfo receives the exception message.
        Select Case Hive
            Case RegistryHive.ClassesRoot : HiveKey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig : HiveKey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser : HiveKey = Registry.CurrentUser
            Case RegistryHive.LocalMachine : HiveKey = Registry.LocalMachine
            Case RegistryHive.PerformanceData : HiveKey = Registry.PerformanceData
            Case RegistryHive.Users : HiveKey = Registry.Users
        End Select

        Try
            Dim SubKey As RegistryKey = HiveKey.OpenSubKey(Key)
            If SubKey IsNot Nothing Then
                RvReturnValue = CStr(SubKey.GetValue(ValueName))
            End If

        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            ' Runs after both success and exception, and keeps any message the Catch already set.
            If ErrInfo = "" And RvReturnValue = "" Then
                ErrInfo = "No value found for requested registry key"
            End If
        End Try
        Return RvReturnValue
    End Function
    ''' <summary>
    ''' Returns ErrInfo as passed in when the subkey does not exist, since nothing is written and no
    ''' error is recorded.
    ''' </summary>
    Function SetRegValue(ByVal Hive As RegistryHive, ByVal Key As String, _
                         ByVal ValueName As String, ByVal Value As String, _
                         Optional ByRef ErrInfo As String = "") As String
        Dim HiveKey As RegistryKey = Nothing

        Select Case Hive
            Case RegistryHive.ClassesRoot : HiveKey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig : HiveKey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser : HiveKey = Registry.CurrentUser
            Case RegistryHive.LocalMachine : HiveKey = Registry.LocalMachine
            Case RegistryHive.PerformanceData : HiveKey = Registry.PerformanceData
            Case RegistryHive.Users : HiveKey = Registry.Users
        End Select

        Try
            ' The subkey is opened writable; it is never created, so the key must already exist.
            Dim SubKey As RegistryKey = HiveKey.OpenSubKey(Key, True)
            If SubKey IsNot Nothing Then
                SubKey.SetValue(ValueName, Value, RegistryValueKind.String)
            End If
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
        End Try

        Return ErrInfo
    End Function
    
    ''' <summary>
    ''' showNag controls both the message boxes here and the nag flag passed on to CheckKey. tmp
    ''' gathers registry error text but is not checked afterwards.
    ''' </summary>
    Function CheckLicense(ByVal regpath As String, ByRef showNag As Boolean, ByVal sType As String, ByVal sVersion As String) As Boolean
        Dim licStr As String = ""
        Dim sn, tmp As String
        Dim res As Resultblock

        sn = ""
        tmp = ""
        '**********************************************************************
        'Read Solidworks Seriennummer##########################################
        licStr = RegValue(RegistryHive.LocalMachine, regpath, "Solidworks", tmp)
        ' An empty first value stops the check before the key is read or the native library is
        ' loaded.
        If licStr = "" Then
            If showNag = True Then
                MsgBox("Die Solidworks Seriennummer konnte nicht gelesen werden.")
            End If
            Return False
        End If
        '**********************************************************************
        'Read KEY
        sn = RegValue(RegistryHive.LocalMachine, regpath, "Serial", tmp)
        If sn = "" Then
            If showNag = True Then
                MsgBox("Der Lizenzschlüssel konnte nicht gelesen werden.")
            End If
            Return False
        End If
        '**********************************************************************
        Dim rettest As Integer
        ' res gets the verification details, but only the return code decides the result.
        rettest = SecLib.CheckKey(sn, licStr, res, sType, sVersion, showNag)
        If rettest = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Six integers at fixed 4-byte offsets, so the native function can read and write each field
    ''' by position through the pointer it receives.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=16)> _
  Class MyVerifyKey
        <FieldOffset(0)> Public Serial As Integer
        <FieldOffset(4)> Public Version As Integer
        <FieldOffset(8)> Public Type As Integer
        <FieldOffset(12)> Public Valid As Integer
        <FieldOffset(16)> Public Time As Integer
        <FieldOffset(20)> Public Remain As Integer
    End Class
    ''' <summary>
    ''' Plain managed copy of the same six fields, returned to callers of CheckKey.
    ''' </summary>
    Structure Resultblock
        Public Serial As Integer
        Public Version As Integer
        Public Type As Integer
        Public Valid As Integer
        Public Time As Integer
        Public Remain As Integer
    End Structure

End Module
