Partial Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_ALLE As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BAUAKTE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PROG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_DLL As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents B_BAUAKTE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_PROG As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_FASTVIEWER As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents FASTVIEWER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LB_FASTVIEWER As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents B_ANZ_INFO As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ANZ_INFO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ARCHIV As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ARCHIV As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_RTF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents B_DRUCKVORLAGEN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DRUCKVORLAGEN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GB_MODULE As System.Windows.Forms.GroupBox
    Friend WithEvents CB_ALF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_MAS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_AUS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KAL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSButton1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents PASSWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SP_RTF_CPI As System.Windows.Forms.NumericUpDown
    Friend WithEvents B_REB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents REB As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_ALTGRAD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_ALF_FIRMA As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
