' Loads archived project data into three tables, KABPRB, KABPRI and KABPRN, one text record at a
' time. Each method reads named fields out of the record string with GetItemID and builds a new
' DataRow in the matching data table under firm FA_NEU. When PR_NEU is set, the row goes under
' that project instead of the stored one. If Projekt_überschreiben is set, the database row with
' the same key is deleted over cnnPGMKAIBS before the table's data adapter inserts the new row.
' All three methods use the same guards, the same decimal and date conversions, and report errors
' through Fehlermeldung.
Imports GL

Partial Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes one KABPRB record from _satz into dtKABPRB and the database. Its key is FIRMA,
    ''' PROJEKT, JAHR, BKR and NUMMER, which are the columns the overwrite delete matches on.
    ''' Nothing happens when kabprb_fehlt is set or CB_PRO is off.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRB(ByVal _satz As String)

        Dim s_projekt As String

        If kabprb_fehlt Then Exit Sub
        If CB_PRO = False Then Exit Sub

        ' DoEvents lets the form handle pending window messages on each call, so the UI keeps
        ' responding during a long run of records.
        Application.DoEvents()

        Try

            '1. Suchbegriff
            s_projekt = iBSStr(GetItemID(_satz, "PROJEKT")).Trim
            ' An empty PR_NEU keeps the project read from the record; any other value replaces it,
            ' e.g. a record for "A1" with PR_NEU "B2" is stored under "B2". The delete key below
            ' uses the same value, so only rows of the target project are replaced.
            Select Case PR_NEU
                Case ""
                Case Else
                    s_projekt = PR_NEU
            End Select

            ' L_MUSTER receives the final project name, after the PR_NEU override.
            L_MUSTER(s_projekt)

            Dim once As DataRow = dtKABPRB.NewRow

            once("FIRMA") = FA_NEU
            once("PROJEKT") = s_projekt
            once("JAHR") = iBSInt(GetItemID(_satz, "JAHR"))
            once("BKR") = iBSInt(GetItemID(_satz, "BKR"))
            once("NUMMER") = iBSInt(GetItemID(_satz, "NUMMER"))
            Dim s_datum As String
            ' Deleting first removes any database row with the same key, so the insert done later
            ' by daKABPRB.Update does not collide with it. An error from the delete is caught and
            ' dropped, and the method goes on to build and insert the row.
            If Projekt_überschreiben Then

                Using comDEL As New Odbc.OdbcCommand

                    Try

                        With comDEL
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KABPRB WHERE FIRMA = ? AND PROJEKT = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = s_projekt
                            ' JAHR, BKR and NUMMER are read from _satz again rather than from the
                            ' row, and they give the same values as the key columns set above.
                            .Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = iBSInt(GetItemID(_satz, "JAHR"))
                            .Parameters.Add("BKR", Odbc.OdbcType.Int).Value = iBSInt(GetItemID(_satz, "BKR"))
                            .Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(GetItemID(_satz, "NUMMER"))
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception

                    End Try
                End Using

            End If
            once("ANR") = iBSInt(GetItemID(_satz, "ANR"))
            once("KZ") = iBSStr(GetItemID(_satz, "KZ")).Trim
            once("ART") = iBSStr(GetItemID(_satz, "ART")).Trim
            Try
                ' Decimal fields swap '.' for ',', e.g. "1234.56" becomes "1234,56". If reading or
                ' assigning the value throws, the column gets "0" instead. The same pattern holds
                ' for every sum and AZ field below.
                once("RSUM") = iBSStr(GetItemID(_satz, "RSUM")).Replace(".", ",")
            Catch ex As Exception
                once("RSUM") = "0"
            End Try
            Try
                s_datum = iBSStr(GetItemID(_satz, "RDAT"))
                ' RDAT is read as yyyyMMdd: characters 0-3 give the year, 4-5 the month and 6-7
                ' the day, joined as dd/MM/yyyy. A value shorter than eight characters makes
                ' Substring throw, and the empty catch then leaves RDAT unset.
                once("RDAT") = s_datum.Substring(6, 2) & "/" & s_datum.Substring(4, 2) & "/" & s_datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                once("LSUM") = iBSStr(GetItemID(_satz, "LSUM")).Replace(".", ",")
            Catch ex As Exception
                once("lSUM") = "0"
            End Try
            Try
                once("NSUM") = iBSStr(GetItemID(_satz, "NSUM")).Replace(".", ",")
            Catch ex As Exception
                once("NSUM") = "0"
            End Try
            Try
                once("NLSUM") = iBSStr(GetItemID(_satz, "NLSUM")).Replace(".", ",")
            Catch ex As Exception
                once("NLSUM") = "0"
            End Try
            Try
                once("ZUSUM") = iBSStr(GetItemID(_satz, "ZUSUM")).Replace(".", ",")
            Catch ex As Exception
                once("ZUSUM") = "0"
            End Try
            Try
                once("NASUM") = iBSStr(GetItemID(_satz, "NASUM")).Replace(".", ",")
            Catch ex As Exception
                once("NASUM") = "0"
            End Try

            ' The AA fields have no fallback of their own, so an exception from any of them goes
            ' to the outer catch and no row is added.
            once("AA01") = iBSInt(GetItemID(_satz, "AA01"))
            once("AA02") = iBSInt(GetItemID(_satz, "AA02"))
            once("AA03") = iBSInt(GetItemID(_satz, "AA03"))
            once("AA04") = iBSInt(GetItemID(_satz, "AA04"))
            once("AA05") = iBSInt(GetItemID(_satz, "AA05"))
            once("AA06") = iBSInt(GetItemID(_satz, "AA06"))
            once("AA07") = iBSInt(GetItemID(_satz, "AA07"))
            once("AA08") = iBSInt(GetItemID(_satz, "AA08"))
            once("AA09") = iBSInt(GetItemID(_satz, "AA09"))
            once("AA10") = iBSInt(GetItemID(_satz, "AA10"))

            Try
                once("AZ01") = iBSStr(GetItemID(_satz, "AZ01")).Replace(".", ",")
            Catch ex As Exception
                once("AZ01") = "0"
            End Try
            Try
                once("AZ02") = iBSStr(GetItemID(_satz, "AZ02")).Replace(".", ",")
            Catch ex As Exception
                once("AZ02") = "0"
            End Try
            Try
                once("AZ03") = iBSStr(GetItemID(_satz, "AZ03")).Replace(".", ",")
            Catch ex As Exception
                once("AZ03") = "0"
            End Try
            Try
                once("AZ04") = iBSStr(GetItemID(_satz, "AZ04")).Replace(".", ",")
            Catch ex As Exception
                once("AZ04") = "0"
            End Try
            Try
                once("AZ05") = iBSStr(GetItemID(_satz, "AZ05")).Replace(".", ",")
            Catch ex As Exception
                once("AZ05") = "0"
            End Try
            Try
                once("AZ06") = iBSStr(GetItemID(_satz, "AZ06")).Replace(".", ",")
            Catch ex As Exception
                once("AZ06") = "0"
            End Try
            Try
                once("AZ07") = iBSStr(GetItemID(_satz, "AZ07")).Replace(".", ",")
            Catch ex As Exception
                once("AZ07") = "0"
            End Try
            Try
                once("AZ08") = iBSStr(GetItemID(_satz, "AZ08")).Replace(".", ",")
            Catch ex As Exception
                once("AZ08") = "0"
            End Try
            Try
                once("AZ09") = iBSStr(GetItemID(_satz, "AZ09")).Replace(".", ",")
            Catch ex As Exception
                once("AZ09") = "0"
            End Try
            Try
                once("AZ10") = iBSStr(GetItemID(_satz, "AZ10")).Replace(".", ",")
            Catch ex As Exception
                once("AZ10") = "0"
            End Try
            once("KTR") = iBSInt(GetItemID(_satz, "KTR"))
            once("UST") = iBSInt(GetItemID(_satz, "UST"))
            once("UNR") = iBSInt(GetItemID(_satz, "UNR"))

            ' These text fields are trimmed at both ends before they are stored.
            once("UAN") = iBSStr(GetItemID(_satz, "UAN")).Trim
            once("UBU") = iBSStr(GetItemID(_satz, "UBU")).Trim
            once("P01") = iBSStr(GetItemID(_satz, "P01")).Trim
            once("P02") = iBSStr(GetItemID(_satz, "P02")).Trim

            ' Update writes every pending row in the table, not only this one. A failure here is
            ' reported and the new row is taken out of the table again.
            dtKABPRB.Rows.Add(once)
            Try
                daKABPRB.Update(dtKABPRB)
            Catch ex As Exception
                dtKABPRB.Rows.Remove(once)
                Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try


        Catch ex As Exception
            ' An exception while the row is being built is reported here, and the method ends
            ' before the row reaches dtKABPRB.
            Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally


        End Try

    End Sub



    ''' <summary>
    ''' Writes one KABPRI record from _satz into dtKABPRI and the database, with the same guards,
    ''' project override and delete-then-insert order as KABPRB. The key here is only FIRMA, PROJEKT
    ''' and NUMMER.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRI(ByVal _satz As String)

        Dim s_projekt As String

        If kabpri_fehlt Then Exit Sub
        If CB_PRO = False Then Exit Sub

        Application.DoEvents()

        Try

            '1. Suchbegriff
            s_projekt = iBSStr(GetItemID(_satz, "PROJEKT")).Trim

            Select Case PR_NEU
                Case ""
                Case Else
                    s_projekt = PR_NEU
            End Select

            L_MUSTER(s_projekt)


            Dim once As DataRow = dtKABPRI.NewRow

            once("FIRMA") = FA_NEU
            once("PROJEKT") = s_projekt
            ' NUMMER is stored as an integer here, and the delete below passes it as Int.
            once("NUMMER") = iBSInt(GetItemID(_satz, "NUMMER"))

            ' When overwriting, the existing row with the same three-column key is deleted first;
            ' a failed delete is caught silently and the insert still runs.
            If Projekt_überschreiben Then

                Using comDEL As New Odbc.OdbcCommand

                    Try

                        With comDEL
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KABPRI WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = s_projekt
                            .Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(GetItemID(_satz, "NUMMER"))
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception

                    End Try

                End Using

            End If

            once("ADRESSE") = iBSInt(GetItemID(_satz, "ADRESSE"))

            once("BIETER") = iBSStr(GetItemID(_satz, "BIETER")).Trim

            Try
                ' The sums and the two ABGEBOT values use the same '.'-to-',' conversion, with "0"
                ' as the value when it throws.
                once("AN_SUMME") = iBSStr(GetItemID(_satz, "AN_SUMME")).Replace(".", ",")
            Catch ex As Exception
                once("AN_SUMME") = "0"
            End Try

            Try
                once("ABGEBOT_PR") = iBSStr(GetItemID(_satz, "ABGEBOT_PR")).Replace(".", ",")
            Catch ex As Exception
                once("ABGEBOT_PR") = "0"
            End Try


            Try
                once("ABGEBOT_BT") = iBSStr(GetItemID(_satz, "ABGEBOT_BT")).Replace(".", ",")
            Catch ex As Exception
                once("ABGEBOT_BT") = "0"
            End Try

            Try
                once("AB_SUMME") = iBSStr(GetItemID(_satz, "AB_SUMME")).Replace(".", ",")
            Catch ex As Exception
                once("AB_SUMME") = "0"
            End Try

            ' NA is an integer field, so an exception from it goes to the outer catch instead of a
            ' per-field fallback.
            once("NA") = iBSInt(GetItemID(_satz, "NA"))

            once("KOMMENTAR") = iBSStr(GetItemID(_satz, "KOMMENTAR")).Trim

            ' Adding the row before Update gives it the Added state, which tells daKABPRI to
            ' insert it.
            dtKABPRI.Rows.Add(once)
            Try
                daKABPRI.Update(dtKABPRI)
            Catch ex As Exception
                ' Without this removal, the failed row would stay Added and be sent again by the
                ' next Update on dtKABPRI.
                dtKABPRI.Rows.Remove(once)
                Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try


        Catch ex As Exception
            Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Writes one KABPRN record from _satz into dtKABPRN and the database, with the same guards,
    ''' project override and delete-then-insert order as the other two methods. Here NUMMER is text
    ''' rather than a number.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRN(ByVal _satz As String)


        Dim s_projekt As String
        Dim s_datum As String


        If kabprn_fehlt Then Exit Sub
        If CB_PRO = False Then Exit Sub

        Application.DoEvents()

        Try

            '1. Suchbegriff
            s_projekt = iBSStr(GetItemID(_satz, "PROJEKT")).Trim

            Select Case PR_NEU
                Case ""
                Case Else
                    s_projekt = PR_NEU
            End Select

            L_MUSTER(s_projekt)

            Dim once As DataRow = dtKABPRN.NewRow
            once("FIRMA") = FA_NEU
            once("PROJEKT") = s_projekt
            ' NUMMER is kept as trimmed text, and the delete passes the row's own value as Char,
            ' so the key it matches is exactly the value that is inserted.
            once("NUMMER") = iBSStr(GetItemID(_satz, "NUMMER")).Trim

            If Projekt_überschreiben Then

                Using comDEL As New Odbc.OdbcCommand

                    Try
                        With comDEL
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KABPRN WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.[Char]).Value = s_projekt
                            .Parameters.Add("NUMMER", Odbc.OdbcType.[Char]).Value = once("NUMMER")
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception

                    End Try
                End Using

            End If

            once("ADRESSE") = iBSInt(GetItemID(_satz, "ADRESSE"))
            once("STICH") = iBSStr(GetItemID(_satz, "STICH")).Trim
            once("TYP") = iBSStr(GetItemID(_satz, "TYP")).Trim
            once("STICH") = iBSStr(GetItemID(_satz, "STICH")).Trim
            Try
                ' Each of the four dates is converted on its own from yyyyMMdd to dd/MM/yyyy. A
                ' short or missing value leaves only that column unset and does not stop the
                ' record.
                s_datum = iBSStr(GetItemID(_satz, "DAT_ANL"))
                once("DAT_ANL") = s_datum.Substring(6, 2) & "/" & s_datum.Substring(4, 2) & "/" & s_datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                s_datum = iBSStr(GetItemID(_satz, "DAT_AEN"))
                once("DAT_AEN") = s_datum.Substring(6, 2) & "/" & s_datum.Substring(4, 2) & "/" & s_datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                s_datum = iBSStr(GetItemID(_satz, "DAT_VOR"))
                once("DAT_VOR") = s_datum.Substring(6, 2) & "/" & s_datum.Substring(4, 2) & "/" & s_datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                s_datum = iBSStr(GetItemID(_satz, "DAT_ERL"))
                once("DAT_ERL") = s_datum.Substring(6, 2) & "/" & s_datum.Substring(4, 2) & "/" & s_datum.Substring(0, 4)
            Catch ex As Exception

            End Try

            ' SCHACHT is the one integer field after the key and address, so an exception from it
            ' goes to the outer catch.
            once("SCHACHT") = iBSInt(GetItemID(_satz, "SCHACHT"))
            once("FORMULAR") = iBSStr(GetItemID(_satz, "FORMULAR")).Trim
            once("USER_ANL") = iBSStr(GetItemID(_satz, "USER_ANL")).Trim
            ' TEXT and RTF_TEXT skip iBSStr and Trim, so spaces at either end are kept. Each '|'
            ' becomes vbNewLine, e.g. "a|b" is stored as two lines "a" and "b".
            once("TEXT") = GetItemID(_satz, "TEXT").Replace("|", vbNewLine)
            once("RTF_TEXT") = GetItemID(_satz, "RTF_TEXT").Replace("|", vbNewLine)

            ' The row is added only after every field is set, so an exception above leaves
            ' dtKABPRN unchanged.
            dtKABPRN.Rows.Add(once)

            Try
                daKABPRN.Update(dtKABPRN)
            Catch ex As Exception
                ' Removing the row keeps a failed insert from staying pending and being retried by
                ' the next Update on dtKABPRN.
                dtKABPRN.Rows.Remove(once)
                Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try

        Catch ex As Exception
            ' Any other exception is reported, and the row is not added to dtKABPRN.
            Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally


        End Try

    End Sub

End Class
