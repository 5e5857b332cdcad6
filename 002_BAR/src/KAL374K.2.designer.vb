Partial Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ibs_Label1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KA11 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_BIS As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_VON As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents POS_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents POS_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
