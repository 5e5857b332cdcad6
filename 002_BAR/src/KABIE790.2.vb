Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports CYLARIA.ENTW

Partial Class KABIE790
    Inherits iBSForm

End Class
