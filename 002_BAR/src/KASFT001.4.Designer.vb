Partial Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents SD_FIRMA_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GW_FIRMA_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PR_FIRMA_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KUERZEL_WE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_LI As System.Windows.Forms.Panel
    Friend WithEvents Panel_RE As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_PANRELI As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_BAUAKTE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents LB_BAUAKTE As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_BAUAKTE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
End Class
