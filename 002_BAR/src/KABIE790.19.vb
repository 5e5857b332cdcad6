' Imports one user record per call into one of four user tables. Each L_IMPORT_ method reads named
' values out of the string _x with GL.GetItemID and puts them into a single fresh row of its
' form-level DataTable. It then writes that table back through the matching data adapter. The
' tables, adapters, dtPROTO, drPROTO and the _OK/_NO counters are fields of the form class, so
' counts and protocol rows accumulate across calls. A failed write adds a German protocol line
' naming the user and raises that table's _NO counter, while the KAUSER import skips the write for
' the logged-in user's own record and keeps no failure count.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABIE790
    Inherits iBSForm

    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_IMPORT_ADUSER(_x As String)
        ' Declared outside the first Try so the protocol text in the last Catch can still name the
        ' user; it receives the trimmed BENUTZER value while the row fields are read.
        Dim BENUTZER As String = ""
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Emptying the table leaves only this call's record in it, so the following Update
            ' sends just that row; an exception from clearing is swallowed and the import goes on.
            If dtADUSER.Rows.Count > 0 Then dtADUSER.Clear()
        Catch ex As Exception
        End Try

        Try
            Dim drADUSER As DataRow

            ' NewRow gives a row with the table's schema that is not yet part of the table; it
            ' joins the table only after every field was set, so an exception on any field leaves
            ' this record out.
            drADUSER = dtADUSER.NewRow

            ' Text columns go through iBSStr and Trim, numeric ones such as REF_ADR through
            ' iBSInt; each value is looked up in _x under the column's own name.
            drADUSER.Item("BENUTZER") = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            BENUTZER = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            drADUSER.Item("U_VERSION") = iBSStr(GL.GetItemID(_x, "U_VERSION")).Trim
            drADUSER.Item("PASSWORT") = iBSStr(GL.GetItemID(_x, "PASSWORT")).Trim
            drADUSER.Item("NAME") = iBSStr(GL.GetItemID(_x, "NAME")).Trim
            drADUSER.Item("REF_ADR") = iBSInt(GL.GetItemID(_x, "REF_ADR"))
            drADUSER.Item("KZ_ADMIN") = iBSStr(GL.GetItemID(_x, "KZ_ADMIN")).Trim
            drADUSER.Item("MENUE") = iBSStr(GL.GetItemID(_x, "MENUE")).Trim
            drADUSER.Item("BEARBEITER") = iBSStr(GL.GetItemID(_x, "BEARBEITER")).Trim
            drADUSER.Item("BEARBEITER_EMAIL") = iBSStr(GL.GetItemID(_x, "BEARBEITER_EMAIL")).Trim
            drADUSER.Item("BEARBEITER_TELEFON") = iBSStr(GL.GetItemID(_x, "BEARBEITER_TELEFON")).Trim
            drADUSER.Item("BEARBEITER_FAX") = iBSStr(GL.GetItemID(_x, "BEARBEITER_FAX")).Trim
            drADUSER.Item("IST_PRUEFER") = iBSStr(GL.GetItemID(_x, "IST_PRUEFER")).Trim
            ' Each date has its own Try: if iBSDate throws, the column is set to DBNull and the
            ' remaining fields are still filled, whereas an error on any other field ends the
            ' whole row.
            Try
                drADUSER.Item("GUELTIG_VON") = iBSDate(GL.GetItemID(_x, "GUELTIG_VON"))
            Catch ex0 As Exception
                drADUSER.Item("GUELTIG_VON") = System.DBNull.Value
            End Try
            '!!-26.03.2013-!!
            Try
                drADUSER.Item("GUELTIG_BIS") = iBSDate(GL.GetItemID(_x, "GUELTIG_BIS"))
            Catch ex0 As Exception
                drADUSER.Item("GUELTIG_BIS") = System.DBNull.Value
            End Try
            '!!-26.03.2013-!!

            dtADUSER.Rows.Add(drADUSER)
        Catch ex As Exception
            ' Building the row failed: the exception and the current stack trace are passed to
            ' GL.Fehlermeldung, and control still continues to the Update step below.
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        Try
            ' After Clear and Rows.Add the row is in Added state, so DataAdapter.Update hands it
            ' to the adapter's insert command; a write without exception counts one ADUSER_OK.
            daADUSER.Update(dtADUSER)

            ADUSER_OK += 1
        Catch ex As Exception
            ' drPROTO is a class field, so it is simply reassigned to a new row of the shared
            ' dtPROTO for every message.
            drPROTO = dtPROTO.NewRow

            ' Because BENUTZER was trimmed when read, a record with BENUTZER " ABC " produces a
            ' message quoting 'ABC'.
            drPROTO.Item("TEXT") = "Der Benutzer (Tabelle=ADUSER) '" & BENUTZER & "' wurde nicht überschrieben!"

            dtPROTO.Rows.Add(drPROTO)

            ' Every call that reaches the write raises exactly one of ADUSER_OK and ADUSER_NO, so
            ' their sum is the number of records handled.
            ADUSER_NO += 1
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_IMPORT_ADFAUSER(_x As String)
        Dim BENUTZER As String = ""
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Same clearing as in the ADUSER import: the table must hold only this record when
            ' Update runs.
            If dtADFAUSER.Rows.Count > 0 Then dtADFAUSER.Clear()
        Catch ex As Exception
        End Try

        Try
            Dim drADFAUSER As DataRow

            drADFAUSER = dtADFAUSER.NewRow

            ' FIRMA and VERFLEVEL are converted with iBSInt; every other ADFAUSER column is stored
            ' as trimmed text.
            drADFAUSER.Item("VERFAHREN") = iBSStr(GL.GetItemID(_x, "VERFAHREN")).Trim
            drADFAUSER.Item("BENUTZER") = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            BENUTZER = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            drADFAUSER.Item("FIRMA") = iBSInt(GL.GetItemID(_x, "FIRMA"))
            drADFAUSER.Item("U_VERSION") = iBSStr(GL.GetItemID(_x, "U_VERSION")).Trim
            drADFAUSER.Item("USERLEVEL") = iBSStr(GL.GetItemID(_x, "USERLEVEL")).Trim
            drADFAUSER.Item("MENNAME") = iBSStr(GL.GetItemID(_x, "MENNAME")).Trim
            drADFAUSER.Item("VERFLEVEL") = iBSInt(GL.GetItemID(_x, "VERFLEVEL"))
            '!!-17.04.2020-!!
            drADFAUSER.Item("MENNAME_DOTNET") = iBSStr(GL.GetItemID(_x, "MENNAME_DOTNET")).Trim
            '!!-17.04.2020-!!

            dtADFAUSER.Rows.Add(drADFAUSER)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        Try
            ' The protocol text names the table ADFAUSER, so its lines can be told apart from
            ' those of the other imports in the shared dtPROTO.
            daADFAUSER.Update(dtADFAUSER)

            ADFAUSER_OK += 1
        Catch ex As Exception
            drPROTO = dtPROTO.NewRow

            drPROTO.Item("TEXT") = "Der Benutzer (Tabelle=ADFAUSER) '" & BENUTZER & "' wurde nicht überschrieben!"

            dtPROTO.Rows.Add(drPROTO)

            ADFAUSER_NO += 1
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_IMPORT_KAUSER(_x As String)
        Dim BENUTZER As String = ""
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Clearing keeps only the current record in dtKAUSER; the loop below therefore usually
            ' sees a single row.
            If dtKAUSER.Rows.Count > 0 Then dtKAUSER.Clear()
        Catch ex As Exception
        End Try

        Try
            Dim drKAUSER As DataRow

            ' Unlike the other imports, this row carries many columns; any exception while filling
            ' them drops the whole record, except for WIEGE_DAT, which has its own fallback.
            drKAUSER = dtKAUSER.NewRow

            drKAUSER.Item("BENUTZER") = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            BENUTZER = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            drKAUSER.Item("NAME") = iBSStr(GL.GetItemID(_x, "NAME")).Trim
            drKAUSER.Item("DRUCKER") = iBSStr(GL.GetItemID(_x, "DRUCKER")).Trim
            drKAUSER.Item("SPOOL") = iBSStr(GL.GetItemID(_x, "SPOOL")).Trim
            ' FIRMA and all columns that go through iBSInt hold integers; the rest are stored as
            ' trimmed text.
            drKAUSER.Item("FIRMA") = iBSInt(GL.GetItemID(_x, "FIRMA"))
            drKAUSER.Item("PROJEKT") = iBSStr(GL.GetItemID(_x, "PROJEKT")).Trim
            drKAUSER.Item("ADRESSEN") = iBSStr(GL.GetItemID(_x, "ADRESSEN")).Trim
            drKAUSER.Item("ZOOMEN") = iBSStr(GL.GetItemID(_x, "ZOOMEN")).Trim
            drKAUSER.Item("PLAUSI") = iBSStr(GL.GetItemID(_x, "PLAUSI")).Trim
            drKAUSER.Item("EININI") = iBSStr(GL.GetItemID(_x, "EININI")).Trim
            drKAUSER.Item("NRAUTO") = iBSStr(GL.GetItemID(_x, "NRAUTO")).Trim
            'Ab 31.05.2010
            drKAUSER.Item("MIT_BILD") = iBSStr(GL.GetItemID(_x, "MIT_BILD")).Trim
            'Ab 31.05.2010
            drKAUSER.Item("MIT_WEUE") = iBSStr(GL.GetItemID(_x, "MIT_WEUE")).Trim
            'KTR 26.11.2015
            drKAUSER.Item("MIT_KTR") = iBSStr(GL.GetItemID(_x, "MIT_KTR")).Trim
            'KTR 26.11.2015
            drKAUSER.Item("MIT_ME") = iBSStr(GL.GetItemID(_x, "MIT_ME")).Trim
            drKAUSER.Item("ZUM_ENDE") = iBSStr(GL.GetItemID(_x, "ZUM_ENDE")).Trim
            drKAUSER.Item("MIT_SPANEL") = iBSStr(GL.GetItemID(_x, "MIT_SPANEL")).Trim
            drKAUSER.Item("MIT_CPANEL") = iBSStr(GL.GetItemID(_x, "MIT_CPANEL")).Trim

            drKAUSER.Item("PR_AUTO") = iBSStr(GL.GetItemID(_x, "PR_AUTO")).Trim

            drKAUSER.Item("ANLEGEN") = iBSStr(GL.GetItemID(_x, "ANLEGEN")).Trim
            drKAUSER.Item("AENDERN") = iBSStr(GL.GetItemID(_x, "AENDERN")).Trim
            drKAUSER.Item("LOESCHEN") = iBSStr(GL.GetItemID(_x, "LOESCHEN")).Trim
            drKAUSER.Item("DRUCKEN") = iBSStr(GL.GetItemID(_x, "DRUCKEN")).Trim
            drKAUSER.Item("AUFRUFEN") = iBSStr(GL.GetItemID(_x, "AUFRUFEN")).Trim

            drKAUSER.Item("WIEGE") = iBSStr(GL.GetItemID(_x, "WIEGE")).Trim
            drKAUSER.Item("WIEGE_KEY") = iBSStr(GL.GetItemID(_x, "WIEGE_KEY")).Trim
            drKAUSER.Item("WIEGE_VAR") = iBSStr(GL.GetItemID(_x, "WIEGE_VAR")).Trim

            Try
                ' WIEGE_DAT is the only date in this record and gets the same DBNull fallback as
                ' the ADUSER validity dates.
                drKAUSER.Item("WIEGE_DAT") = iBSDate(GL.GetItemID(_x, "WIEGE_DAT"))
            Catch ex0 As Exception
                drKAUSER.Item("WIEGE_DAT") = System.DBNull.Value
            End Try

            drKAUSER.Item("MIT_INHALT") = iBSStr(GL.GetItemID(_x, "MIT_INHALT")).Trim

            drKAUSER.Item("FIX_FONT_LANG") = iBSStr(GL.GetItemID(_x, "FIX_FONT_LANG")).Trim
            drKAUSER.Item("FIX_FONT_KURZ") = iBSStr(GL.GetItemID(_x, "FIX_FONT_KURZ")).Trim

            ' FVA and the F-prefixed columns down to FAF are all converted with iBSInt.
            drKAUSER.Item("FVA") = iBSInt(GL.GetItemID(_x, "FVA"))

            drKAUSER.Item("FUE") = iBSInt(GL.GetItemID(_x, "FUE"))
            drKAUSER.Item("FHI") = iBSInt(GL.GetItemID(_x, "FHI"))
            drKAUSER.Item("FIM") = iBSInt(GL.GetItemID(_x, "FIM"))
            drKAUSER.Item("FIU") = iBSInt(GL.GetItemID(_x, "FIU"))
            drKAUSER.Item("FIS") = iBSInt(GL.GetItemID(_x, "FIS"))
            drKAUSER.Item("FWF") = iBSInt(GL.GetItemID(_x, "FWF"))

            drKAUSER.Item("FME1") = iBSInt(GL.GetItemID(_x, "FME1"))
            drKAUSER.Item("FME2") = iBSInt(GL.GetItemID(_x, "FME2"))
            drKAUSER.Item("FME3") = iBSInt(GL.GetItemID(_x, "FME3"))

            drKAUSER.Item("FAF") = iBSInt(GL.GetItemID(_x, "FAF"))

            ' Seven numbered slots, each pairing an integer firm (iBSInt) with a trimmed project
            ' text.
            drKAUSER.Item("P1_FIRMA") = iBSInt(GL.GetItemID(_x, "P1_FIRMA"))
            drKAUSER.Item("P1_PROJEKT") = iBSStr(GL.GetItemID(_x, "P1_PROJEKT")).Trim
            drKAUSER.Item("P2_FIRMA") = iBSInt(GL.GetItemID(_x, "P2_FIRMA"))
            drKAUSER.Item("P2_PROJEKT") = iBSStr(GL.GetItemID(_x, "P2_PROJEKT")).Trim
            drKAUSER.Item("P3_FIRMA") = iBSInt(GL.GetItemID(_x, "P3_FIRMA"))
            drKAUSER.Item("P3_PROJEKT") = iBSStr(GL.GetItemID(_x, "P3_PROJEKT")).Trim
            drKAUSER.Item("P4_FIRMA") = iBSInt(GL.GetItemID(_x, "P4_FIRMA"))
            drKAUSER.Item("P4_PROJEKT") = iBSStr(GL.GetItemID(_x, "P4_PROJEKT")).Trim
            drKAUSER.Item("P5_FIRMA") = iBSInt(GL.GetItemID(_x, "P5_FIRMA"))
            drKAUSER.Item("P5_PROJEKT") = iBSStr(GL.GetItemID(_x, "P5_PROJEKT")).Trim
            drKAUSER.Item("P6_FIRMA") = iBSInt(GL.GetItemID(_x, "P6_FIRMA"))
            drKAUSER.Item("P6_PROJEKT") = iBSStr(GL.GetItemID(_x, "P6_PROJEKT")).Trim
            drKAUSER.Item("P7_FIRMA") = iBSInt(GL.GetItemID(_x, "P7_FIRMA"))
            drKAUSER.Item("P7_PROJEKT") = iBSStr(GL.GetItemID(_x, "P7_PROJEKT")).Trim

            ' Seven numbered F-slots, each a pair of trimmed texts, PRO and BEZ.
            drKAUSER.Item("F1_PRO") = iBSStr(GL.GetItemID(_x, "F1_PRO")).Trim
            drKAUSER.Item("F1_BEZ") = iBSStr(GL.GetItemID(_x, "F1_BEZ")).Trim
            drKAUSER.Item("F2_PRO") = iBSStr(GL.GetItemID(_x, "F2_PRO")).Trim
            drKAUSER.Item("F2_BEZ") = iBSStr(GL.GetItemID(_x, "F2_BEZ")).Trim
            drKAUSER.Item("F3_PRO") = iBSStr(GL.GetItemID(_x, "F3_PRO")).Trim
            drKAUSER.Item("F3_BEZ") = iBSStr(GL.GetItemID(_x, "F3_BEZ")).Trim
            drKAUSER.Item("F4_PRO") = iBSStr(GL.GetItemID(_x, "F4_PRO")).Trim
            drKAUSER.Item("F4_BEZ") = iBSStr(GL.GetItemID(_x, "F4_BEZ")).Trim
            drKAUSER.Item("F5_PRO") = iBSStr(GL.GetItemID(_x, "F5_PRO")).Trim
            drKAUSER.Item("F5_BEZ") = iBSStr(GL.GetItemID(_x, "F5_BEZ")).Trim
            drKAUSER.Item("F6_PRO") = iBSStr(GL.GetItemID(_x, "F6_PRO")).Trim
            drKAUSER.Item("F6_BEZ") = iBSStr(GL.GetItemID(_x, "F6_BEZ")).Trim
            drKAUSER.Item("F7_PRO") = iBSStr(GL.GetItemID(_x, "F7_PRO")).Trim
            drKAUSER.Item("F7_BEZ") = iBSStr(GL.GetItemID(_x, "F7_BEZ")).Trim

            drKAUSER.Item("KATALOG") = iBSStr(GL.GetItemID(_x, "KATALOG")).Trim
            drKAUSER.Item("FES") = iBSStr(GL.GetItemID(_x, "FES")).Trim

            drKAUSER.Item("U_VERSION") = iBSStr(GL.GetItemID(_x, "U_VERSION")).Trim

            drKAUSER.Item("LKA") = iBSStr(GL.GetItemID(_x, "LKA")).Trim

            ' Only here does the record become part of dtKAUSER; if an exception occurred earlier,
            ' the table stays empty and the loop below runs zero times.
            dtKAUSER.Rows.Add(drKAUSER)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        ' The record's row is skipped when its BENUTZER equals the logged-in user in AppVar. A
        ' successful Update counts one KAUSER_OK. This step adds no protocol entry and has no
        ' counter for failures.
        For I As Integer = 0 To dtKAUSER.Rows.Count - 1
            ' Update works on the whole table, not on row I, so the index only serves to test each
            ' row's user. Example: AppVar.BENUTZER is "ADM" and the trimmed BENUTZER of the only
            ' row is "ADM", so the row is skipped, the loop ends and nothing is written.
            If iBSStr(dtKAUSER.Rows(I).Item("BENUTZER")).Trim = AppVar.BENUTZER Then
                Continue For
            End If

            Try
                ' Update sends every pending row of dtKAUSER, including any that remain if
                ' clearing failed.
                daKAUSER.Update(dtKAUSER)

                KAUSER_OK += 1

                ' After one successful Update the loop stops, so KAUSER_OK rises by at most one
                ' per call.
                Exit For
            Catch ex As Exception
                ' A failing Update is dropped silently and the loop moves to the next row, where
                ' Update is tried again on the same table.
                Continue For
            End Try
        Next
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_IMPORT_KAUSERE(_x As String)
        Dim BENUTZER As String = ""
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Same clearing rule as in the other imports, so that only this record is written.
            If dtKAUSERE.Rows.Count > 0 Then dtKAUSERE.Clear()
        Catch ex As Exception
        End Try

        Try
            Dim drKAUSERE As DataRow

            drKAUSERE = dtKAUSERE.NewRow

            drKAUSERE.Item("BENUTZER") = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim
            BENUTZER = iBSStr(GL.GetItemID(_x, "BENUTZER")).Trim

            ' PROJEKT_VON, PROJEKT_BIS, STATUS, KATALOG, the three permission fields, GRUPPE and
            ' P01 to P05 are all trimmed text; this record has no numeric or date columns.
            drKAUSERE.Item("PROJEKT_VON") = iBSStr(GL.GetItemID(_x, "PROJEKT_VON")).Trim
            drKAUSERE.Item("PROJEKT_BIS") = iBSStr(GL.GetItemID(_x, "PROJEKT_BIS")).Trim
            drKAUSERE.Item("STATUS") = iBSStr(GL.GetItemID(_x, "STATUS")).Trim
            drKAUSERE.Item("KATALOG") = iBSStr(GL.GetItemID(_x, "KATALOG")).Trim

            drKAUSERE.Item("ANLEGEN") = iBSStr(GL.GetItemID(_x, "ANLEGEN")).Trim
            drKAUSERE.Item("AENDERN") = iBSStr(GL.GetItemID(_x, "AENDERN")).Trim
            drKAUSERE.Item("LOESCHEN") = iBSStr(GL.GetItemID(_x, "LOESCHEN")).Trim

            drKAUSERE.Item("GRUPPE") = iBSStr(GL.GetItemID(_x, "GRUPPE")).Trim
            drKAUSERE.Item("P01") = iBSStr(GL.GetItemID(_x, "P01")).Trim
            drKAUSERE.Item("P02") = iBSStr(GL.GetItemID(_x, "P02")).Trim
            drKAUSERE.Item("P03") = iBSStr(GL.GetItemID(_x, "P03")).Trim
            drKAUSERE.Item("P04") = iBSStr(GL.GetItemID(_x, "P04")).Trim
            drKAUSERE.Item("P05") = iBSStr(GL.GetItemID(_x, "P05")).Trim

            drKAUSERE.Item("U_VERSION") = iBSStr(GL.GetItemID(_x, "U_VERSION")).Trim

            dtKAUSERE.Rows.Add(drKAUSERE)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        Try
            ' Same write-and-count pattern as for ADUSER and ADFAUSER, using the KAUSERE counters.
            daKAUSERE.Update(dtKAUSERE)

            KAUSERE_OK += 1
        Catch ex As Exception
            drPROTO = dtPROTO.NewRow

            ' The message names the table KAUSERE and the trimmed user, which is the only trace of
            ' the failed write besides KAUSERE_NO.
            drPROTO.Item("TEXT") = "Der Benutzer (Tabelle=KAUSERE) '" & BENUTZER & "' wurde nicht überschrieben!"

            dtPROTO.Rows.Add(drPROTO)

            KAUSERE_NO += 1
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------

End Class
