' Partial Windows Forms class for maintaining company records, holding the designer-managed
' controls together with the data and print fields the form works with. The controls cover the
' company number, names, short name, address with LKZ combo, legal form and accounting option
' sets, archive and DMS settings, a colour button, a tab control and the menu and toolbar items.
' Data access goes through an ODBC connection, a data adapter and DataTables for GLFIRMA, HIFIRMA
' and LKZ, with an optional transaction. The fields under LISTS LABELS hold the report list name,
' template path, print dataset and output options.
Imports System.ComponentModel
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GLFIRMA
    Inherits iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; on the finalizer path,
        ' where disposing is False, they are skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the inherited iBSForm always gets to release its
        ' own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

	Protected WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
	Protected WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
	Protected WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
	Protected WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents uteBEZ1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Protected WithEvents uneFIRMA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Protected WithEvents ugrpHaupt As Infragistics.Win.Misc.UltraGroupBox
    Protected WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Protected WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Protected WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Protected WithEvents uteBEZ2 As CYLARIA.ENTW.iBS.iBSuTextEditor
	Protected WithEvents uteSTRASSE As CYLARIA.ENTW.iBS.iBSuTextEditor
	Protected WithEvents ucboLKZ As CYLARIA.ENTW.iBS.iBSuCombo
	Protected WithEvents utePLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
	Protected WithEvents uteORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsbDrucken As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UltraTabPageControl9 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
	Protected WithEvents uteKBEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
	Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
	Protected WithEvents uosRECHTSFORM As CYLARIA.ENTW.iBS.iBSuOptionSet
	Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
	Protected WithEvents uosKZ_FIBU As CYLARIA.ENTW.iBS.iBSuOptionSet
	Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
	Protected WithEvents uteUST_IDENT As CYLARIA.ENTW.iBS.iBSuTextEditor
	Protected WithEvents uchkARGE As CYLARIA.ENTW.iBS.iBSuCheckEditor
	Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
	Protected WithEvents uneFA_BEBU As CYLARIA.ENTW.iBS.iBSuNumericEditor
	Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
	Protected WithEvents uosKZ_BEBU As CYLARIA.ENTW.iBS.iBSuOptionSet
	Friend WithEvents btnFarbe As CYLARIA.ENTW.iBS.iBSuButton
	Protected WithEvents uchkAUSSCHLUSS_ARCHIV As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents IBSLabel619 As CYLARIA.ENTW.iBS.iBSLabel
    Protected WithEvents uteKUERZEL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Protected WithEvents uteGLAEUBIGER_ID As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Protected WithEvents uteDMS_BEZEICHNUNG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Protected WithEvents uteARCHIV_NAME As CYLARIA.ENTW.iBS.iBSuTextEditor

#Region " CONSTRUCTOR "

    'für PGMGruppe vom Parameter übernehmen
    Private cnnPGMDBIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Starts as True, and nothing in this file changes it.
    ''' </summary>
    Private KeineEvents As Boolean = True '10.03.2010

    ''' <summary>
    ''' In VB, field initializers run before this body, so the connection, dataset and tables
    ''' already exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " DATADECLARATIONS "

    Private dsPGM As New DataSet
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until a transaction is begun on a connection.
    ''' </summary>
    Private transPGM As OdbcTransaction

    Private daGLFIRMA As New OdbcDataAdapter
    Private dtGLFIRMA As New DataTable
    Private dtHIFIRMA As New DataTable
    ''' <summary>
    ''' Stays Nothing until a view is built, while the sort and select strings below are ready from
    ''' construction.
    ''' </summary>
    Private dvHIFIRMA As DataView
    Private dvHIFIRMA_Sort As String = "FIRMA ASC "
    ''' <summary>
    ''' The query has no WHERE clause, so it selects every GLFIRMA row, with the sort expression
    ''' above ordering them by FIRMA ascending.
    ''' </summary>
    Private dvHIFIRMA_Select As String = "SELECT * FROM GLFIRMA"
    Private dtLKZ As New DataTable

#End Region

#Region " LISTS LABELS "
    Private LL_LSTName As String = "GLFIRMALISTE"
    ''' <summary>
    ''' Empty until a template path is assigned.
    ''' </summary>
    Private PfadLLVorlage As String = ""
    Private LLdsDRUCK As New DataSet
    ''' <summary>
    ''' Defaults to the Vorschau member of PGMAusgabeFormat, with the designer flag below starting
    ''' as False.
    ''' </summary>
    Private AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
    Private LLDesignerAufrufen As Boolean = False
#End Region

    ''' <summary>
    ''' Starts at DateTime.MinValue, the earliest possible Date, so any real timestamp assigned
    ''' later compares as greater.
    ''' </summary>
    Private AktDatumZeit As Date = DateTime.MinValue

End Class
