' Partial class part of a Windows form built on iBSForm, holding its designer-declared controls
' and its data-access state. The controls are a search text box with label and group box, and menu
' items for reading in XML and XLS data and for output. ODBC connection, transaction, adapter,
' DataSet and DataViews over GLTRANSLATE are declared here for the form's other members. The
' constructor only builds the designer controls.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Imports combit.ListLabel27
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Shared
Imports System.Runtime.CompilerServices
Imports iBSWindowsControls2.WindowsControls
Imports System.Drawing.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GLTRANSLATE
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Frees the designer component container only on an explicit dispose and only when it
        ' exists, while base disposal runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtSuchtext As CYLARIA.ENTW.iBS.iBSTextBox
    Friend WithEvents lblSuche As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents grpSuche As GroupBox
    Friend WithEvents tsmiFktEinlesenStdXML As ToolStripMenuItem
    Friend WithEvents tsmiFktEinlesenUFXML As ToolStripMenuItem
    Friend WithEvents tsmiFktAusgeben As ToolStripMenuItem
    Friend WithEvents tsmiFktEinlesenXLS_F As ToolStripMenuItem

    Private cnnPGMDBIBS As New Data.Odbc.OdbcConnection
    Private KeineEvents As Boolean = True
    Private dsPGM As New DataSet
    Private transPGM As Data.Odbc.OdbcTransaction

    Private daGLTRANSLATE As New Data.Odbc.OdbcDataAdapter

    Private dvGLTRANSLATE As DataView

    Private _anzDBSaetze As Integer = 0
    Private dvHIGLTRANSLATE As DataView
    ''' <summary>
    ''' Sort expression over five columns for dvHIGLTRANSLATE.
    ''' </summary>
    Private dvHIGLTRANSLATE_Sort As String = "ART, PROGRAMM, ID, SPRACHE, EBENE "
    ''' <summary>
    ''' Selects every column of GLTRANSLATE, and the trailing space lets a clause be appended
    ''' directly.
    ''' </summary>
    Private dvHIGLTRANSLATE_Select As String = "SELECT * FROM GLTRANSLATE "
    Private pCode As Integer

    Private VolltextSuche As Boolean = False
    Private letztesFeld As Boolean = False
    Private letzteCursorPos As Object ' maximal mögliche Cursorposition innerhalb des letzten Feldes
    Private LLFunktion As LLFkt

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
