' Designer-side part of the KASKA010 form, which inherits iBSForm and holds the designer component
' container and an ODBC transaction field.
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Collections
Imports CYLARIA.ENTW.iBS.DBConnection
Imports CYLARIA.ENTW.iBS.Connection
Imports System.Data.Odbc
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Stays Nothing until assigned, so code using it should check for Nothing before committing or
    ''' rolling back.
    ''' </summary>
    Private transPGM As OdbcTransaction

End Class
