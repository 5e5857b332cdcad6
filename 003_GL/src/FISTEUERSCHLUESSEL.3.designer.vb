Partial Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneKTO_SKONTO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneKTO_AB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneKTO_STEUER As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uosNUM3 As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uosNUM6 As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uosKZ_SPERRE As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uosNUM2 As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents lblNUM6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneNUM1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneBELA_AB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneBELA_ANZ As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneBELA_ANF As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneBELA_WERW_EUST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneNUM5 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneBELA_SKONTO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneBELA_STEUER As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneSATZ As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents unePROZ_AB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboRNG As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ucboART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneKZ_VOR_MWST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneKZ_VOR_VST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
End Class
