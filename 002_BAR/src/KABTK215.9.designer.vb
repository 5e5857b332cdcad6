Option Strict Off

Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents TLEIN As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents SPLITTER_VLI As SplitContainer
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents SPLITTER_HRE As SplitContainer
    Friend WithEvents REANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents TLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents RLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents LOANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents MAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GEANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents POANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents SUANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GB_3 As CYLARIA.ENTW.iBS.iBSuGroupBox
End Class
