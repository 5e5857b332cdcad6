' Turns one string record into a single row of dtFIBUCH and writes that row to the database
' through daFIBUCH. Each column is looked up in the string by its own column name via
' GL.UFModule.GetItemID and converted with the iBS helper that matches the column's type. The
' outcome is recorded in members declared elsewhere in the form: FIBUCH_OK or FIBUCH_NO is
' incremented, and failures also get a text row in dtPROTO, written through the shared field
' drPROTO. Callers can invoke the method once per record in any order, because each call first
' empties dtFIBUCH, so the adapter only ever sees the row built by that call.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports GL
Imports iBS

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel


Partial Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Vars"

#End Region
    ''' <summary>
    ''' Handles one record from start to finish and returns nothing. The caller learns the result
    ''' only from the two counters and the protocol rows. No state is carried from one call to the
    ''' next except those counters and dtPROTO.
    ''' </summary>
    Private Sub L_IMPORT_FIBUCH(_x As String)
        ' Stays 0 until every column has been filled and the amount has been read back. A failure
        ' while filling therefore puts an amount of 0 into the protocol text.
        Dim BETRAG_EU As Decimal = 0
        Dim BENDAT As Date = Nothing

        Try
            ' DataTable.Clear removes rows without marking them deleted, so a row left from an
            ' earlier call, such as one whose update failed, is dropped and never sent to the
            ' adapter. The count check skips the call on an empty table. Any exception from
            ' clearing is swallowed and the import goes on.
            If dtFIBUCH.Rows.Count > 0 Then
                dtFIBUCH.Clear()
            End If
        Catch ex As Exception
        End Try

        Try
            ' NewRow gives a detached row with dtFIBUCH's schema. Every column name used below
            ' must exist in that schema, otherwise dr.Item throws and the whole record goes to the
            ' failure branch.
            Dim dr As DataRow = dtFIBUCH.NewRow
            ' Every assignment follows one pattern: look the value up in _x under the same name as
            ' the target column, then convert it with iBSInt, iBSDec, iBSDate, or iBSStr plus
            ' Trim, according to the column type. When adding or renaming a column, keep the
            ' lookup name, the dr.Item name and the converter in step.
            dr.Item("FIRMA") = iBSInt(GL.UFModule.GetItemID(_x, "FIRMA"))
            dr.Item("JOURNAL_NR") = iBSInt(GL.UFModule.GetItemID(_x, "JOURNAL_NR"))
            dr.Item("BELKR") = iBSInt(GL.UFModule.GetItemID(_x, "BELKR"))
            dr.Item("USER_NR") = iBSInt(GL.UFModule.GetItemID(_x, "USER_NR"))
            dr.Item("LFD_NR_USER") = iBSInt(GL.UFModule.GetItemID(_x, "LFD_NR_USER"))
            ' Text columns are trimmed on both sides, so a padded value such as "  A " is stored
            ' as "A".
            dr.Item("U_VERSION") = iBSStr(GL.UFModule.GetItemID(_x, "U_VERSION")).Trim
            dr.Item("SA") = iBSStr(GL.UFModule.GetItemID(_x, "SA")).Trim
            dr.Item("KTO") = iBSInt(GL.UFModule.GetItemID(_x, "KTO"))
            dr.Item("BELEG") = iBSInt(GL.UFModule.GetItemID(_x, "BELEG"))
            ' Date columns go through iBSDate, so whatever that helper returns for an empty or
            ' unparsable value is what gets stored. The same holds for the other converters.
            dr.Item("DAT_BELEG") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_BELEG"))
            dr.Item("BUMO") = iBSStr(GL.UFModule.GetItemID(_x, "BUMO")).Trim
            dr.Item("BUMO_MM") = iBSInt(GL.UFModule.GetItemID(_x, "BUMO_MM"))
            dr.Item("BUMO_JJJJ") = iBSInt(GL.UFModule.GetItemID(_x, "BUMO_JJJJ"))
            dr.Item("KOSTENSTELLE") = iBSInt(GL.UFModule.GetItemID(_x, "KOSTENSTELLE"))
            dr.Item("GEWERK") = iBSInt(GL.UFModule.GetItemID(_x, "GEWERK"))
            dr.Item("ABRECHNUNG") = iBSInt(GL.UFModule.GetItemID(_x, "ABRECHNUNG"))
            dr.Item("ANF_NR") = iBSInt(GL.UFModule.GetItemID(_x, "ANF_NR"))
            dr.Item("ANZ_NR") = iBSInt(GL.UFModule.GetItemID(_x, "ANZ_NR"))
            dr.Item("JOURNAL_NR_PR") = iBSInt(GL.UFModule.GetItemID(_x, "JOURNAL_NR_PR"))
            dr.Item("BELKR_PR") = iBSInt(GL.UFModule.GetItemID(_x, "BELKR_PR"))
            dr.Item("USER_NR_PR") = iBSInt(GL.UFModule.GetItemID(_x, "USER_NR_PR"))
            dr.Item("LFD_NR_USER_PR") = iBSInt(GL.UFModule.GetItemID(_x, "LFD_NR_USER_PR"))
            dr.Item("ABT") = iBSInt(GL.UFModule.GetItemID(_x, "ABT"))
            dr.Item("BELA") = iBSInt(GL.UFModule.GetItemID(_x, "BELA"))
            dr.Item("SA_GKTO") = iBSStr(GL.UFModule.GetItemID(_x, "SA_GKTO")).Trim
            dr.Item("GKTO") = iBSInt(GL.UFModule.GetItemID(_x, "GKTO"))
            dr.Item("SACH_GKTO") = iBSInt(GL.UFModule.GetItemID(_x, "SACH_GKTO"))
            dr.Item("KTOA_PK_WO") = iBSStr(GL.UFModule.GetItemID(_x, "KTOA_PK_WO")).Trim
            dr.Item("KTO_PK_WO") = iBSInt(GL.UFModule.GetItemID(_x, "KTO_PK_WO"))
            ' Amount columns are stored exactly as iBSDec returns them. Only the local copy used
            ' for the protocol text is rounded further down.
            dr.Item("BETRAG") = iBSDec(GL.UFModule.GetItemID(_x, "BETRAG"))
            dr.Item("BETRAG_EU") = iBSDec(GL.UFModule.GetItemID(_x, "BETRAG_EU"))
            dr.Item("SL_UST") = iBSInt(GL.UFModule.GetItemID(_x, "SL_UST"))
            dr.Item("UST_BETRAG") = iBSDec(GL.UFModule.GetItemID(_x, "UST_BETRAG"))
            dr.Item("UST_BETRAG_EU") = iBSDec(GL.UFModule.GetItemID(_x, "UST_BETRAG_EU"))
            dr.Item("UST_BETRAG_FW") = iBSDec(GL.UFModule.GetItemID(_x, "UST_BETRAG_FW"))
            dr.Item("SL_WAEHR") = iBSInt(GL.UFModule.GetItemID(_x, "SL_WAEHR"))
            dr.Item("WAEHR_BETRAG") = iBSDec(GL.UFModule.GetItemID(_x, "WAEHR_BETRAG"))
            dr.Item("FW_KURS") = iBSDec(GL.UFModule.GetItemID(_x, "FW_KURS"))
            dr.Item("DIFF_KURS") = iBSDec(GL.UFModule.GetItemID(_x, "DIFF_KURS"))
            dr.Item("DIFF_KURS_EU") = iBSDec(GL.UFModule.GetItemID(_x, "DIFF_KURS_EU"))
            dr.Item("SKONTOF") = iBSDec(GL.UFModule.GetItemID(_x, "SKONTOF"))
            dr.Item("SKONTOF_EU") = iBSDec(GL.UFModule.GetItemID(_x, "SKONTOF_EU"))
            dr.Item("SKONTOF_FW") = iBSDec(GL.UFModule.GetItemID(_x, "SKONTOF_FW"))
            dr.Item("SKONTO") = iBSDec(GL.UFModule.GetItemID(_x, "SKONTO"))
            dr.Item("SKONTO_EU") = iBSDec(GL.UFModule.GetItemID(_x, "SKONTO_EU"))
            dr.Item("SKONTO_FW") = iBSDec(GL.UFModule.GetItemID(_x, "SKONTO_FW"))
            dr.Item("TEXT") = iBSStr(GL.UFModule.GetItemID(_x, "TEXT")).Trim
            dr.Item("REF") = iBSStr(GL.UFModule.GetItemID(_x, "REF")).Trim
            dr.Item("ZB") = iBSInt(GL.UFModule.GetItemID(_x, "ZB"))
            dr.Item("ZB_TAGE") = iBSInt(GL.UFModule.GetItemID(_x, "ZB_TAGE"))
            dr.Item("ZB_PROZ") = iBSDec(GL.UFModule.GetItemID(_x, "ZB_PROZ"))
            dr.Item("ZB_SKONTO") = iBSDec(GL.UFModule.GetItemID(_x, "ZB_SKONTO"))
            dr.Item("ZB_SKONTO_EU") = iBSDec(GL.UFModule.GetItemID(_x, "ZB_SKONTO_EU"))
            dr.Item("ZB_SKONTO_FW") = iBSDec(GL.UFModule.GetItemID(_x, "ZB_SKONTO_FW"))
            dr.Item("DAT_VALUTA") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_VALUTA"))
            dr.Item("DAT_FAELL") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_FAELL"))
            dr.Item("DAT_ZAHL") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_ZAHL"))
            ' ZAMO and LEMO are converted as dates, like the explicit date columns.
            dr.Item("ZAMO") = iBSDate(GL.UFModule.GetItemID(_x, "ZAMO"))
            dr.Item("LEMO") = iBSDate(GL.UFModule.GetItemID(_x, "LEMO"))
            dr.Item("KSTR") = iBSInt(GL.UFModule.GetItemID(_x, "KSTR"))
            dr.Item("NR_GER") = iBSInt(GL.UFModule.GetItemID(_x, "NR_GER"))
            dr.Item("ME") = iBSStr(GL.UFModule.GetItemID(_x, "ME")).Trim
            dr.Item("MENGE") = iBSDec(GL.UFModule.GetItemID(_x, "MENGE"))
            dr.Item("ME_GEB") = iBSStr(GL.UFModule.GetItemID(_x, "ME_GEB")).Trim
            dr.Item("MENGE_GEB") = iBSDec(GL.UFModule.GetItemID(_x, "MENGE_GEB"))
            dr.Item("NR_AUSZIF") = iBSInt(GL.UFModule.GetItemID(_x, "NR_AUSZIF"))
            dr.Item("NR_MAHN") = iBSInt(GL.UFModule.GetItemID(_x, "NR_MAHN"))
            dr.Item("KZ_SV") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_SV"))
            dr.Item("KZ_GBU") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_GBU"))
            dr.Item("KZ_DRUCK") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_DRUCK"))
            dr.Item("KZ_UST") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_UST"))
            dr.Item("KZ_UST_KTO") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_UST_KTO")).Trim
            dr.Item("KZ_UST_ABR") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_UST_ABR"))
            dr.Item("KZ_FIBU_WIRK") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_FIBU_WIRK"))
            dr.Item("KZ_OP") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_OP")).Trim
            dr.Item("KZ_SB") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_SB")).Trim
            dr.Item("KZ_UST_DIFF") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_UST_DIFF")).Trim
            dr.Item("KZ_KURS") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_KURS")).Trim
            dr.Item("KZ_STORNO") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_STORNO")).Trim
            dr.Item("KZ_ABGR") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_ABGR")).Trim
            dr.Item("KZ_SPERRE") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_SPERRE")).Trim
            dr.Item("KZ_KORE") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_KORE")).Trim
            dr.Item("KZ_ANZ_KORE") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_ANZ_KORE")).Trim
            dr.Item("KZ_ANZV_E") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_ANZV_E")).Trim
            dr.Item("KZ_SKONTO_GKTO") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_SKONTO_GKTO")).Trim
            dr.Item("KZ_S_H") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_S_H")).Trim
            dr.Item("KZ_MAHN_ZAHL") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_MAHN_ZAHL")).Trim
            dr.Item("KZ_MAHN_OP") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_MAHN_OP")).Trim
            dr.Item("KZ_ZAHL_OP") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_ZAHL_OP")).Trim
            dr.Item("KZ_GBU_ART") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_GBU_ART")).Trim
            dr.Item("KZ_WAEHR") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_WAEHR")).Trim
            dr.Item("KZ_KONV") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_KONV")).Trim
            dr.Item("DAT_ANL") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_ANL"))
            dr.Item("USER_ANL") = iBSStr(GL.UFModule.GetItemID(_x, "USER_ANL")).Trim
            dr.Item("DAT_AEND") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_AEND"))
            dr.Item("USER_AEND") = iBSStr(GL.UFModule.GetItemID(_x, "USER_AEND")).Trim
            dr.Item("ABRMO") = iBSDate(GL.UFModule.GetItemID(_x, "ABRMO"))
            dr.Item("DATUM") = iBSDate(GL.UFModule.GetItemID(_x, "DATUM"))
            ' ZEIT, like LOCK_STAMP_ZEIT further down, is converted with iBSDate, so these columns
            ' hold Date values rather than strings.
            dr.Item("ZEIT") = iBSDate(GL.UFModule.GetItemID(_x, "ZEIT"))
            dr.Item("DATUM1") = iBSDate(GL.UFModule.GetItemID(_x, "DATUM1"))
            dr.Item("DATUM2") = iBSDate(GL.UFModule.GetItemID(_x, "DATUM2"))
            dr.Item("DATUM3") = iBSDate(GL.UFModule.GetItemID(_x, "DATUM3"))
            dr.Item("GELD1") = iBSDec(GL.UFModule.GetItemID(_x, "GELD1"))
            dr.Item("GELD1_EU") = iBSDec(GL.UFModule.GetItemID(_x, "GELD1_EU"))
            dr.Item("GELD1_FW") = iBSDec(GL.UFModule.GetItemID(_x, "GELD1_FW"))
            dr.Item("GELD2") = iBSDec(GL.UFModule.GetItemID(_x, "GELD2"))
            dr.Item("GELD2_EU") = iBSDec(GL.UFModule.GetItemID(_x, "GELD2_EU"))
            dr.Item("GELD2_FW") = iBSDec(GL.UFModule.GetItemID(_x, "GELD2_FW"))
            dr.Item("GELD3") = iBSDec(GL.UFModule.GetItemID(_x, "GELD3"))
            dr.Item("GELD3_EU") = iBSDec(GL.UFModule.GetItemID(_x, "GELD3_EU"))
            dr.Item("GELD3_FW") = iBSDec(GL.UFModule.GetItemID(_x, "GELD3_FW"))
            dr.Item("NUM1") = iBSInt(GL.UFModule.GetItemID(_x, "NUM1"))
            dr.Item("NUM2") = iBSInt(GL.UFModule.GetItemID(_x, "NUM2"))
            dr.Item("NUM3") = iBSInt(GL.UFModule.GetItemID(_x, "NUM3"))
            dr.Item("BUMO_UST") = iBSStr(GL.UFModule.GetItemID(_x, "BUMO_UST")).Trim
            dr.Item("BUMO_UST_MM") = iBSInt(GL.UFModule.GetItemID(_x, "BUMO_UST_MM"))
            dr.Item("BUMO_UST_JJJJ") = iBSInt(GL.UFModule.GetItemID(_x, "BUMO_UST_JJJJ"))
            dr.Item("BEM_MWST") = iBSDec(GL.UFModule.GetItemID(_x, "BEM_MWST"))
            dr.Item("BEM_VST") = iBSDec(GL.UFModule.GetItemID(_x, "BEM_VST"))
            dr.Item("MWST_WERT") = iBSDec(GL.UFModule.GetItemID(_x, "MWST_WERT"))
            dr.Item("VST_WERT") = iBSDec(GL.UFModule.GetItemID(_x, "VST_WERT"))
            dr.Item("MWST_PROZ") = iBSDec(GL.UFModule.GetItemID(_x, "MWST_PROZ"))
            dr.Item("VST_PROZ") = iBSDec(GL.UFModule.GetItemID(_x, "VST_PROZ"))
            dr.Item("KZ_MONKORR") = iBSStr(GL.UFModule.GetItemID(_x, "KZ_MONKORR")).Trim
            dr.Item("PERIODE13") = iBSInt(GL.UFModule.GetItemID(_x, "PERIODE13"))
            dr.Item("SKONTO_TERMIN1") = iBSDate(GL.UFModule.GetItemID(_x, "SKONTO_TERMIN1"))
            dr.Item("SKONTO_TERMIN2") = iBSDate(GL.UFModule.GetItemID(_x, "SKONTO_TERMIN2"))
            dr.Item("FAELLIG_TERMIN") = iBSDate(GL.UFModule.GetItemID(_x, "FAELLIG_TERMIN"))
            dr.Item("IDENT_F1") = iBSInt(GL.UFModule.GetItemID(_x, "IDENT_F1"))
            dr.Item("IDENT_F2") = iBSInt(GL.UFModule.GetItemID(_x, "IDENT_F2"))
            dr.Item("IDENT_F3") = iBSInt(GL.UFModule.GetItemID(_x, "IDENT_F3"))
            dr.Item("BELEGALPHA") = iBSStr(GL.UFModule.GetItemID(_x, "BELEGALPHA")).Trim
            dr.Item("TEXT1") = iBSStr(GL.UFModule.GetItemID(_x, "TEXT1")).Trim
            dr.Item("TEXT2") = iBSStr(GL.UFModule.GetItemID(_x, "TEXT2")).Trim
            dr.Item("TEXT3") = iBSStr(GL.UFModule.GetItemID(_x, "TEXT3")).Trim
            dr.Item("KZ1") = iBSStr(GL.UFModule.GetItemID(_x, "KZ1")).Trim
            dr.Item("KZ2") = iBSStr(GL.UFModule.GetItemID(_x, "KZ2")).Trim
            dr.Item("KZ3") = iBSStr(GL.UFModule.GetItemID(_x, "KZ3")).Trim
            dr.Item("BETRAG1") = iBSDec(GL.UFModule.GetItemID(_x, "BETRAG1"))
            dr.Item("BETRAG2") = iBSDec(GL.UFModule.GetItemID(_x, "BETRAG2"))
            dr.Item("BETRAG3") = iBSDec(GL.UFModule.GetItemID(_x, "BETRAG3"))
            dr.Item("KTO_BEZ") = iBSStr(GL.UFModule.GetItemID(_x, "KTO_BEZ")).Trim
            dr.Item("KTO_STR") = iBSStr(GL.UFModule.GetItemID(_x, "KTO_STR")).Trim
            dr.Item("KTO_LKZ") = iBSStr(GL.UFModule.GetItemID(_x, "KTO_LKZ")).Trim
            dr.Item("KTO_PLZ_STR") = iBSStr(GL.UFModule.GetItemID(_x, "KTO_PLZ_STR")).Trim
            dr.Item("KTO_ORT") = iBSStr(GL.UFModule.GetItemID(_x, "KTO_ORT")).Trim
            dr.Item("BUCHART") = iBSStr(GL.UFModule.GetItemID(_x, "BUCHART")).Trim
            dr.Item("IDX01") = iBSInt(GL.UFModule.GetItemID(_x, "IDX01"))
            dr.Item("IDX02") = iBSInt(GL.UFModule.GetItemID(_x, "IDX02"))
            dr.Item("IDX03") = iBSInt(GL.UFModule.GetItemID(_x, "IDX03"))
            dr.Item("IDX04") = iBSInt(GL.UFModule.GetItemID(_x, "IDX04"))
            dr.Item("IDX05") = iBSInt(GL.UFModule.GetItemID(_x, "IDX05"))
            dr.Item("IDX06") = iBSInt(GL.UFModule.GetItemID(_x, "IDX06"))
            dr.Item("IDX07") = iBSInt(GL.UFModule.GetItemID(_x, "IDX07"))
            dr.Item("IDX08") = iBSInt(GL.UFModule.GetItemID(_x, "IDX08"))
            dr.Item("IDX09") = iBSInt(GL.UFModule.GetItemID(_x, "IDX09"))
            dr.Item("IDX10") = iBSInt(GL.UFModule.GetItemID(_x, "IDX10"))
            dr.Item("IDX11") = iBSInt(GL.UFModule.GetItemID(_x, "IDX11"))
            dr.Item("IDX12") = iBSInt(GL.UFModule.GetItemID(_x, "IDX12"))
            dr.Item("IDX13") = iBSInt(GL.UFModule.GetItemID(_x, "IDX13"))
            dr.Item("IDX14") = iBSInt(GL.UFModule.GetItemID(_x, "IDX14"))
            dr.Item("IDX15") = iBSInt(GL.UFModule.GetItemID(_x, "IDX15"))
            dr.Item("IDX16") = iBSInt(GL.UFModule.GetItemID(_x, "IDX16"))
            dr.Item("IDX17") = iBSInt(GL.UFModule.GetItemID(_x, "IDX17"))
            dr.Item("IDX18") = iBSInt(GL.UFModule.GetItemID(_x, "IDX18"))
            dr.Item("IDX19") = iBSInt(GL.UFModule.GetItemID(_x, "IDX19"))
            dr.Item("IDX20") = iBSInt(GL.UFModule.GetItemID(_x, "IDX20"))
            ' GJI and the lock columns are copied from the input like any other field. No locking
            ' logic is applied here.
            dr.Item("GJI") = iBSInt(GL.UFModule.GetItemID(_x, "GJI"))
            dr.Item("LOCK_ID") = iBSInt(GL.UFModule.GetItemID(_x, "LOCK_ID"))
            dr.Item("LOCK_STAMP_DATUM") = iBSDate(GL.UFModule.GetItemID(_x, "LOCK_STAMP_DATUM"))
            dr.Item("LOCK_STAMP_ZEIT") = iBSDate(GL.UFModule.GetItemID(_x, "LOCK_STAMP_ZEIT"))
            dr.Item("KZ_ZA") = iBSInt(GL.UFModule.GetItemID(_x, "KZ_ZA"))
            dr.Item("PGM_ANL") = iBSStr(GL.UFModule.GetItemID(_x, "PGM_ANL")).Trim
            dr.Item("IDX_BELEG_AUTO") = iBSStr(GL.UFModule.GetItemID(_x, "IDX_BELEG_AUTO")).Trim
            dr.Item("BILANZ_ART") = iBSStr(GL.UFModule.GetItemID(_x, "BILANZ_ART")).Trim
            dr.Item("NR_BESTELL") = iBSStr(GL.UFModule.GetItemID(_x, "NR_BESTELL")).Trim
            dr.Item("URBELEG") = iBSStr(GL.UFModule.GetItemID(_x, "URBELEG")).Trim
            dr.Item("KLIENT_NR") = iBSInt(GL.UFModule.GetItemID(_x, "KLIENT_NR"))
            dr.Item("VELRENIX_ORGA") = iBSStr(GL.UFModule.GetItemID(_x, "VELRENIX_ORGA")).Trim
            dr.Item("IBS_ZBV01") = iBSStr(GL.UFModule.GetItemID(_x, "IBS_ZBV01")).Trim
            dr.Item("IBS_ZBV02") = iBSStr(GL.UFModule.GetItemID(_x, "IBS_ZBV02")).Trim

            ' The blank lines only group columns. Every value is set by column name, so the order
            ' of these assignments does not change the finished row.
            dr.Item("BANK_NR") = iBSInt(GL.UFModule.GetItemID(_x, "BANK_NR"))
            dr.Item("GLBANKVERB_LFDNR") = iBSInt(GL.UFModule.GetItemID(_x, "GLBANKVERB_LFDNR"))
            dr.Item("ZAHLUNG_BANK_KTO") = iBSInt(GL.UFModule.GetItemID(_x, "ZAHLUNG_BANK_KTO"))
            dr.Item("ZAHLUNG_NR_AUSZUG") = iBSInt(GL.UFModule.GetItemID(_x, "ZAHLUNG_NR_AUSZUG"))

            dr.Item("EINBEHALT") = iBSDec(GL.UFModule.GetItemID(_x, "EINBEHALT"))
            dr.Item("EINBEHALT_EU") = iBSDec(GL.UFModule.GetItemID(_x, "EINBEHALT_EU"))
            dr.Item("EINBEHALT_FW") = iBSDec(GL.UFModule.GetItemID(_x, "EINBEHALT_FW"))
            dr.Item("EINBEHALT_PROZ") = iBSDec(GL.UFModule.GetItemID(_x, "EINBEHALT_PROZ"))

            dr.Item("GIO_BUDGET1") = iBSInt(GL.UFModule.GetItemID(_x, "GIO_BUDGET1"))
            dr.Item("GIO_BUDGET2") = iBSInt(GL.UFModule.GetItemID(_x, "GIO_BUDGET2"))

            dr.Item("DAT_VORAN") = iBSDate(GL.UFModule.GetItemID(_x, "DAT_VORAN"))

            dr.Item("IST_ANLAGEN_KTO") = iBSStr(GL.UFModule.GetItemID(_x, "IST_ANLAGEN_KTO")).Trim

            ' The last columns are filled the same way. A missing lookup name behaves like any
            ' other field: it yields whatever the converter returns for it.
            dr.Item("DBILANZ_QUELL_FIRMA") = iBSInt(GL.UFModule.GetItemID(_x, "DBILANZ_QUELL_FIRMA"))
            dr.Item("DBILANZ_BUCHART") = iBSStr(GL.UFModule.GetItemID(_x, "DBILANZ_BUCHART")).Trim

            ' A copy of BETRAG_EU rounded to two places for the protocol text. For example,
            ' 1234.567 formats as "1,234.57" under a culture that groups with commas, and CDec
            ' parses it back under the same culture to 1234.57. If this conversion throws, the row
            ' is never added and the failure branch reports the amount as 0.
            BETRAG_EU = CDec(iBSDec(dr.Item("BETRAG_EU")).ToString("###,###,##0.00"))
            BENDAT = iBSDate(dr.Item("DAT_BELEG"))

            ' The row is added only after all fields and the amount read-back succeeded. Any
            ' exception above leaves the table empty and skips the save step.
            dtFIBUCH.Rows.Add(dr)
        Catch ex As Exception
            ' Errors while building the row are reported with the current stack trace, written
            ' to the protocol and counted as failed. The save step is skipped.
            Dim st As StackTrace = New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            ' drPROTO is a form-level field, so it is simply overwritten with a fresh protocol row
            ' each time and added to dtPROTO at once.
            drPROTO = dtPROTO.NewRow
            ' The same message is used for both failure paths. The protocol therefore does not
            ' show whether building the row or saving it failed, only the amount, which is 0 if
            ' the failure came before the amount was read back.
            drPROTO.Item("TEXT") = "Der Buchungssatz mit dem Betrag '" & BETRAG_EU & "' wurde nicht überschrieben!"
            dtPROTO.Rows.Add(drPROTO)
            ' Counting the record and leaving here keeps this path away from the adapter. The
            ' record is counted once, as failed.
            Me.FIBUCH_NO += 1
            Exit Sub
        End Try

        Try
            ' DataAdapter.Update sends only rows whose state is Added, Modified or Deleted. After
            ' the Clear and the single Add above, that is just the new row, written through the
            ' adapter's insert command.
            daFIBUCH.Update(dtFIBUCH)
            ' FIBUCH_OK is incremented only when Update returns without an exception.
            Me.FIBUCH_OK += 1
        Catch exD As Exception
            ' Protokoll der nicht anlegbaren Buchungen
            drPROTO = dtPROTO.NewRow
            ' After a failed update the row stays in dtFIBUCH in the Added state. It is not
            ' retried, because the next call clears the table before building its own row.
            drPROTO.Item("TEXT") = "Der Buchungssatz mit dem Betrag '" & BETRAG_EU & "' wurde nicht überschrieben!"
            dtPROTO.Rows.Add(drPROTO)
            ' Both failure paths add to FIBUCH_NO, so each record that reaches the end of the
            ' method raises either FIBUCH_OK or FIBUCH_NO by one.
            Me.FIBUCH_NO += 1
        End Try

    End Sub

End Class
