''' <summary>
''' A dialog that shows and saves a license key for the application named on the command line,
''' checking it against a 29-character serial. The constructor reads name, registry path, type and
''' version from the arguments. It then loads the serial and the stored key from the registry and
''' shows the key's status. The OK handler acts only if the key text was edited. It takes the serial
''' from the six fields if they were unlocked, writes it back, and stores the key only when
''' SecLib.CheckKey returns 0. The fields sSerial and sLicenseAtStart carry state from the
''' constructor to the OK handler.
''' </summary>
Public Class LicenseInput
    ''' <summary>
    ''' These four defaults hold only until the constructor replaces them with non-empty
    ''' command-line arguments.
    ''' </summary>
    Public MainRegpath As String = "Software\Torlalio\SP_Start_Tool"
    Public APPNAME As String = "SP_Start_Tool"
    Public VERSION As String = "2015"
    Public TYPE As String = "1024"
    Dim sLicense As String = ""
    ''' <summary>
    ''' The key as loaded at startup; the OK handler compares the text box against it to detect an
    ''' edit.
    ''' </summary>
    Dim sLicenseAtStart As String = ""
    ''' <summary>
    ''' Set by the constructor and reused by the OK handler when the serial fields stay read-only,
    ''' so that path validates against the serial found at startup.
    ''' </summary>
    Dim sSerial As String = ""

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim sResponse As String = ""
        Dim iResult As Integer

        Dim ret As SecLib.Resultblock

        ' An unchanged key skips all saving and the dialog just closes; DialogResult is not set on
        ' this path.
        If String.Compare(sLicenseAtStart, txtLizenz.Text) <> 0 Then

            ' seriennummer einlesen
            If txtSerial_1.ReadOnly = False Then
                ' All six groups must be exactly four characters. Otherwise sSerial keeps the
                ' constructor's value, and the length-29 test below decides whether the check
                ' still runs.
                If txtSerial_1.TextLength = 4 And txtSerial_2.TextLength = 4 And txtSerial_3.TextLength = 4 And txtSerial_4.TextLength = 4 And txtSerial_5.TextLength = 4 And txtSerial_6.TextLength = 4 Then
                    sSerial = txtSerial_1.Text & " " & txtSerial_2.Text & " " & txtSerial_3.Text & " " & txtSerial_4.Text & " " & txtSerial_5.Text & " " & txtSerial_6.Text
                    SecLib.SetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, MainRegpath, "Solidworks", sSerial, sResponse)
                    If sResponse.Length > 0 Then
                        MessageBox.Show(sResponse)
                        ' Clearing the serial after a failed registry write makes the check below
                        ' skip, so no key is saved.
                        sSerial = ""
                    End If
                Else
                    MessageBox.Show("Bitte prüfen Sie die eingegebene Solidworks Seriennummer.")
                End If
            End If

            ' check input
            If Not sSerial = Nothing AndAlso (txtLizenz.TextLength > 0) And sSerial.Length = 29 Then
                sLicense = txtLizenz.Text
                sLicense = sLicense.Trim
                iResult = SecLib.CheckKey(sLicense, sSerial, ret, TYPE, VERSION, True)
                ' Save if valid
                If iResult = 0 Then
                    SecLib.SetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, MainRegpath, "Serial", sLicense, sResponse)
                    ' An empty sResponse from SetRegValue means the write succeeded.
                    If sResponse.Length > 0 Then MessageBox.Show(sResponse) Else MessageBox.Show("Der Lizenzschlüssel ist gültig und wurde erfolgreich gespeichert.")
                End If
            End If

        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()
        Me.New(Environment.GetCommandLineArgs())
    End Sub

    ''' <summary>
    ''' params as Environment.GetCommandLineArgs gives them: the program path, then the arguments.
    ''' </summary>
    Public Sub New(ByVal params As String())
        Dim sResponse As String = ""
        Dim argc As Integer
        Dim iResult As Integer
        Dim bWriteSerial As Boolean = False
        Dim bSimpleLicense As Boolean = False
        Dim ret As SecLib.Resultblock

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Read APPNAME from current parameters
        ' The main program sends the four fields as one text joined by ",SWSMW,".
        Dim joined As String = String.Join(" ", params, 1, params.Length - 1)
        ' Example: args "App,SWSMW,Path" and "x,SWSMW,1024,SWSMW,2015" join with a space. Split
        ' after params(0), they give program, App, "Path x", 1024, 2015.
        If joined.Contains(",SWSMW,") Then params = (params(0) & ",SWSMW," & joined).Split({",SWSMW,"}, StringSplitOptions.None)
        argc = params.GetLength(0)
        ' Without at least the name argument the program shows usage and terminates with End.
        If argc < 2 Then
            MsgBox("Ungültige oder fehlende Parameter: <NAME> <REGPATH> <TYPE> <VERSION>")
            Application.Exit()
            End
        End If

        ' Length is used as a Boolean, so an empty argument keeps the default.
        If argc > 1 AndAlso params(1) IsNot Nothing AndAlso params(1).Length Then APPNAME = params(1)
        If argc > 2 AndAlso params(2) IsNot Nothing AndAlso params(2).Length Then Me.MainRegpath = params(2)
        If argc > 3 AndAlso params(3) IsNot Nothing AndAlso params(3).Length Then Me.TYPE = params(3)
        If argc > 4 AndAlso params(4) IsNot Nothing AndAlso params(4).Length Then Me.VERSION = params(4)

        Me.Text = APPNAME

        ' check solo version
        sSerial = SecLib.RegValue(Microsoft.Win32.RegistryHive.LocalMachine, MainRegpath, "Solidworks", sResponse)
        ' A missing or short serial under MainRegpath triggers a fallback read from the
        ' installation's own registry key.
        If Not sSerial = "" Then
            If sSerial.Length < 29 Then
                bWriteSerial = True
            End If
        Else
            bWriteSerial = True
        End If

        If bWriteSerial = True Then
            ' try to read serialnumber from reg
            sSerial = SecLib.RegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\Solidworks\Licenses\Serial Numbers", "Solidworks", sResponse)
            ' With no usable serial (none or too short) the user is told and may type one.
            If sSerial.Length < 29 Then
                MessageBox.Show("Die Solidworks Seriennummer konnte nicht gelesen werden. Bitte prüfen Sie Ihre Solidworks Installation.")
                ' Unlocking the fields is what lets the OK handler read and save a typed serial.
                txtSerial_1.ReadOnly = False
                txtSerial_2.ReadOnly = False
                txtSerial_3.ReadOnly = False
                txtSerial_4.ReadOnly = False
                txtSerial_5.ReadOnly = False
                txtSerial_6.ReadOnly = False
            Else
                ' write reg value
                SecLib.SetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, MainRegpath, "Solidworks", sSerial, sResponse)
            End If
            ' Both branches set this flag, so the display block below always runs.
            bSimpleLicense = True

        Else
            bSimpleLicense = True
        End If

        'write to textbox
        If bSimpleLicense = True Then
            ' The serial is six 4-character groups joined by single spaces, 6 × 4 + 5 = 29
            ' characters, so the groups start at offsets 0, 5, 10, 15, 20 and 25.
            ' A shorter serial leaves the unlocked fields empty for the user to type.
            If sSerial.Length >= 29 Then
                txtSerial_1.Text = sSerial.Substring(0, 4)
                txtSerial_2.Text = sSerial.Substring(5, 4)
                txtSerial_3.Text = sSerial.Substring(10, 4)
                txtSerial_4.Text = sSerial.Substring(15, 4)
                txtSerial_5.Text = sSerial.Substring(20, 4)
                txtSerial_6.Text = sSerial.Substring(25, 4)
            End If

            ' read license key
            sLicense = SecLib.RegValue(Microsoft.Win32.RegistryHive.LocalMachine, MainRegpath, "Serial", sResponse)
            ' sLicenseAtStart is only set when a stored key exists; otherwise it stays empty and
            ' any typed key counts as an edit.
            If Not sLicense = Nothing Then
                txtLizenz.Text = sLicense
                sLicenseAtStart = sLicense
            End If

            ' check input
            If Not sSerial = Nothing And Not sLicense = Nothing AndAlso (sLicense.Length > 0) And sSerial.Length = 29 Then
                ' CheckKey must return 0 for a key to be shown as valid. If the test above fails,
                ' txtTyp is left untouched.
                iResult = SecLib.CheckKey(sLicense, sSerial, ret, TYPE, VERSION, False)

                If iResult = 0 Then
                    If ret.Time > 0 Then
                        If ret.Remain > 0 Then
                            ' Remain is divided by 86400 seconds per day. For example, 129600 is
                            ' shown as 1.5 days.
                            txtTyp.Text = "Demo - " + CStr(Math.Round(ret.Remain / 86400, 1)) + " Tage verbleibend."
                        Else
                            txtTyp.Text = "Demo - Abgelaufen"
                        End If
                    Else
                        txtTyp.Text = "Vollversion"
                    End If
                Else
                    txtTyp.Text = "UNGÜLTIG"
                End If
            End If

        End If

    End Sub

End Class
