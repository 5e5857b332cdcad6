Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

End Class
