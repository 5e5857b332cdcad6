Partial Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

End Class
