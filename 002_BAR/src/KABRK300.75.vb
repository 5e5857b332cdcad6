Imports System.Data.Odbc

Partial Public Class KABRK300

    ''' <summary>
    ''' Start of the invoice screen, run from Load: opens the two connections (a failure leaves
    ''' DollarStatus -999 and the reads below report their own errors), records the program start,
    ''' then fills the firm list, the settings, the constant texts, the invoice types, the column
    ''' captions, the units and the project list, and last, as a switch to the firm chosen in the
    ''' list, that firm's lists, series and invoices.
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
        L_ANMELDEN()
        L_HOLE_AF()
        L_HOLE_VG()
        L_HOLE_TE()
        L_HOLE_VA()
        L_HOLE_MT()
        L_HOLE_ME()
        L_HOLE_PR()
        L_FIRMENWECHSEL()
        StartMerker = False
    End Sub

    ''' <summary>
    ''' Saves the settings of this user that L_HOLE_VG reads: window, splitter, invoice type, font
    ''' size and the state of each menu switch (checked items as "T"/"F", text boxes as their
    ''' text). Entries not named here keep their stored values.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim schalter() As String = {"tsm_AKTBKR", "tsm_ALF_FNR", "tsm_BDBEZ", "tsm_F8F2",
            "tsm_LEKZ", "tsm_OP_BKR", "tsm_PROZ", "tsm_SCHRIST", "tsm_TAB", "tsm_TON", "tsm_TT", "tsm_UST_P13", "tsm_VPREIS",
            "tsm_WIF_ART", "tsm_WIF_BBO", "tsm_WIF_EKO", "tsm_WIF_KST", "tsm_WIF_KUN", "tsm_WIF_P13", "tsm_WIF_P14",
            "tsm_WIF_RNR", "tsm_WIF_TX1", "tsm_WIF_TX3", "tsm_WIF_TX8", "tsm_WIF_UNR", "tsm_WIF_ZNR", "TSM_SA"}
        Using cmd As New OdbcCommand("SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?", cnnPGMKAIBS)
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            Try
                daKAVOR.SelectCommand = cmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                If dtKAVOR.Rows.Count = 0 Then Exit Sub
                Dim builder As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
                Dim DRVOR As String = iBSStr(dtKAVOR.Rows(0)("DRVOR"))
                For Each id As String In schalter
                    ' The menu items are Friend, which late binding does not see.
                    Dim p As Reflection.PropertyInfo = GetType(KABRK300).GetProperty(id, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
                    If p Is Nothing Then Continue For
                    Dim item As Object = p.GetValue(Me)
                    If TypeOf item Is ToolStripMenuItem Then
                        PutItemID(DRVOR, id, If(CType(item, ToolStripMenuItem).Checked, "T", "F"))
                    ElseIf TypeOf item Is ToolStripItem Then
                        PutItemID(DRVOR, id, CType(item, ToolStripItem).Text)
                    End If
                Next
                ' The single-line option and its items stand under the keys L_HOLE_VG reads.
                PutItemID(DRVOR, "tsm_BT1", If(tsm_BT1X.Checked, "T", "F"))
                PutItemID(DRVOR, "tsm_BT1_ANZ", If(tsm_BT1X_ANZ.Checked, "T", "F"))
                PutItemID(DRVOR, "tsm_BT1_XX", If(tsm_BT1X_01.Checked, "1", If(tsm_BT1X_02.Checked, "2", If(tsm_BT1X_05.Checked, "5", "10"))))
                If WindowState = FormWindowState.Maximized Then
                    PutItemID(DRVOR, "MERKER_MAX", "")
                Else
                    PutItemID(DRVOR, "MERKER_MAX", "T")
                    PutItemID(DRVOR, "X_POS", CStr(DesktopBounds.X))
                    PutItemID(DRVOR, "Y_POS", CStr(DesktopBounds.Y))
                    PutItemID(DRVOR, "ME_X", CStr(DesktopBounds.Width))
                    PutItemID(DRVOR, "ME_Y", CStr(DesktopBounds.Height))
                End If
                PutItemID(DRVOR, "SPLITTER_HOR", CStr(SPLITTER_HOR.SplitterDistance))
                PutItemID(DRVOR, "TYP", iBSStr(DD_TYP.Value).Trim)
                PutItemID(DRVOR, "RD_Font", CStr(iBSInt(UD_RD_TEXT.Value)))
                dtKAVOR.Rows(0)("DRVOR") = DRVOR
                daKAVOR.Update(dtKAVOR)
            Catch ex As Exception
                Dim objError As New Fehlermeldung(New StackTrace(), ex, False)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the constant invoice texts that L_HOLE_TE reads (record of this form, user "TEXTE").
    ''' </summary>
    Private Sub L_SETZE_TE()
        Using cmd As New OdbcCommand("SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?", cnnPGMKAIBS)
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "TEXTE"
            Try
                daKAVOR.SelectCommand = cmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                If dtKAVOR.Rows.Count = 0 Then Exit Sub
                Dim builder As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
                Dim DRVOR As String = iBSStr(dtKAVOR.Rows(0)("DRVOR"))
                PutItemID(DRVOR, "P13", tst_P13.Text.Trim)
                PutItemID(DRVOR, "P14", tst_P14.Text.Trim)
                PutItemID(DRVOR, "PF", tst_PF.Text.Trim)
                PutItemID(DRVOR, "TEZEI", tst_TEZEI.Text.Trim)
                PutItemID(DRVOR, "Bearbeitung", tst_Bearbeitung.Text.Trim)
                PutItemID(DRVOR, "BA_KAT", tst_KAT.Text.Trim)
                PutItemID(DRVOR, "Zusatztext", tst_TEXT_03.Text.Trim)
                dtKAVOR.Rows(0)("DRVOR") = DRVOR
                daKAVOR.Update(dtKAVOR)
            Catch ex As Exception
                Dim objError As New Fehlermeldung(New StackTrace(), ex, False)
            End Try
        End Using
    End Sub

End Class
