Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_07I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_07P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_071 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_072 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_073 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_074 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_075 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_08N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_08I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_08P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_081 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_082 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_083 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_084 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_085 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_09N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_09I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_09P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_091 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_092 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_093 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_094 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_095 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_10N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_10I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_10P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_101 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_102 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_103 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_104 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_105 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MUSTER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_11N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_11I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_11P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_111 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_112 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_113 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_114 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_115 As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
