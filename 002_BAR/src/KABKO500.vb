Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports LL = combit.ListLabel27
Imports LLObj = combit.ListLabel27.DataTypes
Imports System


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LINR_A As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LINR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_LINR As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tst_TLB As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents H_DAT As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents tst_VON As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_BIS As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsb_OK As System.Windows.Forms.ToolStripButton
    Friend WithEvents BX_LINR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_SOL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_JAHR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator

    Private Me_Text As String                      'Text kompl. form

    Private AppVar As AppVariable
    Private AppFarbe As AppFarben
    '■für dynamische Tabellen-Inhalte von PGM: 
    Private cnnPGMDBIBS As System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' This is a second ODBC connection. An OdbcTransaction belongs only to the connection that
    ''' began it, so transPGM cannot cover commands sent over the other connection.
    ''' </summary>
    Private cnnPGMKAIBS As System.Data.Odbc.OdbcConnection
    '■für Transaktion (PGM):
    Private transPGM As System.Data.Odbc.OdbcTransaction
    ' ■ für Tab GLKAVOR
    Private daKAVOR As System.Data.Odbc.OdbcDataAdapter
    ''' <summary>
    ''' DataAdapter.Fill appends rows to a DataTable. Refilling without Clear duplicates them unless
    ''' the table has a primary key, in which case rows with a matching key are overwritten instead.
    ''' </summary>
    Private dtKAVOR As System.Data.DataTable
    '■für Tab GLME: Extra datatable damit geprueft werden kann,ob Vorkalkulation mit Vorgabewert oder Mittelwerten durchgeführt werden soll
    Private daGLME As System.Data.Odbc.OdbcDataAdapter
    Private dtGLME As System.Data.DataTable
    '■für Tab KASFIT: Extra datatable damit geprueft werden kann,ob Einsatzfaktorart in KASFIT nicht bei Millimeter ohne Masse angegeben ist. Dann Fehlermeldung. Beispiel bei Millimeter oder Kilogramm muss durch Masse geteilt werden. So dass FAKTOR=Menge geteilt durch MASSE
    Private daKASFIT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASFIT As System.Data.DataTable
    '■für Tab KASMAT
    Private daKASMAT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASMAT As System.Data.DataTable
    ''' <summary>
    ''' A command builder only generates update and delete commands when its adapter's select reads
    ''' a single table and returns a primary key or unique column. Otherwise saving changed or
    ''' deleted rows throws.
    ''' </summary>
    Private cbKASMAT As System.Data.Odbc.OdbcCommandBuilder
    ''' <summary>
    ''' A DataView filters and sorts the rows of its table without copying them, so edits made
    ''' through the view change that table directly.
    ''' </summary>
    Private dvKASMAT As System.Data.DataView
    Private dtMAT As System.Data.DataTable
    Private daKASKOA As System.Data.Odbc.OdbcDataAdapter
    Private dtKASKOA As System.Data.DataTable
    Private dvKASKOA As System.Data.DataView
    Private dtKOA As System.Data.DataTable
    '■für Tab KABPRO
    Private daKABPRO As System.Data.Odbc.OdbcDataAdapter
    Private dtKABPRO As System.Data.DataTable
    ''' <summary>
    ''' This view also shows the rows of its table, so anything changed through it lands in that
    ''' table.
    ''' </summary>
    Private dvKABPRO As System.Data.DataView
    '■für Tab KABKOS
    Private daKABKOS As System.Data.Odbc.OdbcDataAdapter
    Private dtKABKOS As System.Data.DataTable
    ''' <summary>
    ''' The same single-table and key rule applies to this builder and to cbKABLI1.
    ''' </summary>
    Private cbKABKOS As System.Data.Odbc.OdbcCommandBuilder
    Private daKABLI1 As System.Data.Odbc.OdbcDataAdapter
    Private dtKABLI1 As System.Data.DataTable
    Private cbKABLI1 As System.Data.Odbc.OdbcCommandBuilder
    Private dvKABKOS As System.Data.DataView
    Private dtFOR As System.Data.DataTable
    Private MEMA As String '1=mit variablem Maschinenstundensatz, 2=mit festem Maschinensatz
    Private letztesFeld As Boolean
    Private LetzteFormel As String
    Private P_TRE As Boolean
    Private StartMerker As Boolean
    Private DRANZ_MERKER As Boolean
    Private ebene As Integer
    Private nicht_da_oz As Boolean
    Private nicht_da_no As Boolean
    Private AfterRowRegionScroll As Boolean
    Private len_lt As Integer
    Private AKT_FELD As String
    Private P_SORT As String
    ' ■ für Positionen unterhalb Kalkulation 
    Private PR_GES_H As Decimal '■ Preis Gesamt ohne Listenpreis
    Private PR_GES_B As Decimal '■ Preis Gesamt ohne Listenpreis
    Private PR_GES_F As Decimal '■ Preis Gesamt ohne Listenpreis
    Private PR_GES_K As Decimal '■ Preis Gesamt ohne Listenpreis
    Private KeineTrigger As Boolean
    Private HITS As Integer
    Private X_POS As Integer
    Private Y_POS As Integer
    Private tmerker As Boolean
    Private dranz_zh As Integer
    Private oz_von As String
    Private oz_bis As String
    ' ■ für Druck 
    Private iBSDruck As GL.telleRioDruck
    Private LL_LSTName As String
    Private PfadLLVorlage As String
    Private LLdsDRUCK As System.Data.DataSet
    Private LLDesignerAufrufen As Boolean
    ' ■ nicht druck
    Private nako As Integer
    ' ■ Farben fuer  Register 
    Private KO500_HR As Integer
    Private KO500_HG As Integer
    Private KO500_HB As Integer
    Private KOANZ_HR As Integer
    Private KOANZ_HG As Integer
    Private KOANZ_HB As Integer


    Private IdentNummer As Integer
    Private NichtsMachen As Boolean

    ''' <summary>
    ''' Declared WithEvents so that methods with a Handles rechner1 clause follow whatever instance
    ''' is stored here. Assigning a new instance moves those handlers to it, and assigning Nothing
    ''' detaches them.
    ''' </summary>
    Private WithEvents rechner1 As rechnen
End Class
