' Declares designer-side state for a form derived from iBSForm: the designer's component container
' and form-level data fields holding an ODBC transaction and a DataView.
Imports CYLARIA.ENTW.iBS
Imports iBSREPORT_EX
Imports CYLARIA.ENTW.iBSprogs
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports iBSGLModule
Imports Aloaha_ZUGFeRD.BusinessDocument
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Windows
Imports Infragistics.Win.UltraWinMaskedEdit

Imports iBSREPORT_MODUL.SM_Reports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Datenbereich"

    ''' <summary>
    ''' As a class field, the same ODBC transaction stays reachable from every method of this
    ''' partial class.
    ''' </summary>
    Dim transPGM As OdbcTransaction


    ''' <summary>
    ''' A DataView presents a filtered and sorted view of a DataTable's rows, and as a field its
    ''' settings persist between method calls.
    ''' </summary>
    Dim dvKABMEK As DataView


#End Region
End Class
