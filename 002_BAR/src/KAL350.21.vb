' Creates one financial-accounting posting record (a FIEINMAL row) for the invoice shown in the
' form, all inside L_BUCHEN. The method first asks for confirmation and runs a chain of checks.
' Each failed check fills BAR_Global.ASKText through PutItemID (texts T0–T5, buttons B0–B5, icon
' BI), calls BAR_Subs.ASK and leaves; the code reads the chosen button back from
' BAR_Global.DollarStatus as 1 for B0, 2 for B1 and so on. It then queries FIEINMAL for the same
' firm and document number, which also gives dtFIEINMAL the schema for the new row, and draws the
' next transfer number. The row is filled from form fields and BD_ values, then either written as
' one fixed-width line to a text file or inserted through daFIEINMAL, and in both cases the
' matching KABPRA row is flagged with KZ_STORNO = "B".
Option Strict Off
Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.iBSVariable
Imports System.Data.Odbc
Imports System.IO
Partial Public Class KAL350
    Inherits iBSForm
    Private Sub L_BUCHEN()

        ' ASKText is shared by every dialog in this method, so it is emptied before each new set
        ' of PutItemID entries; otherwise items from an earlier prompt would still be present.
        BAR_Global.ASKText = ""
        ' Without a document number nothing can be posted or checked for duplicates, so the method
        ' ends here without any message.
        If H_BNR.Value = "" Then Exit Sub
        ' When the posting is started from outside (BuchenExtern), the interactive guards and the
        ' confirmation prompt are skipped and the checks below run directly.
        If BuchenExtern = False Then
            ' No posting while the report designer is requested, and only the first distribution
            ' pass (verteiler_nr 0 or 1) may post, so repeated passes do not create several
            ' records.
            If LLDesignerAufrufen = True Then Exit Sub
            If verteiler_nr > 1 Then Exit Sub
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Soll jetzt ein Buchungssatz für die Finanzbuchhaltung erstellt werden?")
            PutItemID(BAR_Global.ASKText, "T1", "")
            ' The gross amount BD_BSU is shown with thousands grouping and two decimals; the
            ' separators follow the current culture, so 1234.5 appears as 1.234,50 under German
            ' settings.
            PutItemID(BAR_Global.ASKText, "T2", "Buchungsbetrag: " & BD_BSU.ToString("###,###,##0.00") & " €")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Nein")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' Any answer other than the first button, such as "Nein" (status 2), cancels the
            ' posting before anything is read or written.
            If BAR_Global.DollarStatus > 1 Then Exit Sub
        End If
        ' Sequential output needs a project file directory; the success message of that branch
        ' points the user to BAUAKTE_PROJEKT, so without it the posting is refused.
        If BAUAKTE_PROJEKT = "" And tsm_BUCHEN_SEQ.Checked = True Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Keine Buchung möglich:" & vbCrLf & vbCrLf & "Es ist keine Bauakte definiert!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Hinweis: Die Ausgabe Buchungssatz (sequentiell) ist aktiviert!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        ' For this customer code the VAT rate is confirmed interactively; it feeds
        ' mwst_satz_projekt, which the VAT share of the gross amount is computed from further
        ' down.
        If GLDLLVar.KundenKuerzel = "SOLDEVEL" Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Der Mehrwertsteuersatz für dieses Projekt beträgt'" & mwst_satz_projekt & "'!?")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Übernehme Mehrwertsteuersatz = 19 %")
            PutItemID(BAR_Global.ASKText, "B1", "Übernehme Mehrwertsteuersatz = 16 %")
            PutItemID(BAR_Global.ASKText, "B2", "Nichts übernehmen")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' Status 1 (first button) sets both rates to 19, status 2 sets them to 16; the third
            ' button or any other result leaves the current rates untouched.
            If BAR_Global.DollarStatus = 1 Then
                mwst_satz = 19
                mwst_satz_projekt = 19
            ElseIf BAR_Global.DollarStatus = 2 Then
                mwst_satz = 16
                mwst_satz_projekt = 16
            End If
        End If
        If H_BNR.Value = "" Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Keine Buchung möglich:" & vbCrLf & vbCrLf & "Es fehlt die Belegnummer!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        ' A firm field that reads as 0 falls back to the application firm, before the duplicate
        ' query, the number query and the row all use this same firm value.
        If iBSInt(tsm_BD_FA_EIN.Text) = 0 Then tsm_BD_FA_EIN.Text = AppVar.FIRMA
        ' Each of the following checks guards a value that is copied into the record: BD_SACHKONTO
        ' becomes the contra account GKTO, BD_PERSONENKONTO becomes KTO and BD_KST becomes
        ' KOSTENSTELLE. A zero aborts the posting with an error dialog.
        If BD_SACHKONTO = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Keine Buchung möglich:" & vbCrLf & vbCrLf & "Im Projekt fehlt das Sachkonto!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        If BD_PERSONENKONTO = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Keine Buchung möglich:" & vbCrLf & vbCrLf & "Im Projekt fehlt das Personenkonto [=Kundennummer]!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        ' Only advance-payment invoices (type "A") need BD_SK_AB, because for them GKTO is taken
        ' from this account instead of BD_SACHKONTO.
        If BD_SK_AB = 0 And DD_ART.Value = "A" Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Keine Buchung möglich:" & vbCrLf & vbCrLf & "Im Projekt fehlt das Sachkonto für Abschlagszahlungen!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        If BD_KST = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Keine Buchung möglich:" & vbCrLf & vbCrLf & "Im Projekt fehlt die Kostenstelle!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        'Dimensions
        Dim OdbcCommand1 As New OdbcCommand
        Dim drNEU As DataRow

        'Prüfen ob die Rechnung nicht bereits gebucht wurde!
        Try
            ' Duplicate check: any existing FIEINMAL row with the same firm and document number
            ' triggers a warning. The same fill also leaves dtFIEINMAL with the table schema and
            ' daFIEINMAL with its SelectCommand, and the new row and the later Update depend on
            ' both, so this step must stay before the row is built.
            OdbcCommand1.Parameters.Clear()
            OdbcCommand1.Connection = cnnPGMDBIBS
            OdbcCommand1.CommandText = "SELECT * FROM FIEINMAL WHERE FIRMA = ? AND BELEG = ?"
            OdbcCommand1.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(tsm_BD_FA_EIN.Text)
            OdbcCommand1.Parameters.Add("BELEG", OdbcType.Int).Value = iBSInt(H_BNR.Value)
            OdbcCommand1.CommandType = CommandType.Text
            daFIEINMAL.SelectCommand = OdbcCommand1
            dtFIEINMAL = New DataTable
            daFIEINMAL.Fill(dtFIEINMAL)
            ' Only the first match is shown; its LFD_NR_UEB tells the user under which transfer
            ' number the invoice was already posted.
            If dtFIEINMAL.Rows.Count > 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Für die Rechnungsnummer '" & iBSStr(H_BNR.Value).Trim & "' existiert bereits ein Buchungssatz")
                PutItemID(BAR_Global.ASKText, "T1", "mit der Übergabenummer '" & iBSInt(dtFIEINMAL.Rows(0)!LFD_NR_UEB) & "'!")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
                PutItemID(BAR_Global.ASKText, "B1", "Trotzdem buchen")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' "Abbruch" (status 1) stops; "Trotzdem buchen" (status 2) continues and posts a
                ' second record for the same document number.
                If BAR_Global.DollarStatus = 1 Then Exit Sub
            End If
        Catch exP As Exception
            ' A failed duplicate query is handed to Fehlermeldung with the current stack trace,
            ' and the method stops so no record is built on an unverified table.
            Dim ST As New StackTrace()
            Dim Fehler As New Fehlermeldung(ST, exP, False, "")
            Exit Sub
        Finally
            If Not OdbcCommand1 Is Nothing Then OdbcCommand1.Dispose()
        End Try

        ' The transfer number is only drawn for direct database posting; in sequential mode
        ' BD_LFD_NR_UEB keeps whatever value it already had.
        Dim OdbcCommand2 As OdbcCommand

        'Rechnungsnummer festlegen
        If tsm_BUCHEN_SEQ.Checked = False Then

            OdbcCommand2 = New OdbcCommand

            Try
                OdbcCommand2.Connection = cnnPGMDBIBS
                ' The next transfer number is the highest LFD_NR_UEB of this firm plus one, e.g. a
                ' maximum of 41 gives 42. It is read, not reserved, so it stays free only until a
                ' record with it is written.
                OdbcCommand2.CommandText = "SELECT MAX(LFD_NR_UEB) FROM FIEINMAL WHERE FIRMA = ?"
                OdbcCommand2.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(tsm_BD_FA_EIN.Text)
                OdbcCommand2.CommandType = CommandType.Text
                BD_LFD_NR_UEB = iBSInt(OdbcCommand2.ExecuteScalar) + 1
            Catch ex As Exception
                Dim ST As New StackTrace()
                Dim Fehler As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                If Not OdbcCommand2 Is Nothing Then OdbcCommand2.Dispose()
            End Try

        End If  'If tsm_BUCHEN_SEQ.Checked = False Then

        'Rechnungsnummer festgelegt -----------------------------

        'Satz schreiben
        drNEU = dtFIEINMAL.NewRow
        ' The row is created from dtFIEINMAL so it carries exactly the columns of the table read
        ' above; assigning a column name the table lacks throws.
        drNEU!FIRMA = iBSInt(tsm_BD_FA_EIN.Text)
        drNEU!LFD_NR_UEB = BD_LFD_NR_UEB
        drNEU!LFD_NR = 1
        ' BUMO holds the posting month as "MM.YYYY", e.g. month 3 becomes "03." followed by the
        ' four-digit year; BUMO_MM and BUMO_JJJJ store the same month and year as numbers.
        drNEU!BUMO = iBSDate(BUMO.Value).Month.ToString("00") & "." & iBSDate(BUMO.Value).Year.ToString("0000")
        drNEU!BUMO_MM = iBSInt(iBSDate(BUMO.Value).Month)
        drNEU!BUMO_JJJJ = iBSInt(iBSDate(BUMO.Value).Year)
        ' The invoice type selects which configured document type (BELA) and document circle
        ' (BELKR) are used: "A", "S", "T" and "G" each have their own pair, and every other type
        ' uses the NR pair.
        If iBSStr(DD_ART.Value).Trim = "A" Then
            drNEU!BELA = iBSInt(tsm_BD_BA_AR_PK_EIN)
            drNEU!BELKR = iBSInt(tsm_BD_BK_AR_EIN)
        ElseIf iBSStr(DD_ART.Value).Trim = "S" Then
            drNEU!BELA = iBSInt(tsm_BD_BA_SR_PK_EIN)
            drNEU!BELKR = iBSInt(tsm_BD_BK_SR_EIN)
        ElseIf iBSStr(DD_ART.Value).Trim = "T" Then
            drNEU!BELA = iBSInt(tsm_BD_BA_TR_PK_EIN)
            drNEU!BELKR = iBSInt(tsm_BD_BK_TR_EIN)
        ElseIf iBSStr(DD_ART.Value).Trim = "G" Then
            drNEU!BELA = iBSInt(tsm_BD_BA_GT_PK_EIN)
            drNEU!BELKR = iBSInt(tsm_BD_BK_GT_EIN)
        Else
            drNEU!BELA = iBSInt(tsm_BD_BA_NR_PK_EIN)
            drNEU!BELKR = iBSInt(tsm_BD_BK_NR_EIN)
        End If
        drNEU!BELEG = iBSInt(H_BNR.Value)
        drNEU!DAT_BELEG = iBSStr(H_DATUM.Value)
        ' This test compares DD_ART.Value untrimmed, while the selection above trims it; an "A"
        ' with padding would pick the AR pair there but the regular Sachkonto here.
        If DD_ART.Value = "A" Then
            drNEU!GKTO = BD_SK_AB
        Else
            drNEU!GKTO = BD_SACHKONTO
        End If
        drNEU!KTO = BD_PERSONENKONTO
        ' Only the euro columns are filled; the plain and foreign-currency amount columns stay
        ' DBNull, matching KZ_WAEHR = "E" set further down.
        drNEU!BETRAG = System.DBNull.Value
        drNEU!BETRAG_EU = BD_BSU
        ' VAT share of the gross amount: gross minus net, with net rounded to cents half away from
        ' zero. Example: 119.00 at 19 % gives net 100.00 and gpm 19.00; 100.00 at 19 % gives net
        ' 84.03 (100 / 1.19 = 84.0336) and gpm 15.97.
        gpm = (BD_BSU) - Math.Round(BD_BSU / (1 + (mwst_satz_projekt / 100)), 2, MidpointRounding.AwayFromZero)
        Try
            ' For a firm whose name contains the tested text (compared in lower case) and an
            ' invoice number above 1, gpm is replaced by a total taken from the KABPRA rows of the
            ' same project with KTR "0" and ABNR below the current invoice number, read in AZNR
            ' order.
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 And SB_ARNR.Value > 1 Then
                Dim OdbcCommand4 As New OdbcCommand
                Try
                    OdbcCommand4.Connection = cnnPGMKAIBS
                    OdbcCommand4.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? ORDER BY AZNR ASC"
                    OdbcCommand4.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    OdbcCommand4.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    OdbcCommand4.Parameters.Add("KTR", OdbcType.Char).Value = "0"
                    OdbcCommand4.Parameters.Add("ABNR", OdbcType.Int).Value = SB_ARNR.Value
                    OdbcCommand4.CommandType = CommandType.Text
                    daKABPRA.SelectCommand = OdbcCommand4
                    dtKABPRA = New DataTable
                    daKABPRA.Fill(dtKABPRA)
                    ' gpm is reset only after the query succeeded, so if Fill throws, the value
                    ' computed from BD_BSU above is kept and the error goes to Fehlermeldung.
                    gpm = 0
                    If dtKABPRA.Rows.Count > 0 Then
                        For intz As Integer = 0 To dtKABPRA.Rows.Count - 1
                            ' Each row contributes its own VAT share, RSUM_E minus RSUM_E / (1 +
                            ' MWST / 100), rounded to cents. Example: rows of 119.00 at 19 and
                            ' 116.00 at 16 add 19.00 and 16.00, so gpm is 35.00.
                            gpm += Math.Round(iBSDec(dtKABPRA.Rows(intz).Item("RSUM_E")) - iBSDec(dtKABPRA.Rows(intz).Item("RSUM_E")) / (1 + (iBSDec(dtKABPRA.Rows(intz).Item("MWST")) / 100)), 2, MidpointRounding.AwayFromZero)
                        Next
                    End If
                Catch ex666 As Exception
                    Dim ST As New StackTrace()
                    Dim Fehler As New Fehlermeldung(ST, ex666, False, "")
                Finally
                    If Not OdbcCommand4 Is Nothing Then OdbcCommand4.Dispose()
                End Try
            End If
        Catch ex1 As Exception

        End Try
        ' UST_BETRAG_EU receives whichever gpm value survived the branch above; an exception in
        ' the outer Try is swallowed and leaves gpm as it was at that moment.
        drNEU!UST_BETRAG_EU = gpm
        drNEU!BETRAG_FW = System.DBNull.Value
        drNEU!SL_UST = BD_UST
        drNEU!UST_BETRAG = System.DBNull.Value
        drNEU!UST_BETRAG_FW = System.DBNull.Value
        ' The booking text is trimmed and cut to 34 characters; a text of 40 characters keeps only
        ' its first 34.
        If iBSStr(BD_BUTEXT).Trim.Length > 34 Then
            drNEU!TEXT = iBSStr(BD_BUTEXT).Trim.Substring(0, 34)
        Else
            drNEU!TEXT = iBSStr(BD_BUTEXT).Trim
        End If
        drNEU!KOSTENSTELLE = BD_KST
        ' A missing trade number (0) becomes 1; this also changes BD_GEW_NR itself, not just the
        ' record.
        If BD_GEW_NR = 0 Then BD_GEW_NR = 1
        drNEU!GEWERK = BD_GEW_NR
        drNEU!ABRECHNUNG = 1
        ' ANF_NR is capped at 99, so invoice number 120 is stored as 99 while numbers up to 99 are
        ' kept as they are.
        If iBSInt(SB_ARNR.Value) > 99 Then
            drNEU!ANF_NR = 99
        Else
            drNEU!ANF_NR = iBSInt(SB_ARNR.Value)
        End If
        drNEU!ANZ_NR = 0
        drNEU!ME = System.DBNull.Value
        drNEU!MENGE = System.DBNull.Value
        drNEU!KSTR = System.DBNull.Value
        ' LEMO is the last day of the posting month as "DD.MM.YYYY"; DaysInMonth accounts for leap
        ' years, so month 2 of a leap year gives "29.02." followed by the year.
        drNEU!LEMO = DateTime.DaysInMonth(iBSDate(BUMO.Value).Year, iBSDate(BUMO.Value).Month).ToString & "." & iBSDate(BUMO.Value).Month.ToString("00") & "." & iBSDate(BUMO.Value).Year.ToString("0000")
        drNEU!NR_GER = System.DBNull.Value
        drNEU!REF = System.DBNull.Value
        drNEU!ZB = BD_ZB

        drNEU!ZB_TAGE = System.DBNull.Value
        drNEU!ZB_PROZ = System.DBNull.Value
        drNEU!ZB_BETRAG = System.DBNull.Value
        drNEU!ZB_BETRAG_EU = System.DBNull.Value
        drNEU!ZB_BETRAG_FW = System.DBNull.Value

        drNEU!DAT_VALUTA = System.DBNull.Value
        drNEU!DAT_FAELL = System.DBNull.Value
        drNEU!SKONTOF = System.DBNull.Value
        drNEU!SKONTOF_EU = System.DBNull.Value
        drNEU!SKONTOF_FW = System.DBNull.Value
        drNEU!NR_MAHN = System.DBNull.Value
        ' Fixed flags for every record written here: KZ_UST 1, KZ_GBU "M", not blocked ("N"),
        ' currency euro ("E"), origin "F", and status and reversal both set through
        ' iBSDBBool(False).
        drNEU!KZ_UST = 1
        drNEU!KZ_GBU = "M"
        drNEU!KZ_SPERRE = "N"
        drNEU!KZ_WAEHR = "E"
        drNEU!KZ_STAT = iBSDBBool(False)
        drNEU!KZ_URSPRUNG = "F"
        drNEU!KZ_STORNO = iBSDBBool(False)
        drNEU!EX_DATEI_NR = System.DBNull.Value
        drNEU!FEHLER_NR = System.DBNull.Value
        ' Creation time and user are set from ZeitMarke() and AppVar.BENUTZER; the change fields
        ' stay DBNull because the record is new.
        drNEU!DAT_ANL = ZeitMarke()
        drNEU!USER_ANL = AppVar.BENUTZER
        drNEU!DAT_AEND = System.DBNull.Value
        drNEU!USER_AEND = System.DBNull.Value
        drNEU!BELEGREF = System.DBNull.Value
        ' The FW_KURS assignment is wrapped separately so that a FIEINMAL without this column only
        ' produces a warning, and the posting goes on.
        Try
            drNEU!FW_KURS = System.DBNull.Value
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Feld 'FW_KURS' fehlt in der FIEINMAL! Eventuell ist Ihre FiBu nicht auf dem aktuellen Stand!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End Try

        ' Only for this customer code and with the PDF option checked, the record gets a document
        ' path in the directory from GLDLLVar.
        If GLDLLVar.KundenKuerzel = "SOLDEVEL" And CB_PDF.Checked = True Then
            Try
                ' Advance and partial invoices ("A", "T") add the invoice number to the file name.
                ' Example: document number 4711, type text "Abschlag" and invoice number 3 give
                ' "4711_Ab_3.PDF" in that directory; other types give "4711_Ab.PDF" with their own
                ' first two letters.
                If DD_ART.Value = "A" Or DD_ART.Value = "T" Then
                    drNEU!DOK_PFAD = iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & "_" & SB_ARNR.Value & ".PDF"
                Else
                    drNEU!DOK_PFAD = iBSStr(GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & ".PDF"
                End If
            Catch ex1 As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Kann keinen Buchungssatz erzeugen, da die F1EINMAL nicht aktuell ist!")
                PutItemID(BAR_Global.ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwarebetreuer!")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End Try
        End If

        ' Sequential mode writes the record as one fixed-width text line instead of inserting it;
        ' every piece below is padded or cut to its column width, so the position of each field
        ' depends on the widths of all fields before it.
        If tsm_BUCHEN_SEQ.Checked = True Then
            'sequentiellen Buchungssatz erzeugen

            Try

                ' The output file is PFAD_F1MAL with ".TXT" appended; the OAT-style companion file
                ' further down uses the same base with ".DAT".
                Dim PFAD_F1MAL_TXT As String = PFAD_F1MAL & ".TXT"

                ' Constant filler segments of the line: two ten-digit fields, one blank and,
                ' further down, "00", "000" and three blanks.
                Dim dummy10 As String = "0000000000"

                Dim dummy11 As String = "0000000001"

                Dim DUMMY12 As String = " "

                'Datum anpassen
                Dim DUMMY13 As String = iBSStr(H_DATUM.Value).Substring(0, 2) & iBSStr(H_DATUM.Value).Substring(3, 2) & iBSStr(H_DATUM.Value).Substring(6, 4)
                Dim dummy14 As String = "00"

                'Text anpassen
                'LENGTH: 35
                Dim dummy15 As String = iBSStr(drNEU!TEXT).Trim
                ' The text field is 35 characters wide: longer text is cut, shorter text is padded
                ' with spaces on the right. Since TEXT was already limited to 34, it always gets
                ' at least one trailing space.
                If dummy15.Length > 35 Then dummy15 = dummy15.Substring(0, 35)
                While dummy15.Length < 35
                    dummy15 = dummy15 & " "
                End While

                ' ME is DBNull in this record, so this field normally comes out as four spaces.
                Dim DUMMY17 As String = iBSStr(drNEU!ME).Trim

                If DUMMY17.Length > 4 Then DUMMY17 = DUMMY17.Substring(0, 4)

                While DUMMY17.Length < 4

                    DUMMY17 = DUMMY17 & " "

                End While

                Dim DUMMYSK As String = "000"

                ' The last day of the month is taken from LEMO in the same DDMMYYYY form, e.g.
                ' "31.01.YYYY" becomes "3101YYYY".
                Dim DUMMY18 As String = iBSStr(drNEU!LEMO).Substring(0, 2) & iBSStr(drNEU!LEMO).Substring(3, 2) & iBSStr(drNEU!LEMO).Substring(6, 4)

                Dim dummy19 As String = iBSStr(drNEU!REF).Trim

                If dummy19.Length > 35 Then dummy19 = dummy19.Substring(0, 35)

                While dummy19.Length < 35
                    dummy19 = dummy19 & " "
                End While

                Dim DUMMY20 As String = iBSStr(drNEU!DAT_VALUTA).Trim

                ' Empty dates become eight spaces so that the fields after them keep their
                ' positions; the same rule applies to the due date, the creation date and the
                ' change date below.
                If DUMMY20 = "" Then
                    DUMMY20 = "        "
                Else
                    DUMMY20 = iBSStr(drNEU!DAT_VALUTA).Substring(0, 2) & iBSStr(drNEU!DAT_VALUTA).Substring(3, 2) & iBSStr(drNEU!DAT_VALUTA).Substring(6, 4)
                End If

                Dim reference21 As String = iBSStr(drNEU!DAT_FAELL).Trim

                If reference21 = "" Then
                    reference21 = "        "
                Else
                    reference21 = iBSStr(drNEU!DAT_FAELL).Substring(0, 2) & iBSStr(drNEU!DAT_FAELL).Substring(3, 2) & iBSStr(drNEU!DAT_FAELL).Substring(6, 4)
                End If

                Dim DUMMYNM As String = "   "

                ' The external file number is padded or cut to 7 characters; as EX_DATEI_NR is
                ' DBNull here, it normally yields seven spaces.
                Dim DUMMYEX As String = iBSStr(drNEU!EX_DATEI_NR).Trim

                If DUMMYEX.Length > 7 Then DUMMYEX = DUMMYEX.Substring(0, 7)

                While DUMMYEX.Length < 7
                    DUMMYEX = DUMMYEX & " "
                End While
                Dim DUMMYANL As String = iBSStr(drNEU!DAT_ANL).Trim

                If DUMMYANL = "" Then
                    DUMMYANL = "        "
                Else
                    ' Only the first ten characters of the ZeitMarke() value are used, read as
                    ' "DD.MM.YYYY"; any time part after them is dropped.
                    DUMMYANL = iBSStr(drNEU!DAT_ANL).Substring(0, 2) & iBSStr(drNEU!DAT_ANL).Substring(3, 2) & iBSStr(drNEU!DAT_ANL).Substring(6, 4)
                End If

                Dim DUMMYUSERANL As String = iBSStr(drNEU!USER_ANL).Trim

                ' User names are fixed at 14 characters, cut or padded with spaces on the right.
                If DUMMYUSERANL.Length > 14 Then DUMMYUSERANL = DUMMYUSERANL.Substring(0, 14)

                While DUMMYUSERANL.Length < 14
                    DUMMYUSERANL = DUMMYUSERANL & " "
                End While

                Dim DUMMYDAT_AEND As String = iBSStr(drNEU!DAT_AEND).Trim

                If DUMMYDAT_AEND = "" Then
                    DUMMYDAT_AEND = "        "
                Else
                    DUMMYDAT_AEND = iBSStr(drNEU!DAT_AEND).Substring(0, 2) & iBSStr(drNEU!DAT_AEND).Substring(3, 2) & iBSStr(drNEU!DAT_AEND).Substring(6, 4)
                End If

                Dim DUMMY_USER_AEND As String = iBSStr(drNEU!USER_AEND).Trim
                If DUMMY_USER_AEND.Length > 14 Then DUMMY_USER_AEND = DUMMY_USER_AEND.Substring(0, 14)

                While DUMMY_USER_AEND.Length < 14

                    DUMMY_USER_AEND = DUMMY_USER_AEND & " "

                End While

                Dim DUMMY_BELEGREF As String = iBSStr(drNEU!BELEGREF).Trim

                If DUMMY_BELEGREF.Length > 35 Then DUMMY_BELEGREF = DUMMY_BELEGREF.Substring(0, 35)

                While DUMMY_BELEGREF.Length < 35

                    DUMMY_BELEGREF = DUMMY_BELEGREF & " "

                End While

                ' Amount format: value times 100 as a 14-digit zero-padded integer followed by a
                ' sign. Example: 1234.56 becomes "00000000123456+", and -5.00 becomes
                ' "00000000000500-" because the negative case formats the absolute value.
                Dim DUMMYBET99999999999999 As String = Math.Round(iBSDec(drNEU!BETRAG) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!BETRAG) < 0 Then DUMMYBET99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!BETRAG)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYBETEU99999999999999 As String = Math.Round(iBSDec(drNEU!BETRAG_EU) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!BETRAG_EU) < 0 Then DUMMYBETEU99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!BETRAG_EU)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYBETFW99999999999999 As String = Math.Round(iBSDec(drNEU!BETRAG_FW) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!BETRAG_FW) < 0 Then DUMMYBETFW99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!BETRAG_FW)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYUSTBET99999999999999 As String = Math.Round(iBSDec(drNEU!UST_BETRAG) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!UST_BETRAG) < 0 Then DUMMYUSTBET99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!UST_BETRAG)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYUSTBETEU99999999999999 As String = Math.Round(iBSDec(drNEU!UST_BETRAG_EU) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!UST_BETRAG_EU) < 0 Then DUMMYUSTBETEU99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!UST_BETRAG_EU)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYUSTBETFW99999999999999 As String = Math.Round(iBSDec(drNEU!UST_BETRAG_FW) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!UST_BETRAG_FW) < 0 Then DUMMYUSTBETFW99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!UST_BETRAG_FW)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                ' Quantities use three implied decimals: 2.5 becomes "00000000002500+".
                Dim DUMMYmenge999999999999999 As String = Math.Round(iBSDec(drNEU!MENGE) * 1000, 3, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!MENGE) < 0 Then DUMMYmenge999999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!MENGE)) * 1000, 3, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                ' The discount percentage is four digits with two implied decimals and no sign for
                ' non-negative values, e.g. 2.5 % becomes "0250".
                Dim DUMMYZB_PROZ_9999 As String = Math.Round(iBSDec(drNEU!ZB_PROZ) * 100, 2, MidpointRounding.AwayFromZero).ToString("0000")

                If iBSDec(drNEU!ZB_PROZ) < 0 Then DUMMYZB_PROZ_9999 = Math.Round(iBSDec(drNEU!ZB_PROZ) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim dummyzb_betrag99999999999999 As String = Math.Round(iBSDec(drNEU!ZB_BETRAG) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!ZB_BETRAG) < 0 Then dummyzb_betrag99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!ZB_BETRAG)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYzb_betragEU99999999999999 As String = Math.Round(iBSDec(drNEU!ZB_BETRAG_EU) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!ZB_BETRAG_EU) < 0 Then DUMMYzb_betragEU99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!ZB_BETRAG_EU)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYzb_betragFW99999999999999 As String = Math.Round(iBSDec(drNEU!ZB_BETRAG_FW) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!ZB_BETRAG_FW) < 0 Then DUMMYzb_betragFW99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!ZB_BETRAG_FW)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMYskontof99999999999999 As String = Math.Round(iBSDec(drNEU!SKONTOF) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!SKONTOF) < 0 Then DUMMYskontof99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!SKONTOF)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMY_SKONTOFEU99999999999999 As String = Math.Round(iBSDec(drNEU!SKONTOF_EU) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!SKONTOF_EU) < 0 Then DUMMY_SKONTOFEU99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!SKONTOF_EU)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                Dim DUMMY_SKONTOFFW99999999999999 As String = Math.Round(iBSDec(drNEU!SKONTOF_FW) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"

                If iBSDec(drNEU!SKONTOF_FW) < 0 Then DUMMY_SKONTOFFW99999999999999 = Math.Round(Math.Abs(iBSDec(drNEU!SKONTOF_FW)) * 100, 2, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"
                Dim DUMMY_FW_KURS As String = Math.Round(iBSDec(drNEU!FW_KURS) * 100000, 5, MidpointRounding.AwayFromZero).ToString("00000000000000") & "+"
                If iBSDec(drNEU!FW_KURS) < 0 Then DUMMY_FW_KURS = Math.Round(iBSDec(drNEU!FW_KURS) * 100000, 5, MidpointRounding.AwayFromZero).ToString("00000000000000") & "-"

                ' File.CreateText replaces any existing file at this path, so the file always
                ' holds just the record of the last posting.
                Dim sw3 As StreamWriter = File.CreateText(PFAD_F1MAL_TXT)

                ' The concatenation order is the record layout. Numeric patterns such as "000"
                ' give minimum widths only: a value with more digits (e.g. a firm number of 1234)
                ' widens its field and shifts every later column. Write adds no line terminator,
                ' so the file ends right after the last field.
                sw3.Write(iBSInt(drNEU!FIRMA).ToString("000") & dummy10 & dummy11 & DUMMY12 & drNEU!BUMO & iBSInt(drNEU!BUMO_MM).ToString("00") & iBSInt(drNEU!BUMO_JJJJ).ToString("0000") & dummy14 & iBSInt(drNEU!BELA).ToString("000") & iBSInt(drNEU!BELKR).ToString("00") & iBSInt(drNEU!BELEG).ToString("000000000000000") & DUMMY13 & iBSInt(drNEU!KTO).ToString("0000000000") & iBSInt(drNEU!GKTO).ToString("0000000000") & DUMMYBET99999999999999 & DUMMYBETEU99999999999999 & DUMMYBETFW99999999999999 & iBSInt(drNEU!SL_UST).ToString("000") & DUMMYUSTBET99999999999999 & DUMMYUSTBETEU99999999999999 & DUMMYUSTBETFW99999999999999 & dummy15 & DUMMYSK & iBSInt(drNEU!KOSTENSTELLE).ToString("0000000000") & iBSInt(drNEU!GEWERK).ToString("000") & iBSInt(drNEU!ABRECHNUNG).ToString("000") & iBSInt(drNEU!ANF_NR).ToString("000") & iBSInt(drNEU!ANZ_NR).ToString("00") & DUMMY17 & DUMMYmenge999999999999999 & iBSInt(drNEU!KSTR).ToString("0000000000") & DUMMY18 & iBSInt(drNEU!NR_GER).ToString("0000000000") & dummy19 & iBSInt(drNEU!ZB).ToString("000") & iBSInt(drNEU!ZB_TAGE).ToString("000") & DUMMYZB_PROZ_9999 & dummyzb_betrag99999999999999 & DUMMYzb_betragEU99999999999999 & DUMMYzb_betragFW99999999999999 & DUMMY20 & reference21 & DUMMYskontof99999999999999 & DUMMY_SKONTOFEU99999999999999 & DUMMY_SKONTOFFW99999999999999 & iBSInt(drNEU!NR_MAHN).ToString("0") & iBSInt(drNEU!KZ_UST).ToString("0") & DUMMYNM & drNEU!KZ_GBU & drNEU!KZ_SPERRE & drNEU!KZ_WAEHR & drNEU!KZ_STAT & drNEU!KZ_URSPRUNG & drNEU!KZ_STORNO & DUMMYEX & iBSInt(drNEU!FEHLER_NR).ToString("00") & DUMMYANL & DUMMYUSERANL & DUMMYDAT_AEND & DUMMY_USER_AEND & DUMMY_BELEGREF & DUMMY_FW_KURS)

                sw3.Close()

                ' ASKText is cleared before the optional companion file, so the success dialog
                ' below starts from empty items.
                BAR_Global.ASKText = ""
                ' For this customer code a second file with "key=value" entries is written next to
                ' the text file; entries are separated by a bare carriage return, and any error in
                ' it is ignored without a message.
                If GLDLLVar.KundenKuerzel = "OAT" Then
                    Try
                        Dim PFAD_F1MAL_DAT As String = PFAD_F1MAL & ".DAT"
                        Dim DUMMY_RECHNUNGSNUMMER As String = "Rechnungsnummer=" & iBSStr(H_BNR.Value).Trim & vbCr
                        ' The performance date H_LDATUM is converted to DDMMYYYY the same way as
                        ' the document date.
                        Dim DUMMY_LEISTUNGSDATUM As String = "Leistungsdatum=" & iBSStr(H_LDATUM.Value).Substring(0, 2) & iBSStr(H_LDATUM.Value).Substring(3, 2) & iBSStr(H_LDATUM.Value).Substring(6, 4) & vbCr
                        Dim DUMMY_PROJEKTNUMMER As String = "Projektnummer=" & PNummer & vbCr
                        Dim DUMMY_PROJEKTBEZ1 As String = "Projektbezeichnung 1=" & PKubez1 & vbCr
                        Dim DUMMY_PROJEKTBEZ2 As String = "Projektbezeichnung 2=" & PKubez2 & vbCr
                        Dim DUMMY_PROJEKTBEZ3 As String = "Projektbezeichnung 3=" & PKubez3 & vbCr
                        Dim DUMMY_FIRMA As String = "Firma=" & ab_adres & vbCr
                        Dim sw4 As StreamWriter = File.CreateText(PFAD_F1MAL_DAT)
                        sw4.Write(DUMMY_RECHNUNGSNUMMER & DUMMY_LEISTUNGSDATUM & DUMMY_PROJEKTNUMMER & DUMMY_PROJEKTBEZ1 & DUMMY_PROJEKTBEZ2 & DUMMY_PROJEKTBEZ3 & DUMMY_FIRMA)
                        sw4.Close()
                    Catch ex2 As Exception

                    End Try
                End If
                PutItemID(BAR_Global.ASKText, "T0", "Der sequentielle Buchungssatz wurde erzeugt und im Verzeichnis '" & BAUAKTE_PROJEKT & "' hinterlegt.")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                ' The second button (status 2) additionally opens the project directory; with
                ' either answer the text file is shown in Notepad first.
                PutItemID(BAR_Global.ASKText, "B1", "Verzeichnis öffnen")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                Process.Start("notepad.exe", PFAD_F1MAL_TXT)
                If BAR_Global.DollarStatus = 2 Then
                    Dim pp As New Process

                    Try
                        ' Starting a process with a directory path lets the Windows shell open the
                        ' folder; failures are ignored.
                        pp.StartInfo.FileName = BAUAKTE_PROJEKT
                        pp.Start()
                    Catch ex As Exception

                    End Try
                End If 'If BAR_Global.DollarStatus = 2 Then

                ' After output, the invoice row in KABPRA is marked with KZ_STORNO = "B", keyed by
                ' firm, project, cost unit and document number; an empty cost unit is sent as "0".
                ' Errors of this update are swallowed, so a record can exist without the mark.
                Dim mystring00 As String
                mystring00 = DD_KTR.Value
                If mystring00 = "" Then mystring00 = "0"
                Dim odbccommand9999 As New OdbcCommand

                Try
                    odbccommand9999.Connection = cnnPGMKAIBS
                    odbccommand9999.Parameters.Clear()
                    odbccommand9999.CommandText = "UPDATE KABPRA SET KZ_STORNO = ? WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND BNR = ?"
                    odbccommand9999.Parameters.Add("KZ_STORNO", OdbcType.Char).Value = "B"
                    odbccommand9999.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    odbccommand9999.Parameters.Add("PROJEKT", OdbcType.Char).Value = PNummer
                    odbccommand9999.Parameters.Add("KTR", OdbcType.Char).Value = mystring00
                    odbccommand9999.Parameters.Add("BNR", OdbcType.Char).Value = H_BNR.Value
                    odbccommand9999.CommandType = CommandType.Text
                    odbccommand9999.ExecuteNonQuery()
                Catch exp11 As Exception
                Finally
                    If Not odbccommand9999 Is Nothing Then odbccommand9999.Dispose()
                End Try

            Catch ex As Exception
                ' Any exception while building or writing the sequential line ends up here: the
                ' user gets an error dialog, then the exception goes to Fehlermeldung.
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Erzeugen des (sequentiellen) Buchungssatzes.!" & vbCr & "Es wurde kein Buchungssatz erzeugt!" & vbCr & "Siehe auch folgende Systemmeldung!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Dim ST As New StackTrace()
                Dim Fehler As New Fehlermeldung(ST, ex, False, "")
            End Try


        Else
            'Datensatz schreiben

            Try
                ' Direct posting: the row is added to the table filled by the duplicate check and
                ' sent to the database through daFIEINMAL.Update.
                dtFIEINMAL.Rows.Add(drNEU)
                daFIEINMAL.Update(dtFIEINMAL)
            Catch ex1 As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben der FIEINMAL!" & vbCr & "Es wurde kein Buchungssatz erzeugt!" & vbCr & "Siehe auch folgende Systemmeldung!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Dim ST As New StackTrace()
                Dim Fehler As New Fehlermeldung(ST, ex1, False, "")
                Exit Sub
            End Try

            ' Same KABPRA marking as in the sequential branch: KZ_STORNO = "B" for this invoice,
            ' cost unit "0" when DD_KTR is empty, errors ignored.
            Dim mystring As String
            mystring = DD_KTR.Value
            If mystring = "" Then mystring = "0"
            Dim odbccommand9999 As New OdbcCommand
            Try
                odbccommand9999.Connection = cnnPGMKAIBS
                odbccommand9999.Parameters.Clear()
                odbccommand9999.CommandText = "UPDATE KABPRA SET KZ_STORNO = ? WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND BNR = ?"
                odbccommand9999.Parameters.Add("KZ_STORNO", OdbcType.Char).Value = "B"
                odbccommand9999.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                odbccommand9999.Parameters.Add("PROJEKT", OdbcType.Char).Value = PNummer
                odbccommand9999.Parameters.Add("KTR", OdbcType.Char).Value = mystring
                odbccommand9999.Parameters.Add("BNR", OdbcType.Char).Value = H_BNR.Value
                odbccommand9999.CommandType = CommandType.Text
                odbccommand9999.ExecuteNonQuery()
            Catch exp11 As Exception
            Finally
                If Not odbccommand9999 Is Nothing Then odbccommand9999.Dispose()
            End Try


            ' The confirmation shows the transfer number drawn from FIEINMAL and the posted gross
            ' amount.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Der Buchungssatz für die Rechnung wurde erzeugt (-->FIEINMAL).")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Die Übergabenummer ist: " & BD_LFD_NR_UEB)
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "Buchungsbetrag: " & BD_BSU.ToString("###,###,##0.00") & " €")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Übergabenummer zum Drucken bereitstellen")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' "OK" (status 1) ends here; any other result writes the transfer number to a text
            ' file for printing.
            If BAR_Global.DollarStatus = 1 Then

                Exit Sub

            Else

                ' The file lives in the temp directory and is named per user, so each new posting
                ' by the same user overwrites it.
                Dim PATH As String = BAR_Global.TMPDIR & "\KAL350_Buchung_" & AppVar.BENUTZER & ".txt"
                Dim sw3 As StreamWriter = File.CreateText(PATH)
                sw3.Write("Rechnungsschreibung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
                sw3.Write("Projekt: " & PNummer & " - " & PKubez1 & vbCrLf & vbCrLf)
                ' The invoice number is prefixed to the text only when it lies between 1 and 998,
                ' e.g. 3 with text "Abschlag" gives "3.Abschlag"; 0 or 999 and above print the
                ' text alone.
                If SB_ARNR.Value > 0 And SB_ARNR.Value < 999 Then
                    sw3.Write("Rechnung: " & SB_ARNR.Value & "." & H_TEXT.Value & vbCrLf)
                Else
                    sw3.Write("Rechnung: " & H_TEXT.Value & vbCrLf)
                End If
                sw3.Write("Buchungsnummer der Übergabe: " & BD_LFD_NR_UEB)
                sw3.Close()
                ' The file is opened in Notepad so the user can print the transfer number from
                ' there.
                Process.Start("notepad.exe", PATH)

            End If

        End If

    End Sub
End Class
