<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private components As System.ComponentModel.IContainer

    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ibs_label_wug As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents tsm_KABKA111 As ToolStripMenuItem
    Friend WithEvents tsm_ZFREI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As ToolStripSeparator
    Friend WithEvents tst_ZFREI_01 As ToolStripTextBox
    Friend WithEvents tst_ZFREI_02 As ToolStripTextBox
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents CB_NS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton

    '******************************************************************************************************
    'Eigene Deklarationen
    '******************************************************************************************************
#Region "Eigene Deklarationen"

    '-----------------------------------------------------------------------------------------------------
    ' Formularvariablen
    '-----------------------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------------------
    ' Deklaration Programmdatenbankverbindung
    '------------------------------------------
    ''' <summary>
    ''' A transaction belongs to the one connection that began it, so it can cover commands on only
    ''' one of the two connections above. An ODBC command run on a connection with an open local
    ''' transaction must have its Transaction property set to that transaction, or it throws. This
    ''' includes commands that an adapter or command builder runs.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

    '-----------------------------------------------------------------------------------------------------
    ' Deklaration der DataSets und DataTables
    '------------------------------------------
    ''' <summary>
    ''' A command builder derives insert, update and delete commands from its adapter's select
    ''' statement. That statement must read a single table and return a primary key or unique
    ''' column, or updates and deletes cannot be generated. After the select text changes,
    ''' RefreshSchema is needed so the derived commands follow it.
    ''' </summary>
    Private cbKABPRZ As System.Data.Odbc.OdbcCommandBuilder
    ''' <summary>
    ''' Same rules as cbKABPRZ: a single-table select that returns a key column, and RefreshSchema
    ''' after the select text changes.
    ''' </summary>
    Private cbKABPOS As System.Data.Odbc.OdbcCommandBuilder
    ''' <summary>
    ''' Same rules as cbKABPRZ: a single-table select that returns a key column, and RefreshSchema
    ''' after the select text changes.
    ''' </summary>
    Private cbKABTL As System.Data.Odbc.OdbcCommandBuilder

    ' Merker beim Editieren
    Private P_NEP_ALT As String
    ''' <summary>
    ''' Decimal fields start at 0 and keep money sums free of binary rounding. A Decimal sum that
    ''' exceeds its range throws OverflowException instead of wrapping.
    ''' </summary>
    Private P_GES_H As Decimal
    Private P_GES_B As Decimal
    Private P_STD_SU As Decimal
    Private P_KOS_SU As Decimal
    Private P_GEM_SU As Decimal
    Private P_KAL_SU As Decimal
    Private P_EPA_SU As Decimal
    Private P_UPR_SU As Decimal

    Private HITS As Integer

    Private dtAnzeige As DataTable
    ''' <summary>
    ''' This row stays tied to its table. Once the row is deleted, reading its current values
    ''' throws.
    ''' </summary>
    Private drAnzeige As DataRow
    Private PR_GES_H As Decimal
    Private PR_GES_N As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

    '---------------------------------------------------------------------------------------------------
    ' Für die Druckprogrammierung 24.01.2008
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ' Für das Begrenzen des Rabattes 06.06.2011
    '---------------------------------------------------------------------------------------------------

#End Region

End Class
