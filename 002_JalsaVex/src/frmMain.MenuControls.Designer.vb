Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionshinweisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cboMaxxDB As ComboBox
    Friend WithEvents DebugmodusToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SOLIDWORKSBeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OptionenExportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OptionenImportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnsState As StatusStrip
    Friend WithEvents StripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents AutomatischAufUpdatesPrüfenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cboRegVer2 As ComboBox
    Friend WithEvents cboRegVer3 As ComboBox
    Friend WithEvents cboRegVer1 As ComboBox
    Friend WithEvents cboRegVer4 As ComboBox
    Friend WithEvents ReleasenotesÖffnenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExplorerNeuStartenToolStripMenuItem As ToolStripMenuItem
    Private WithEvents mnsMainmenue As MenuStrip
    Friend WithEvents AufUpdatePrüfenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents grpAddins As GroupBox
    Friend WithEvents DiensteStripMenuItem As ToolStripMenuItem
    Friend WithEvents FLP_Programme As FlowLayoutPanel
    Friend WithEvents AnsichtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZusatzanwendungenToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents FLP_SOLIDWORKS As FlowLayoutPanel
    Friend WithEvents FLP_Datenbanken As FlowLayoutPanel
    Friend WithEvents FLP_Zusatzanwendungen As FlowLayoutPanel
    Friend WithEvents FLP_Zusatzanwendungen_Controls As FlowLayoutPanel
    Friend WithEvents EinstellungenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StartToolBeiSOLIDWORKSStartOffenLassenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LizenzinformationenAdminToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZuletztGeöffneteDokumeneBeibehaltenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents MausLinksToolStripMenuItem As ToolStripMenuItem
End Class
