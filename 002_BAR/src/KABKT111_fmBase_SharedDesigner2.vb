Partial Class KABKT111
  Inherits CYLARIA.ENTW.iBS.iBSForm

End Class
