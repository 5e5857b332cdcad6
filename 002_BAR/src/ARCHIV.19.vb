' Restores one archived FIBUCH posting. The record string _satz is unpacked column by column into
' a new row of dtFIBUCH, and the firm is taken from FA_NEU rather than from the record. Inside one
' transaction on cnnPGMDBIBS, any FIBUCH row with the same five-part key is deleted, daFIBUCH then
' inserts the new row, and the transaction commits. The form field transPGM carries that
' transaction from the delete command to the adapter's insert command. Nothing happens unless
' Mit_FIBUCH is "T", and when the delete or the insert fails the row is taken back out of dtFIBUCH
' so the table does not hold an entry the database lacks.
Imports GL
Imports System.Data.Odbc

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Variablen deklarationen"

#End Region

#Region "FIBUCH"

    ''' <summary>
    ''' Writes the posting held in _satz back into FIBUCH, replacing any existing entry with the
    ''' same key. The caller gets no result, so a failure shows only through Fehlermeldung and
    ''' through the row being absent from dtFIBUCH afterwards.
    ''' </summary>
    Private Sub L_REARCHIV_FIBUCH(ByVal _satz As String)
        Dim drw As DataRow
        Dim cmd As OdbcCommand

        ' Receives a new Fehlermeldung in each Catch block, built from the exception and the
        ' current stack trace.
        Dim fm As Fehlermeldung

        ' Only the exact value "T" lets the restore run. Any other value returns before dtFIBUCH
        ' or the database is touched, and so does Nothing, because VB compares Nothing as an empty
        ' string.
        If Mit_FIBUCH = "T" Then
        Else
            Exit Sub
        End If


        Try

            ' NewRow gives a detached row with the schema of dtFIBUCH. If a column name used below
            ' is not in that schema, the exception reaches the outer Catch before the row is
            ' added, so nothing needs undoing.
            drw = dtFIBUCH.NewRow

            ' The firm is overwritten with FA_NEU, so the restored posting lands under the current
            ' target firm whatever firm the archived record carried. The DELETE below uses the
            ' same value.
            drw.Item("FIRMA") = FA_NEU
            ' JOURNAL_NR, BELKR, USER_NR and LFD_NR_USER together with FIRMA form the key that the
            ' DELETE matches on. These four lines and the four DELETE parameters must read the
            ' same fields with the same conversion, or the delete would miss the row that the
            ' insert then writes.
            drw.Item("JOURNAL_NR") = GLModule.iBSInt(GL.GetItemID(_satz, "JOURNAL_NR"))
            drw.Item("BELKR") = GLModule.iBSInt(GL.GetItemID(_satz, "BELKR"))
            drw.Item("USER_NR") = GLModule.iBSInt(GL.GetItemID(_satz, "USER_NR"))
            drw.Item("LFD_NR_USER") = GLModule.iBSInt(GL.GetItemID(_satz, "LFD_NR_USER"))
            ' Text fields are converted with iBSStr and trimmed, so padding carried in the
            ' archived record is not written back. Whole-number fields go through iBSInt.
            drw.Item("U_VERSION") = GLModule.iBSStr(GL.GetItemID(_satz, "U_VERSION")).Trim
            drw.Item("SA") = GLModule.iBSStr(GL.GetItemID(_satz, "SA")).Trim
            drw.Item("KTO") = GLModule.iBSInt(GL.GetItemID(_satz, "KTO"))
            drw.Item("BELEG") = GLModule.iBSInt(GL.GetItemID(_satz, "BELEG"))
            ' Date fields go through iBSDate, and amount fields such as BETRAG below go through
            ' iBSDec. Each column uses the converter that matches its type in dtFIBUCH.
            drw.Item("DAT_BELEG") = GLModule.iBSDate(GL.GetItemID(_satz, "DAT_BELEG"))
            drw.Item("BUMO") = GLModule.iBSStr(GL.GetItemID(_satz, "BUMO")).Trim
            drw.Item("BUMO_MM") = GLModule.iBSInt(GL.GetItemID(_satz, "BUMO_MM"))
            drw.Item("BUMO_JJJJ") = GLModule.iBSInt(GL.GetItemID(_satz, "BUMO_JJJJ"))
            drw.Item("KOSTENSTELLE") = GLModule.iBSInt(GL.GetItemID(_satz, "KOSTENSTELLE"))
            drw.Item("GEWERK") = GLModule.iBSInt(GL.GetItemID(_satz, "GEWERK"))
            drw.Item("ABRECHNUNG") = GLModule.iBSInt(GL.GetItemID(_satz, "ABRECHNUNG"))
            drw.Item("ANF_NR") = GLModule.iBSInt(GL.GetItemID(_satz, "ANF_NR"))
            drw.Item("ANZ_NR") = GLModule.iBSInt(GL.GetItemID(_satz, "ANZ_NR"))
            drw.Item("JOURNAL_NR_PR") = GLModule.iBSInt(GL.GetItemID(_satz, "JOURNAL_NR_PR"))
            drw.Item("BELKR_PR") = GLModule.iBSInt(GL.GetItemID(_satz, "BELKR_PR"))
            drw.Item("USER_NR_PR") = GLModule.iBSInt(GL.GetItemID(_satz, "USER_NR_PR"))
            drw.Item("LFD_NR_USER_PR") = GLModule.iBSInt(GL.GetItemID(_satz, "LFD_NR_USER_PR"))
            drw.Item("ABT") = GLModule.iBSInt(GL.GetItemID(_satz, "ABT"))
            drw.Item("BELA") = GLModule.iBSInt(GL.GetItemID(_satz, "BELA"))
            drw.Item("SA_GKTO") = GLModule.iBSStr(GL.GetItemID(_satz, "SA_GKTO")).Trim
            drw.Item("GKTO") = GLModule.iBSInt(GL.GetItemID(_satz, "GKTO"))
            drw.Item("SACH_GKTO") = GLModule.iBSInt(GL.GetItemID(_satz, "SACH_GKTO"))
            drw.Item("KTOA_PK_WO") = GLModule.iBSStr(GL.GetItemID(_satz, "KTOA_PK_WO")).Trim
            drw.Item("KTO_PK_WO") = GLModule.iBSInt(GL.GetItemID(_satz, "KTO_PK_WO"))
            drw.Item("BETRAG") = GLModule.iBSDec(GL.GetItemID(_satz, "BETRAG"))
            drw.Item("BETRAG_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "BETRAG_EU"))
            drw.Item("SL_UST") = GLModule.iBSInt(GL.GetItemID(_satz, "SL_UST"))
            drw.Item("UST_BETRAG") = GLModule.iBSDec(GL.GetItemID(_satz, "UST_BETRAG"))
            drw.Item("UST_BETRAG_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "UST_BETRAG_EU"))
            drw.Item("UST_BETRAG_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "UST_BETRAG_FW"))
            drw.Item("SL_WAEHR") = GLModule.iBSInt(GL.GetItemID(_satz, "SL_WAEHR"))
            drw.Item("WAEHR_BETRAG") = GLModule.iBSDec(GL.GetItemID(_satz, "WAEHR_BETRAG"))
            drw.Item("FW_KURS") = GLModule.iBSDec(GL.GetItemID(_satz, "FW_KURS"))
            drw.Item("DIFF_KURS") = GLModule.iBSDec(GL.GetItemID(_satz, "DIFF_KURS"))
            drw.Item("DIFF_KURS_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "DIFF_KURS_EU"))
            drw.Item("SKONTOF") = GLModule.iBSDec(GL.GetItemID(_satz, "SKONTOF"))
            drw.Item("SKONTOF_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "SKONTOF_EU"))
            drw.Item("SKONTOF_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "SKONTOF_FW"))
            drw.Item("SKONTO") = GLModule.iBSDec(GL.GetItemID(_satz, "SKONTO"))
            drw.Item("SKONTO_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "SKONTO_EU"))
            drw.Item("SKONTO_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "SKONTO_FW"))
            drw.Item("TEXT") = GLModule.iBSStr(GL.GetItemID(_satz, "TEXT")).Trim
            drw.Item("REF") = GLModule.iBSStr(GL.GetItemID(_satz, "REF")).Trim
            drw.Item("ZB") = GLModule.iBSInt(GL.GetItemID(_satz, "ZB"))
            drw.Item("ZB_TAGE") = GLModule.iBSInt(GL.GetItemID(_satz, "ZB_TAGE"))
            drw.Item("ZB_PROZ") = GLModule.iBSDec(GL.GetItemID(_satz, "ZB_PROZ"))
            drw.Item("ZB_SKONTO") = GLModule.iBSDec(GL.GetItemID(_satz, "ZB_SKONTO"))
            drw.Item("ZB_SKONTO_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "ZB_SKONTO_EU"))
            drw.Item("ZB_SKONTO_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "ZB_SKONTO_FW"))
            drw.Item("DAT_VALUTA") = GLModule.iBSDate(GL.GetItemID(_satz, "DAT_VALUTA"))
            drw.Item("DAT_FAELL") = GLModule.iBSDate(GL.GetItemID(_satz, "DAT_FAELL"))
            drw.Item("DAT_ZAHL") = GLModule.iBSDate(GL.GetItemID(_satz, "DAT_ZAHL"))
            drw.Item("ZAMO") = GLModule.iBSDate(GL.GetItemID(_satz, "ZAMO"))
            drw.Item("LEMO") = GLModule.iBSDate(GL.GetItemID(_satz, "LEMO"))
            drw.Item("KSTR") = GLModule.iBSInt(GL.GetItemID(_satz, "KSTR"))
            drw.Item("NR_GER") = GLModule.iBSInt(GL.GetItemID(_satz, "NR_GER"))
            drw.Item("ME") = GLModule.iBSStr(GL.GetItemID(_satz, "ME")).Trim
            drw.Item("MENGE") = GLModule.iBSDec(GL.GetItemID(_satz, "MENGE"))
            drw.Item("ME_GEB") = GLModule.iBSStr(GL.GetItemID(_satz, "ME_GEB")).Trim
            drw.Item("MENGE_GEB") = GLModule.iBSDec(GL.GetItemID(_satz, "MENGE_GEB"))
            drw.Item("NR_AUSZIF") = GLModule.iBSInt(GL.GetItemID(_satz, "NR_AUSZIF"))
            drw.Item("NR_MAHN") = GLModule.iBSInt(GL.GetItemID(_satz, "NR_MAHN"))
            drw.Item("KZ_SV") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_SV"))
            drw.Item("KZ_GBU") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_GBU"))
            drw.Item("KZ_DRUCK") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_DRUCK"))
            drw.Item("KZ_UST") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_UST"))
            drw.Item("KZ_UST_KTO") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_UST_KTO"))
            drw.Item("KZ_UST_ABR") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_UST_ABR"))
            drw.Item("KZ_FIBU_WIRK") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_FIBU_WIRK"))
            drw.Item("KZ_OP") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_OP")).Trim
            drw.Item("KZ_SB") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_SB")).Trim
            drw.Item("KZ_UST_DIFF") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_UST_DIFF")).Trim
            drw.Item("KZ_KURS") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_KURS")).Trim
            drw.Item("KZ_STORNO") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_STORNO")).Trim
            drw.Item("KZ_ABGR") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_ABGR")).Trim
            drw.Item("KZ_SPERRE") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_SPERRE")).Trim
            drw.Item("KZ_KORE") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_KORE")).Trim
            drw.Item("KZ_ANZ_KORE") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_ANZ_KORE")).Trim
            drw.Item("KZ_ANZV_E") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_ANZV_E")).Trim
            drw.Item("KZ_SKONTO_GKTO") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_SKONTO_GKTO")).Trim
            drw.Item("KZ_S_H") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_S_H")).Trim
            drw.Item("KZ_MAHN_ZAHL") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_MAHN_ZAHL")).Trim
            drw.Item("KZ_MAHN_OP") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_MAHN_OP")).Trim
            drw.Item("KZ_ZAHL_OP") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_ZAHL_OP")).Trim
            drw.Item("KZ_GBU_ART") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_GBU_ART")).Trim
            drw.Item("KZ_WAEHR") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_WAEHR")).Trim
            drw.Item("KZ_KONV") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_KONV")).Trim
            ' The creation and change stamps are copied from the record and not set to the current
            ' time, so the restored posting keeps the audit values it had when it was archived.
            drw.Item("DAT_ANL") = GLModule.iBSDate(GL.GetItemID(_satz, "DAT_ANL"))
            drw.Item("USER_ANL") = GLModule.iBSStr(GL.GetItemID(_satz, "USER_ANL")).Trim
            drw.Item("DAT_AEND") = GLModule.iBSDate(GL.GetItemID(_satz, "DAT_AEND"))
            drw.Item("USER_AEND") = GLModule.iBSStr(GL.GetItemID(_satz, "USER_AEND")).Trim
            drw.Item("ABRMO") = GLModule.iBSDate(GL.GetItemID(_satz, "ABRMO"))
            drw.Item("DATUM") = GLModule.iBSDate(GL.GetItemID(_satz, "DATUM"))
            drw.Item("ZEIT") = GLModule.iBSDate(GL.GetItemID(_satz, "ZEIT"))
            drw.Item("DATUM1") = GLModule.iBSDate(GL.GetItemID(_satz, "DATUM1"))
            drw.Item("DATUM2") = GLModule.iBSDate(GL.GetItemID(_satz, "DATUM2"))
            drw.Item("DATUM3") = GLModule.iBSDate(GL.GetItemID(_satz, "DATUM3"))
            drw.Item("GELD1") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD1"))
            drw.Item("GELD1_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD1_EU"))
            drw.Item("GELD1_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD1_FW"))
            drw.Item("GELD2") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD2"))
            drw.Item("GELD2_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD2_EU"))
            drw.Item("GELD2_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD2_FW"))
            drw.Item("GELD3") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD3"))
            drw.Item("GELD3_EU") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD3_EU"))
            drw.Item("GELD3_FW") = GLModule.iBSDec(GL.GetItemID(_satz, "GELD3_FW"))
            drw.Item("NUM1") = GLModule.iBSInt(GL.GetItemID(_satz, "NUM1"))
            drw.Item("NUM2") = GLModule.iBSInt(GL.GetItemID(_satz, "NUM2"))
            drw.Item("NUM3") = GLModule.iBSInt(GL.GetItemID(_satz, "NUM3"))
            drw.Item("BUMO_UST") = GLModule.iBSStr(GL.GetItemID(_satz, "BUMO_UST")).Trim
            drw.Item("BUMO_UST_MM") = GLModule.iBSInt(GL.GetItemID(_satz, "BUMO_UST_MM"))
            drw.Item("BUMO_UST_JJJJ") = GLModule.iBSInt(GL.GetItemID(_satz, "BUMO_UST_JJJJ"))
            drw.Item("BEM_MWST") = GLModule.iBSDec(GL.GetItemID(_satz, "BEM_MWST"))
            drw.Item("BEM_VST") = GLModule.iBSDec(GL.GetItemID(_satz, "BEM_VST"))
            drw.Item("MWST_WERT") = GLModule.iBSDec(GL.GetItemID(_satz, "MWST_WERT"))
            drw.Item("VST_WERT") = GLModule.iBSDec(GL.GetItemID(_satz, "VST_WERT"))
            drw.Item("MWST_PROZ") = GLModule.iBSDec(GL.GetItemID(_satz, "MWST_PROZ"))
            drw.Item("VST_PROZ") = GLModule.iBSDec(GL.GetItemID(_satz, "VST_PROZ"))
            drw.Item("KZ_MONKORR") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ_MONKORR")).Trim
            drw.Item("PERIODE13") = GLModule.iBSInt(GL.GetItemID(_satz, "PERIODE13"))
            drw.Item("SKONTO_TERMIN1") = GLModule.iBSDate(GL.GetItemID(_satz, "SKONTO_TERMIN1"))
            drw.Item("SKONTO_TERMIN2") = GLModule.iBSDate(GL.GetItemID(_satz, "SKONTO_TERMIN2"))
            drw.Item("FAELLIG_TERMIN") = GLModule.iBSDate(GL.GetItemID(_satz, "FAELLIG_TERMIN"))
            drw.Item("IDENT_F1") = GLModule.iBSInt(GL.GetItemID(_satz, "IDENT_F1"))
            drw.Item("IDENT_F2") = GLModule.iBSInt(GL.GetItemID(_satz, "IDENT_F2"))
            drw.Item("IDENT_F3") = GLModule.iBSInt(GL.GetItemID(_satz, "IDENT_F3"))
            drw.Item("BELEGALPHA") = GLModule.iBSStr(GL.GetItemID(_satz, "BELEGALPHA")).Trim
            drw.Item("TEXT1") = GLModule.iBSStr(GL.GetItemID(_satz, "TEXT1")).Trim
            drw.Item("TEXT2") = GLModule.iBSStr(GL.GetItemID(_satz, "TEXT2")).Trim
            drw.Item("TEXT3") = GLModule.iBSStr(GL.GetItemID(_satz, "TEXT3")).Trim
            drw.Item("KZ1") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ1")).Trim
            drw.Item("KZ2") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ2")).Trim
            drw.Item("KZ3") = GLModule.iBSStr(GL.GetItemID(_satz, "KZ3")).Trim
            drw.Item("BETRAG1") = GLModule.iBSDec(GL.GetItemID(_satz, "BETRAG1"))
            drw.Item("BETRAG2") = GLModule.iBSDec(GL.GetItemID(_satz, "BETRAG2"))
            drw.Item("BETRAG3") = GLModule.iBSDec(GL.GetItemID(_satz, "BETRAG3"))
            drw.Item("KTO_BEZ") = GLModule.iBSStr(GL.GetItemID(_satz, "KTO_BEZ")).Trim
            drw.Item("KTO_STR") = GLModule.iBSStr(GL.GetItemID(_satz, "KTO_STR")).Trim
            drw.Item("KTO_LKZ") = GLModule.iBSStr(GL.GetItemID(_satz, "KTO_LKZ")).Trim
            drw.Item("KTO_PLZ_STR") = GLModule.iBSStr(GL.GetItemID(_satz, "KTO_PLZ_STR")).Trim
            drw.Item("KTO_ORT") = GLModule.iBSStr(GL.GetItemID(_satz, "KTO_ORT")).Trim
            drw.Item("BUCHART") = GLModule.iBSStr(GL.GetItemID(_satz, "BUCHART")).Trim
            drw.Item("IDX01") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX01"))
            drw.Item("IDX02") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX02"))
            drw.Item("IDX03") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX03"))
            drw.Item("IDX04") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX04"))
            drw.Item("IDX05") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX05"))
            drw.Item("IDX06") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX06"))
            drw.Item("IDX07") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX07"))
            drw.Item("IDX08") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX08"))
            drw.Item("IDX09") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX09"))
            drw.Item("IDX10") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX10"))
            drw.Item("IDX11") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX11"))
            drw.Item("IDX12") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX12"))
            drw.Item("IDX13") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX13"))
            drw.Item("IDX14") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX14"))
            drw.Item("IDX15") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX15"))
            drw.Item("IDX16") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX16"))
            drw.Item("IDX17") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX17"))
            drw.Item("IDX18") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX18"))
            drw.Item("IDX19") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX19"))
            drw.Item("IDX20") = GLModule.iBSInt(GL.GetItemID(_satz, "IDX20"))
            drw.Item("GJI") = GLModule.iBSInt(GL.GetItemID(_satz, "GJI"))
            drw.Item("LOCK_ID") = GLModule.iBSInt(GL.GetItemID(_satz, "LOCK_ID"))
            ' Lock id and lock stamp are also copied unchanged from the record, so the restored
            ' row carries whatever lock state it was archived with.
            drw.Item("LOCK_STAMP_DATUM") = GLModule.iBSDate(GL.GetItemID(_satz, "LOCK_STAMP_DATUM"))
            drw.Item("LOCK_STAMP_ZEIT") = GLModule.iBSDate(GL.GetItemID(_satz, "LOCK_STAMP_ZEIT"))
            drw.Item("KZ_ZA") = GLModule.iBSInt(GL.GetItemID(_satz, "KZ_ZA"))
            drw.Item("PGM_ANL") = GLModule.iBSStr(GL.GetItemID(_satz, "PGM_ANL")).Trim
            drw.Item("IDX_BELEG_AUTO") = GLModule.iBSStr(GL.GetItemID(_satz, "IDX_BELEG_AUTO")).Trim
            drw.Item("BILANZ_ART") = GLModule.iBSStr(GL.GetItemID(_satz, "BILANZ_ART")).Trim
            drw.Item("NR_BESTELL") = GLModule.iBSStr(GL.GetItemID(_satz, "NR_BESTELL")).Trim
            drw.Item("URBELEG") = GLModule.iBSStr(GL.GetItemID(_satz, "URBELEG")).Trim
            drw.Item("KLIENT_NR") = GLModule.iBSInt(GL.GetItemID(_satz, "KLIENT_NR"))
            drw.Item("VELRENIX_ORGA") = GLModule.iBSStr(GL.GetItemID(_satz, "VELRENIX_ORGA")).Trim
            drw.Item("IBS_ZBV01") = GLModule.iBSStr(GL.GetItemID(_satz, "IBS_ZBV01")).Trim
            drw.Item("IBS_ZBV02") = GLModule.iBSStr(GL.GetItemID(_satz, "IBS_ZBV02")).Trim
            drw.Item("BANK_NR") = GLModule.iBSInt(GL.GetItemID(_satz, "BANK_NR"))
            ' Any column of dtFIBUCH that is not assigned above keeps the default it got from
            ' NewRow, which is DBNull when the column defines no default.
            drw.Item("GLBANKVERB_LFDNR") = GLModule.iBSInt(GL.GetItemID(_satz, "GLBANKVERB_LFDNR"))

            ' Adding the row marks it as Added, which is what makes daFIBUCH.Update send it
            ' through its InsertCommand. From here on, each failure path must remove it again.
            dtFIBUCH.Rows.Add(drw)


            ' A separate command is used for the DELETE. The adapter's own commands only handle
            ' the rows of dtFIBUCH.
            cmd = New OdbcCommand

            Try
                cmd.Connection = cnnPGMDBIBS
                ' The delete and the insert below run in one transaction, so a failed insert
                ' brings the deleted entry back with the rollback.
                transPGM = cnnPGMDBIBS.BeginTransaction
                ' ADO.NET requires every command on a connection with an open local transaction to
                ' carry that transaction. This binding also places the DELETE inside the unit that
                ' the later Commit or Rollback decides.
                cmd.Transaction = transPGM
                cmd.Parameters.Clear()
                ' Clears any earlier entry with the same key, so a posting can be restored again
                ' without a duplicate-key failure. Example: with FA_NEU = 7 and a record keyed
                ' JOURNAL_NR 5, BELKR 1, USER_NR 12, LFD_NR_USER 3, the row (7,5,1,12,3) is
                ' removed. If it does not exist, zero rows are affected and the insert still goes
                ' ahead.
                cmd.CommandText = "DELETE FROM FIBUCH" &
                " WHERE FIRMA = ?" &
                " AND JOURNAL_NR = ?" &
                " AND BELKR = ?" &
                " AND USER_NR = ?" &
                " AND LFD_NR_USER = ?"

                ' ODBC binds "?" placeholders by position and ignores parameter names, so these
                ' five Add calls must stay in the same order as the placeholders in the WHERE
                ' clause.
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                cmd.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = GLModule.iBSInt(GL.GetItemID(_satz, "JOURNAL_NR"))
                cmd.Parameters.Add("BELKR", OdbcType.Int).Value = GLModule.iBSInt(GL.GetItemID(_satz, "BELKR"))
                cmd.Parameters.Add("USER_NR", OdbcType.Int).Value = GLModule.iBSInt(GL.GetItemID(_satz, "USER_NR"))
                cmd.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = GLModule.iBSInt(GL.GetItemID(_satz, "LFD_NR_USER"))

                cmd.CommandType = CommandType.Text
                ' The affected-row count is not checked, so deleting nothing counts as success.
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                ' The check on cmd.Transaction covers a failure in BeginTransaction itself. In
                ' that case no transaction was bound to cmd, and transPGM may still hold an older
                ' object that must not be rolled back.
                If cmd.Transaction IsNot Nothing Then transPGM.Rollback()
                fm = New Fehlermeldung(New StackTrace, ex)
                ' Takes the Added row out again so that a later Update on dtFIBUCH cannot insert a
                ' posting whose delete step failed.
                dtFIBUCH.Rows.Remove(drw)
                ' Leaving here skips the insert block. The Finally block still disposes cmd first.
                Exit Sub
            Finally
                ' Only the delete command is disposed. The transaction in transPGM stays open
                ' because the insert below still needs it.
                If Not IsNothing(cmd) Then
                    cmd.Dispose()
                End If
            End Try


            Try
                ' The adapter's insert must run on the same open transaction. Otherwise the rule
                ' above would reject it, and the delete and insert would no longer commit or fail
                ' together.
                daFIBUCH.InsertCommand.Transaction = transPGM
                ' Update sends every pending change in dtFIBUCH, drw among them. On success the
                ' adapter accepts the changes by default, so drw becomes Unchanged and is not
                ' inserted a second time by a later Update.
                daFIBUCH.Update(dtFIBUCH)
                ' Commits only after both statements have succeeded. This is the point where the
                ' old entry is finally gone and the restored one is stored.
                transPGM.Commit()
            Catch ex As Exception
                ' Rolling back undoes the DELETE as well, so a failed insert leaves FIBUCH with
                ' its previous entry for this key instead of no entry at all.
                transPGM.Rollback()
                fm = New Fehlermeldung(New StackTrace, ex)
                ' Removes the row that failed to insert, so dtFIBUCH again matches the database
                ' after the rollback.
                dtFIBUCH.Rows.Remove(drw)
                Exit Sub
            End Try


        Catch ex As Exception
            ' Reached for failures outside the two inner blocks, such as a missing column while
            ' the row is filled or a failure in Rows.Add. The error is reported here and the sub
            ' ends without rethrowing.
            fm = New Fehlermeldung(New StackTrace, ex)
        Finally
        End Try

    End Sub

#End Region

End Class
