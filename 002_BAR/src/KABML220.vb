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
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so summing 0.1 and 0.2 gives exactly 0.3. Changing
    ''' these totals to Double would bring binary rounding into the sums.
    ''' </summary>
    Private PR_GES_H, PR_GES_B, PR_GES_F, PR_GES_K As Decimal









    '23.01.2013

End Class
