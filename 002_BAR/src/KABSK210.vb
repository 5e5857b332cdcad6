<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    ''' <summary>
    ''' tsm_MIT and tsm_OHNE are different items from tsn_MIT and tsn_OHNE. A handler attached to
    ''' one of them does not fire for the other.
    ''' </summary>
    Friend WithEvents tsm_MIT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OHNE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_RTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SOL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton

    Dim dtKABPOA As DataTable
    'LaGs Form statt als Modalform auch als ModelessDialogbox starten !
    'Statt Me muss in dem Fall AppVar.AktivesFrm bzw. AktMDI oder AktDlg verwendet werden.
    'Bei DB Zugriffen muss Verbindung bzw. Konnection explizit als BDE bzw. ADO Verbindung
    'übergeben werden (DBConn Variable). Es kann aber auch eine ADO-Verbindung als Transaktion 
    'verwendet werden.
    'Mit SAVE_CURRENT_GRID_COLOR kann man anstatt DoColorQuery auch die schon akt. eingestellten Farben
    'übergeben.
    Dim cbKABPOS As System.Data.Odbc.OdbcCommandBuilder
    Dim cbKABPOS1 As System.Data.Odbc.OdbcCommandBuilder

    'Für Infragistics Textbearbeitung

    'Für Protokoll

End Class
