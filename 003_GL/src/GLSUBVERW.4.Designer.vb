Partial Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteSB_GUELTIG_VON As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSB_KTEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnNeu As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiFKTBescheinigung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents udteSB_DAT_WIEDERVORLAGE As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSB_LTEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents cmnuArchiv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiArchivZuordnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiArchivLoesen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uteUST1TG_T_FIN_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uneUST1TG_FIN_NR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ucboUST1TG_BUNDESLAND As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteUST1TG_STEUER_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteUST1TG_GUELTIG_BIS As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteUST1TG_GUELTIG_VON As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneUST1TG_LFDNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ugUST1TG As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugSBdruckenSB_ART As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uosSBdruckenWie As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents btnSBdrucken As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiPAR_GLBESCHART As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents utcSB As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteSB_ERHALTEN_AM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSB_BEANTRAGT_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents udteSB_BEANTRAGT_AM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
End Class
