' Designer part of a form holding an ODBC transaction and two ODBC command builders as class-wide
' fields.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private transPGM As Odbc.OdbcTransaction
    ''' <summary>
    ''' An OdbcCommandBuilder derives insert, update and delete commands from its data adapter's
    ''' select command.
    ''' </summary>
    Private cbKABMEK As Odbc.OdbcCommandBuilder
    Private cbKABMED As Odbc.OdbcCommandBuilder

End Class
