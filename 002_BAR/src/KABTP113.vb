' Declares, for a designer-managed form deriving from iBSForm, its toolbar and menu items, two
' iBSButton fields, a DataTable and two ODBC command builders. Controls are declared WithEvents so
' handlers bound with Handles clauses follow whatever instance each field holds.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports iBSClass
Imports remitec


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABTP113
    Inherits iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new object to one of these fields detaches Handles-clause
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_POSUCH As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OPTIONEN_LT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MIT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OHNE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_RTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SOL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton

#Region "Deklarationen"
    ''' <summary>
    ''' No adapter is declared alongside this table, so its rows cannot be saved back through a
    ''' field of this class.
    ''' </summary>
    Private dtKABPOA As DataTable

    ''' <summary>
    ''' An OdbcCommandBuilder generates insert, update and delete commands only once tied to an
    ''' OdbcDataAdapter whose select reads one keyed table; until assigned, this field stays
    ''' Nothing.
    ''' </summary>
    Private cbKABPOS As OdbcCommandBuilder

    ''' <summary>
    ''' A builder serves one adapter at a time, so this second field lets another adapter get its
    ''' own generated commands.
    ''' </summary>
    Private cbKABPOS1 As OdbcCommandBuilder



#End Region


End Class
