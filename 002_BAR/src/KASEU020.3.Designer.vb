Partial Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

End Class
