' Declares part of a designer-generated form class that inherits iBSForm and holds no logic. It
' holds the form's menu items, separators, check box, label and text editor, plus the private
' state that the form's code works with. That state consists of two ODBC connections and an
' adapter and DataTable pair for each table, a few of them with command builders. It also holds
' cached rows, running totals, tax and discount values, and booking counters. The WithEvents
' controls can be tied to handler methods through Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' In the Windows Forms designer pattern, this container collects the components the designer
    ''' creates so that they can be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle the control's events with Handles clauses, and
    ''' assigning a new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_KTX As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NUR_RNR As CYLARIA.ENTW.iBS.iBSuTextEditor

#Region "Public Declarations"
    ''' <summary>
    ''' This is the only public field, so code outside the form can read or set it.
    ''' </summary>
    Public KABRK300_BKR As String
#End Region

#Region "Private Declarations"
    Private AppVar As AppVariable
    Private AppFarbe As AppFarben

    Private cnnPGMDBIBS As Odbc.OdbcConnection          'Verbindung zur PGM_DB_iBS (Texte, ...)
    Private cnnPGMKAIBS As Odbc.OdbcConnection          'Verbindung zur PGM_KA_iBS (Kalkulationsdaten, Loginfos, ...)
    Private x_pos As Integer
    Private y_pos As Integer

    Private daGLFIRMA As Odbc.OdbcDataAdapter
    Private dtGLFIRMA As DataTable

    Private daFIFIRMA As Odbc.OdbcDataAdapter
    Private dtFIFIRMA As DataTable

    Private daGLSL_UST As Odbc.OdbcDataAdapter
    Private dtGLSL_UST As DataTable

    Private daGLZB As Odbc.OdbcDataAdapter
    Private dtGLZB As DataTable

    ''' <summary>
    ''' Only FIEXBUCH, FIEINMAL, KASBKR, KABRKO and KABRDA have an OdbcCommandBuilder, which can
    ''' generate the insert, update and delete commands that write their changed rows back through
    ''' the adapter.
    ''' </summary>
    Private daFIEXBUCH As Odbc.OdbcDataAdapter
    Private dtFIEXBUCH As DataTable
    Private cbFIEXBUCH As Odbc.OdbcCommandBuilder

    Private daFIEINMAL As Odbc.OdbcDataAdapter
    Private dtFIEINMAL As DataTable
    Private cbFIEINMAL As Odbc.OdbcCommandBuilder

    Private dtF1 As DataTable

    Private daFISTAMM As Odbc.OdbcDataAdapter
    Private dtFISTAMM As DataTable

    Private daKAVOR As Odbc.OdbcDataAdapter
    Private dtKAVOR As DataTable

    Private daKASBKR As Odbc.OdbcDataAdapter
    Private dtKASBKR As DataTable
    Private cbKASBKR As Odbc.OdbcCommandBuilder

    Private daKABRKO As Odbc.OdbcDataAdapter
    Private dtKABRKO As DataTable
    Private cbKABRKO As Odbc.OdbcCommandBuilder

    Private daKABRDA As Odbc.OdbcDataAdapter
    Private dtKABRDA As DataTable
    Private cbKABRDA As Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' These tables have no adapter, and each is paired with a DataRow field that can hold one
    ''' current row of it.
    ''' </summary>
    Private dtPRO As DataTable
    Private drPRO As DataRow

    Private dtRKO As DataTable
    Private drRKO As DataRow

    Private dtBKR As DataTable
    Private drBKR As DataRow

    Private daBBKST1 As Odbc.OdbcDataAdapter
    Private dtBBKST1 As DataTable

    Private Me_Text As String

    ''' <summary>
    ''' Boolean fields start as False when the form is created.
    ''' </summary>
    Private StartMerker As Boolean
    Private nichts_machen As Boolean


    ''' <summary>
    ''' The totals are Decimal so that money adds exactly; for example, 0.1 added ten times gives
    ''' exactly 1, where Double would not.
    ''' </summary>
    Private sum_n As Decimal
    Private sum_b As Decimal
    Private sum_m As Decimal

    Private mwst_satz As Decimal
    Private mwst_satz_rko As Decimal
    Private mwst_drau As String

    Private nachlass As Decimal

    Private ichbinzugange As Boolean

    Private Uebergabe_Nr As Integer
    Private Uebergabe_Monat As String

    Private lfd_nr As Integer
    Private anzahl_buch As Integer

    Private misch_lfd_nr As Integer                         'lfd_Nummer bei einer Mischbuchung
    Private misch_steuer As Boolean                         'ist die Steuer gebucht worden

    Private akt_lfd_nr As Integer                                               'lfd_nr aus der Datenbank als Buchungsreferenz (aktuelle Buchung)
    Private Letzte_Kostenstelle As Integer                                      'Zum Anzeigen der Lasche mit aktueller Kostenstelle

    Private alles_ok As Boolean

    Private bu_text As String
    Private R_Belegart As String

    Private BKR_Buchen As Integer

    Private Aktuelle_RNR As String
#End Region

End Class
