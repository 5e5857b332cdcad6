' Declares form-level state for the KABAZ111 form, a partial class deriving from iBSForm: one ODBC
' transaction field and five Decimal totals shared by all its methods; Option Strict Off permits
' implicit narrowing conversions and late binding throughout.
Option Strict Off
Option Explicit On

Imports VS.Win32.Win
Imports VS.Win32.ConstantsMenu
Imports VS.Win32.ConstantsWindowsMessage
Imports VS.Win32.ConstantsColor
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip

Imports Infragistics.Win.Misc
Imports System.EventArgs
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports System.Drawing.Color

Imports combit
Imports combit.ListLabel27

Imports System.Data.Odbc
Imports System.ComponentModel

Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS.Constants

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "DATEN-DEFINITIONEN"
	#Region "GLOBALE VARIABLEN"

    ''' <summary>
    ''' Stays Nothing until assigned, and as a field it can span several methods of this form.
    ''' </summary>
    Dim transPGM As OdbcTransaction

    ' 08.02.2018
    ' 31.05.2018
    ' 01.10.2018
    ' neu 14.07.2015
    ' 18.05.2015
    ' 06.01.2016

    ' 09.01.2016
    ' 13.01.2016
    ' 27.01.2016
    ' 14.09.2016

    ' 25.10.2017

    '19.10.2018 = dta21 HKTR aus PGM KABKTR fuer Kostenträger ...


    Dim SUM_R As Decimal
    ''' <summary>
    ''' Like SUM_R, this Decimal starts at zero and keeps its value for the form's lifetime, so a
    ''' total must be reset before reuse.
    ''' </summary>
    Dim SUM_Z As Decimal
    ''' <summary>
    ''' Decimal keeps sums exact, without binary floating-point rounding.
    ''' </summary>
    Dim SUM_O As Decimal
    ''' <summary>
    ''' Also starts at zero.
    ''' </summary>
    Dim SUM_SK As Decimal
    ''' <summary>
    ''' Also starts at zero.
    ''' </summary>
    Dim SUM_L As Decimal


#End Region

#End Region

End Class
