' Declares the form's shared state: one ODBC transaction, eight ODBC command builders and four
' decimal values.
Imports CYLARIA.ENTW.iBS
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Math
Imports System.Runtime.InteropServices
Imports Infragistics.Shared

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABUP113
    Inherits iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Commands enlisted in this single transaction are committed or rolled back as one unit.
    ''' </summary>
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' An OdbcCommandBuilder derives INSERT, UPDATE and DELETE commands from the SELECT of the data
    ''' adapter it is attached to.
    ''' </summary>
    Private cbKABPOS As OdbcCommandBuilder

    Private cbOKABPOS As OdbcCommandBuilder

    Private cbKABPON As OdbcCommandBuilder

    Private cbKABTL As OdbcCommandBuilder

    Private cbKABEKT As OdbcCommandBuilder

    Private cbKABPOT As OdbcCommandBuilder

    Private cbKABPOV As OdbcCommandBuilder

    Private cbKABKOA As OdbcCommandBuilder

    ''' <summary>
    ''' Decimal keeps base-ten values exact, avoiding the binary rounding of Double.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

End Class
