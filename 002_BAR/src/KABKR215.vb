' Windows Forms form derived from iBSForm that holds the form's shared state: two ODBC
' connections, several ODBC data adapters with their DataTables, command builders paired with the
' KABPOS, KABTL and KABEKT adapters, reference values, flags, and a Dispose override. Fields
' declared without New stay Nothing until other code of the class assigns them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private Me_Text As String

    ''' <summary>
    ''' At class level Dim makes these Private; AppVar and AppFarbe are Nothing until assigned.
    ''' </summary>
    Dim AppVar As AppVariable
    Dim AppFarbe As AppFarben

    Public ref_anz As String
    Public ref_ktx As String
    Public ref_ltx As String
    Public ref_dim As String
    ''' <summary>
    ''' These fields are Public, so code outside the form can read and set them; ref_lvm starts at
    ''' 0.
    ''' </summary>
    Public ref_lvm As Decimal


    ''' <summary>
    ''' Both connections are created with the form but get no connection string here.
    ''' </summary>
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Private cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection

    Private x_pos As Integer
    Private y_pos As Integer

    Private REF_OZST5 As Integer
    Private REF_OZST4 As Integer
    Private REF_OZST3 As Integer
    Private REF_OZST2 As Integer
    Private REF_OZST1 As Integer
    Private REF_OZPOS As Integer
    Private REF_OZIND As Integer
    Private REF_DROZ As String

    Private REF_SAUS As String
    Private REF_SSTU As String

    Private REF_ST5 As String
    Private REF_ST4 As String
    Private REF_ST3 As String
    Private REF_ST2 As String
    Private REF_ST1 As String
    Private REF_POS As String
    Private REF_IND As String

    Private HITS As Integer

    Private daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Only dtKAVOR starts as an empty table; the other DataTable fields are Nothing until
    ''' assigned.
    ''' </summary>
    Private dtKAVOR As New DataTable

    Private daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    Private dtKABPRO As DataTable

    Private daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Private dtKABPOS As DataTable
    Private cbKABPOS As System.Data.Odbc.OdbcCommandBuilder

    Private daKABTL As New System.Data.Odbc.OdbcDataAdapter
    Private dtKABTL As DataTable
    Private cbKABTL As System.Data.Odbc.OdbcCommandBuilder


    Private daKABEKT As New System.Data.Odbc.OdbcDataAdapter
    Private dtKABEKT As DataTable
    Private cbKABEKT As System.Data.Odbc.OdbcCommandBuilder

    Private daKABPOS_REF As System.Data.Odbc.OdbcDataAdapter
    Private dtKABPOS_REF As DataTable


    Private PROREF() As String
    Private nichts_machen As Boolean
    Private P_TRE As Boolean
    ''' <summary>
    ''' Dim makes these Private; they start at 0.
    ''' </summary>
    Dim lvst1 As Integer
    Dim lvst2 As Integer
    Dim lvst3 As Integer
    Dim lvst4 As Integer
    Dim lvst5 As Integer

    Private OZ_MASKE As String
    Private StartMerker As Boolean
    Private akt_feld As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the form has no designer-created components, so it is checked
        ' before disposing; base disposal always runs.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
