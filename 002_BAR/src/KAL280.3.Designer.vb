Partial Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GWANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_ART As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_AUSF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_KT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Bieter As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_OGR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents BIANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_GW_VOR As ToolStripMenuItem
    Friend WithEvents B_GW As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_BI As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ProgrammeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsm_KASGW006 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As ToolStripSeparator
    Friend WithEvents B_BIETER As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_LOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents H_ESTICH As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ASTICH As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_ELOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ALOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents H_ETXNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ATXNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_BMA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSuGroupBox7 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox8 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox9 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox6 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents BIETER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_QUICKY As ToolStripButton
    Friend WithEvents BA_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AB_DATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents RichTextBox As System.Windows.Forms.RichTextBox
End Class
