' Designer-generated partial form derived from iBSForm that declares a button, tool strip items
' and menu items WithEvents, so Handles clauses can bind their events, and keeps a private
' DataView and two string fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents B_MARK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_KTR As ToolStripButton
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripTextBox2 As ToolStripTextBox
    Friend WithEvents tsm_PLANER As ToolStripMenuItem

    ''' <summary>
    ''' Private, unlike the Friend controls above, so only this class can reach this view.
    ''' </summary>
    Private dvKABPRO As Data.DataView

    Private pr_von1 As String
    Private pr_bis1 As String

End Class
