Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents VBE02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN03 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX03 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN04 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX04 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN05 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX05 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN06 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX06 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN07 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX07 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN08 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX08 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE08 As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
