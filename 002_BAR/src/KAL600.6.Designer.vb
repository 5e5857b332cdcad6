Partial Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents B1_L2_LON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_L2_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_L1_GES As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_L1_LON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_L1_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_GML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_SU_GES As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B1_SU_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B2_BZN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B2_BZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B2_LE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B2_SU_ERH As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B2_GML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_USTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_USTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_GML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_GES As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_NSTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_NSTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_SSTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SSTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_FSTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_FSTD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_EZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_EZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_LZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_LZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_SZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_SU_VZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B3_VZUL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B4_SOZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B4_GML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B4_SU_SOZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_AUS_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_AUS_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_AUS_AKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_VPF_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B5_FKO_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
