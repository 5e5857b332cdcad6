' Declares an ODBC transaction field and the controls of the KABKT111 form, an iBSForm: menu
' items, toolbar buttons, separators, text editors with labels, two buttons and a grid. Each
' control is held in a Friend WithEvents field, so Handles clauses on methods of this class can
' bind to its events and code in the same assembly can reach it. The System.Data.Odbc import lets
' OdbcTransaction be written by its short name.
Imports System.Data.Odbc
Imports iBSPRJ_KONST
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' A transaction begun on one connection covers only that connection, so work on the other
    ''' commits on its own. While it is open, every command run on its connection needs its
    ''' Transaction property set to it, or the ODBC provider throws.
    ''' </summary>
    Private transPGM As OdbcTransaction


    '------------------------------------------------------

#Region " Vom Windows Form Designer generierter Code "

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning another item to it moves any Handles-bound
    ''' handlers to the new item, and assigning Nothing detaches them; the same holds for every
    ''' field below.
    ''' </summary>
    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_DRUCK As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' F11 is an iBSButton, a different type from the ToolStripButton fields tsb_LOESCHEN and
    ''' tsb_DRUCK declared above it.
    ''' </summary>
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' There are nine AG_ text editors, with iBSLabel fields declared between them. The order of
    ''' declaration here does not set their position or tab order on the form.
    ''' </summary>
    Friend WithEvents AG_ORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_PLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_LKZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_NAME4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_NAME3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_NAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_NAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_ANREDE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KDNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_BEZ2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_BEZ3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    ''' <summary>
    ''' B_BAUHERR1 is the second iBSButton field besides F11.
    ''' </summary>
    Friend WithEvents B_BAUHERR1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Ansprechpartner_AG As CYLARIA.ENTW.iBS.iBSuTextEditor
    ''' <summary>
    ''' BAANZ is the only grid field in this class, an iBSuGrid.
    ''' </summary>
    Friend WithEvents BAANZ As CYLARIA.ENTW.iBS.iBSuGrid

#End Region

End Class
