' Declares a Windows Forms window built on iBSForm, together with its toolbar buttons, menu items,
' separators, combo boxes, labels, check box, buttons and private data-access fields. Every
' control field is Friend WithEvents, so event handlers can attach to it through Handles clauses,
' and they follow the field whenever it is reassigned. No field has an initializer, so each one is
' Nothing until something assigns it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Components registered with this container are disposed when the container is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Separators only draw a divider between neighbouring toolbar or menu items. Their numbered
    ''' names say nothing about where they appear.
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
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_KABKT111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' As WithEvents fields, the custom iBS controls can take Handles clauses just like the
    ''' standard ToolStrip items.
    ''' </summary>
    Friend WithEvents DD_KTR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel54 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_MTEXTE As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripTextBox hosts an editable text box inside a tool strip. Its Text property holds
    ''' whatever the user typed there.
    ''' </summary>
    Friend WithEvents tst_AR_TEXT As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_M0 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CE_ANR As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_ANR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KONV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_LOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OPTIONEN_LT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MIT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OHNE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator

#Region "Variablen - Deklaration"


    ''' <summary>
    ''' Untyped DataTable whose columns come from whatever fills it. Code reading it must therefore
    ''' use column names that exist in that result.
    ''' </summary>
    Private dtKABPOA As DataTable


    ''' <summary>
    ''' Once bound to an OdbcDataAdapter, it builds that adapter's insert, update and delete
    ''' commands from the adapter's select command. Update and delete can only be generated if that
    ''' select returns a primary key or unique column.
    ''' </summary>
    Private cbKABPOS As Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' A command builder serves a single adapter, so each adapter that writes back needs a builder
    ''' of its own.
    ''' </summary>
    Private cbKABKTM As Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' Kept separate from cbKABPOS for the same reason: one builder cannot generate commands for
    ''' two adapters.
    ''' </summary>
    Private cbKABPOS1 As Odbc.OdbcCommandBuilder

#End Region

#Region "Form Eigenschaften"

#End Region

#Region "Form INITIALISIEREN"

#End Region


End Class
