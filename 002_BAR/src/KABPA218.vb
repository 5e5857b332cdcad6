' Declares the form-level state of KABPA218, a partial class deriving from iBSForm: an ODBC
' transaction, a DataTable with a row variable, four Decimal fields, a DataSet and a String array,
' shared by the other parts of the class.
Imports System.Data.Odbc
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft
Imports Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports iBS.Reporting
Imports BAR.iBS.Reporting.Reporting
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Ionic.Zip
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinProgressBar
Imports CYLARIA.ENTW.iBS


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Für Windows Form-Designer erforderlich
    Private components As System.ComponentModel.IContainer

#Region "Globale Variable"
    'für die Formatierung im SELECT
    Public KABPA218_EKT As Integer
    'für die DB-Anweisungen

    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' No instance is created here, so the table stays Nothing until code assigns one.
    ''' </summary>
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow

    ''' <summary>
    ''' These Decimal fields start at zero until assigned.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

    Private DruckDS As DataSet
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or assignment and must not be
    ''' indexed before then.
    ''' </summary>
    Private KA_Liste() As String

#End Region
End Class
