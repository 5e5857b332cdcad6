' Holds the private state of a partial form class derived from iBSForm and releases its designer
' components on disposal. The state covers two ODBC connections, ODBC data adapters each paired by
' name with a DataTable, display and report tables, flags and decimal values. Fields declared with
' New get their objects when the instance is created. The others stay Nothing, False or 0 until
' code elsewhere in the class assigns them.
#Region "Imports"

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Me_Text As String = "266 Formblatt 223 [EFB Preis 2]"
    ''' <summary>
    ''' AppVar and AppFarbe are created by field initializers, which run before any constructor
    ''' body.
    ''' </summary>
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Neither connection is given a connection string here, so both start unconfigured and closed.
    ''' </summary>
    Private cnnPGMDBIBS As New Data.Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Data.Odbc.OdbcConnection
    Private x_pos, y_pos As Integer

    ''' <summary>
    ''' Each adapter and its matching DataTable start empty.
    ''' </summary>
    Private daGLFIRMA As New Data.Odbc.OdbcDataAdapter
    Private dtGLFIRMA As New Data.DataTable
    Private daKAVOR As New Data.Odbc.OdbcDataAdapter
    Private dtKAVOR As New Data.DataTable

    Private daKABPRO As New Data.Odbc.OdbcDataAdapter
    Private dtKABPRO As New Data.DataTable
    Private daKABPRZ As New Data.Odbc.OdbcDataAdapter
    Private dtKABPRZ As New Data.DataTable
    Private daKABPOS As New Data.Odbc.OdbcDataAdapter
    Private dtKABPOS As New Data.DataTable
    Private daKABTL As New Data.Odbc.OdbcDataAdapter
    Private dtKABTL As New Data.DataTable
    Private daKABEKT As New Data.Odbc.OdbcDataAdapter
    Private dtKABEKT As New Data.DataTable
    Private BAUAKTE_PROJEKT As String

    'Für Farberzeugung:
    Private P_TRE As Boolean
    Private StartMerker As Boolean
    Private LLDRUCK As DataSet

    Private LLDesignerAufrufen As Boolean
    Private AktDatumZeit As DateTime
    Private Verbindung As String
    Private Firmenname As String
    Private dtAnzeige As DataTable
    Private dvAnzeige As DataView
    Private drAnzeige As DataRow
    Private drucken_aktiv As Boolean
    Private NichtMehrWarnen As Boolean
    Private letzte_oz As String

    Private ASUMME As Decimal

    Private dtKOPF As DataTable
    Private dtPOSITION As DataTable

    Private dtKA As DataTable
    Private drKA As DataRow

    'Prozesszugriffe
    Private epauf_h As Decimal
    Private epauf_lo As Decimal
    Private epauf_ma As Decimal
    Private epauf_ge As Decimal
    Private epauf_su As Decimal
    Private epauf_so As Decimal
    Private epauf_neu As Decimal
    Private mi_brut As Decimal

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing unless something assigns it, so the check avoids a null call.
        ' When disposing is False, only the base class cleanup runs.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
