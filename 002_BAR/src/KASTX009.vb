Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinProgressBar
Imports iBS.DatenbankZugriff
Imports iBSDacServer.Models
Imports System.Data.Odbc
Imports iBS.LocalUDF
Imports System.Drawing.Printing
Imports iBSWC2
Imports iBS
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinToolTip
Imports combit.Reporting
Imports iBS.Windows
Imports Infragistics.Win


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private components As System.ComponentModel.IContainer

    ' Für die Fehlerbehandlung eingebaut am 11.08.2006
    ''' <summary>
    ''' An OdbcTransaction is bound to the connection that began it. Commands on the other
    ''' connection do not take part in it, so work spread over both connections is not committed or
    ''' rolled back together.
    ''' </summary>
    Private transPGM As OdbcTransaction

End Class
