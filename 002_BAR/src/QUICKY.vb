' Declares part of a form derived from iBSForm: a set of toolbar buttons, the separators between
' them, and two public strings. The designer attribute marks this partial class as tool-generated.
' The fields are only declared here, and nothing in this code creates or assigns them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Never assigned in this code, so it stays Nothing until something sets it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers in any part of this partial class attach to these buttons through
    ''' Handles clauses, and assigning a new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents tsb_HardCopy As ToolStripButton
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsb_EDITOR As ToolStripButton
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsb_TAUSCH As ToolStripButton
    Friend WithEvents tsb_GSHIFT As ToolStripButton
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents tsb_EXPAND As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsb_KABPO113 As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsb_KABPR111 As ToolStripButton
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents tsb_PRSUCH As ToolStripButton
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator

    ''' <summary>
    ''' Public and settable from outside. Both start as Nothing, so readers must allow for that
    ''' until a value is assigned.
    ''' </summary>
    Public QUICKY_NAM As String
    Public QUICKY_BEZ As String

    ' #####################################################FaviSetup#######################################################


End Class
