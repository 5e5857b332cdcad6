Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SB_ARNR As System.Windows.Forms.NumericUpDown
    Friend WithEvents H_BNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_MKZ As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_Überschrift As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents REANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel32 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_BAUHERR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_PLANER As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_TAUSCHEN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents PLANER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BAUHERR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents H_LDATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents H_BLBIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_BLVON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_AEZ As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents H_KOM1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Ausführung As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_KOM2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Kommentar As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_KABAZ111 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents tsmASKText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tst_P13 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_P14 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents CB_AOZ As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents SB_VT As System.Windows.Forms.NumericUpDown
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
End Class
