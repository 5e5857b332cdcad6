Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_12N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_12I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_12P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_121 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_122 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_123 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_124 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_125 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_13N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_13I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_13P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_131 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_132 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_133 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_134 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_135 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_14N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_14I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_14P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_141 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_142 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_143 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_144 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_145 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_15N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_15I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_15P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_151 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_152 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_153 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_154 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_155 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents EIN_VON As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents EIN_BIS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
End Class
