' Declares the designer-managed fields of a form built on the iBSForm base class: toolbar
' separators, menu items, a toolbar button and an iBSButton. They are declared WithEvents so
' handler methods can bind to them through Handles clauses. The form also holds public string
' fields and a private ODBC transaction as state. Dispose frees the designer component container
' before calling the base class.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABPV215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' WithEvents means that when this field is reassigned, the handlers are unhooked from the old
    ''' control and hooked to the new one.
    ''' </summary>
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator

#Region "Deklarations und Properties"

    ''' <summary>
    ''' Public strings can be read and written by any code holding the form instance; nothing here
    ''' assigns them, so they stay Nothing until set.
    ''' </summary>
    Public OZ_ORG As String
    Public OZ_ANZ As String
    Public POV_01 As String
    Public POV_02 As String
    Public POV_03 As String
    Public POV_04 As String
    Public POV_05 As String
    Public POV_06 As String
    Public POV_07 As String
    Public POV_08 As String
    Public POV_09 As String
    Public POV_10 As String


    ''' <summary>
    ''' Holding the transaction as a field lets several methods of the form share one ODBC
    ''' transaction; it is Nothing until assigned.
    ''' </summary>
    Private transPGM As OdbcTransaction
    ' SELECT-DS 

    'Tabelle KABPRO

    'Tabelle KABPOV

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components may never be created, hence the Nothing check; when disposing is False the
        ' call comes from finalization, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even without
        ' a component container.
        MyBase.Dispose(disposing)
    End Sub

End Class
