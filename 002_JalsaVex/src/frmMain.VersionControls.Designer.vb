Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSolidworksVers2 As Button
    Friend WithEvents grpSolidworksVers2 As GroupBox
    Friend WithEvents rbtVer2English As RadioButton
    Friend WithEvents rbtVer2German As RadioButton
    Friend WithEvents grpSolidworksVers3 As GroupBox
    Friend WithEvents rbtVer3English As RadioButton
    Friend WithEvents rbtVer3German As RadioButton
    Friend WithEvents btnSolidworksVers3 As Button
    Friend WithEvents rbtMaxxDB As RadioButton
    Friend WithEvents rbtPDM As RadioButton
    Friend WithEvents rbtOhneDB As RadioButton
    Friend WithEvents grpDatabases As GroupBox
    Friend WithEvents grpSolidworksVers1 As GroupBox
    Friend WithEvents rbtVer1English As RadioButton
    Friend WithEvents rbtVer1German As RadioButton
    Friend WithEvents btnSolidworksVers1 As Button
    Friend WithEvents grpSolidworksVers4 As GroupBox
    Friend WithEvents rbtVer4English As RadioButton
    Friend WithEvents rbtVer4German As RadioButton
    Friend WithEvents btnSolidworksVers4 As Button
    Friend WithEvents picVer3German As PictureBox
    Friend WithEvents picVer3English As PictureBox
    Friend WithEvents picVer4German As PictureBox
    Friend WithEvents picVer4English As PictureBox
    Friend WithEvents picVer2English As PictureBox
    Friend WithEvents picVer2German As PictureBox
    Friend WithEvents picVer1English As PictureBox
    Friend WithEvents picVer1German As PictureBox
    Friend WithEvents DateiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProfilUmbenennenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProfilZurückbenennenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProfilExportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProfilImportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProfileLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As ToolStripMenuItem
End Class
