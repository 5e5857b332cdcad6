Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form-Designer erforderlich"


    Friend WithEvents MW03 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI03 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO03 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents NL_FAN04 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE04 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW04 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI04 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO04 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents NL_FAN05 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE05 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW05 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI05 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO05 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents NL_FAN06 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE06 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW06 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI06 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO06 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents NL_FAN07 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE07 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW07 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI07 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO07 As CYLARIA.ENTW.iBS.iBSuNumericEditor
#End Region 'Vom Windows Form-Designer erforderlich
End Class
