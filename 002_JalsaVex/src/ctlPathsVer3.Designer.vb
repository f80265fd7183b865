<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPathsVer3
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPathToolboxPDM = New System.Windows.Forms.Button()
        Me.btnPathToolboxOhneDB = New System.Windows.Forms.Button()
        Me.lblPathSolidworks = New System.Windows.Forms.Label()
        Me.btnPathSolidworks = New System.Windows.Forms.Button()
        Me.txtPathToolboxPDM = New System.Windows.Forms.TextBox()
        Me.txtPathToolboxOhneDB = New System.Windows.Forms.TextBox()
        Me.lblPathToolboxPDM = New System.Windows.Forms.Label()
        Me.txtPathSolidworks = New System.Windows.Forms.TextBox()
        Me.lblPathToolboxOhneDB = New System.Windows.Forms.Label()
        Me.grpSolidworks = New System.Windows.Forms.GroupBox()
        Me.chkRegNotDelete = New System.Windows.Forms.CheckBox()
        Me.btnPathComposer = New System.Windows.Forms.Button()
        Me.chkPathRegfile = New System.Windows.Forms.CheckBox()
        Me.lblPathComposer = New System.Windows.Forms.Label()
        Me.btnPathRegfile = New System.Windows.Forms.Button()
        Me.txtPathComposer = New System.Windows.Forms.TextBox()
        Me.txtPathRegfile = New System.Windows.Forms.TextBox()
        Me.lblPathRegfile = New System.Windows.Forms.Label()
        Me.grpSolidworks.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPathToolboxPDM
        '
        Me.btnPathToolboxPDM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathToolboxPDM.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-584263981 Xor -584264085), 8.25!)
        Me.btnPathToolboxPDM.Location = New System.Drawing.Point(601, 135)
        Me.btnPathToolboxPDM.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-2139938901 << 3 Xor 60299482)
        Me.btnPathToolboxPDM.Size = New System.Drawing.Size(25, 20)
        Me.btnPathToolboxPDM.TabIndex = 5
        Me.btnPathToolboxPDM.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1857711290 Xor -1857711870)
        Me.btnPathToolboxPDM.UseVisualStyleBackColor = True
        '
        'btnPathToolboxOhneDB
        '
        Me.btnPathToolboxOhneDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathToolboxOhneDB.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-149780436 Xor -149780332), 8.25!)
        Me.btnPathToolboxOhneDB.Location = New System.Drawing.Point(601, 90)
        Me.btnPathToolboxOhneDB.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-2139938901 << 3 Xor 60299278)
        Me.btnPathToolboxOhneDB.Size = New System.Drawing.Size(25, 20)
        Me.btnPathToolboxOhneDB.TabIndex = 3
        Me.btnPathToolboxOhneDB.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1817656976 >> 5 Xor 56802224)
        Me.btnPathToolboxOhneDB.UseVisualStyleBackColor = True
        '
        'lblPathSolidworks
        '
        Me.lblPathSolidworks.AutoSize = True
        Me.lblPathSolidworks.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1856015283 Xor 1856015115), 8.25!)
        Me.lblPathSolidworks.Location = New System.Drawing.Point(11, 29)
        Me.lblPathSolidworks.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1347775387 Xor -1347792999)
        Me.lblPathSolidworks.Size = New System.Drawing.Size(203, 13)
        Me.lblPathSolidworks.TabIndex = 7
        Me.lblPathSolidworks.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-1951559081 + 796740451) Xor -1154863076)
        '
        'btnPathSolidworks
        '
        Me.btnPathSolidworks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathSolidworks.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(2096985753 Xor 2096985633), 8.25!)
        Me.btnPathSolidworks.Location = New System.Drawing.Point(601, 45)
        Me.btnPathSolidworks.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1696916589 Xor -1696858565)
        Me.btnPathSolidworks.Size = New System.Drawing.Size(25, 20)
        Me.btnPathSolidworks.TabIndex = 1
        Me.btnPathSolidworks.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1696916589 Xor -1696917033)
        Me.btnPathSolidworks.UseVisualStyleBackColor = True
        '
        'txtPathToolboxPDM
        '
        Me.txtPathToolboxPDM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathToolboxPDM.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1020156942 Xor 1020157110), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathToolboxPDM.Location = New System.Drawing.Point(10, 135)
        Me.txtPathToolboxPDM.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1642601126 Xor -1642645218)
        Me.txtPathToolboxPDM.Size = New System.Drawing.Size(586, 20)
        Me.txtPathToolboxPDM.TabIndex = 4
        '
        'txtPathToolboxOhneDB
        '
        Me.txtPathToolboxOhneDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathToolboxOhneDB.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1680695997 Xor -1680695813), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathToolboxOhneDB.Location = New System.Drawing.Point(10, 90)
        Me.txtPathToolboxOhneDB.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(67625148 Xor 67583190)
        Me.txtPathToolboxOhneDB.Size = New System.Drawing.Size(586, 20)
        Me.txtPathToolboxOhneDB.TabIndex = 2
        '
        'lblPathToolboxPDM
        '
        Me.lblPathToolboxPDM.AutoSize = True
        Me.lblPathToolboxPDM.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(786733444 Xor 786733372), 8.25!)
        Me.lblPathToolboxPDM.Location = New System.Drawing.Point(11, 119)
        Me.lblPathToolboxPDM.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-426863119 Xor -426872001)
        Me.lblPathToolboxPDM.Size = New System.Drawing.Size(504, 13)
        Me.lblPathToolboxPDM.TabIndex = 16
        Me.lblPathToolboxPDM.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(67625148 Xor 67571016)
        '
        'txtPathSolidworks
        '
        Me.txtPathSolidworks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathSolidworks.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((8763042 - -1544019606) Xor 1552782720), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathSolidworks.Location = New System.Drawing.Point(10, 45)
        Me.txtPathSolidworks.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(Not 325681641 Xor -325671488)
        Me.txtPathSolidworks.Size = New System.Drawing.Size(586, 20)
        Me.txtPathSolidworks.TabIndex = 0
        '
        'lblPathToolboxOhneDB
        '
        Me.lblPathToolboxOhneDB.AutoSize = True
        Me.lblPathToolboxOhneDB.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-592105708 + 615877417) Xor 23771781), 8.25!)
        Me.lblPathToolboxOhneDB.Location = New System.Drawing.Point(11, 74)
        Me.lblPathToolboxOhneDB.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(Not 325681641 Xor -325672320)
        Me.lblPathToolboxOhneDB.Size = New System.Drawing.Size(469, 13)
        Me.lblPathToolboxOhneDB.TabIndex = 16
        Me.lblPathToolboxOhneDB.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1722298675 Xor 1722343297)
        '
        'grpSolidworks
        '
        Me.grpSolidworks.Controls.Add(Me.chkRegNotDelete)
        Me.grpSolidworks.Controls.Add(Me.btnPathComposer)
        Me.grpSolidworks.Controls.Add(Me.chkPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.lblPathComposer)
        Me.grpSolidworks.Controls.Add(Me.btnPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.txtPathComposer)
        Me.grpSolidworks.Controls.Add(Me.txtPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.lblPathRegfile)
        Me.grpSolidworks.Controls.Add(Me.btnPathToolboxPDM)
        Me.grpSolidworks.Controls.Add(Me.btnPathToolboxOhneDB)
        Me.grpSolidworks.Controls.Add(Me.lblPathSolidworks)
        Me.grpSolidworks.Controls.Add(Me.btnPathSolidworks)
        Me.grpSolidworks.Controls.Add(Me.txtPathToolboxPDM)
        Me.grpSolidworks.Controls.Add(Me.txtPathToolboxOhneDB)
        Me.grpSolidworks.Controls.Add(Me.lblPathToolboxPDM)
        Me.grpSolidworks.Controls.Add(Me.txtPathSolidworks)
        Me.grpSolidworks.Controls.Add(Me.lblPathToolboxOhneDB)
        Me.grpSolidworks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSolidworks.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1436286980 Xor -1436287164), 9.0!)
        Me.grpSolidworks.Location = New System.Drawing.Point(0, 0)
        Me.grpSolidworks.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-1951559081 + 796740451) Xor -1154859344)
        Me.grpSolidworks.Size = New System.Drawing.Size(636, 257)
        Me.grpSolidworks.TabIndex = 1
        Me.grpSolidworks.TabStop = False
        Me.grpSolidworks.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-1316671968 << 1) Xor 1661645604)
        '
        'chkRegNotDelete
        '
        Me.chkRegNotDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRegNotDelete.AutoSize = True
        Me.chkRegNotDelete.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1309074091 Xor -1309073939), 8.25!)
        Me.chkRegNotDelete.Location = New System.Drawing.Point(537, 183)
        Me.chkRegNotDelete.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1463512200 Xor 1463529874)
        Me.chkRegNotDelete.Size = New System.Drawing.Size(89, 17)
        Me.chkRegNotDelete.TabIndex = 9
        Me.chkRegNotDelete.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(895028746 Xor 895085940)
        Me.chkRegNotDelete.UseVisualStyleBackColor = True
        '
        'btnPathComposer
        '
        Me.btnPathComposer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathComposer.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-1211264175 - -1566275075) Xor 355011052), 8.25!)
        Me.btnPathComposer.Location = New System.Drawing.Point(601, 225)
        Me.btnPathComposer.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-345230746 Xor -345189894)
        Me.btnPathComposer.Size = New System.Drawing.Size(25, 20)
        Me.btnPathComposer.TabIndex = 11
        Me.btnPathComposer.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((876899507 + -1741285160) Xor -864385073)
        Me.btnPathComposer.UseVisualStyleBackColor = True
        '
        'chkPathRegfile
        '
        Me.chkPathRegfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPathRegfile.AutoSize = True
        Me.chkPathRegfile.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-228245907 >> 2 Xor -57061597), 8.25!)
        Me.chkPathRegfile.Location = New System.Drawing.Point(537, 164)
        Me.chkPathRegfile.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(837346415 Xor 837302413)
        Me.chkPathRegfile.Size = New System.Drawing.Size(49, 17)
        Me.chkPathRegfile.TabIndex = 8
        Me.chkPathRegfile.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(895028746 Xor 895085092)
        Me.chkPathRegfile.UseVisualStyleBackColor = True
        '
        'lblPathComposer
        '
        Me.lblPathComposer.AutoSize = True
        Me.lblPathComposer.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-368418895 Xor -368419063), 8.25!)
        Me.lblPathComposer.Location = New System.Drawing.Point(11, 209)
        Me.lblPathComposer.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1463512200 Xor 1463521078)
        Me.lblPathComposer.Size = New System.Drawing.Size(209, 13)
        Me.lblPathComposer.TabIndex = 36
        Me.lblPathComposer.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1856015283 Xor 1856006227)
        '
        'btnPathRegfile
        '
        Me.btnPathRegfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPathRegfile.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1552713168 >> 1 Xor 776356432), 8.25!)
        Me.btnPathRegfile.Location = New System.Drawing.Point(490, 180)
        Me.btnPathRegfile.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-33224306 Xor 968532206 Xor -943764132)
        Me.btnPathRegfile.Size = New System.Drawing.Size(25, 20)
        Me.btnPathRegfile.TabIndex = 7
        Me.btnPathRegfile.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-69551867 - 425131883) Xor -494683170)
        Me.btnPathRegfile.UseVisualStyleBackColor = True
        '
        'txtPathComposer
        '
        Me.txtPathComposer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathComposer.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1937372233 << 6 Xor -562228488), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathComposer.Location = New System.Drawing.Point(10, 225)
        Me.txtPathComposer.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((278869935 + 1545000154) Xor 1823920299)
        Me.txtPathComposer.Size = New System.Drawing.Size(586, 20)
        Me.txtPathComposer.TabIndex = 10
        '
        'txtPathRegfile
        '
        Me.txtPathRegfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathRegfile.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-426863119 Xor -426863287), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathRegfile.Location = New System.Drawing.Point(10, 180)
        Me.txtPathRegfile.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(360711988 Xor 360766454)
        Me.txtPathRegfile.Size = New System.Drawing.Size(474, 20)
        Me.txtPathRegfile.TabIndex = 6
        '
        'lblPathRegfile
        '
        Me.lblPathRegfile.AutoSize = True
        Me.lblPathRegfile.Font = New System.Drawing.Font(SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-875917693 Xor -875917765), 8.25!)
        Me.lblPathRegfile.Location = New System.Drawing.Point(11, 164)
        Me.lblPathRegfile.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(-1816968223 Xor -926622205 Xor 1534556606)
        Me.lblPathRegfile.Size = New System.Drawing.Size(504, 13)
        Me.lblPathRegfile.TabIndex = 26
        Me.lblPathRegfile.Text = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB((-656143510 >> 1) Xor -328015415)
        '
        'ctlPathsVer3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSolidworks)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Name = SG9KiyIbtdgGDf12qr.z2jc63fLkugS1X8Q9N.tE1kD1vbB(1064243834 Xor 1064304064)
        Me.Size = New System.Drawing.Size(636, 257)
        Me.grpSolidworks.ResumeLayout(False)
        Me.grpSolidworks.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents txtPathToolboxPDM As System.Windows.Forms.TextBox
    Public WithEvents txtPathToolboxOhneDB As System.Windows.Forms.TextBox
    Public WithEvents txtPathSolidworks As System.Windows.Forms.TextBox
    Public WithEvents btnPathRegfile As System.Windows.Forms.Button
    Public WithEvents txtPathRegfile As System.Windows.Forms.TextBox
    Public WithEvents lblPathRegfile As System.Windows.Forms.Label
    Public WithEvents btnPathComposer As System.Windows.Forms.Button
    Public WithEvents lblPathComposer As System.Windows.Forms.Label
    Public WithEvents txtPathComposer As System.Windows.Forms.TextBox
    Public WithEvents btnPathToolboxPDM As System.Windows.Forms.Button
    Public WithEvents btnPathToolboxOhneDB As System.Windows.Forms.Button
    Public WithEvents lblPathSolidworks As System.Windows.Forms.Label
    Public WithEvents btnPathSolidworks As System.Windows.Forms.Button
    Public WithEvents lblPathToolboxPDM As System.Windows.Forms.Label
    Public WithEvents lblPathToolboxOhneDB As System.Windows.Forms.Label
    Public WithEvents grpSolidworks As System.Windows.Forms.GroupBox
    Public WithEvents chkPathRegfile As System.Windows.Forms.CheckBox
    Public WithEvents chkRegNotDelete As System.Windows.Forms.CheckBox

End Class
