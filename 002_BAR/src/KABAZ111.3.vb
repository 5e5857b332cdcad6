' Reads one KABPRA record for the current firm, project, cost carrier (DD_KTR) and the given
' number, then copies its fields into the form's controls and sets each control's colours. The
' query goes through the class-level adapter daKABPRA into dtKABPRA over cnnPGMKAIBS. The summary
' line also uses the class-level totals SUM_L, SUM_Z and SUM_SK, so those must be set before L_ANZ
' is called. The order is: guard on anz_az, run the query, exit if there is no row, fill the
' controls, build the derived labels, then focus NUMMER.
Imports System.Data.Odbc
Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Sub L_ANZ(ByVal _anr As Integer)


        ' When anz_az is zero, the method returns before any query runs, so every control keeps
        ' the value it showed before.
        If anz_az = 0 Then Exit Sub

        'Abfrage PRA
        Using cmdKABPRA As New OdbcCommand
            ' A failure is passed to GL.Fehlermeldung and not rethrown, so execution goes on to
            ' the row check with whatever dtKABPRA holds at that point.
            Try

                cmdKABPRA.Connection = cnnPGMKAIBS
                ' ODBC binds the four "?" placeholders by position, not by name, so the
                ' Parameters.Add calls below must keep this FIRMA, PROJEKT, KTR, AZNR order.
                cmdKABPRA.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"
                cmdKABPRA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPRA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                cmdKABPRA.Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value
                ' The integer _anr is bound to a Char parameter, so it is sent as text and
                ' compared with AZNR as a string.
                cmdKABPRA.Parameters.Add("AZNR", OdbcType.Char).Value = _anr
                cmdKABPRA.CommandType = CommandType.Text
                daKABPRA.SelectCommand = cmdKABPRA
                ' A new table is made on each call because Fill adds rows to an existing table,
                ' and rows from an earlier call would stay in it.
                dtKABPRA = New DataTable
                daKABPRA.Fill(dtKABPRA)

            Catch ex As Exception
                Dim st As New StackTrace
                Dim objFehler As New GL.Fehlermeldung(st, ex, False, "")
            End Try

        End Using
        ' With no matching row the method stops here and leaves the controls untouched. If several
        ' rows match, only Rows(0) is used below.
        If dtKABPRA.Rows.Count = 0 Then Exit Sub

        ' NUMMER
        NUMMER.Appearance.ForeColor = FARBE_WIF_V
        NUMMER.Appearance.BackColor = FARBE_WIF_H
        NUMMER.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("AZNR")).Trim

        ' BNR
        BNR.Appearance.ForeColor = FARBE_ANZ_V
        BNR.Appearance.BackColor = FARBE_ANZ_H
        BNR.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("BNR")).Trim

        ZSUM_E.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_E.Appearance.BackColor = FARBE_ANZ_H
        ZSUM_E.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("ZSUM_E"))

        ZSUM_1.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_1.Appearance.BackColor = FARBE_ANZ_H
        ZSUM_1.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("ZSUM_1"))

        ZSUM_2.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_2.Appearance.BackColor = FARBE_ANZ_H
        ZSUM_2.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("ZSUM_2"))

        ZSUM_3.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_3.Appearance.BackColor = FARBE_ANZ_H
        ZSUM_3.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("ZSUM_3"))

        ZSUM_4.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_4.Appearance.BackColor = FARBE_ANZ_H
        ZSUM_4.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("ZSUM_4"))

        ZSUM_5.Appearance.ForeColor = FARBE_ANZ_V
        ZSUM_5.Appearance.BackColor = FARBE_ANZ_H
        ZSUM_5.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("ZSUM_5"))
        ZVOM.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM.Appearance.BackColor = FARBE_ANZ_H
        Try
            ' Each date is set inside its own Try, so a value that cannot be converted or shown
            ' only clears that one control and does not stop the rest of the fill.
            ZVOM.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("ZVOM"))
        Catch rx As Exception
            ZVOM.Value = Nothing
        End Try
        ZVOM_1.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_1.Appearance.BackColor = FARBE_ANZ_H
        Try
            ZVOM_1.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("ZVOM_1"))
        Catch rx As Exception
            ZVOM_1.Value = Nothing
        End Try
        ZVOM_2.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_2.Appearance.BackColor = FARBE_ANZ_H
        Try
            ZVOM_2.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("ZVOM_2"))
        Catch rx As Exception
            ZVOM_2.Value = Nothing
        End Try
        ZVOM_3.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_3.Appearance.BackColor = FARBE_ANZ_H
        Try
            ZVOM_3.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("ZVOM_3"))
        Catch rx As Exception
            ZVOM_3.Value = Nothing
        End Try
        ZVOM_4.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_4.Appearance.BackColor = FARBE_ANZ_H
        Try
            ZVOM_4.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("ZVOM_4"))
        Catch rx As Exception
            ZVOM_4.Value = Nothing
        End Try
        ZVOM_5.Appearance.ForeColor = FARBE_ANZ_V
        ZVOM_5.Appearance.BackColor = FARBE_ANZ_H
        Try
            ZVOM_5.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("ZVOM_5"))
        Catch rx As Exception
            ZVOM_5.Value = Nothing
        End Try
        SSUM_E.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_E.Appearance.BackColor = FARBE_ANZ_H
        SSUM_E.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("SSUM_E"))
        SSUM_1.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_1.Appearance.BackColor = FARBE_ANZ_H
        SSUM_1.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("SSUM_1"))
        SSUM_2.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_2.Appearance.BackColor = FARBE_ANZ_H
        SSUM_2.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("SSUM_2"))
        SSUM_3.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_3.Appearance.BackColor = FARBE_ANZ_H
        SSUM_3.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("SSUM_3"))
        SSUM_4.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_4.Appearance.BackColor = FARBE_ANZ_H
        SSUM_4.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("SSUM_4"))
        SSUM_5.Appearance.ForeColor = FARBE_ANZ_V
        SSUM_5.Appearance.BackColor = FARBE_ANZ_H
        SSUM_5.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("SSUM_5"))
        ' RSUM_E gets the same colour pair as NUMMER rather than the one the other fields use.
        RSUM_E.Appearance.ForeColor = FARBE_WIF_V
        RSUM_E.Appearance.BackColor = FARBE_WIF_H
        RSUM_E.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("RSUM_E"))

        RVOM.Appearance.ForeColor = FARBE_ANZ_V
        RVOM.Appearance.BackColor = FARBE_ANZ_H
        Try
            RVOM.DateTime = GL.iBSDate(dtKABPRA.Rows(0).Item("RVOM"))
        Catch rx As Exception
            RVOM.Value = Nothing
        End Try

        MWST.Appearance.ForeColor = FARBE_ANZ_V
        MWST.Appearance.BackColor = FARBE_ANZ_H
        MWST.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("MWST"))

        KZ_STORNO.Appearance.ForeColor = FARBE_ANZ_V
        KZ_STORNO.Appearance.BackColor = FARBE_ANZ_H
        KZ_STORNO.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("KZ_STORNO")).Trim
        ' KZ_STORNO is disabled when its value is "B", the user is not an administrator and the
        ' lower-cased firm name contains the given text. And is used, not AndAlso, so all three
        ' conditions are checked every time.
        If KZ_STORNO.Value = "B" And ADMINISTRATOR = False And BEZ_FIRMA.ToLower.IndexOf("obvito") >= 0 Then KZ_STORNO.Enabled = False

        ART.Appearance.ForeColor = FARBE_ANZ_V
        ART.Appearance.BackColor = FARBE_ANZ_H
        ' The ART code picks the label. For example, "A" with ABNR "3" gives "3.
        ' Abschlagsrechnung", "T" works the same way, "S" gives a fixed text, and any other code
        ' gives "Rechnung".
        If GL.iBSStr(dtKABPRA.Rows(0).Item("ART")).Trim = "A" Then
            ART.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("ABNR")).Trim & ". Abschlagsrechnung"
        ElseIf GL.iBSStr(dtKABPRA.Rows(0).Item("ART")).Trim = "S" Then
            ART.Value = "Schlußrechnung"
        ElseIf GL.iBSStr(dtKABPRA.Rows(0).Item("ART")).Trim = "T" Then
            ART.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("ABNR")).Trim & ". Teilschlußrechnung"
        Else
            ART.Value = "Rechnung"
        End If
        ' This overrides the label chosen above whenever NUMMER converts to 0. For example, AZNR
        ' "0" with ART "S" still shows "Vorausrechnung".
        If GL.iBSInt(NUMMER.Value) = 0 Then ART.Value = "Vorausrechnung"

        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        H_TEXT.Appearance.BackColor = FARBE_ANZ_H
        H_TEXT.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("TEXT")).Trim

        AUSF.Appearance.ForeColor = FARBE_ANZ_V
        AUSF.Appearance.BackColor = FARBE_ANZ_H
        AUSF.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("AUSF")).Trim

        SB_ARNR.ForeColor = FARBE_ANZ_V
        SB_ARNR.BackColor = FARBE_ANZ_H
        SB_ARNR.Value = GL.iBSInt(dtKABPRA.Rows(0).Item("ABNR"))

        DD_BKR.Appearance.ForeColor = FARBE_ANZ_V
        DD_BKR.Appearance.BackColor = FARBE_ANZ_H
        ' JAHR and BKR are trimmed and joined with a dot to form the single value given to DD_BKR.
        DD_BKR.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("JAHR")).Trim & "." & GL.iBSStr(dtKABPRA.Rows(0).Item("BKR")).Trim

        A_MKZ.Appearance.ForeColor = FARBE_ANZ_V
        A_MKZ.Appearance.BackColor = FARBE_ANZ_H
        A_MKZ.Value = ""
        If GL.iBSInt(dtKABPRA.Rows(0).Item("MKZ")) = 1 Then
            A_MKZ.Value = "--> Aus LV-Mengen"
        ElseIf GL.iBSInt(dtKABPRA.Rows(0).Item("MKZ")) = 3 Then
            A_MKZ.Value = "--> Aus zu fakturierten Mengen"
        ElseIf GL.iBSInt(dtKABPRA.Rows(0).Item("MKZ")) = 8 Then
            A_MKZ.Value = "--> Aus Schnellfaktura"
        ElseIf GL.iBSInt(dtKABPRA.Rows(0).Item("MKZ")) = 9 Then
            A_MKZ.Value = "--> Aus geschätzten Mengen"
        ElseIf GL.iBSInt(dtKABPRA.Rows(0).Item("MKZ")) = 11 Then
            A_MKZ.Value = "--> Kostenträgerschnellfaktura"
        ElseIf GL.iBSInt(dtKABPRA.Rows(0).Item("MKZ")) < 1 Then
            A_MKZ.Value = "--> Manuelle Eingabe/Allgemeinfaktura"
        End If


        A_TOTAL.Appearance.ForeColor = FARBE_ANZ_V
        A_TOTAL.Appearance.BackColor = FARBE_ANZ_H
        ' The open amount comes from the class-level totals, not from this row. For example, SUM_L
        ' 1000 and SUM_Z 400 give SUM_O 600, shown as "600.00" with group separators from the
        ' current culture.
        SUM_O = SUM_L - SUM_Z
        A_TOTAL.Value = "Leistungsstand (Brutto): " & SUM_L.ToString("###,###,##0.00") & " €  -  Erhalten: " & SUM_Z.ToString("###,###,##0.00") & " €  -  Offen: " & SUM_O.ToString("###,###,##0.00") & " € -  Skonto: " & SUM_SK.ToString("###,###,##0.00") & " €"

        Try
            ' BLVONBIS is only written when BLVON is not blank, so a blank BLVON leaves the
            ' previous value and colours in place. Any error, for example a missing column, clears
            ' the field.
            If GL.iBSStr(dtKABPRA.Rows(0).Item("BLVON")).Trim <> "" Then
                BLVONBIS.ForeColor = FARBE_ANZ_V
                BLVONBIS.BackColor = FARBE_ANZ_H
                BLVONBIS.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("BLVON")).Trim & " | " & GL.iBSStr(dtKABPRA.Rows(0).Item("BLBIS")).Trim
            End If
        Catch ex As Exception
            BLVONBIS.Value = ""
        End Try
        LSTAND.Appearance.ForeColor = FARBE_ANZ_V
        LSTAND.Appearance.BackColor = FARBE_ANZ_H
        LSTAND.Value = GL.iBSDec(dtKABPRA.Rows(0).Item("LSTAND"))


        A_BENUTZER.Appearance.ForeColor = FARBE_ANZ_V
        A_BENUTZER.Appearance.BackColor = FARBE_ANZ_H
        Try
            ' DATUM is added through implicit string conversion without a helper. If that
            ' conversion or the column lookup fails, the catch leaves A_BENUTZER empty.
            A_BENUTZER.Value = GL.iBSStr(dtKABPRA.Rows(0).Item("BENUTZER")).Trim & " / " & dtKABPRA.Rows(0).Item("DATUM")
        Catch ex As Exception
            A_BENUTZER.Value = ""
        End Try

        ' Focus is moved to NUMMER only after every control has been filled.
        NUMMER.Focus()


    End Sub

End Class
