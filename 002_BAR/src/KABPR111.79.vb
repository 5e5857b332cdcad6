Partial Friend Class KABPR111

    ''' <summary>
    ''' Start of the project screen, run from Load: opens the two connections (a failure leaves
    ''' DollarStatus -999 and the reads below report their own errors), sets the title and font,
    ''' binds the grids and reads the settings (L_HOLE_VG), loads the global and user settings
    ''' (LADE_GLOBAL, LADE_USER, as iBSMENU does at its start), records the program start in KAVOR
    ''' (L_ANMELDEN), fills the favourites and the project favourites (L_HOLE_PF), the status list
    ''' (L_HOLE_ST), reads the project filter (L_HOLE_PR) and the company's project-number pattern
    ''' (L_HOLE_PM, which offers Projekt anlegen when there is one), lists the projects, shows today's
    ''' follow-ups (L_HOLE_WV) and the user's current project ("0" is none).
    ''' </summary>
    Private Sub L_START()
        StartMerker = True
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999 ' Verbindung zur Datenbank nicht möglich
        End Try
        Me.Text = Me_Text
        L_SCHRIST()
        L_HOLE_VG()
        LADE_GLOBAL()
        LADE_USER()
        L_ANMELDEN()
        L_HOLE_PF()
        L_HOLE_ST()
        L_HOLE_PR()
        L_HOLE_PM()
        L_PR_LIST()
        L_HOLE_WV()
        ' Only the project that the user's KAUSER row names (L_HOLE_VG falls back to another one).
        If BAR_Global.dtKAUSER.Rows.Count > 0 AndAlso BAR_Global.PROJEKT_NR <> "0" AndAlso iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")).Trim = BAR_Global.PROJEKT_NR Then L_ANZ_PRO(BAR_Global.PROJEKT_NR)
        StartMerker = False
    End Sub

End Class
