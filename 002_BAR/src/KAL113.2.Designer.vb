Partial Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents LB_Druckvorlagen As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DRUVOR_KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents mnuPGM As Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As Windows.Forms.ToolStripButton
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
    Friend WithEvents ST5_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents CB_LT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents RTB As Windows.Forms.RichTextBox
End Class
