Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents MWANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ZBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LB_Angebotnummer As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Wartesaalnummer As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents A_KATALOG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_KATALOG As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents KATALOG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Materialkatalog As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_PROJEKT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Projekt As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents A_STATUS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_P14 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents KOST As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Kostenstelle As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ELKO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Erlöskonto As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ZB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ZB As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_USTNR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_KD As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents USTNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Umsatzsteuer_ZB As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ART_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AZNR As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DD_ART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_Rechnungsart As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TEXT_08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_02 As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
