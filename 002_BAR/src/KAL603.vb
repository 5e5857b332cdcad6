' Designer half of the KAL603 form: it declares the form's controls, menus and toolbar items as
' WithEvents fields, and it holds the form's working state. Two ODBC connections and several
' adapter and DataTable pairs are created empty here, to be opened and filled later. Dispose
' releases the designer's component container and then hands cleanup to the base iBSForm.
Imports System.ComponentModel
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Printing
Imports Infragistics.Documents.Excel

''' <summary>
''' Auswertungen zum Bauakteau
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container stays Nothing when the designer added no components, so this check avoids
        ' a null call. Components are released only on an explicit dispose, not from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call is unconditional, so the base form releases its own resources on both the
        ' disposing and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the class bind to these controls through Handles clauses.
    ''' Assigning a new instance to a field moves those bindings to the new object.
    ''' </summary>
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Unlike DD_DV, this is a plain Windows Forms ComboBox rather than an iBS combo control.
    ''' </summary>
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents tsm_Meldung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_LEISTUNG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_KATALOG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator

    Dim Me_Text As String
    Dim AppVar As New AppVariable             ' Klasse mit appweiten Variablen
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are created without a connection string. Each must be configured and opened
    ''' before any adapter that uses it runs.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection
    ''' <summary>
    ''' x_pos zum Zentrieren des Menüs
    ''' </summary>
    ''' <remarks></remarks>
    Dim x_pos, y_pos As Integer
    ''' <summary>
    ''' Deklaration aller benötigen DB-Felder
    ''' </summary>
    ''' <remarks>KASGER = Schnittstellentabelle zur LV-Übergabe</remarks>
    Dim daKAVOR As New OdbcDataAdapter
    ''' <summary>
    ''' Each adapter is paired with the table of the same suffix, and the tables exist empty from
    ''' construction. Fill adds to rows already present, so reloading a table needs it cleared first
    ''' or a primary key to merge on.
    ''' </summary>
    Dim dtKAVOR As New DataTable

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    ''' <summary>
    ''' KABPRZ is the only table with a command builder field. The builder is not created here and
    ''' stays Nothing until it is assigned.
    ''' </summary>
    Dim cbKABPRZ As OdbcCommandBuilder

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable

    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable

    Dim daKASGER As New OdbcDataAdapter
    Dim dtKASGER As New DataTable

    Dim daFISTAMM As New OdbcDataAdapter
    Dim dtFISTAMM As New DataTable

    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim BAUAKTE_PROJEKT As String
    Dim StartMerker As Boolean           ' Prozedur wird nicht erneut aufgerufen
    ''' <summary>
    ''' This starts as an empty DataSet and holds tables only once something adds them.
    ''' </summary>
    Dim LLDRUCK As New DataSet
    Dim LLDesignerAufrufen As Boolean

    ''' <summary>
    ''' This holds DateTime.MinValue until it is assigned.
    ''' </summary>
    Dim AktDatumZeit As DateTime
    Dim Verbindung As Integer
    ''' <summary>
    ''' Unlike the other tables, this one is declared without New, so it is Nothing until a table is
    ''' assigned to it.
    ''' </summary>
    Dim dtAnzeige As DataTable
    Dim drAnzeige As DataRow
    Dim drucken_aktiv As Boolean
    Dim letzte_oz As String
    Dim AnzahlMarkierterPositionen As Integer
    ''' <summary>
    ''' As a Decimal field, this starts at zero until it is set.
    ''' </summary>
    Dim mwst_satz As Decimal
    Dim ControlAnz As Integer
    Dim DruckVorlage As String
    Dim StammdatenArten As String
End Class
