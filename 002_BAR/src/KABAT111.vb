' Designer-generated declarations for the KABAT111 form, which derives from iBSForm. The controls
' are declared as WithEvents fields so that Handles clauses can bind to their events: a button,
' two rich text boxes, toolbar buttons, menu items and separators. Dispose releases the designer's
' component container before the base form cleans up. The class also holds an ODBC transaction
' field that is shared across the form.
Imports iBS
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports iBS.Console
Imports Infragistics.Win.UltraWinTabControl
Imports System.ComponentModel
Imports System.Net.Mail
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABAT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, where disposing is True;
        ' during finalization managed components are left alone, and a form with no components
        ' skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs in both cases, after the container has been released.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets methods of this class subscribe declaratively through Handles clauses;
    ''' assigning a new object to a field moves those subscriptions to it.
    ''' </summary>
    Friend WithEvents F11 As iBSButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsb_DRUCKEN As ToolStripButton
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsm_HINWEIS As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsm_RTF As ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL As ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_09 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_10 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_11 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_12 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER As ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_09 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_10 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_11 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_12 As ToolStripMenuItem
    Friend WithEvents tsm_RTF_XX As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator


    ''' <summary>
    ''' A private ODBC transaction that stays Nothing until assigned; as a field it is shared by
    ''' every method of the form rather than scoped to a single call.
    ''' </summary>
    Dim transPGM As OdbcTransaction





End Class
