' Declares the designer-side members of a Windows Forms dialog derived from iBSForm: its text,
' button, date and tool strip controls, a Dispose override, and form-level state. Because the
' KABME310_ fields are public, any code holding the form instance can set or read them. Private
' fields hold an ODBC transaction, two command builders, Decimal totals, and the adr and W string
' values used by the class's methods.
Imports iGLDB
Imports iBSDB
Imports iGLTH
Imports iBSRT
Imports iBSZK
Imports iBSSP

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Imports BAR.BARModul

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls; assigning a new
    ''' control to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents KURZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KOM_9 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_D As Infragistics.Win.Misc.UltraButton
    Friend WithEvents D As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UDT_BDA As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents START_ADRESSE As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_KTR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_KTR As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_GRAFIK As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GRAFIK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_EIN As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' With Just My Code enabled, the debugger steps over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on explicit disposal, because during finalization its
        ' components may already have been finalized. The null check covers a form whose container
        ' was never created.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base call runs after the container is released and frees the form's own window and
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub

#Region "Erc Variable Deklaration"

    ''' <summary>
    ''' Until they are assigned, the String fields are Nothing, the Integer fields are 0 and the
    ''' Boolean fields are False.
    ''' </summary>
    Public KABME310_BNR As String
    Public KABME310_ADR As String
    Public KABME310_AAB As String
    Public KABME310_FNR As Integer
    Public KABME310_NAK As Integer
    Public KABME310_TEX As String
    Public KABME310_OZ_ As String
    Public KABME310_ADB As String
    Public KABME310_IX As String
    Public KABME310_REB As Boolean
    Public KABME310_LAD As String
    Public KABME310_SME As Boolean
    Public KABME310_KTR As String
    Public KABME310_WE1 As String
    Public KABME310_WE2 As String
    Public KABME310_WE3 As String
    Public KABME310_WE4 As String
    Public KABME310_WE5 As String
    Public KABME310_RZ1 As String
    Public KABME310_RZ2 As String
    Public KABME310_RZ3 As String
    Public KABME310_RZ4 As String
    Public KABME310_RZ5 As String
    Public KABME310_K09 As String
    Public KABME310_FAK As String
    Public KABME310_KZ As String

#End Region
#Region " Object-Deklarationen / App-Info "

    ''' <summary>
    ''' This starts as Nothing. An OdbcTransaction is tied to one open connection, and disposing it
    ''' without a commit rolls back the pending work.
    ''' </summary>
    Private transPGM As OdbcTransaction

    '*** DataAdapter / Data-Table

    Private cbKABMEK As OdbcCommandBuilder

    ''' <summary>
    ''' Each OdbcCommandBuilder generates the insert, update and delete commands for the
    ''' single-table select of the data adapter it is bound to.
    ''' </summary>
    Private cbKABMED As OdbcCommandBuilder

#End Region
#Region " Lokale Variablen "

    ''' <summary>
    ''' Decimal keeps base-10 fractions exact: 0.1 + 0.2 gives exactly 0.3, whereas Double would
    ''' not.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal
    Private adr1 As String
    Private adr2 As String
    Private adr3 As String
    Private adr4 As String
    Private adr5 As String
    Private W1 As String
    Private W2 As String
    Private W3 As String
    Private W4 As String
    Private W5 As String

#Region " Delegates and Events "
#End Region
#End Region


End Class
