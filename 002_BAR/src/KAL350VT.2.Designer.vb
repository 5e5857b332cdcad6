Partial Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents GB_ART As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents VT01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB01 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents VT01_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT01_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT01_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT02_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT02_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT02_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB02 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT03_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT03_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT03_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB03 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT04_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT04_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT04_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB04 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT05_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT05_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT05_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB05 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT05 As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
