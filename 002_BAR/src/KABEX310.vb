' Declares the form's toolbar text boxes and separators along with the state it keeps. That state
' is public fields other code can read or write, an ODBC transaction with three command builders,
' reference fields, and four decimal totals.
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports CYLARIA.ENTW.iBS
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Windows-Formular-Designer generierter Code"

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these toolstrip items' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents QPNR As ToolStripTextBox
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents INDEX_NEU As ToolStripTextBox
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
#End Region

    Public BlattUeb As String ' Blatt für Bearbeiter
    Public AdrUeb As String 'Adresse für Bearbeiter
    Public KtrUeb As String
    Public AdrBer As String ' Adresse für die Berechnung
    Public IndUeb As Integer
    ''' <summary>
    ''' Kept as a field rather than a local, so every method of the form sees the same transaction.
    ''' </summary>
    Dim transPGM As System.Data.Odbc.OdbcTransaction
    ''' <summary>
    ''' An OdbcCommandBuilder derives insert, update and delete commands for a data adapter from its
    ''' select command.
    ''' </summary>
    Dim cbKABPO1 As System.Data.Odbc.OdbcCommandBuilder
    Dim cbKABMED As System.Data.Odbc.OdbcCommandBuilder
    Dim cbKABMEN As System.Data.Odbc.OdbcCommandBuilder
    Dim REF_OZST5 As Integer
    Dim REF_OZST4 As Integer
    Dim REF_OZST3 As Integer
    Dim REF_OZST2 As Integer
    Dim REF_OZST1 As Integer
    Dim REF_OZPOS As Integer
    Dim REF_OZIND As Integer
    Dim REF_DROZ As String
    Dim REF_SAUS As String
    Dim REF_SSTU As String
    Dim REF_ST5 As String
    Dim REF_ST4 As String
    Dim REF_ST3 As String
    Dim REF_ST2 As String
    Dim REF_ST1 As String
    Dim REF_POS As String
    Dim REF_IND As String
    ''' <summary>
    ''' Decimal keeps these totals free of the binary rounding that Single or Double would add.
    ''' </summary>
    Dim PR_GES_H As Decimal
    Dim PR_GES_B As Decimal
    Dim PR_GES_F As Decimal
    Dim PR_GES_K As Decimal
End Class
