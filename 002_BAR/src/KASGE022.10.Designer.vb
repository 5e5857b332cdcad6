Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents DD_KA_MA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_KT_MA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents MAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_MA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents MA_GRU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents AFA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel32 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel31 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel30 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel29 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel28 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents A_KOS_MA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_KA_AFA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents A_KOS_AFA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents FAKTOR_AFA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel33 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZINS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_KA_ZINS As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel34 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents FAKTOR_ZINS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents A_KOS_ZINS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents STEUER As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents A_KOS_STEUER As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents FAKTOR_STEUER As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_KA_STEUER As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents A_KOS_VERSI As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents FAKTOR_VERSI As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_KA_VERSI As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents VERSI As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents A_KOS_REP As CYLARIA.ENTW.iBS.iBSuNumericEditor
End Class
