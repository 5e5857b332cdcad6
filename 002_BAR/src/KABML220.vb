Imports combit
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Imports Aloaha_ZUGFeRD
Imports Infragistics

Imports EasyPrintExcel

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form Designer benötigt.
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim AppVar As AppVariable

    Private AppFarbe As AppFarben

    ''' <summary>
    ''' An OdbcTransaction belongs to the one connection that opened it. Commands run under it must
    ''' use that connection and carry this transaction.
    ''' </summary>
    Private transPGM As OdbcTransaction


    'Vorschreibefelder


    'KASFIT     -   Speichern Anzeigenwerte
    'KABPRO     -   Speichern Eingabewerte
    'KABPR1     -   Buchungstabellen IBS
    'KABPRZ     -   Buchungstabellen IBS
    'KABULV     -   Buchungstabellen IBS
    'Variable
    Private LEPO As String
    Private MEMA As String
    Private letztesFeld As Boolean
    ''' <summary>
    ''' Class-level Booleans start as False, so every flag here starts cleared until code sets it.
    ''' </summary>
    Private StartMerker As Boolean
    Private ENDE_MERKER As Boolean
    Private DRANZ_MERKER As Boolean
    Private ebene As Integer
    Private nicht_da_oz, nicht_da_no As Boolean
    Private P_SORT As String
    Private ka_gruppe As String
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so summing 0.1 and 0.2 gives exactly 0.3. Changing
    ''' these totals to Double would bring binary rounding into the sums.
    ''' </summary>
    Private PR_GES_H, PR_GES_B, PR_GES_F, PR_GES_K As Decimal
    Private nichts_machen As Boolean

    ''' <summary>
    ''' Integer fields start at 0.
    ''' </summary>
    Private HITS As Integer

    Private Y_POS As Integer

    Private alte_oz, neue_oz As String

    Private anz_fehl As Integer
    Private BAUAKTE_PROJEKT As String

    Private vorlage2 As String
    Private vorlage3 As String


    ''' <summary>
    ''' Kept as Decimal like the project totals, so that values combined with them are not rounded
    ''' differently.
    ''' </summary>
    Private ml_netto, ml_brutto As Decimal


    '23.01.2013
    Private dranz_zh As Integer
    Private mlein_zh As Integer

End Class
