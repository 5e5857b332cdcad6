Imports System.Data.SqlClient
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports BAR.Verbindung

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Declarations"



#End Region




    '28.02.2011 Rev. 302:

    '04.01.2010: Rev. 184: Werte der Textfelder für visuellen Vergleich

    '18.01.2010: Rev. 185: Mehrwertsteuersatz und Lohnnachlaß

    '26.04.2011

    '07.10.2013

End Class
