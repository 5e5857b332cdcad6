' Declares the controls and form-level state of KABGM300, a form derived from iBSForm, and holds
' no logic of its own. Because the class is Partial, every declaration of KABGM300 compiles into
' one type, so these fields can be used from anywhere in it. The buttons, menu items and check box
' are Friend WithEvents fields, so Handles clauses can bind their events. The data table, the two
' ODBC command builders and the Decimal total keep state from one call to the next.
#Region "Imports"

Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Drawing
Imports combit.Reporting
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
#End Region 'Imports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Components added to this container are disposed together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches every Handles-bound handler from the
    ''' old object and attaches it to the new one, so replacing one of these controls at run time
    ''' moves its event handling with it.
    ''' </summary>
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_EXCEL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABPO113 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KAL350 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_M0 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_NULL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OPTIONEN_LT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MIT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OHNE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator

#Region "Globale Variablen"

    ''' <summary>
    ''' This is a private reference field, so only code inside KABGM300 can reach it, and it stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Private dtKABPOA As DataTable

    ''' <summary>
    ''' An OdbcCommandBuilder builds INSERT, UPDATE and DELETE commands from the SelectCommand of
    ''' the one OdbcDataAdapter it is bound to. It can only build UPDATE and DELETE if the selected
    ''' columns include a primary key or a unique column.
    ''' </summary>
    Private cbKABPOS As OdbcCommandBuilder

    ''' <summary>
    ''' Each builder serves a single adapter, so a second builder lets a second adapter get its own
    ''' generated commands, separate from cbKABPOS.
    ''' </summary>
    Private cbKABPOS1 As OdbcCommandBuilder

    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so a running total stays free of binary rounding
    ''' drift. For example, 0.1 + 0.2 gives exactly 0.3 as Decimal but 0.30000000000000004 as
    ''' Double.
    ''' </summary>
    Private sum_lv As Decimal
#End Region ' Globale Variablen

End Class
