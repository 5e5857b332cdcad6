' Declares the controls and shared state of a partial form class derived from iBSForm. The
' controls are toolbar buttons, separators, menu items, two panels, a label, two group boxes and a
' numeric editor. The data-access state is two ODBC connections, one transaction slot, several
' adapter and DataTable pairs, and two command builders, alongside scalar flags, counters and
' positions. Declaring the controls WithEvents lets the class's event handlers attach to them
' through Handles clauses.
Imports CYLARIA.ENTW.iBS
Imports iBSEntwicklung
Imports System.Data.Odbc
Imports iBSGLModule
Imports Aloaha_ZUGFeRD


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel_RE As System.Windows.Forms.Panel
    Friend WithEvents Panel_LI As System.Windows.Forms.Panel
    Friend WithEvents tsb_HORVER As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_LOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BIETER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_LOE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LB_RAB_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents RAB_PRO As CYLARIA.ENTW.iBS.iBSuNumericEditor

    Private Me_Text As String       'Variable zum Speichern des Ursprungstitelinhaltes

    Public GRUPPEN_TYP As String


    Private AppVar As AppVariable
    Private AppFarbe As AppFarben

    ''' <summary>
    ''' There are two separate ODBC connections, and a transaction begun on one does not cover
    ''' commands run on the other.
    ''' </summary>
    Private cnnPGMDBIBS As OdbcConnection

    Private cnnPGMKAIBS As OdbcConnection

    ''' <summary>
    ''' An OdbcTransaction belongs to the connection that began it, and each command run on that
    ''' connection while it is pending must have it assigned, or the provider throws.
    ''' </summary>
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' Each adapter pairs with the DataTable declared after it: Fill loads rows into that table and
    ''' Update writes its changes back.
    ''' </summary>
    Private daKAVOR As OdbcDataAdapter
    Private dtKAVOR As DataTable

    Private daKASFIT As OdbcDataAdapter
    Private dtKASFIT As DataTable

    Private daKASGER As OdbcDataAdapter
    Private dtKASGER As DataTable

    Private daKASMAT As OdbcDataAdapter
    Private dtKASMAT As DataTable
    ''' <summary>
    ''' The command builder derives INSERT, UPDATE and DELETE commands from its adapter's SELECT,
    ''' which must return a primary key or unique column for UPDATE and DELETE to be generated.
    ''' </summary>
    Private cbKASMAT As OdbcCommandBuilder

    Private daKASLON As OdbcDataAdapter
    Private dtKASLON As DataTable

    Private daKASTL As OdbcDataAdapter
    Private dtKASTL As DataTable

    Private daKASGEW As OdbcDataAdapter
    Private dtKASGEW As DataTable
    ''' <summary>
    ''' This builder plays the same role for daKASGEW that cbKASMAT plays for daKASMAT.
    ''' </summary>
    Private cbKASGEW As OdbcCommandBuilder

    Private dtGEW As DataTable
    Private dtPROTO As DataTable
    Private drPROTO As DataRow

    Private letztesFeld As Boolean

    Private P_TRE As Boolean
    Private ma_1 As String
    Private StartMerker As Boolean
    Private ebene As Integer
    Private nicht_da_pr As Boolean
    Private AKT_FELD As String
    Private P_SORT As String
    Private loe_projekt As String
    Private nichts_machen As Boolean


    Private HITS As Integer
    Private hits_ba As Integer
    Private ADNR As Integer

    Private X_POS As Integer
    Private Y_POS As Integer

    Private rsplitter As Integer

    Private gwanz_zh As Integer

    Private PanReLi As Integer

    Private RAB_PRO_ORG As Decimal

End Class
