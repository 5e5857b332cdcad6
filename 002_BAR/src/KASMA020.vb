' Holds the shared state of a form derived from iBSForm: its designer-added controls, two ODBC
' connections with one transaction field, pairs of data adapters and DataTables, and flags,
' counters and strings. Because the class is partial, these members are visible to every part of
' KASMA020. Any part that reads a field therefore depends on some other part having assigned it
' first.
Imports System.Data.Odbc

Imports CYLARIA.ENTW.iBS.DatenbankZugriff.SQLFunktionen

Imports CYLARIA.ENTW.iBS.DatenbankZugriff.Variablen


Imports Infragistics.Win
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinMaskedEdit

Imports CYLARIA.ENTW.iBS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields are reachable from the whole assembly, and methods can handle their
    ''' events through Handles clauses.
    ''' </summary>
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LB_FRM As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KPREIS_FRM As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA As CYLARIA.ENTW.iBS.iBSuCombo

#Region "Variablen"

    ''' <summary>
    ''' At class level Dim declares a Private field, so these fields have the same access as the
    ''' ones declared Private further down.
    ''' </summary>
    Dim Me_Text As String
    Dim AppVar As AppVariable
    Dim AppFarbe As AppFarben

    ''' <summary>
    ''' An OdbcTransaction is bound to the one connection that began it, so transPGM can cover
    ''' commands on only one of these two connections at a time.
    ''' </summary>
    Dim cnnPGMDBIBS As OdbcConnection
    Dim cnnPGMKAIBS As OdbcConnection
    Dim transPGM As OdbcTransaction
    Dim daKAVOR As OdbcDataAdapter
    Dim dtKAVOR As DataTable
    Dim daFISTAMM As OdbcDataAdapter
    Dim dtFISTAMM As DataTable
    Dim daGLSL_UST As OdbcDataAdapter
    Dim dtGLSL_UST As DataTable
    Dim daKASFIT As OdbcDataAdapter
    Dim dtKASFIT As DataTable
    Dim daKASKAT As OdbcDataAdapter
    Dim dtKASKAT As DataTable
    Dim daKASKOA As OdbcDataAdapter
    Dim dtKASKOA As DataTable
    Dim daKASGEW As OdbcDataAdapter
    Dim dtKASGEW As DataTable

    Dim daKASMAT As OdbcDataAdapter
    Dim dtKASMAT As DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder generates insert, update and delete commands from its adapter's select
    ''' command, and that select must return a primary key or unique column; only KASMAT and KASEKT
    ''' have a builder declared here.
    ''' </summary>
    Dim cbKASMAT As OdbcCommandBuilder
    Dim daKASEKT As OdbcDataAdapter
    Dim dtKASEKT As DataTable
    Dim cbKASEKT As OdbcCommandBuilder
    ''' <summary>
    ''' A DataView filters and sorts the rows of its table without copying them, so edits made
    ''' through it change that table's rows.
    ''' </summary>
    Dim dvKASMAT As DataView

    Dim daKASGER As OdbcDataAdapter
    Dim dtKASGER As DataTable
    Dim daKASMAT_ALL As OdbcDataAdapter
    Dim dtKASMAT_ALL As DataTable

    Private magru As Boolean ' GLOBALER MASTERATTRIBUT FÜR ARTIKELGRUPPE (MODUS BETRACHTEN, ÄNDERUNG ETC.)
    Private matre As Boolean ' GLOBALER MASTERATTRIBUT FÜR SUCHTREFFER
    Private mast1 As Integer
    Private mast2 As Integer
    Private mast3 As Integer
    Private mast4 As Integer
    Private mast5 As Integer
    Private mazae As Integer
    Private ozmas As String
    Private dtMAT As DataTable
    Private dtORG As DataTable


    Private letztesFeld As Boolean
    Private P_TRE As Boolean
    Private StartMerker As Boolean
    Private StartBatch As Boolean

    Private ebene As Integer '= ALTE VB EBENE
    Private nicht_da_pr As Boolean

    Private AKT_FELD As String
    Private P_SORT As String

    Private loe_projekt As String 'ALTER OZ BEIM STARTDIALOG
    Private nichts_machen As Boolean

    Private HITS As Integer
    Private hits_ba As Integer
    Private ADNR As Integer
    Private uk_tl As String
    Private uk_ma As String
    Private uk_ge As String
    Private uk_lo As String


    Private X_POS As Integer
    Private Y_POS As Integer
    Private rsplitter As Integer
    Private maanz_zh As Integer
    ''' <summary>
    ''' Decimal keeps base-ten values exact, so comparing this with another Decimal avoids
    ''' floating-point rounding differences.
    ''' </summary>
    Private KPREIS_ORG As Decimal
    Private NummerAlt As String

    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow
    ''' <summary>
    ''' A DataSet can hold several related DataTables together, unlike the single-table fields
    ''' around it.
    ''' </summary>
    Private LLDRUCK As DataSet

    Private LLDesignerAufrufen As Boolean

    Private dtPROTO As DataTable
    Private drPROTO As DataRow

    Private DruckVorlage As String
    Private daDRUCK As OdbcDataAdapter
    Private dtDRUCK As DataTable

    Private DruckenAktiv As Boolean


    Private AnzahlHinweise As Integer

    Private lka_tl As String
    Private lka_ma As String
    Private lka_ge As String
    Private lka_lo As String

#End Region


End Class
