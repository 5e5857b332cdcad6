Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_AUS_KAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_BLE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_SUB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_UHR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_REF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_GRU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_ART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_OZM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_TE1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_TE2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_TE3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_TE4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUS_TE5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABDD113 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator216 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator210 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator217 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DT111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EU111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator218 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FTA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator220 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FTA_00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator221 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FTA_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FTA_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FTA_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FTA_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FTA_05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FTA_06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FTA_07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TON_PROFAV_T00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TON_LOGIN_T00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator223 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_TON_ENDE_T00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator224 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator222 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_PF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator225 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tst_ANI As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_TON_ENDE_T11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TON_LOGIN_T11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TON_PROFAV_T11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TON_ENDE_T12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_PRO_AUFTRAG As System.Windows.Forms.ToolStripMenuItem

End Class
