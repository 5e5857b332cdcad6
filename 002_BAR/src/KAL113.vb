' Declares the state of a designer-marked partial form that inherits iBSForm; this part holds only
' fields and no logic. It keeps two ODBC connections, several ODBC adapter and DataTable pairs,
' screen coordinates, five numbered levels of string and Decimal fields, a print DataSet and
' flags. Every field is private, so only code in this class can read or change it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private components As System.ComponentModel.IContainer

#Region "Variablen"
    ''' <summary>
    ''' Both connection objects exist from construction, but nothing here opens them or sets their
    ''' connection strings.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection

    Private x_pos As Integer
    Private y_pos As Integer

    Private daKAVOR As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' dtKAVOR is the only DataTable created at declaration. The other tables stay Nothing until
    ''' assigned, so reading them earlier raises a NullReferenceException.
    ''' </summary>
    Private dtKAVOR As New DataTable

    Private daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As DataTable
    Private daKABPRZ As New Odbc.OdbcDataAdapter
    Private dtKABPRZ As DataTable
    Private daKABPOS As New Odbc.OdbcDataAdapter
    Private dtKABPOS As DataTable
    Private daKABPOS_1 As New Odbc.OdbcDataAdapter
    Private dtKABPOS_1 As DataTable
    Private daKABPON As New Odbc.OdbcDataAdapter
    Private dtKABPON As DataTable
    ''' <summary>
    ''' Unlike the adapters above, daFISTAMM and daGLSL_UST are not created here and stay Nothing
    ''' until assigned.
    ''' </summary>
    Private daFISTAMM As Odbc.OdbcDataAdapter
    Private dtFISTAMM As DataTable
    Private daGLSL_UST As Odbc.OdbcDataAdapter
    Private dtGLSL_UST As DataTable
    Private BAUAKTE_PROJEKT As String
    Private P_TRE As Boolean
    Private Messagetxt As String = ""

    Private StartMerker As Boolean

    ' variables sub journal 
    Private st5_akt As String
    Private st4_akt As String
    Private st3_akt As String
    Private st2_akt As String
    Private st1_akt As String
    Private pos_akt As String
    Private ind_akt As String

    Private start_s5 As String
    Private start_t5 As String
    Private start_s4 As String
    Private start_t4 As String
    Private start_s3 As String
    Private start_t3 As String
    Private start_s2 As String
    Private start_t2 As String
    Private start_s1 As String
    Private start_t1 As String

    ''' <summary>
    ''' These Decimal fields start at zero. The gp and gh pairs are numbered 1 to 5, like the st and
    ''' start_s/start_t fields above.
    ''' </summary>
    Private gp1 As Decimal
    Private gh1 As Decimal
    Private gp2 As Decimal
    Private gh2 As Decimal
    Private gp3 As Decimal
    Private gh3 As Decimal
    Private gp4 As Decimal
    Private gh4 As Decimal
    Private gp5 As Decimal
    Private gh5 As Decimal

    Private gpg As Decimal
    Private ghg As Decimal

    Private LLDRUCK As DataSet
    Private LLDesignerAufrufen As Boolean

    ' ............... neue Variable ....................................................
    Private AktDatumZeit As Date
    Private Verbindung As Integer
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow
    Private DruckenAktiv As Boolean
    Private letzte_oz As String

    Private AnzahlMarkierterPositionen As Integer
    Private mwst_satz As Decimal
    Private ControlAnz As Integer

    ''' <summary>
    ''' dtPOS and drPOS, like dtAnzeige and drAnzeige, are declared without instances.
    ''' </summary>
    Private dtPOS As DataTable
    Private drPOS As DataRow
    Private anzpo As Integer

#End Region

End Class
