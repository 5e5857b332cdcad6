' Declares the fields and lifetime code of a login form built on iBSForm. The form keeps its input
' and display controls as WithEvents fields. It also holds two ODBC connections, several data
' adapter and DataTable pairs (some with a command builder), and a few state values. The
' constructor runs InitializeComponent, and Dispose releases the designer's component container
' before passing on to the base form.
Imports EasyLib.ODBC
Imports EasyLib
Imports iBS = CYLARIA.ENTW.iBS
Imports iCONNECT

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with matching Handles clauses receive these controls' events, and
    ''' assigning a different control to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents F7 As System.Windows.Forms.Button
    Friend WithEvents F8 As System.Windows.Forms.Button
    Friend WithEvents lblPasswort As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtPasswort As CYLARIA.ENTW.iBS.iBSTextBox
    Friend WithEvents txtBenutzer As CYLARIA.ENTW.iBS.iBSTextBox
    Friend WithEvents lblFirma As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboFirma As Infragistics.Win.UltraWinGrid.UltraCombo

    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents CB_ALF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GB_LOG As System.Windows.Forms.GroupBox
    Friend WithEvents LB_ANZ As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ROT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_GRUEN As CYLARIA.ENTW.iBS.iBSButton

    Friend WithEvents CB_HOE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_111 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents B_AUFZU As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents LB_SRG As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LB_111 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LB_HOE As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LB_ALF As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CB_SOUND_ON As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PFO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_PFO As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_FTP As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_BIS As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_380 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents GB_2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents GB_3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents F2 As System.Windows.Forms.Button
    Friend WithEvents F3 As System.Windows.Forms.Button
    Friend WithEvents F4 As System.Windows.Forms.Button
    Friend WithEvents B_TP001 As CYLARIA.ENTW.iBS.iBSButton

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are created with no connection string, so one has to be set before Open can
    ''' succeed.
    ''' </summary>
    Private cnnDBIBS As New Odbc.OdbcConnection
    Private cnnKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Unlike the other tables, this one is not created here, so it is Nothing until something
    ''' assigns it.
    ''' </summary>
    Private dtFIRMA As DataTable

    Private daGLPARAM As New Odbc.OdbcDataAdapter
    Private dtGLPARAM As New DataTable


    Private daGLFREISTELLUNG As New Odbc.OdbcDataAdapter
    Private dtGLFREISTELLUNG As New DataTable

    Private daKAVOR As New Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable

    Private daKAUSERZ As New Odbc.OdbcDataAdapter
    Private dtKAUSERZ As New DataTable


    Private daKABKTM As New Odbc.OdbcDataAdapter
    Private dtKABKTM As New DataTable

    ''' <summary>
    ''' Declared without New, so it stays Nothing until assigned; only when built against an adapter
    ''' does it generate insert, update and delete commands from that adapter's select command.
    ''' </summary>
    Private cbKABKTM As Odbc.OdbcCommandBuilder


    Private daKABPOT As New Odbc.OdbcDataAdapter
    Private dtKABPOT As New DataTable

    Private cbKABPOT As Odbc.OdbcCommandBuilder


    Private daKABKOE As New Odbc.OdbcDataAdapter
    Private dtKABKOE As New DataTable

    Private cbKABKOE As Odbc.OdbcCommandBuilder

    Private daKAASK As New Odbc.OdbcDataAdapter
    Private dtKAASK As New DataTable

    Private cbKAASK As Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' Starts at 0 and both flags below start True, so code that reads them before any assignment
    ''' sees these values.
    ''' </summary>
    Private LetzteEinlogFirma As Int32 = 0

    Private StartMerker As Boolean = True
    Private GBDown As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when called through Dispose rather than the
        ' finalizer, and only if a container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always does its own cleanup.
        MyBase.Dispose(disposing)
    End Sub

End Class
