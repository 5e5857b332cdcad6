' Saves the current user's settings for this form into the KAVOR table: window placement, menu
' check states, combo texts, splitter positions and grid row data. L_SETZE_VG reads the KAVOR row
' keyed by the form name and AppVar.BENUTZER, then passes the row's DRVOR text to one PutItemID
' call per setting, each with a fixed key name. Whatever DRVOR holds after those calls is written
' back into the same row and saved through daKAVOR. Some settings are skipped and keep the value
' already in DRVOR: ANZEIGE_AB, the three colour combos when empty, and any value read from a grid
' that throws. On a caught error a dialog is shown only when BAR_Global.StandardMenue is "111".
' L_SETZE_LP is called afterwards unless that check exits early.
Imports Infragistics.Win

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills dtKAVOR with the KAVOR row for this form and user, edits its DRVOR text in place and
    ''' saves it through daKAVOR. A caught exception aborts all remaining steps, including the final
    ''' save. The method assumes the row already exists, because it only changes row 0 and never
    ''' adds one.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdTMP As New Odbc.OdbcCommand
        cmdTMP.Parameters.Clear()
        Try

            ' ODBC placeholders are bound by position, not by name, so the two Parameters.Add
            ' calls below must stay in the same order as the two "?" marks in the SQL text.
            cmdTMP.Connection = cnnPGMKAIBS
            cmdTMP.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdTMP.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdTMP.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdTMP.CommandType = CommandType.Text

            ' The same SELECT is given to the adapter so that the OdbcCommandBuilder below can
            ' derive INSERT, UPDATE and DELETE statements from it. The builder needs the selected
            ' columns to include a key for the update and delete statements.
            daKAVOR.SelectCommand = cmdTMP
            ' Clearing first makes Rows(0) the freshly read row; otherwise Fill would add to
            ' whatever rows were left from an earlier call.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim cbTMP As New Odbc.OdbcCommandBuilder(daKAVOR)
            ' The True argument makes the generated parameters take their names from the columns.
            ' These commands are what daKAVOR.Update uses at the end of the method.
            daKAVOR.InsertCommand = cbTMP.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbTMP.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbTMP.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' If no row matches this form and user, Rows(0) throws and control jumps straight to
            ' the Catch, so nothing is saved. A DBNull in DRVOR also throws here, because
            ' converting it to String fails.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' NEWROW is the same DataRow object as row 0, not a copy. The assignments to it at the
            ' end therefore mark that row as modified, and Update sends an UPDATE rather than an
            ' INSERT.
            Dim NEWROW As DataRow = dtKAVOR.Rows(0)
            ' The maximized flag is saved as "T" or "F". When the form is maximized, the position
            ' and size saved next are the maximized bounds, not the restored ones.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            ' Position and size are passed as integers to the same PutItemID helper that receives
            ' the string flags.
            PutItemID(DRVOR, "X_POS", Me.Location.X)
            PutItemID(DRVOR, "Y_POS", Me.Location.Y)
            PutItemID(DRVOR, "ME_X", Me.Width)
            PutItemID(DRVOR, "ME_Y", Me.Height)

            ' Every single-line If/Else of this shape saves a checked menu item as "T" and an
            ' unchecked one as "F". Most of them use the menu item's own name as the key.
            If tsm_FARBE_STANDARD.Checked = True Then PutItemID(DRVOR, "tsm_FARBE_STANDARD", "T") Else PutItemID(DRVOR, "tsm_FARBE_STANDARD", "F")
            PutItemID(DRVOR, "FONT", B_FONT_PRO.Text)

            ' These three form fields are saved exactly as they are. Nothing in this method
            ' changes them.
            PutItemID(DRVOR, "LetzteVariante", LetzteVariante)
            PutItemID(DRVOR, "LetztesProgramm", LetztesProgramm)
            PutItemID(DRVOR, "LetztesDruckProgramm", LetztesDruckProgramm)

            ' Each of the three grids (SAANZ, PVANZ, PR111) has three fields with the suffixes HR,
            ' HG and HB, saved unchanged under keys with the same names.
            PutItemID(DRVOR, "SAANZ_HR", SAANZ_HR)
            PutItemID(DRVOR, "SAANZ_HG", SAANZ_HG)
            PutItemID(DRVOR, "SAANZ_HB", SAANZ_HB)

            PutItemID(DRVOR, "PVANZ_HR", PVANZ_HR)
            PutItemID(DRVOR, "PVANZ_HG", PVANZ_HG)
            PutItemID(DRVOR, "PVANZ_HB", PVANZ_HB)

            PutItemID(DRVOR, "PR111_HR", PR111_HR)
            PutItemID(DRVOR, "PR111_HG", PR111_HG)
            PutItemID(DRVOR, "PR111_HB", PR111_HB)

            If tsm_EX_PRO_STATUS.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_STATUS", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_STATUS", "F")
            If tsm_EX_PRO_KUBEZ1.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_KUBEZ1", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_KUBEZ1", "F")
            If tsm_EX_PRO_KUBEZ2.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_KUBEZ2", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_KUBEZ2", "F")
            If tsm_EX_PRO_KUBEZ3.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_KUBEZ3", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_KUBEZ3", "F")
            If tsm_EX_PRO_BAUHER.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_BAUHER", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_BAUHER", "F")
            If tsm_EX_PRO_BAUEND.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_BAUEND", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_BAUEND", "F")
            If tsm_EX_PRO_SUBMIS.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_SUBMIS", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_SUBMIS", "F")
            If tsm_EX_PRO_SUBMIS_ASC.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_SUBMIS_ASC", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_SUBMIS_ASC", "F")
            If tsm_EX_PRO_SUBMIS_DESC.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_SUBMIS_DESC", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_SUBMIS_DESC", "F")
            If tsm_EX_PRO_UHRZEI.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_UHRZEI", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_UHRZEI", "F")
            If tsm_EX_PRO_KALKUL.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_KALKUL", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_KALKUL", "F")
            If tsm_EX_PRO_KALKULATOR.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_KALKULATOR", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_KALKULATOR", "F")
            If tsm_EX_PRO_BAULEITER.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_BAULEITER", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_BAULEITER", "F")
            If tsm_EX_PRO_ANLAGE.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_ANLAGE", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_ANLAGE", "F")
            If tsm_EX_PRO_AUFTRAG.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_AUFTRAG", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_AUFTRAG", "F")
            If tsm_EX_PRO_AUFTRAG_ASC.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_AUFTRAG_ASC", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_AUFTRAG_ASC", "F")
            If tsm_EX_PRO_AUFTRAG_DESC.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_AUFTRAG_DESC", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_AUFTRAG_DESC", "F")
            If tsm_EX_PRO_ADTEXT1.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT1", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT1", "F")
            If tsm_EX_PRO_ADTEXT2.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT2", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT2", "F")
            If tsm_EX_PRO_ADTEXT3.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT3", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT3", "F")
            If tsm_EX_PRO_ADTEXT4.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT4", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT4", "F")
            If tsm_EX_PRO_ADTEXT5.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT5", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_ADTEXT5", "F")
            If tsm_EX_PRO_TEXT.Checked = True Then PutItemID(DRVOR, "tsm_EX_PRO_TEXT", "T") Else PutItemID(DRVOR, "tsm_EX_PRO_TEXT", "F")

            ' The combo text is saved verbatim, including an empty string. The colour combos
            ' further down do skip empty text.
            PutItemID(DRVOR, "tsc_STATUS", tsc_STATUS.Text)
            If tsm_WIF_STA.Checked = True Then PutItemID(DRVOR, "tsm_WIF_STA", "T") Else PutItemID(DRVOR, "tsm_WIF_STA", "F")
            If tsm_WIF_KUE.Checked = True Then PutItemID(DRVOR, "tsm_WIF_KUE", "T") Else PutItemID(DRVOR, "tsm_WIF_KUE", "F")
            If tsm_WIF_UPR.Checked = True Then PutItemID(DRVOR, "tsm_WIF_UPR", "T") Else PutItemID(DRVOR, "tsm_WIF_UPR", "F")
            If tsm_WIF_BAU.Checked = True Then PutItemID(DRVOR, "tsm_WIF_BAU", "T") Else PutItemID(DRVOR, "tsm_WIF_BAU", "F")
            If tsm_WIF_PLA.Checked = True Then PutItemID(DRVOR, "tsm_WIF_PLA", "T") Else PutItemID(DRVOR, "tsm_WIF_PLA", "F")
            If tsm_WIF_BIE.Checked = True Then PutItemID(DRVOR, "tsm_WIF_BIE", "T") Else PutItemID(DRVOR, "tsm_WIF_BIE", "F")
            If tsm_WIF_KAL.Checked = True Then PutItemID(DRVOR, "tsm_WIF_KAL", "T") Else PutItemID(DRVOR, "tsm_WIF_KAL", "F")
            If tsm_WIF_BLE.Checked = True Then PutItemID(DRVOR, "tsm_WIF_BLE", "T") Else PutItemID(DRVOR, "tsm_WIF_BLE", "F")
            If tsm_WIF_SUB.Checked = True Then PutItemID(DRVOR, "tsm_WIF_SUB", "T") Else PutItemID(DRVOR, "tsm_WIF_SUB", "F")
            If tsm_WIF_UST.Checked = True Then PutItemID(DRVOR, "tsm_WIF_UST", "T") Else PutItemID(DRVOR, "tsm_WIF_UST", "F")
            If tsm_WIF_REF.Checked = True Then PutItemID(DRVOR, "tsm_WIF_REF", "T") Else PutItemID(DRVOR, "tsm_WIF_REF", "F")
            If tsm_WIF_GRU.Checked = True Then PutItemID(DRVOR, "tsm_WIF_GRU", "T") Else PutItemID(DRVOR, "tsm_WIF_GRU", "F")
            If tsm_WIF_ART.Checked = True Then PutItemID(DRVOR, "tsm_WIF_ART", "T") Else PutItemID(DRVOR, "tsm_WIF_ART", "F")

            If tsm_WIF_TE1.Checked = True Then PutItemID(DRVOR, "tsm_WIF_TE1", "T") Else PutItemID(DRVOR, "tsm_WIF_TE1", "F")
            If tsm_WIF_TE2.Checked = True Then PutItemID(DRVOR, "tsm_WIF_TE2", "T") Else PutItemID(DRVOR, "tsm_WIF_TE2", "F")
            If tsm_WIF_TE3.Checked = True Then PutItemID(DRVOR, "tsm_WIF_TE3", "T") Else PutItemID(DRVOR, "tsm_WIF_TE3", "F")
            If tsm_WIF_TE4.Checked = True Then PutItemID(DRVOR, "tsm_WIF_TE4", "T") Else PutItemID(DRVOR, "tsm_WIF_TE4", "F")
            If tsm_WIF_TE5.Checked = True Then PutItemID(DRVOR, "tsm_WIF_TE5", "T") Else PutItemID(DRVOR, "tsm_WIF_TE5", "F")

            If tsm_WIF_BBO.Checked = True Then PutItemID(DRVOR, "tsm_WIF_BBO", "T") Else PutItemID(DRVOR, "tsm_WIF_BBO", "F")
            If tsm_WIF_BAK.Checked = True Then PutItemID(DRVOR, "tsm_WIF_BAK", "T") Else PutItemID(DRVOR, "tsm_WIF_BAK", "F")
            If tsm_AUS_KUE.Checked = True Then PutItemID(DRVOR, "tsm_AUS_KUE", "T") Else PutItemID(DRVOR, "tsm_AUS_KUE", "F")
            If tsm_AUS_UPR.Checked = True Then PutItemID(DRVOR, "tsm_AUS_UPR", "T") Else PutItemID(DRVOR, "tsm_AUS_UPR", "F")
            If tsm_AUS_KAL.Checked = True Then PutItemID(DRVOR, "tsm_AUS_KAL", "T") Else PutItemID(DRVOR, "tsm_AUS_KAL", "F")
            If tsm_AUS_BLE.Checked = True Then PutItemID(DRVOR, "tsm_AUS_BLE", "T") Else PutItemID(DRVOR, "tsm_AUS_BLE", "F")
            If tsm_AUS_SUB.Checked = True Then PutItemID(DRVOR, "tsm_AUS_SUB", "T") Else PutItemID(DRVOR, "tsm_AUS_SUB", "F")
            If tsm_AUS_UHR.Checked = True Then PutItemID(DRVOR, "tsm_AUS_UHR", "T") Else PutItemID(DRVOR, "tsm_AUS_UHR", "F")
            If tsm_AUS_REF.Checked = True Then PutItemID(DRVOR, "tsm_AUS_REF", "T") Else PutItemID(DRVOR, "tsm_AUS_REF", "F")
            If tsm_AUS_GRU.Checked = True Then PutItemID(DRVOR, "tsm_AUS_GRU", "T") Else PutItemID(DRVOR, "tsm_AUS_GRU", "F")
            If tsm_AUS_ART.Checked = True Then PutItemID(DRVOR, "tsm_AUS_ART", "T") Else PutItemID(DRVOR, "tsm_AUS_ART", "F")
            If tsm_AUS_OZM.Checked = True Then PutItemID(DRVOR, "tsm_AUS_OZM", "T") Else PutItemID(DRVOR, "tsm_AUS_OZM", "F")

            If tsm_AUS_TE1.Checked = True Then PutItemID(DRVOR, "tsm_AUS_TE1", "T") Else PutItemID(DRVOR, "tsm_AUS_TE1", "F")
            If tsm_AUS_TE2.Checked = True Then PutItemID(DRVOR, "tsm_AUS_TE2", "T") Else PutItemID(DRVOR, "tsm_AUS_TE2", "F")
            If tsm_AUS_TE3.Checked = True Then PutItemID(DRVOR, "tsm_AUS_TE3", "T") Else PutItemID(DRVOR, "tsm_AUS_TE3", "F")
            If tsm_AUS_TE4.Checked = True Then PutItemID(DRVOR, "tsm_AUS_TE4", "T") Else PutItemID(DRVOR, "tsm_AUS_TE4", "F")
            If tsm_AUS_TE5.Checked = True Then PutItemID(DRVOR, "tsm_AUS_TE5", "T") Else PutItemID(DRVOR, "tsm_AUS_TE5", "F")

            If tsm_AUS_UST.Checked = True Then PutItemID(DRVOR, "tsm_AUS_UST", "T") Else PutItemID(DRVOR, "tsm_AUS_UST", "F")
            If tsm_AUS_BBO.Checked = True Then PutItemID(DRVOR, "tsm_AUS_BBO", "T") Else PutItemID(DRVOR, "tsm_AUS_BBO", "F")

            If tsm_BATCH.Checked = True Then PutItemID(DRVOR, "tsm_BATCH", "T") Else PutItemID(DRVOR, "tsm_BATCH", "F")
            If tsm_SUBSORT.Checked = True Then PutItemID(DRVOR, "tsm_SUBSORT", "T") Else PutItemID(DRVOR, "tsm_SUBSORT", "F")
            If tsm_PRLIST.Checked = True Then PutItemID(DRVOR, "tsm_PRLIST", "T") Else PutItemID(DRVOR, "tsm_PRLIST", "F")

            If tsm_AD_ALL_IDENT.Checked = True Then PutItemID(DRVOR, "tsm_AD_ALL_IDENT", "T") Else PutItemID(DRVOR, "tsm_AD_ALL_IDENT", "F")
            If tsm_AD_ALL_NAME.Checked = True Then PutItemID(DRVOR, "tsm_AD_ALL_NAME", "T") Else PutItemID(DRVOR, "tsm_AD_ALL_NAME", "F")
            If tsm_AD_ALL_KDNR.Checked = True Then PutItemID(DRVOR, "tsm_AD_ALL_KDNR", "T") Else PutItemID(DRVOR, "tsm_AD_ALL_KDNR", "F")

            ' This key does not use the T/F scheme: "F" means the fixed-grid item is checked and
            ' "V" means it is not.
            If tsm_GRID_FIX.Checked = True Then PutItemID(DRVOR, "tsm_GRID", "F") Else PutItemID(DRVOR, "tsm_GRID", "V")

            If tsm_STATUS.Checked = True Then PutItemID(DRVOR, "tsm_STATUS", "T") Else PutItemID(DRVOR, "tsm_STATUS", "F")

            If tsm_KUBEZ2.Checked = True Then PutItemID(DRVOR, "tsm_KUBEZ2", "T") Else PutItemID(DRVOR, "tsm_KUBEZ2", "F")

            If tsm_KUERZEL.Checked = True Then PutItemID(DRVOR, "tsm_KUBEZ3", "T") Else PutItemID(DRVOR, "tsm_KUBEZ3", "F")
            If tsm_KUERZEL.Checked = True Then PutItemID(DRVOR, "tsm_KUERZEL", "T") Else PutItemID(DRVOR, "tsm_KUERZEL", "F")

            If tsm_BAUHERR.Checked = True Then PutItemID(DRVOR, "tsm_BAUHERR", "T") Else PutItemID(DRVOR, "tsm_BAUHERR", "F")
            If tsm_PLANER.Checked = True Then PutItemID(DRVOR, "tsm_PLANER", "T") Else PutItemID(DRVOR, "tsm_PLANER", "F")
            If tsm_KALKULATOR.Checked = True Then PutItemID(DRVOR, "tsm_KALKULATOR", "T") Else PutItemID(DRVOR, "tsm_KALKULATOR", "F")
            If tsm_KALKULIERT.Checked = True Then PutItemID(DRVOR, "tsm_KALKULIERT", "T") Else PutItemID(DRVOR, "tsm_KALKULIERT", "F")
            If tsm_SUBMISSION.Checked = True Then PutItemID(DRVOR, "tsm_SUBMISSION", "T") Else PutItemID(DRVOR, "tsm_SUBMISSION", "F")

            If tsm_DAT_ANL.Checked = True Then PutItemID(DRVOR, "tsm_DAT_ANL", "T") Else PutItemID(DRVOR, "tsm_DAT_ANL", "F")
            If tsm_UHRZEIT.Checked = True Then PutItemID(DRVOR, "tsm_UHRZEIT", "T") Else PutItemID(DRVOR, "tsm_UHRZEIT", "F")

            If tsm_KOSTENSTELLE.Checked = True Then PutItemID(DRVOR, "tsm_KOSTENSTELLE", "T") Else PutItemID(DRVOR, "tsm_KOSTENSTELLE", "F")
            If tsm_GRUPPE.Checked = True Then PutItemID(DRVOR, "tsm_GRUPPE", "T") Else PutItemID(DRVOR, "tsm_GRUPPE", "F")
            If tsm_TT.Checked = True Then PutItemID(DRVOR, "tsm_TT", "T") Else PutItemID(DRVOR, "tsm_TT", "F")
            If tsm_F_ST.Checked = True Then PutItemID(DRVOR, "tsm_F_ST", "T") Else PutItemID(DRVOR, "tsm_F_ST", "F")
            If tsm_F_PERM.Checked = True Then PutItemID(DRVOR, "tsm_F_PERM", "T") Else PutItemID(DRVOR, "tsm_F_PERM", "F")
            If tsm_MELI.Checked = True Then PutItemID(DRVOR, "tsm_MELI", "T") Else PutItemID(DRVOR, "tsm_MELI", "F")

            ' These two keys drop the tsm_ADR_ prefix of their menu items, so the key names no
            ' longer match the control names.
            If tsm_ADR_SUANF.Checked = True Then PutItemID(DRVOR, "SU_ANF", "T") Else PutItemID(DRVOR, "SU_ANF", "F")
            If tsm_ADR_IDENT.Checked = True Then PutItemID(DRVOR, "ADR_IDENT", "T") Else PutItemID(DRVOR, "ADR_IDENT", "F")

            If tsm_ENTER.Checked = True Then PutItemID(DRVOR, "tsm_ENTER", "T") Else PutItemID(DRVOR, "tsm_ENTER", "F")

            If tsm_PROFAV_KUBEZ2.Checked = True Then PutItemID(DRVOR, "tsm_PROFAV_KUBEZ2", "T") Else PutItemID(DRVOR, "tsm_PROFAV_KUBEZ2", "F")
            If tsm_PROFAV_KUBEZ3.Checked = True Then PutItemID(DRVOR, "tsm_PROFAV_KUBEZ3", "T") Else PutItemID(DRVOR, "tsm_PROFAV_KUBEZ3", "F")
            If tsm_PROFAV_KUERZEL.Checked = True Then PutItemID(DRVOR, "tsm_PROFAV_KUERZEL", "T") Else PutItemID(DRVOR, "tsm_PROFAV_KUERZEL", "F")

            If tsm_SSL.Checked = True Then PutItemID(DRVOR, "tsm_SSL", "T") Else PutItemID(DRVOR, "tsm_SSL", "F")
            If tsm_LEPRO.Checked = True Then PutItemID(DRVOR, "tsm_LEPRO", "T") Else PutItemID(DRVOR, "tsm_LEPRO", "F")
            If tsm_PROENDE.Checked = True Then PutItemID(DRVOR, "tsm_PROENDE", "T") Else PutItemID(DRVOR, "tsm_PROENDE", "F")

            If tsm_PVANZ_alt.Checked = True Then PutItemID(DRVOR, "tsm_PVANZ_alt", "T") Else PutItemID(DRVOR, "tsm_PVANZ_alt", "F")

            If tsm_ZEIHOE.Checked = True Then PutItemID(DRVOR, "tsm_ZEIHOE", "T") Else PutItemID(DRVOR, "tsm_ZEIHOE", "F")

            ' The first checked item in this chain decides the value: L, S, A or G. If none is
            ' checked, "L" is stored, so a reader of ANZEIGE always finds one of those four codes.
            If tsm_ANZ_LI.Checked = True Then PutItemID(DRVOR, "ANZEIGE", "L") _
            Else If tsm_ANZ_ST.Checked = True Then PutItemID(DRVOR, "ANZEIGE", "S") _
            Else If tsm_ANZ_AG.Checked = True Then PutItemID(DRVOR, "ANZEIGE", "A") _
            Else If tsm_ANZ_GR.Checked = True Then PutItemID(DRVOR, "ANZEIGE", "G") _
            Else PutItemID(DRVOR, "ANZEIGE", "L")

            ' Same first-checked-wins rule. Black gives "S" and green gives "G"; anything else,
            ' including nothing checked, gives "B".
            If tsm_ANZ_LI_FARBE_BLACK.Checked = True Then PutItemID(DRVOR, "FARBELIST", "S") _
            Else If tsm_ANZ_LI_FARBE_GRUEN.Checked = True Then PutItemID(DRVOR, "FARBELIST", "G") _
            Else PutItemID(DRVOR, "FARBELIST", "B")

            ' This chain has no final Else, so when none of the five items is checked ANZEIGE_AB
            ' is not written and keeps the value it already had in DRVOR.
            If tsm_ANZ_LI_ALL.Checked = True Then PutItemID(DRVOR, "ANZEIGE_AB", "ALL") _
            Else If tsm_ANZ_LI_LJA.Checked = True Then PutItemID(DRVOR, "ANZEIGE_AB", "LJA") _
            Else If tsm_ANZ_LI_LHJ.Checked = True Then PutItemID(DRVOR, "ANZEIGE_AB", "LHJ") _
            Else If tsm_ANZ_LI_LVJ.Checked = True Then PutItemID(DRVOR, "ANZEIGE_AB", "LVJ") _
            Else If tsm_ANZ_LI_100.Checked = True Then PutItemID(DRVOR, "ANZEIGE_AB", "100")

            If tsm_SCHRIST.Checked = True Then PutItemID(DRVOR, "tsm_SCHRIST", "T") Else PutItemID(DRVOR, "tsm_SCHRIST", "F")

            If tsm_SCHRIST1.Checked = True Then PutItemID(DRVOR, "tsm_SCHRIST1", "T") Else PutItemID(DRVOR, "tsm_SCHRIST1", "F")

            If tsm_SW.Checked = True Then PutItemID(DRVOR, "SCHWARZ_WEISS", "T") Else PutItemID(DRVOR, "SCHWARZ_WEISS", "F")

            If tsm_EXART_EXCEL.Checked = True Then PutItemID(DRVOR, "EXART_EXCEL", "T") Else PutItemID(DRVOR, "EXART_EXCEL", "F")
            If tsm_EXART_PDF.Checked = True Then PutItemID(DRVOR, "EXART_PDF", "T") Else PutItemID(DRVOR, "EXART_PDF", "F")

            ' An empty header colour combo leaves HeaderFarbe untouched, so clearing the combo
            ' does not erase a stored colour. F7Farbe and F8Farbe below follow the same rule.
            If tscb_HEADER.Text = "" Then
            Else
                PutItemID(DRVOR, "HeaderFarbe", tscb_HEADER.Text)
            End If

            If tscb_F7.Text = "" Then
            Else
                PutItemID(DRVOR, "F7Farbe", tscb_F7.Text)
            End If

            If tscb_F8.Text = "" Then
            Else
                PutItemID(DRVOR, "F8Farbe", tscb_F8.Text)
            End If

            If tsm_RTF.Checked = True Then PutItemID(DRVOR, "tsm_RTF", "T") Else PutItemID(DRVOR, "tsm_RTF", "F")
            ' Unlike the three colour keys above, WIFFarbe is written even when the combo text is
            ' empty.
            PutItemID(DRVOR, "WIFFarbe", tscb_WIF.Text)

            If tsm_AUTO.Checked = True Then PutItemID(DRVOR, "tsm_AUTO", "T") Else PutItemID(DRVOR, "tsm_AUTO", "F")

            If tsm_DOCK.Checked = True Then PutItemID(DRVOR, "tsm_DOCK", "T") Else PutItemID(DRVOR, "tsm_DOCK", "F")

            If tsm_SSL_TX.Checked = True Then PutItemID(DRVOR, "tsm_SSL_TX", "T") Else PutItemID(DRVOR, "tsm_SSL_TX", "F")
            If tsm_SSL_F9.Checked = True Then PutItemID(DRVOR, "tsm_SSL_F9", "T") Else PutItemID(DRVOR, "tsm_SSL_F9", "F")

            If tsm_ANZ_LI_ALL_SO.Checked = True Then PutItemID(DRVOR, "tsm_ANZ_LI_ALL_SO", "T") Else PutItemID(DRVOR, "tsm_ANZ_LI_ALL_SO", "F")

            '>>>>> 22.07.2021
            If SPLITTER_HLI.SplitterDistance > Me.RSplitter_HLI Then
                ' Each splitter is snapped back to its matching RSplitter_ value when it is within
                ' 5 pixels of it. For example, with RSplitter_HLI = 300, a distance of 304 or 296
                ' becomes 300, but 306 stays 306. Equal values match neither branch and are left
                ' alone. The snap changes the live splitter on the form, not just the saved
                ' number.
                If SPLITTER_HLI.SplitterDistance - Me.RSplitter_HLI <= 5 Then
                    SPLITTER_HLI.SplitterDistance = Me.RSplitter_HLI
                End If
            ElseIf SPLITTER_HLI.SplitterDistance < Me.RSplitter_HLI Then
                If Me.RSplitter_HLI - SPLITTER_HLI.SplitterDistance <= 5 Then
                    SPLITTER_HLI.SplitterDistance = Me.RSplitter_HLI
                End If
            End If

            ' Same 5-pixel snap for SPLITTER_VER against RSplitter_VER.
            If SPLITTER_VER.SplitterDistance > Me.RSplitter_VER Then
                If SPLITTER_VER.SplitterDistance - Me.RSplitter_VER <= 5 Then
                    SPLITTER_VER.SplitterDistance = Me.RSplitter_VER
                End If
            ElseIf SPLITTER_VER.SplitterDistance < Me.RSplitter_VER Then
                If Me.RSplitter_VER - SPLITTER_VER.SplitterDistance <= 5 Then
                    SPLITTER_VER.SplitterDistance = Me.RSplitter_VER
                End If
            End If

            ' Same 5-pixel snap for SPLITTER_RV1 against RSplitter_RV1.
            If SPLITTER_RV1.SplitterDistance > Me.RSplitter_RV1 Then
                If SPLITTER_RV1.SplitterDistance - Me.RSplitter_RV1 <= 5 Then
                    SPLITTER_RV1.SplitterDistance = Me.RSplitter_RV1
                End If
            ElseIf SPLITTER_RV1.SplitterDistance < Me.RSplitter_RV1 Then
                If Me.RSplitter_RV1 - SPLITTER_RV1.SplitterDistance <= 5 Then
                    SPLITTER_RV1.SplitterDistance = Me.RSplitter_RV1
                End If
            End If

            ' Same 5-pixel snap for SPLITTER_RV2 against RSplitter_RV2.
            If SPLITTER_RV2.SplitterDistance > Me.RSplitter_RV2 Then
                If SPLITTER_RV2.SplitterDistance - Me.RSplitter_RV2 <= 5 Then
                    SPLITTER_RV2.SplitterDistance = Me.RSplitter_RV2
                End If
            ElseIf SPLITTER_RV2.SplitterDistance < Me.RSplitter_RV2 Then
                If Me.RSplitter_RV2 - SPLITTER_RV2.SplitterDistance <= 5 Then
                    SPLITTER_RV2.SplitterDistance = Me.RSplitter_RV2
                End If

            End If

            ' Same 5-pixel snap for SPLITTER_RV3 against RSplitter_RV3.
            If SPLITTER_RV3.SplitterDistance > Me.RSplitter_RV3 Then
                If SPLITTER_RV3.SplitterDistance - Me.RSplitter_RV3 <= 5 Then
                    SPLITTER_RV3.SplitterDistance = Me.RSplitter_RV3
                End If
            ElseIf SPLITTER_RV3.SplitterDistance < Me.RSplitter_RV3 Then
                If Me.RSplitter_RV3 - SPLITTER_RV3.SplitterDistance <= 5 Then
                    SPLITTER_RV3.SplitterDistance = Me.RSplitter_RV3
                End If

            End If

            ' Same 5-pixel snap for SPLITTER_VRE against RSplitter_VRE.
            If SPLITTER_VRE.SplitterDistance > Me.RSplitter_VRE Then
                If SPLITTER_VRE.SplitterDistance - Me.RSplitter_VRE <= 5 Then
                    SPLITTER_VRE.SplitterDistance = Me.RSplitter_VRE
                End If
            ElseIf SPLITTER_VRE.SplitterDistance < Me.RSplitter_VRE Then
                If Me.RSplitter_VRE - SPLITTER_VRE.SplitterDistance <= 5 Then
                    SPLITTER_VRE.SplitterDistance = Me.RSplitter_VRE
                End If
            End If

            ' Same 5-pixel snap for SPLITTER_HRE against RSplitter_HRE.
            If SPLITTER_HRE.SplitterDistance > Me.RSplitter_HRE Then
                If SPLITTER_HRE.SplitterDistance - Me.RSplitter_HRE <= 5 Then
                    SPLITTER_HRE.SplitterDistance = Me.RSplitter_HRE
                End If
            ElseIf SPLITTER_HRE.SplitterDistance < Me.RSplitter_HRE Then
                If Me.RSplitter_HRE - SPLITTER_HRE.SplitterDistance <= 5 Then
                    SPLITTER_HRE.SplitterDistance = Me.RSplitter_HRE
                End If
            End If

            '<<<<< 22.07.2021
            Dim iRF As Integer = 0
            ' Splitter distances are read only after the snapping above, so a value within 5
            ' pixels of its reference is saved as the reference value itself.
            iRF = SPLITTER_VER.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VER", iRF)
            iRF = SPLITTER_HLI.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_HLI", iRF)
            iRF = SPLITTER_RV1.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_RV1", iRF)
            iRF = SPLITTER_RV2.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_RV2", iRF)
            iRF = SPLITTER_RV3.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_RV3", iRF)
            iRF = SPLITTER_VRE.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VRE", iRF)
            iRF = SPLITTER_HRE.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_HRE", iRF)

            ' intZeilennummer is the zero-based position of the current SAANZ row. It decides
            ' which numbered pair of keys receives that row's S1 and ART cell values.
            Dim intZeilennummer As Integer = 0
            ' The inner Try makes a grid failure (for example a missing S1 or ART column) end the
            ' loop quietly. Keys written before the failure stay in DRVOR, and the rest of the
            ' method carries on.
            Try
                For Each ROW As UltraWinGrid.UltraGridRow In SAANZ.Rows
                    ' Row positions 0 to 14 map to SAANZ_01 to SAANZ_15. Each key gets the S1
                    ' value and the matching "T" key gets the ART value; for example, the third
                    ' row (position 2) fills SAANZ_03 and SAANZ_03T. Rows from position 15 on are
                    ' counted but not saved. With fewer than 15 rows, the higher-numbered keys
                    ' keep their earlier values.
                    If intZeilennummer = 0 Then
                        PutItemID(DRVOR, "SAANZ_01", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_01T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 1 Then
                        PutItemID(DRVOR, "SAANZ_02", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_02T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 2 Then
                        PutItemID(DRVOR, "SAANZ_03", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_03T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 3 Then
                        PutItemID(DRVOR, "SAANZ_04", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_04T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 4 Then
                        PutItemID(DRVOR, "SAANZ_05", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_05T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 5 Then
                        PutItemID(DRVOR, "SAANZ_06", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_06T", ROW.Cells("ART").Value)
                    End If

                    If intZeilennummer = 6 Then
                        PutItemID(DRVOR, "SAANZ_07", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_07T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 7 Then
                        PutItemID(DRVOR, "SAANZ_08", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_08T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 8 Then
                        PutItemID(DRVOR, "SAANZ_09", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_09T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 9 Then
                        PutItemID(DRVOR, "SAANZ_10", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_10T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 10 Then
                        PutItemID(DRVOR, "SAANZ_11", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_11T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 11 Then
                        PutItemID(DRVOR, "SAANZ_12", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_12T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 12 Then
                        PutItemID(DRVOR, "SAANZ_13", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_13T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 13 Then
                        PutItemID(DRVOR, "SAANZ_14", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_14T", ROW.Cells("ART").Value)
                    End If
                    If intZeilennummer = 14 Then
                        PutItemID(DRVOR, "SAANZ_15", ROW.Cells("S1").Value)
                        PutItemID(DRVOR, "SAANZ_15T", ROW.Cells("ART").Value)
                    End If
                    ' The counter goes up for every row, saved or not, so the mapping depends only
                    ' on the rows' order in SAANZ.Rows.
                    intZeilennummer = intZeilennummer + 1
                Next
            Catch exep As Exception
            End Try

            Try
                ' The height of the first row of each grid is saved as its row height. If SAANZ
                ' has no rows, Rows(0) throws before either key is written. If only PVANZ is
                ' empty, SAANZ_ZH is still saved.
                PutItemID(DRVOR, "SAANZ_ZH", iBSInt(SAANZ.Rows(0).Height))
                PutItemID(DRVOR, "PVANZ_ZH", iBSInt(PVANZ.Rows(0).Height))
                ' When tsm_PVANZ_alt is checked, PVANZ_ZH is overwritten with the first row height
                ' of PVANZ_alt, so the value saved comes from whichever grid that item selects.
                If tsm_PVANZ_alt.Checked = True Then PutItemID(DRVOR, "PVANZ_ZH", iBSInt(PVANZ_alt.Rows(0).Height))
            Catch exep As Exception
            End Try

            If tsm_QUER.Checked = True Then PutItemID(DRVOR, "PDF_QUER", "T") Else PutItemID(DRVOR, "PDF_QUER", "F")

            ' The first checked item wins and stores "9" to "12". If none of them is checked, "8"
            ' is stored.
            If tsm_09.Checked = True Then PutItemID(DRVOR, "GRAD", "9") _
            Else If tsm_10.Checked = True Then PutItemID(DRVOR, "GRAD", "10") _
            Else If tsm_11.Checked = True Then PutItemID(DRVOR, "GRAD", "11") _
            Else If tsm_12.Checked = True Then PutItemID(DRVOR, "GRAD", "12") _
            Else PutItemID(DRVOR, "GRAD", "8")

            ' The checked DRUFA item gives "250", "255", "350", "370" or "DYN". Nothing checked
            ' also gives "DYN", so the key is always written.
            If tsm_DRUFA_250.Checked = True Then PutItemID(DRVOR, "tsm_DRUFA", "250") _
            Else If tsm_DRUFA_255.Checked = True Then PutItemID(DRVOR, "tsm_DRUFA", "255") _
            Else If tsm_DRUFA_350.Checked = True Then PutItemID(DRVOR, "tsm_DRUFA", "350") _
            Else If tsm_DRUFA_370.Checked = True Then PutItemID(DRVOR, "tsm_DRUFA", "370") _
            Else If tsm_DRUFA_DYN.Checked = True Then PutItemID(DRVOR, "tsm_DRUFA", "DYN") _
            Else PutItemID(DRVOR, "tsm_DRUFA", "DYN")

            ' ActiveRow is Nothing when DRANZ has no active row. Reading Height then throws, and
            ' the empty Catch leaves DRANZ_ZH as it was.
            Try
                PutItemID(DRVOR, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
            Catch exep As Exception
            End Try

            ' Each sound item stores a sound name, with the first checked item winning. The T00
            ' item ("Kein Ton") is tested after T10, so the test order here, not the menu order,
            ' decides the result when more than one is checked. Nothing checked gives "pfft".
            If tsm_TON_ENDE_T01.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "pfft") _
            Else If tsm_TON_ENDE_T02.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "door") _
            Else If tsm_TON_ENDE_T03.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "plop") _
            Else If tsm_TON_ENDE_T04.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Blop") _
            Else If tsm_TON_ENDE_T05.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Throw_Knife") _
            Else If tsm_TON_ENDE_T06.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Reload") _
            Else If tsm_TON_ENDE_T07.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Flyby") _
            Else If tsm_TON_ENDE_T08.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Woosh") _
            Else If tsm_TON_ENDE_T09.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "A_Tone") _
            Else If tsm_TON_ENDE_T10.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Button_Click_Off") _
            Else If tsm_TON_ENDE_T00.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Kein Ton") _
            Else If tsm_TON_ENDE_T11.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Bubbling") _
            Else If tsm_TON_ENDE_T12.Checked = True Then PutItemID(DRVOR, "TON_ENDE", "Bomb") _
            Else PutItemID(DRVOR, "TON_ENDE", "pfft")

            ' Same first-checked-wins scheme for the login sound, but with nothing checked the
            ' stored value is "Reload", not "pfft".
            If tsm_TON_LOGIN_T01.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "pfft") _
            Else If tsm_TON_LOGIN_T02.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "door") _
            Else If tsm_TON_LOGIN_T03.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "plop") _
            Else If tsm_TON_LOGIN_T04.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Blop") _
            Else If tsm_TON_LOGIN_T05.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Throw_Knife") _
            Else If tsm_TON_LOGIN_T06.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Reload") _
            Else If tsm_TON_LOGIN_T07.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Flyby") _
            Else If tsm_TON_LOGIN_T08.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Woosh") _
            Else If tsm_TON_LOGIN_T09.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "A_Tone") _
            Else If tsm_TON_LOGIN_T10.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Button_Click_Off") _
            Else If tsm_TON_LOGIN_T00.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Kein Ton") _
            Else If tsm_TON_LOGIN_T11.Checked = True Then PutItemID(DRVOR, "TON_LOGIN", "Bubbling") _
            Else PutItemID(DRVOR, "TON_LOGIN", "Reload")

            ' The first item in this chain has no _T01 suffix and stores "pfft". The seventh item
            ' stores "Tick", and "Tick" is also stored when nothing is checked.
            If tsm_TON_PROFAV.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "pfft") _
            Else If tsm_TON_PROFAV_T02.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "door") _
            Else If tsm_TON_PROFAV_T03.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "plop") _
            Else If tsm_TON_PROFAV_T04.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Blop") _
            Else If tsm_TON_PROFAV_T05.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Throw_Knife") _
            Else If tsm_TON_PROFAV_T06.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Reload") _
            Else If tsm_TON_PROFAV_T07.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Tick") _
            Else If tsm_TON_PROFAV_T08.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Flyby") _
            Else If tsm_TON_PROFAV_T09.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Woosh") _
            Else If tsm_TON_PROFAV_T10.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Button_Click_Off") _
            Else If tsm_TON_PROFAV_T00.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Kein Ton") _
            Else If tsm_TON_PROFAV_T11.Checked = True Then PutItemID(DRVOR, "TON_PROFAV", "Bubbling") _
            Else PutItemID(DRVOR, "TON_PROFAV", "Tick")

            ' Stores the chosen font family name for FTA. Nothing checked gives "Microsoft Sans
            ' Serif", the same value as tsm_FTA_00.
            If tsm_FTA_00.Checked = True Then PutItemID(DRVOR, "FTA", "Microsoft Sans Serif") _
            Else If tsm_FTA_01.Checked = True Then PutItemID(DRVOR, "FTA", "Broadway") _
            Else If tsm_FTA_02.Checked = True Then PutItemID(DRVOR, "FTA", "Comic Sans MS") _
            Else If tsm_FTA_03.Checked = True Then PutItemID(DRVOR, "FTA", "Old English Text MT") _
            Else If tsm_FTA_04.Checked = True Then PutItemID(DRVOR, "FTA", "Forte") _
            Else If tsm_FTA_05.Checked = True Then PutItemID(DRVOR, "FTA", "Segoe Script") _
            Else If tsm_FTA_06.Checked = True Then PutItemID(DRVOR, "FTA", "Baskerville Old Face") _
            Else If tsm_FTA_07.Checked = True Then PutItemID(DRVOR, "FTA", "Jokerman") _
            Else PutItemID(DRVOR, "FTA", "Microsoft Sans Serif")

            ' The edited DRVOR text goes back into the row read at the start. PROGRAMM and
            ' BENUTZER are set again to the same form name and user used in the SELECT, so the row
            ' keeps its key values.
            NEWROW.Item("DRVOR") = DRVOR
            NEWROW.Item("PROGRAMM") = Me.Name
            NEWROW.Item("BENUTZER") = AppVar.BENUTZER

            ' Sends the modified row through the UpdateCommand built above. A database error here
            ' lands in the Catch, and the in-memory row stays changed but unsaved.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Exit Sub here skips the error dialog and the L_SETZE_LP call after End Try. The
            ' Finally block still runs and disposes the command.
            If BAR_Global.StandardMenue <> "111" Then Exit Sub
            ' ASKText is rebuilt from empty: T0 to T5 carry the text lines, B0 to B5 the button
            ' captions, and BI a "F" flag. Only T0 and B0 are filled, with the error message and
            ' "OK", before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            ' After the dialog, the current stack trace, the caught exception and an empty
            ' ERRORTEXT are passed to the GL.Fehlermeldung constructor.
            Dim STDMSG As Diagnostics.StackTrace = New Diagnostics.StackTrace
            Dim ERRORTEXT As String = ""
            Dim FPQ As New GL.Fehlermeldung(STDMSG, ex, False, ERRORTEXT)
        Finally
            ' Runs after both the normal and the error path, including the early Exit Sub, so the
            ' SELECT command is disposed once the method has finished using it.
            If Not cmdTMP Is Nothing Then cmdTMP.Dispose()
        End Try
        ' Runs after a successful save and after a handled error. It is skipped only when the
        ' Catch exits early because StandardMenue is not "111".
        L_SETZE_LP()

    End Sub

End Class
