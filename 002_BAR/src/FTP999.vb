' Declares the designer-held fields of a form built on iBSForm: menu items, toolbar buttons,
' separators, a text editor, a grid and two WinForms timers. The fields are declared WithEvents,
' so handlers elsewhere in the class can bind to them through Handles clauses. Two Decimal fields
' hold running values, and the Dispose override releases the designer's component container before
' passing control to the base form.
Imports System.Data.Odbc
Imports System.ComponentModel
Imports CYLARIA.ENTW.iBS.Win.Controls
Imports iBSWin.util
Imports iBS.DataAccess
Imports System.Runtime.InteropServices
Imports iTEXTHELP
Imports iBS
Imports iBSGLModule
Imports iBSWin.control
Imports iBSWin.base
Imports iBSWin.container
Imports iBSWin.util.language
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.EmbeddableImageRenderer
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win.UltraWinToolTip
Imports System.Threading
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is a Friend field, so other code in the same assembly can reach it as well as
    ''' this form.
    ''' </summary>
    Friend WithEvents tsm_FastMaster_Alt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator106 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_Anrufweiterleitung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PASSWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_iPhoneTicker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Apple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Fahrplanauskunft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_Telekom_Festnetz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Telekom_Mobil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ebay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Pearl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can touch these
    ''' controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_FTP_PBO As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FTP_PBO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RUN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_FTP_Bilder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

#Region "Felder"

    ''' <summary>
    ''' Decimal fields start at zero when the form is constructed.
    ''' </summary>
    Dim Km_Summe As Decimal
    Dim Sek_Summe As Decimal
#End Region

    ''' <summary>
    ''' The debugger steps over this method instead of stopping in it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing check limits this to an explicit Dispose call and skips it during
        ' finalization. The Nothing check covers a form that never created the container.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base call runs in every case, so the form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
