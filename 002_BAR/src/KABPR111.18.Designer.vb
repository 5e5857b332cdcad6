Imports CYLARIA.ENTW.iBS

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_I_Beck As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator85 As ToolStripSeparator
    Friend WithEvents tsb_POSUCH As ToolStripButton
    Friend WithEvents ToolStripSeparator86 As ToolStripSeparator
    Friend WithEvents LL_HOE As iBSLinkLabel
    Friend WithEvents REFERENZ As iBSuTextEditor
    Friend WithEvents LB_REFERENZ As iBSLabel
    Friend WithEvents OZ_MASKE As iBSuTextEditor
    Friend WithEvents LB_OZ_MASKE As iBSLabel
    Friend WithEvents tst_NEU As ToolStripTextBox
    Friend WithEvents ToolStripSeparator88 As ToolStripSeparator
    Friend WithEvents B_NEU As iBSButton
    Friend WithEvents tsm_ANLAGE As ToolStripMenuItem
    Friend WithEvents PVANZ_alt As iBSuGrid
    Friend WithEvents tsm_PVANZ_alt As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator89 As ToolStripSeparator
    Friend WithEvents tsm_ZEIHOE As ToolStripMenuItem
    Friend WithEvents LB_Zusatztext_1 As iBSLabel
    Friend WithEvents AD_TEXT1 As iBSuTextEditor
    Friend WithEvents tst_Zusatztext_1 As ToolStripTextBox
    Friend WithEvents LB_Zusatztext_3 As iBSLabel
    Friend WithEvents AD_TEXT3 As iBSuTextEditor
    Friend WithEvents LB_Zusatztext_2 As iBSLabel
    Friend WithEvents AD_TEXT2 As iBSuTextEditor
    Friend WithEvents tst_Zusatztext_2 As ToolStripTextBox
    Friend WithEvents tst_Zusatztext_3 As ToolStripTextBox
    Friend WithEvents tsm_STANDARD As ToolStripMenuItem
    Friend WithEvents tsm_FastMaster_Alt As ToolStripMenuItem
    Friend WithEvents tsm_KABKO113 As ToolStripMenuItem
    Friend WithEvents tsm_KABUP113 As ToolStripMenuItem
    Friend WithEvents tsm_KABGL113 As ToolStripMenuItem
    Friend WithEvents tsm_KABSA113 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator90 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator87 As ToolStripSeparator
    Friend WithEvents tsm_POSUCH As ToolStripMenuItem
    Friend WithEvents tsm_KAL113 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator91 As ToolStripSeparator
    Friend WithEvents tsm_KAL280 As ToolStripMenuItem
    Friend WithEvents tsm_KAL285 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator92 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
End Class
