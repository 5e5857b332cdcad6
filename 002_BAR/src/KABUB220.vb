' Declares the state behind an iBSForm-based form: its menu items, toolbar buttons, text editors
' and labels, two ODBC connections with a shared transaction, adapter and table pairs for several
' data sources, and flags, counters and price totals kept between calls. Controls and the rechnen
' object are WithEvents fields, so methods of this class can bind to their events through Handles
' clauses. Class-level Dim fields are Private, as are the explicitly Private ones.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new instance detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents tsm_EXART_PDF As ToolStripMenuItem
    Friend WithEvents tsm_SW As ToolStripMenuItem
    Friend WithEvents tsm_GRAD As ToolStripMenuItem
    Friend WithEvents tsm_08 As ToolStripMenuItem
    Friend WithEvents tsm_09 As ToolStripMenuItem
    Friend WithEvents tsm_10 As ToolStripMenuItem
    Friend WithEvents tsm_11 As ToolStripMenuItem
    Friend WithEvents tsm_12 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsm_QUER As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator62 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents tsm_ERZ_0 As ToolStripMenuItem
    ''' <summary>
    ''' F12 is the only button declared outside the tool strip; the three iBSuTextEditor fields
    ''' below hold values that can be read or set in code.
    ''' </summary>
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SU_SOL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SU_DIF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SU_IST As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AnzahlStat As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents tsb_EDITOR As ToolStripButton
    Friend WithEvents BGK As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator93 As ToolStripSeparator
    Friend WithEvents tsm_NEKA As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator174 As ToolStripSeparator
    Friend WithEvents tsm_NEKA_BGK As ToolStripMenuItem
    Friend WithEvents tsm_NEKA_AGK As ToolStripMenuItem
    Friend WithEvents tsm_NEKA_WUG As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator64 As ToolStripSeparator
    Friend WithEvents tsm_BGK As ToolStripMenuItem
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    ''' <summary>
    ''' Unlike the other menu fields, this is a ToolStripTextBox, so it holds typed text rather than
    ''' raising a click.
    ''' </summary>
    Friend WithEvents tsm_UEBERNAHME_PNR As ToolStripTextBox
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents tsb_EXPORT As ToolStripButton
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator

    'Global Variables
    Dim Me_Text As String
    ''' <summary>
    ''' A Dim at class level declares a Private field, so AppVar and AppFarbe start as Nothing like
    ''' the other reference fields.
    ''' </summary>
    Dim AppVar As AppVariable
    Dim AppFarbe As AppFarben

    ''' <summary>
    ''' An OdbcTransaction is bound to the connection that began it, so any command assigned
    ''' transPGM must use that same connection or ODBC rejects it.
    ''' </summary>
    Private cnnPGMDBIBS As OdbcConnection 'Connection zur DB
    Private cnnPGMKAIBS As OdbcConnection 'Connection zur DB
    Private transPGM As OdbcTransaction 'Für Businesstransaktion
    'Abhängigkeit X_KAVOR - KABPR0,1,2,S 
    Private daKAVOR As OdbcDataAdapter
    ''' <summary>
    ''' Each OdbcDataAdapter fills the DataTable declared beside it; the table keeps its rows after
    ''' the adapter's connection closes.
    ''' </summary>
    Private dtKAVOR As DataTable
    Private daKASFIT As OdbcDataAdapter
    Private dtKASFIT As DataTable

    Private daKABPRO As OdbcDataAdapter
    Private dtKABPRO As DataTable

    Private daKABPRZ As OdbcDataAdapter
    Private dtKABPRZ As DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder generates Insert, Update and Delete commands from its adapter's
    ''' SelectCommand, which must return a key or unique column. Builders exist only for KABPRZ and
    ''' KABULV.
    ''' </summary>
    Private cbKABPRZ As OdbcCommandBuilder

    Private daKABPR1 As OdbcDataAdapter
    Private dtKABPR1 As DataTable

    Private daKABPOS As OdbcDataAdapter
    Private dtKABPOS As DataTable

    Private daKABULV As OdbcDataAdapter
    Private dtKABULV As DataTable
    Private cbKABULV As OdbcCommandBuilder

    'Global Variables
    Dim AKPR As String 'Akt. Projekt-Nr. aus StartProg
    Dim LEPO As String 'Letzte aktive Position
    Dim MEMA As String 'Mengenmati ja oder nein
    ''' <summary>
    ''' Boolean fields start as False and String fields as Nothing, so flags and texts read before
    ''' assignment give those values.
    ''' </summary>
    Dim letztesFeld As Boolean
    Dim P_TRE As Boolean
    Dim StartMerker As Boolean
    Dim EndeMerker As Boolean
    Dim DRANZ_MERKER As Boolean
    Dim ebene As Integer
    Dim nicht_da_oz As Boolean
    Dim nicht_da_no As Boolean
    Dim AKT_FELD As String
    Dim P_SORT As String
    Private ka_gruppe As String
    ''' <summary>
    ''' Decimal totals start at zero and avoid binary rounding when amounts are summed.
    ''' </summary>
    Private PR_GES_H As Decimal 'Preisliste 1
    Private PR_GES_B As Decimal 'Preisliste 2
    Private PR_GES_F As Decimal 'Preisliste 3
    Private PR_GES_K As Decimal
    Private nichts_machen As Boolean 'wenn es keine Positionen gibt
    ''' <summary>
    ''' HITS, X_POS and Y_POS are Integers and start at zero until assigned.
    ''' </summary>
    Private HITS As Integer 'Anzahl Zeilen in X_KAANZ
    Private X_POS As Integer 'x-Position (Spalte)
    Private Y_POS As Integer 'y-Position (Zeile)
    Private alte_oz As String
    Private neue_oz As String
    Private anz_fehl As Integer
    Private rest_ka As String
    Dim BAUAKTE_PROJEKT As String
    ''' <summary>
    ''' One As clause types all three names, so vorlage1, vorlage2 and vorlage3 are each a String.
    ''' </summary>
    Private vorlage1, vorlage2, vorlage3 As String

    ''' <summary>
    ''' rechner1 is WithEvents, so Handles clauses in this class can respond to events raised by the
    ''' rechnen instance it holds.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

    Private bgein_zh As Integer 'Array-Index BGEIN
    Private dranz_zh As Integer 'Array-Index DRANZ

    ''' <summary>
    ''' These factors are Decimal and start at zero, so a product using one before it is set
    ''' evaluates to zero.
    ''' </summary>
    Private MLZFak As Decimal
    Private MLBFak As Decimal
    Private MLAFak As Decimal
    Private MLWFak As Decimal
    Private MLKalk As Decimal
    Private Faktor_AGK_WUG As Decimal

    ''' <summary>
    ''' Starts False, so code reading it before any assignment sees no change flagged.
    ''' </summary>
    Private MerkerÄnderung As Boolean

End Class
