' Declares fields of a form class derived from iBSForm: an ODBC transaction, a DataTable with a
' single row reference, and fixed numeric constants, all visible to the class's other partial
' parts.
Imports System.Windows.Forms.Form
Imports System.Data.Odbc
Imports System.Math
Imports Infragistics.Win.UltraWinComboBox
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Aloaha_ZUGFeRD_V2.ZUGFeRD
Imports combit.ListLabel27
Imports combit.ListLabel27.UI
Imports combit.ListLabel27.DataProviders
Imports combit.ListLabel27.DataProviders.ADO_NET
Imports Microsoft.VisualBasic.ApplicationServices.ApplicationBase
Imports Ionic.Zip
Imports BAR.iBS
Imports Infragistics.Win.UltraWinGrid.WordWriter

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Element "Components" ist erforderlich für den Windows Form-Designer.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being a field rather than a local, one ODBC transaction can be held across calls of the
    ''' form's methods.
    ''' </summary>
    Private transPGM As OdbcTransaction


    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow




    ''' <summary>
    ''' Declared Single, unlike the Integer constants below, so these two take part in
    ''' floating-point arithmetic without conversion.
    ''' </summary>
    Private Const x0 As Single = 50
    Private Const y0 As Single = 100

    Private Const xmax As Integer = 12
    Private Const ymax As Integer = 10


    Const may As Integer = 10
    Const fx As Integer = 40

    Const xpix As Integer = 480

End Class
