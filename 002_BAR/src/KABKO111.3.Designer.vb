Partial Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

End Class
