''' <summary>
''' A dialog that either adds a registry profile or changes one, depending on the global Funktion
''' value it finds when it loads. On load, Funktion becomes the save button caption, and the
''' starting name is kept in ProfilNameCache. Choosing a version enables the path and option
''' controls. If a path is already set, the profile file must contain the take-ownership path for
''' that bitness, or the path is cleared. Save validates three fields, then either adds a row to the
''' profile grid or renames matching assignments and fills the global rowdata.
''' </summary>
Public Class frmSWXRegProfilesAdd

    Private Sub B_CANCEL_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Funktion is overwritten with the Cancel text, and the form closes without touching
        ' either grid or rowdata.
        Funktion = Msg("Cancel")
        Me.Close()
    End Sub

    Private Sub frmSWXRegProfilesAdd_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub B_Select_Pfad_Regprofil_Click(sender As Object, e As EventArgs) Handles btnPathRegprofil.Click

        ' The current version text is passed along with the text box that will receive the chosen
        ' path.
        SelectSWXProfile(cboSolidworksVersion.Text, txtPathRegprofil)

    End Sub

    Private Sub CB_SWXVersion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSolidworksVersion.SelectedIndexChanged

        ' An empty version resets and disables every dependent control, so no path or option is
        ' left over from an earlier choice.
        If cboSolidworksVersion.Text = Nothing Then
            txtPathRegprofil.Enabled = False
            btnPathRegprofil.Enabled = False
            txtPathRegprofil.Text = Nothing
            chkDeleteProfile.Enabled = False
            chkRegToolbox.Enabled = False
            chkDeleteProfile.Checked = False
            chkRegToolbox.Checked = False
            Exit Sub
        End If

        ' A version text containing "32" takes the 32-bit branch; any other, also one that names
        ' no bitness (SWXSettings.Version, ComposerVersion), the 64-bit one.
        If Not cboSolidworksVersion.Text.Contains("32") Then
            txtPathRegprofil.Enabled = True
            btnPathRegprofil.Enabled = True
            chkDeleteProfile.Enabled = True
            chkRegToolbox.Enabled = True
            ' The path is checked only when one is already set. Environment variables are expanded
            ' before reading, and both sides are lowercased, so letter case is ignored. Any read
            ' error is swallowed and the path is kept.
            If txtPathRegprofil.Text <> Nothing Then
                Try
                    If CheckFile(txtPathRegprofil.Text) = True Then
                        If Not IO.File.ReadAllText(ChangeEnvVar(txtPathRegprofil.Text)).ToLower.Contains("x64\takeownership".ToLower) Then
                            MsgBox(Msg("SWXProfileInvalid64") & " " & cboSolidworksVersion.Text, MsgBoxStyle.OkOnly)
                            txtPathRegprofil.Text = Nothing
                        End If
                    End If
                Catch ex As Exception
                    'exit without changes to the selected profile take ownership path
                End Try
            End If
        ElseIf cboSolidworksVersion.Text.Contains("32") Then
            txtPathRegprofil.Enabled = True
            btnPathRegprofil.Enabled = True
            chkDeleteProfile.Enabled = True
            ' The toolbox option is unchecked as well as disabled, so a stale True is never saved
            ' for a 32-bit version.
            chkRegToolbox.Enabled = False
            chkRegToolbox.Checked = False
            If txtPathRegprofil.Text <> Nothing Then
                Try
                    If CheckFile(txtPathRegprofil.Text) = True Then
                        If Not IO.File.ReadAllText(ChangeEnvVar(txtPathRegprofil.Text)).ToLower.Contains("SysWOW64\TakeOwnership".ToLower) Then
                            MsgBox(Msg("SWXProfileInvalid32") & " " & cboSolidworksVersion.Text, MsgBoxStyle.OkOnly)
                            txtPathRegprofil.Text = Nothing
                        End If
                    End If
                Catch ex As Exception
                    'exit without changes to the selected profile take ownership path
                End Try
            End If
        End If

    End Sub

    Private Sub SWX_Regprofil_Hinzufuegen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnSave.Text = Funktion
        ' Change mode later uses this cached name to find the assignment rows that still carry the
        ' old profile name.
        ProfilNameCache = txtName.Text

        If cboSolidworksVersion.Text = Nothing Then
            chkDeleteProfile.Enabled = False
            chkRegToolbox.Enabled = False
            chkDeleteProfile.Checked = False
            chkRegToolbox.Checked = False
        End If
    End Sub

    Private Sub B_SAVE_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' AndAlso stops at the first field that fails, so nothing below runs until all three pass.
        If CheckField(txtName, lblName) AndAlso CheckField(cboSolidworksVersion, lblSolidworksVersion) AndAlso CheckField(txtPathRegprofil, lblPathRegprofil) Then

            If Funktion = Msg("ButtonAdd") Then

                ' Bounds 0 to 5 give six cells. The two checkbox states are stored as the strings
                ' "True" and "False".
                Dim rowdata(5) As String

                rowdata(0) = ""
                rowdata(1) = txtName.Text
                rowdata(2) = cboSolidworksVersion.Text
                rowdata(3) = txtPathRegprofil.Text
                rowdata(4) = chkDeleteProfile.Checked
                rowdata(5) = chkRegToolbox.Checked

                Opt_SWX_Regprofile.dgvRegprofile.Rows.Add(rowdata)

            ElseIf Funktion = Msg("ButtonChange") Then

                ' Every assignment whose third cell equals the old name is renamed, so the
                ' assignments follow the profile's new name.
                For i As Integer = 0 To Opt_Profilzuordnung.dgvProfilzuordnung.Rows.Count - 1
                    If ProfilNameCache = Opt_Profilzuordnung.dgvProfilzuordnung.Rows(i).Cells(2).Value.ToString Then

                        Opt_Profilzuordnung.dgvProfilzuordnung.Rows(i).Cells(2).Value = txtName.Text

                    End If
                Next

                ' The global rowdata, which the page writes back into the edited row.
                ReDim rowdata(5)
                rowdata(0) = ""
                rowdata(1) = txtName.Text
                rowdata(2) = cboSolidworksVersion.Text
                rowdata(3) = txtPathRegprofil.Text
                rowdata(4) = chkDeleteProfile.Checked
                rowdata(5) = chkRegToolbox.Checked

            End If

            ' The form closes only after validation passes; otherwise it stays open for
            ' correction.
            Me.Close()
        End If

    End Sub

End Class
