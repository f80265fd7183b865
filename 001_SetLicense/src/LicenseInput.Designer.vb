<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseInput
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenseInput))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSerial_1 = New System.Windows.Forms.TextBox()
        Me.txtLizenz = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSerial_2 = New System.Windows.Forms.TextBox()
        Me.txtSerial_3 = New System.Windows.Forms.TextBox()
        Me.txtSerial_4 = New System.Windows.Forms.TextBox()
        Me.txtSerial_5 = New System.Windows.Forms.TextBox()
        Me.txtSerial_6 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTyp = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(171, 155)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Solidworks Seriennummer:"
        '
        'txtSerial_1
        '
        Me.txtSerial_1.Location = New System.Drawing.Point(16, 30)
        Me.txtSerial_1.Name = "txtSerial_1"
        Me.txtSerial_1.ReadOnly = True
        Me.txtSerial_1.Size = New System.Drawing.Size(45, 20)
        Me.txtSerial_1.TabIndex = 2
        '
        'txtLizenz
        '
        Me.txtLizenz.Location = New System.Drawing.Point(16, 78)
        Me.txtLizenz.Name = "txtLizenz"
        Me.txtLizenz.Size = New System.Drawing.Size(300, 20)
        Me.txtLizenz.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Lizenz:"
        '
        'txtSerial_2
        '
        Me.txtSerial_2.Location = New System.Drawing.Point(67, 29)
        Me.txtSerial_2.Name = "txtSerial_2"
        Me.txtSerial_2.ReadOnly = True
        Me.txtSerial_2.Size = New System.Drawing.Size(45, 20)
        Me.txtSerial_2.TabIndex = 5
        '
        'txtSerial_3
        '
        Me.txtSerial_3.Location = New System.Drawing.Point(118, 30)
        Me.txtSerial_3.Name = "txtSerial_3"
        Me.txtSerial_3.ReadOnly = True
        Me.txtSerial_3.Size = New System.Drawing.Size(45, 20)
        Me.txtSerial_3.TabIndex = 6
        '
        'txtSerial_4
        '
        Me.txtSerial_4.Location = New System.Drawing.Point(169, 29)
        Me.txtSerial_4.Name = "txtSerial_4"
        Me.txtSerial_4.ReadOnly = True
        Me.txtSerial_4.Size = New System.Drawing.Size(45, 20)
        Me.txtSerial_4.TabIndex = 7
        '
        'txtSerial_5
        '
        Me.txtSerial_5.Location = New System.Drawing.Point(220, 29)
        Me.txtSerial_5.Name = "txtSerial_5"
        Me.txtSerial_5.ReadOnly = True
        Me.txtSerial_5.Size = New System.Drawing.Size(45, 20)
        Me.txtSerial_5.TabIndex = 8
        '
        'txtSerial_6
        '
        Me.txtSerial_6.Location = New System.Drawing.Point(271, 29)
        Me.txtSerial_6.Name = "txtSerial_6"
        Me.txtSerial_6.ReadOnly = True
        Me.txtSerial_6.Size = New System.Drawing.Size(45, 20)
        Me.txtSerial_6.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Lizenztyp:"
        '
        'txtTyp
        '
        Me.txtTyp.Location = New System.Drawing.Point(80, 114)
        Me.txtTyp.Name = "txtTyp"
        Me.txtTyp.ReadOnly = True
        Me.txtTyp.Size = New System.Drawing.Size(234, 20)
        Me.txtTyp.TabIndex = 11
        '
        'LicenseInput
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(329, 196)
        Me.Controls.Add(Me.txtTyp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSerial_6)
        Me.Controls.Add(Me.txtSerial_5)
        Me.Controls.Add(Me.txtSerial_4)
        Me.Controls.Add(Me.txtSerial_3)
        Me.Controls.Add(Me.txtSerial_2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLizenz)
        Me.Controls.Add(Me.txtSerial_1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lizenzierung"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSerial_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtLizenz As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSerial_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial_6 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTyp As System.Windows.Forms.TextBox

End Class
