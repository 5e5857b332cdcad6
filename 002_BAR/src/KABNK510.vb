' Declares part of a form class derived from iBSForm: toolbar items, a button, ODBC transaction
' and command-builder fields, a data view, decimal totals and a rechnen object whose events the
' class can handle. Dispose releases the designer container before handing off to the base form.
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Environment
Imports Infragistics.Documents.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm 'System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents DD_BI As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstb_KA As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton

    Dim transPGM As OdbcTransaction

    Dim dvKABPRO As DataView

    Dim cbKABPOS As OdbcCommandBuilder

    Dim cbKABPOS1 As OdbcCommandBuilder

    ''' <summary>
    ''' As class-level Decimal fields, these four totals start at zero until code assigns them.
    ''' </summary>
    Dim PR_GES_H As Decimal
    Dim PR_GES_B As Decimal
    Dim PR_GES_F As Decimal
    Dim PR_GES_K As Decimal

    '##############################################################################################################
    '########### VARIABLEN FÜR DIE BERECHNUNG
    '##############################################################################################################

    Private WithEvents rechner1 As rechnen

    ''' <summary>
    ''' These arrays stay Nothing until assigned or ReDim'd, so indexing them earlier throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim GWNr() As String
    Dim BINr() As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on explicit disposal and when it exists; MyBase.Dispose
        ' runs in every case afterwards.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
