' Declares a Windows Forms form derived from iBSForm. Its fields hold labels, three combo boxes,
' one button, and tool strip buttons, menu items and separators, plus a field for an ODBC
' transaction. Each control field is Friend WithEvents, so a handler with a Handles clause on that
' field is attached to whatever instance the field holds and moves with it on reassignment. The
' DesignerGenerated attribute marks these declarations as ones the Windows Forms Designer
' rewrites.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaration order has no effect on layout or tab order in Windows Forms, so label 6 coming
    ''' before label 5 here changes nothing on screen.
    ''' </summary>
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    ''' <summary>
    ''' Handles clauses bind to these field names, so renaming a combo field means updating every
    ''' handler that names it.
    ''' </summary>
    Friend WithEvents DD_KA_VERSI As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents TELLERIOLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_REP As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents TELLERIOLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_REIFEN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents TELLERIOLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    ''' <summary>
    ''' The QUICKY button and the QUICKY menu item below are separate objects. A Click handler on
    ''' one does not run for the other unless its Handles clause lists both fields.
    ''' </summary>
    Friend WithEvents tsb_QUICKY As ToolStripButton
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents tsm_QUICKY As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_EDITOR As ToolStripButton
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator

#Region "Declarations"

    ''' <summary>
    ''' An open transaction ties up its connection. Every OdbcCommand run on that connection,
    ''' including the commands of the data adapters, needs this object set as its Transaction until
    ''' commit or rollback, or execution throws. It covers only the connection that began it, so
    ''' work on the other connection is not part of it.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

#End Region

End Class
