' Declares the designer-side part of a form built on iBSForm, holding its menu items, toolbar
' buttons, labels, text editors and a button as WithEvents fields. It also keeps an ODBC
' transaction and command builder as form-level state, and releases the designer's component
' container on disposal.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win.Misc
Imports Infragistics.Excel
Imports System.Drawing
Imports Infragistics.Win.UltraWinEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Für Windows Form-Designer erforderlich
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class bind to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents tsm_AGK As ToolStripMenuItem
    Friend WithEvents tsm_WUG As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents tsb_EDITOR As ToolStripButton
    Friend WithEvents IBSLabel2 As iBSLabel
    Friend WithEvents IBSLabel1 As iBSLabel
    Friend WithEvents LN_PRO As iBSuTextEditor
    Friend WithEvents SK_PRO As iBSuTextEditor
    Friend WithEvents B_NEU As iBSButton
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents tsm_ZFAK As ToolStripMenuItem

#Region "Formularvariablen"

    ''' <summary>
    ''' Kept at form level, so the transaction can live across more than one method call.
    ''' </summary>
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' An OdbcCommandBuilder derives insert, update and delete commands for an adapter from its
    ''' select command.
    ''' </summary>
    Private cbKABPRZ As OdbcCommandBuilder

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on explicit disposal, and only if the designer created
        ' one.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
