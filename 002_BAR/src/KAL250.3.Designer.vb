Partial Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_LT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents RTB As System.Windows.Forms.RichTextBox
    Friend WithEvents IND_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IND_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_KT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents PART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_VB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NEUE_SEITE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_JSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DD_ART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents SB_NRBIS As System.Windows.Forms.NumericUpDown
    Friend WithEvents SB_NRVON As System.Windows.Forms.NumericUpDown
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_PLANER As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_BAUHERR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ENDE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ANFANG As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_EPAUF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EP As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SCHUETTELN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents H_ENDE As System.Windows.Forms.RichTextBox
    Friend WithEvents H_ANFANG As System.Windows.Forms.RichTextBox
    Friend WithEvents B_TAUSCHEN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents LB_BIETER As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BIETER As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
