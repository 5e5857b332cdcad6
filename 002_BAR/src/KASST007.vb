' Declares the controls of a form derived from iBSForm: tool strip menu items and buttons,
' separators, buttons, a label, group boxes and a check box. Every control field here is declared
' WithEvents, so event handlers elsewhere in the partial class can attach through Handles clauses.
' The class also holds the designer's components container and a private ODBC transaction field
' shared by the class's database work.
Imports System.Runtime.ExceptionServices
Imports System.Runtime.InteropServices
Imports BSM
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this menu item is WithEvents, any Handles clause naming it stops compiling if the
    ''' field is renamed or removed.
    ''' </summary>
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Tool strip separators only draw dividers between items and raise no events the form needs,
    ''' so removing one changes layout alone.
    ''' </summary>
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Like the other toolbar button, this one is WithEvents, so its click handler binds by field
    ''' name.
    ''' </summary>
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_INFO As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    ''' <summary>
    ''' These group boxes act as containers, so moving a control into or out of one changes its
    ''' parent and its position coordinates.
    ''' </summary>
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox


    ''' <summary>
    ''' An OdbcTransaction belongs to the connection that began it. While it is open, every command
    ''' run on that connection, including adapter commands, needs this object set as its
    ''' Transaction, or execution throws.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction


End Class
