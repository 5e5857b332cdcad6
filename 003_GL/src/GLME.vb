' Designer-side partial of a form that declares its grid, group boxes, label and text editors,
' plus an ODBC connection, data adapters, tables and a sorted view for the GLME data; the
' constructor builds the controls and Dispose releases the designer container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GLME
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTEXT As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ugrpLeer As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ugrpSynonym As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents udgSynonym As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uteME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteTEXT As CYLARIA.ENTW.iBS.iBSuTextEditor


#Region "Interne Variablen"

    Private cnnPGMDBIBS As New Odbc.OdbcConnection

    Private KeineEvents As Boolean = True

    Private dsPGM            As New DataSet    '*** Enthält alle DataTables
    Private transPGM         As Odbc.OdbcTransaction

    Private daGLME      As New Odbc.OdbcDataAdapter
    Private dtGLME           As New DataTable
    Private dtAlleME         As New DataTable    '*** nur zum befüllen der cbo
    Private dtGLMEZO    As New DataTable
    Private daGLMEZO    As New Odbc.OdbcDataAdapter


    '*** Daten für Maske "GLME" ***
    Private dtHIME As New DataTable
    
    Private dvHIME           As DataView
    ''' <summary>
    ''' Sort expression in DataView form: column name then direction, here ascending on KZ_ME, the
    ''' same column named in udgAnzSortColum_Str.
    ''' </summary>
    Private dvHIME_Sort As String = "KZ_ME ASC "
    Private dvHIME_Select As String = "SELECT * FROM GLME"
    Private udgAnzSortColum_Str As String = "KZ_ME"

#End Region

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer container only on an explicit Dispose, not on the finalizer path;
        ' the base class is called either way.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
