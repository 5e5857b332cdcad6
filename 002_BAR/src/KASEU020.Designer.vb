Imports CYLARIA.ENTW.iBS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents cnm218 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cnm218_Rechner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm218_Editor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cnm_CUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_COPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_PASTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFernwartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents EXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_EXCEL As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DD_KT As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DD_WG As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NEU_DIREKT As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents GB_NEU As iBSuGroupBox
    Friend WithEvents NEU_NR As iBSuTextEditor
    Friend WithEvents IBSLabel40 As iBSLabel
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents NEU_SP2 As iBSuTextEditor
    Friend WithEvents IBSLabel39 As iBSLabel
    Friend WithEvents NEU_SP3 As iBSuTextEditor
    Friend WithEvents IBSLabel38 As iBSLabel
    Friend WithEvents NEU_SP4 As iBSuTextEditor
    Friend WithEvents IBSLabel37 As iBSLabel
    Friend WithEvents NEU_SP5 As iBSuTextEditor
    Friend WithEvents IBSLabel36 As iBSLabel
    Friend WithEvents NEU_SP6 As iBSuTextEditor
    Friend WithEvents IBSLabel33 As iBSLabel
    Friend WithEvents NEU_SP1 As iBSuTextEditor
    Friend WithEvents IBSLabel32 As iBSLabel
    Friend WithEvents IBSLabel29 As iBSLabel
    Friend WithEvents NEU_ZBIS As iBSuTextEditor
    Friend WithEvents NEU_ZVON As iBSuTextEditor
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents IBSLabel30 As iBSLabel
    Friend WithEvents IBSLabel31 As iBSLabel
    Friend WithEvents NEU_B_EIN As iBSButton
    Friend WithEvents NEU_EIN As iBSuTextEditor
    Friend WithEvents REBU_LB_VON As iBSLabel
    Friend WithEvents NEU_AB As iBSuButton
    Friend WithEvents NEU_OK As iBSuButton
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents tsm_DIREKT As ToolStripMenuItem
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents NEU_SP9 As iBSuTextEditor
    Friend WithEvents NEU_SP8 As iBSuTextEditor
    Friend WithEvents NEU_SP7 As iBSuTextEditor
    Friend WithEvents IBSLabel5 As iBSLabel
    Friend WithEvents IBSLabel4 As iBSLabel
    Friend WithEvents IBSLabel3 As iBSLabel
    Friend WithEvents NEU_SP2L As iBSuTextEditor
End Class
