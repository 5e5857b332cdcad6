' The designer-generated half of this partial form class declares the form's toolbar separator,
' numeric editors, labels, check boxes, group box and grid, plus fields for ODBC command building
' and for holding a date, a table, a view, a row and a string.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports System.IO.Compression
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents H_NU As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_LWA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents LB_LWA As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_BWA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents LB_BWA As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_GEW As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents CB_2017 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_GEW As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_PFAD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GB_2017 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents A2017 As CYLARIA.ENTW.iBS.iBSuGrid


    ''' <summary>
    ''' An OdbcCommandBuilder derives insert, update and delete commands from the select command of
    ''' the adapter it is attached to, so that select must return key columns.
    ''' </summary>
    Dim cbKABPRZ As OdbcCommandBuilder
    Dim AktDatumZeit As Date
    Dim dtAnzeige As DataTable
    ''' <summary>
    ''' A DataView sorts or filters the rows of its DataTable without copying them, and edits made
    ''' through it reach that table.
    ''' </summary>
    Dim dvAnzeige As DataView
    Dim drAnzeige As DataRow
    Dim letzte_oz As String

End Class
