' Designer-side part of a form class, holding its component container and an ODBC transaction
' field.
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABGR310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Stays null until assigned; nothing here begins, commits or rolls it back.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

End Class
