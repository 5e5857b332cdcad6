Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KASBK008
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ' ODBC-Datenbankverbindung
    ''' <summary>
    ''' An OdbcTransaction belongs to the connection that began it. Commands on the other connection
    ''' cannot take part in it, so work spanning both databases is not committed or rolled back
    ''' together.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

    ' Adapter, Tabellen, Views

    ' SONSTIGE VARIABLEN

End Class
