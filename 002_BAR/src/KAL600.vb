' Declares a designer-generated partial part of the KAL600 form, deriving from iBSForm and holding
' a DataTable, a DataRow and a string as form-level state.
Imports System.Data.Odbc
Imports Infragistics
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports VB = Microsoft.VisualBasic
Imports Aloaha
Imports BAR.ComonStyle

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields start as Nothing and must be assigned before any member is used.
    ''' </summary>
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow
    Private letzte_oz As String
End Class
