Imports CYLARIA.ENTW.iBS

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents AA_10 As iBSuNumericEditor
    Friend WithEvents AA_09 As iBSuNumericEditor
    Friend WithEvents AA_08 As iBSuNumericEditor
    Friend WithEvents AA_07 As iBSuNumericEditor
    Friend WithEvents AA_06 As iBSuNumericEditor
    Friend WithEvents AA_05 As iBSuNumericEditor
    Friend WithEvents AA_04 As iBSuNumericEditor
    Friend WithEvents AA_03 As iBSuNumericEditor
    Friend WithEvents AA_02 As iBSuNumericEditor
    Friend WithEvents IBSLabel2 As iBSLabel
    Friend WithEvents NL_PRO01 As iBSuNumericEditor
    Friend WithEvents NL_ZWI01 As iBSCheckBox
    Friend WithEvents MW01 As iBSCheckBox
    Friend WithEvents NL_FAN01 As iBSCheckBox
    Friend WithEvents NL_FRE01 As iBSCheckBox
    Friend WithEvents IBSLabel3 As iBSLabel
    Friend WithEvents IBSLabel6 As iBSLabel
    Friend WithEvents IBSLabel5 As iBSLabel
    Friend WithEvents IBSLabel4 As iBSLabel
    Friend WithEvents IBSLabel7 As iBSLabel
    Friend WithEvents IBSLabel8 As iBSLabel
    Friend WithEvents NL_PRO02 As iBSuNumericEditor
    Friend WithEvents NL_FAN02 As iBSCheckBox
    Friend WithEvents NL_FRE02 As iBSCheckBox
    Friend WithEvents MW02 As iBSCheckBox
    Friend WithEvents NL_ZWI02 As iBSCheckBox
    Friend WithEvents NL_FAN03 As iBSCheckBox
    Friend WithEvents NL_FRE03 As iBSCheckBox
End Class
