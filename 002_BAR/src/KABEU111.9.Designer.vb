Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_012 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_013 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_014 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_015 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_03N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_03I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_03P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_031 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_032 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_033 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_034 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_035 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_04N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_04I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_04P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_041 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_042 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_043 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_044 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_045 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_05N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_05I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_05P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_051 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_052 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_053 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_054 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_055 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_06N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_06I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_06P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_061 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_062 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_063 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_064 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_065 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_07N As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
