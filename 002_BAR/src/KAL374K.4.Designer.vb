Partial Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents KA13 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA14 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA15 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA22 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA23 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA24 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA25 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA21 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA32 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA33 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA34 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA35 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA31 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA42 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA43 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA44 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA45 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA41 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA52 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA53 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA54 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA55 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA51 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA62 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA63 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KA64 As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
