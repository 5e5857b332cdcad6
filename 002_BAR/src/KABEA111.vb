' Designer-side part of the KABEA111 form, which extends iBSForm and declares its menu items,
' separators, toolbar button, text editor, group box and label as WithEvents fields so that
' Handles clauses in the partial class can bind to their events. Dispose frees the designer
' component container before handing off to the base form. Four private fields hold per-form
' state: a text string, application variables, application colours and an ODBC transaction.
Imports iBSGLModule
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinToolTip

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABEA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is true, so the finalizer path leaves
        ' managed objects alone, and a form with no container skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents EPAUF_VER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator

    Private Me_Text As String
    Private AppVar As AppVariable
    Private AppFarbe As AppFarben
    ''' <summary>
    ''' Held at form level so one transaction can be shared across the form's methods.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

End Class
