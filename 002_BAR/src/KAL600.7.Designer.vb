Partial Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents B5_RZV_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_REG_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_REG_AKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_RZV_AKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_FKO_AKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_VPF_AKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_RZV_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_REG_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_FKO_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_VPF_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_NKO_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_NKO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_STD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_ZWI As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_GML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_PRO_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_PRO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_KGW_PRO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_KGW_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_NNF_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_NNF_PRO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_SUM_GES As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_SON_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_SON_PRO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B6_GML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
End Class
