Imports CYLARIA.ENTW.iBS
Imports iBSGLModule
Imports BEREG
Imports BAR.KASSCHN

Partial Friend Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

End Class
