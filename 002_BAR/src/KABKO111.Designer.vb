Imports CYLARIA.ENTW.iBS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents cmnAnzeige As ContextMenuStrip
    Friend WithEvents tsmiLoeschen As ToolStripMenuItem
    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents START_GE As iBSButton
    Friend WithEvents cnm218 As ContextMenuStrip
    Friend WithEvents cnm218_Rechner As ToolStripMenuItem
    Friend WithEvents cnm218_Editor As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents cnm_CUT As ToolStripMenuItem
    Friend WithEvents cnm_COPY As ToolStripMenuItem
    Friend WithEvents cnm_PASTE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tsmFernwartung As ToolStripMenuItem
    Friend WithEvents tsmFunktion As ToolStripMenuItem
    Friend WithEvents F8 As iBSButton
    Friend WithEvents F7 As iBSButton
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GB_PROJEKT As iBSuGroupBox
    Friend WithEvents ANZ_OZ As iBSuTextEditor
    Friend WithEvents A_PROJEKT As iBSuTextEditor
    Friend WithEvents GB_OZ As iBSuGroupBox
    Friend WithEvents OZANZ As iBSuGrid
    Friend WithEvents F2 As iBSButton
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents H_ZIEL As iBSuTextEditor
    Friend WithEvents IBSLabel2 As iBSLabel
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents B_PRSUCH As iBSButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents CB_MAS As iBSCheckBox
    Friend WithEvents CB_AUS As iBSCheckBox
    Friend WithEvents CB_KAL As iBSCheckBox
    Friend WithEvents IBSuGroupBox4 As iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As iBSuGroupBox
    Friend WithEvents B_Q As iBSButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsm_PRSUCH As ToolStripMenuItem
    Friend WithEvents B_MARK As iBSButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents B_SELECT As iBSButton
    Friend WithEvents cms_M As ContextMenuStrip
    Friend WithEvents cms_MARK As ToolStripMenuItem
    Friend WithEvents CB_EP0 As iBSCheckBox
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
End Class
