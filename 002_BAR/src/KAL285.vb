' Declares the state of a Windows Forms form derived from iBSForm: three menu items, two ODBC
' connections, paired adapter and table fields, single-row fields, decimal totals, and flags for
' printing and status. Fields at class scope keep their values between calls to any member of the
' class.
Imports CYLARIA.ENTW.iBS

Imports System.Data.Odbc
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL285

    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these menu items' events through Handles clauses, and
    ''' assigning a new object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents tsm_I_Höhne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Breukel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Bumb As System.Windows.Forms.ToolStripMenuItem

    Dim Me_Text As String

    Dim AppVar As AppVariable
    Dim AppFarbe As AppFarben

    ''' <summary>
    ''' Both connections are declared without New, so each stays Nothing until it is assigned.
    ''' </summary>
    Dim cnnPGMDBIBS As OdbcConnection
    Dim cnnPGMKAIBS As OdbcConnection

    Dim x_pos As Integer
    Dim y_pos As Integer

    ''' <summary>
    ''' Adapters and tables are declared in pairs with matching suffixes; an adapter's Fill loads
    ''' rows into a DataTable and its Update writes table changes back.
    ''' </summary>
    Dim daGLFIRMA As OdbcDataAdapter
    Dim dtGLFIRMA As DataTable

    Dim daKAVOR As OdbcDataAdapter
    Dim dtKAVOR As DataTable

    Dim daKABPRO As OdbcDataAdapter
    Dim dtKABPRO As DataTable

    Dim daKABPRZ As OdbcDataAdapter
    Dim dtKABPRZ As DataTable

    'Die Tabellen für KA-Berechnung

    Dim daKABGOZ As OdbcDataAdapter
    Dim dtKABGOZ As DataTable

    Dim daKABGO1 As OdbcDataAdapter
    Dim dtKABGO1 As DataTable

    Dim daKABPOS As OdbcDataAdapter
    Dim dtKABPOS As DataTable

    Dim daKABPOS_1 As OdbcDataAdapter
    Dim dtKABPOS_1 As DataTable

    Dim daKABTL As OdbcDataAdapter
    Dim dtKABTL As DataTable

    Dim daKABEKT As OdbcDataAdapter
    Dim dtKABEKT As DataTable

    ''' <summary>
    ''' Each table here has a DataRow field with the same suffix, which can hold one row at a time.
    ''' </summary>
    Dim dtBI As DataTable
    Dim drBI As DataRow   'Brückenmeistereien

    Dim dtST As DataTable
    Dim drST As DataRow   'Strassenmeistereien
    Dim dtEX As DataTable
    Dim drEX As DataRow   'Auftraggeber
    Dim roEX As String

    Dim dtKOPF As DataTable
    Dim dtPOSITION As DataTable

    Dim BAUAKTE_PROJEKT As String
    Dim P_TRE As Boolean
    Dim StartMerker As Boolean
    ''' <summary>
    ''' Decimal keeps sums free of binary floating-point rounding, and these fields start at zero.
    ''' </summary>
    Dim ggw As Decimal
    Dim gib As Decimal
    Dim gps As Decimal
    Dim gpn As Decimal
    Dim gpb As Decimal
    Dim gpm As Decimal

    Dim bi_name1 As String
    Dim bh_name1 As String
    Dim pl_name1 As String
    Dim xx_name1 As String

    Dim LLDRUCK As DataSet
    Dim LLDesignerAufrufen As Boolean

    '++********************************************************************************************************
    '++ Alle Variablen für die Druckformulare
    '++********************************************************************************************************
    Dim AktDatumZeit As System.DateTime
    Dim Verbindung As Integer
    Dim dtAnzeige As DataTable
    Dim drAnzeige As DataRow
    Dim drucken_aktiv As Boolean

    Dim letzte_oz As String

    '++********************************************************************************************************
    '++ Variablen für die Statusumschaltung
    '++********************************************************************************************************

    Dim st_sta As String
    ''' <summary>
    ''' These strings start as Nothing, which the VB = operator treats as equal to an empty string.
    ''' </summary>
    Dim st_bez As String
    Dim st_akt As String

End Class
