' Declares the form's database and display state: an ODBC transaction, a data view, and a display
' table with one working row.
Option Explicit On
Imports iBSGLModule
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.Odbc
''' <summary>Class KASLO024</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private transPGM As OdbcTransaction         '//Transaktion für Datenbankverbindung
    ''' <summary>
    ''' A DataView's sort and row filter change only what the view shows, never the underlying
    ''' table.
    ''' </summary>
    Private dvKASLON As DataView
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow

End Class
