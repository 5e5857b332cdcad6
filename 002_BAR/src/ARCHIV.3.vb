' Archives one project's records, selected by PR_FIRMA and PRO_NR, from six KAB tables into the
' writer sw, writing one text line per table row. Each method returns at once when its *_fehlt
' flag is set. Otherwise it shows a status message and fills a class-level DataTable through an
' ODBC adapter on cnnPGMKAIBS. It then passes every column of each row to PutItemID to build
' liste, and writes liste with sw.WriteLine. Numbers get a fixed pattern with a dot decimal and no
' leading zeros, some dates are reordered to year, month, day, and line breaks in text become "|".
' The methods share the working fields liste, spalte, satz, betrag, datum_ and sw, and
' L_ARCHIV_KABPRZ also sets GewerkeNummer.
Imports GL
Imports System.Data.Odbc

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'KABPRZ


    'KABPRA

    'KABPRB

    'KABKOA

    'KABKTR

    'KABULV

    'Allgemein

    Private Sub L_ARCHIV_KABKOA()

        ' The flag is set outside this method; when it is true, nothing is queried or written for
        ' KABKOA.
        If kabkoa_fehlt Then
            Exit Sub
        End If

        iBS_SetStatusText("Archivierung Kostenarten aktiv...")
        ' Refresh repaints the form so the new status text is drawn before the query and the write
        ' loop run.
        Refresh()

        Dim cmd As New Odbc.OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            ' ORDER BY GRUPPE,NUMMER fixes the order of the lines in the archive.
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE,NUMMER"
            ' ODBC binds "?" placeholders by position, not by name, so FIRMA must be added before
            ' PROJEKT.
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PRO_NR
            cmd.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmd
            ' Fill adds rows to dtKABKOA; the table is not cleared in this method.
            daKABKOA.Fill(dtKABKOA)

            If dtKABKOA.Rows.Count = 0 Then
                ' Leaving from inside Try still runs Finally, so cmd is disposed and no line is
                ' written.
                Exit Sub
            End If

        Catch ex As Exception
            ' The error is reported but execution continues to the loop, which writes whatever
            ' rows dtKABKOA holds, possibly none.
            Dim fm As New Fehlermeldung(New StackTrace, ex)
        Finally
            cmd.Dispose()
        End Try

        For zeile = 0 To dtKABKOA.Rows.Count - 1

            ' liste is reset for each row so entries from the previous row are not carried into
            ' this line.
            liste = ""

            For Each spalte2 As DataColumn In dtKABKOA.Columns

                ' Each column has its own Try with an empty Catch, so a column that fails to
                ' convert is left out and the rest of the row is still written.
                Try
                    spalte = spalte2.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        ' FIRMA is stored under a table-specific key instead of the plain column
                        ' name, so the line's FIRMA entry names its source table.
                        Call PutItemID(liste, "IBS_KOA:FIRMA", iBSStr(dtKABKOA.Rows(zeile)(spalte2)).Trim)
                    ElseIf spalte = "ML" Or spalte = "KOS_D" Or spalte = "KOS_I" Or spalte = "KOS_U" Or spalte = "KOS_F" Or spalte = "KOS_V" Or
                            spalte = "KOS_NEP" Or spalte = "KOS_VA" Or spalte = "KOS_FA" Or spalte = "KOS_GS" Or spalte = "KOS_IST" Or
                            spalte = "STUNDEN" Or spalte = "STUNDEN_F" Or spalte = "STD_VA" Or spalte = "STD_FA" Or spalte = "STD_GS" Or
                            spalte = "STD_IST" Then
                        ' Amount pattern example: 1234.5 becomes "0000001234.50" (or
                        ' "0000001234,50" under a comma-decimal culture, which Replace turns into
                        ' a dot), and TrimStart yields "1234.50". A zero becomes ".00". The
                        ' pattern has no group separator, so the only comma possible is the
                        ' decimal one.
                        betrag = iBSDec(dtKABKOA.Rows(zeile)(spalte2)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        Call PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "AUF_FAK" Then
                        ' Four decimals, for example 1.25 becomes "000001.2500" and then "1.2500".
                        betrag = iBSDec(dtKABKOA.Rows(zeile)(spalte2)).ToString("000000.0000").Replace(",", ".").TrimStart("0"c)
                        Call PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "ZFAK" Or spalte = "BGK" Or spalte = "AGK" Or spalte = "WUG" Or spalte = "KFAK" Or spalte = "KFAK2" Or spalte = "BFAK" Or
                            spalte = "BFAK_K" Or spalte = "ZFAK_ORG" Or spalte = "BGK_ORG" Or spalte = "AGK_ORG" Or spalte = "WUG_ORG" Then
                        ' Six decimals, for example 1.15 becomes "001.150000" and then "1.150000".
                        ' A value with more than three integer digits is still printed in full.
                        betrag = iBSDec(dtKABKOA.Rows(zeile)(spalte2)).ToString("000.000000").Replace(",", ".").TrimStart("0"c)
                        Call PutItemID(liste, spalte, betrag)
                    Else
                        ' CR LF pairs become "|" so a multi-line value stays inside the single
                        ' line written for this row.
                        satz = iBSStr(dtKABKOA.Rows(zeile)(spalte2)).Trim.Replace(vbCrLf, "|")
                        Call PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try

            Next

            ' One line per row; sw must already be open when this method runs.
            sw.WriteLine(liste)

        Next


    End Sub

    Private Sub L_ARCHIV_KABKTR()

        ' When KABKTR is flagged as missing, no status text is shown and nothing is written.
        If kabktr_fehlt Then
            Exit Sub
        End If

        iBS_SetStatusText("Archivierung Kostenträger aktiv...")
        Refresh()


        Dim cmd As New Odbc.OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            ' Rows are written in NUMMER order.
            cmd.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PRO_NR
            cmd.CommandType = CommandType.Text

            daKABKTR.SelectCommand = cmd
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Unlike KABKOA, a failed fill is reported and ends this method without writing
            ' lines.
            Dim fm As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        ' This loop follows the same scheme as KABKOA but has no numeric formatting, so every
        ' column except FIRMA is written as trimmed text.
        For zeile = 0 To dtKABKTR.Rows.Count - 1

            liste = ""

            For Each spalte2 As DataColumn In dtKABKTR.Columns

                Try
                    spalte = spalte2.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        ' The IBS_KTR prefix marks the line as coming from KABKTR.
                        Call PutItemID(liste, "IBS_KTR:FIRMA", iBSStr(dtKABKTR.Rows(zeile)(spalte2)).Trim)
                    Else
                        satz = iBSStr(dtKABKTR.Rows(zeile)(spalte2)).Trim.Replace(vbCrLf, "|")
                        Call PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try

            Next

            sw.WriteLine(liste)

        Next

    End Sub

    Private Sub L_ARCHIV_KABULV()
        If kabulv_fehlt Then
            Exit Sub
        End If

        iBS_SetStatusText("Archivierung Umlagen aktiv...")
        Refresh()


        Dim cmd As New Odbc.OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            ' Rows are written grouped by VERFAHREN, then in NUMMER order.
            cmd.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? ORDER BY VERFAHREN, NUMMER"
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PRO_NR
            cmd.CommandType = CommandType.Text

            daKABULV.SelectCommand = cmd
            daKABULV.Fill(dtKABULV)

            If dtKABULV.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' As with KABKOA, a failed fill is only reported, and the loop below still runs over
            ' the rows loaded so far.
            Dim fm As New Fehlermeldung(New StackTrace, ex)
        Finally
            cmd.Dispose()
        End Try

        For zeile = 0 To dtKABULV.Rows.Count - 1

            liste = ""

            For Each spalte2 As DataColumn In dtKABULV.Columns

                Try

                    spalte = spalte2.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        ' The IBS_ULV prefix marks the line as coming from KABULV.
                        Call PutItemID(liste, "IBS_ULV:FIRMA", iBSStr(dtKABULV.Rows(zeile)(spalte2)).Trim)


                    ElseIf spalte = "ANZ" Or spalte = "FAK" Or spalte = "PRO" Or spalte = "KOS" Then
                        ' ANZ, FAK, PRO and KOS use the two-decimal amount pattern, so 0 is
                        ' written as ".00".
                        betrag = iBSDec(dtKABULV.Rows(zeile)(spalte2)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        Call PutItemID(liste, spalte, betrag)
                    Else
                        satz = iBSStr(dtKABULV.Rows(zeile)(spalte2)).Trim.Replace(vbCrLf, "|")
                        Call PutItemID(liste, spalte, satz)
                    End If

                Catch ex As Exception
                End Try

            Next

            sw.WriteLine(liste)

        Next

    End Sub


    Private Sub L_ARCHIV_KABPRZ()


        ' GewerkeNummer is reset first, so it stays 0 whenever this method returns early: table
        ' flagged, no rows or a failed query.
        GewerkeNummer = 0
        If kabprz_fehlt Then
            Exit Sub
        End If

        iBS_SetStatusText("Archivierung Projektzusatzdaten aktiv...")
        Refresh()


        Dim cmd As New Odbc.OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            ' There is no ORDER BY because only the first returned row is used.
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PRO_NR
            cmd.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmd
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        'Zusätzlich wird hier die Gewerkenummer des Projekts bestimmt.
        GewerkeNummer = iBSInt(GetItemID(CStr(dtKABPRZ.Rows(0)("DATEN")), "GEW_NR"))

        ' Only row 0 is archived, giving a single line for KABPRZ however many rows the query
        ' returns.
        liste = ""

        For Each spalte2 As DataColumn In dtKABPRZ.Columns

            Try

                spalte = spalte2.ToString.ToUpper

                If spalte = "FIRMA" Then
                    ' The FIRMA branch skips the replacement below, so this line's own
                    ' IBS_PRZ:FIRMA key is kept.
                    Call PutItemID(liste, "IBS_PRZ:FIRMA", iBSStr(dtKABPRZ.Rows(0)(spalte2)).Trim)
                Else
                    satz = iBSStr(dtKABPRZ.Rows(0)(spalte2)).Trim.Replace(vbCrLf, "|")
                    ' Every occurrence of IBS_PRZ inside the value text is rewritten to PRO_LN
                    ' before the value is stored.
                    satz = satz.Replace("IBS_PRZ", "PRO_LN")
                    Call PutItemID(liste, spalte, satz)
                End If

            Catch ex As Exception
            End Try

        Next

        sw.WriteLine(liste)

    End Sub

    Private Sub L_ARCHIV_KABPRA()

        If kabpra_fehlt Then
            Exit Sub
        End If

        ' The archive for KABPRA is written row by row, in the order the query returns them,
        ' because the query has no ORDER BY.
        iBS_SetStatusText("Archivierung Abschlagszahlungen aktiv...")
        Refresh()

        Dim cmd As New Odbc.OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PRO_NR
            cmd.CommandType = CommandType.Text

            daKABPRA.SelectCommand = cmd
            daKABPRA.Fill(dtKABPRA)

            ' A failed fill is reported, and the loop runs over whatever
            ' rows were loaded.
            If dtKABPRA.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex)

        Finally
            cmd.Dispose()
        End Try

        For zeile = 0 To dtKABPRA.Rows.Count - 1

            liste = ""

            For Each spalte2 As DataColumn In dtKABPRA.Columns

                Try

                    spalte = spalte2.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        Call PutItemID(liste, "IBS_PRA:FIRMA", iBSStr(dtKABPRA.Rows(zeile)(spalte2)).Trim)


                    ElseIf spalte = "RVOM" Or spalte = "ZVOM" Or spalte = "DATUM" Then
                        Try
                            ' A date text longer than 8 characters is read as a two-digit day at
                            ' position 0, a month at position 3 and a four-digit year at position
                            ' 6. It is written as year, month and day with no separators.
                            datum_ = iBSStr(dtKABPRA.Rows(zeile)(spalte2)).Trim
                            l = datum_.Length
                            If l > 8 Then
                                Call PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                            Else
                                ' A value of 8 characters or fewer, including an empty one, is
                                ' written as an empty entry rather than being left out.
                                Call PutItemID(liste, spalte, "")
                            End If
                        Catch ex As Exception
                        End Try

                    ElseIf spalte = "RSUM" Or spalte = "RSUM_E" Or spalte = "ZSUM" Or spalte = "ZSUM_E" Or spalte = "SSUM" Or spalte = "SSUM_E" Or spalte = "MWST" Then

                        ' Sums and MWST use the same two-decimal, leading-zero-trimmed amount
                        ' pattern as KABKOA.
                        betrag = iBSDec(dtKABPRA.Rows(zeile)(spalte2)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        Call PutItemID(liste, spalte, betrag)

                    Else
                        Try
                            satz = iBSStr(dtKABPRA.Rows(zeile)(spalte2)).Trim.Replace(vbCrLf, "|")
                            Call PutItemID(liste, spalte, satz)
                        Catch ex As Exception
                        End Try
                    End If


                Catch ex As Exception
                End Try

            Next

            sw.WriteLine(liste)

        Next


    End Sub

    Private Sub L_ARCHIV_KABPRB()

        If kabprb_fehlt Then
            Exit Sub
        End If

        iBS_SetStatusText("Archivierung Projektbuchungen aktiv...")
        Refresh()

        Dim cmd As New Odbc.OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            ' Rows are written in the order the query returns them, because the query has no ORDER
            ' BY.
            cmd.CommandText = "SELECT * FROM KABPRB WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PRO_NR
            cmd.CommandType = CommandType.Text

            daKABPRB.SelectCommand = cmd
            daKABPRB.Fill(dtKABPRB)

            If dtKABPRB.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' A failed fill is reported and ends the method with no lines.
            Dim fm As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        For zeile = 0 To dtKABPRB.Rows.Count - 1

            liste = ""

            For Each spalte2 As DataColumn In dtKABPRB.Columns

                Try

                    spalte = spalte2.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        Call PutItemID(liste, "IBS_PRB:FIRMA", iBSStr(dtKABPRB.Rows(zeile)(spalte2)).Trim)
                    ElseIf spalte = "RDAT" Then

                        ' RDAT uses the same date reordering as KABPRA but has no inner Try. A
                        ' Substring failure reaches the column's Catch, which likewise leaves RDAT
                        ' out.
                        datum_ = iBSStr(dtKABPRB.Rows(zeile)(spalte2)).Trim
                        l = datum_.Length
                        If l > 8 Then
                            Call PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            Call PutItemID(liste, spalte, "")
                        End If

                    ElseIf spalte = "RSUM" Or spalte = "LSUM" Or spalte = "NSUM" Or spalte = "NLSUM" Or spalte = "ZUSUM" Or spalte = "NASUM" Or
                            spalte = "AZ01" Or spalte = "AZ02" Or spalte = "AZ03" Or spalte = "AZ04" Or spalte = "AZ05" Or spalte = "AZ06" Or
                            spalte = "AZ07" Or spalte = "AZ08" Or spalte = "AZ10" Then
                        ' Sums and the listed AZ columns are written as two-decimal amounts, so 0
                        ' becomes ".00".
                        betrag = iBSDec(dtKABPRB.Rows(zeile)(spalte2)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        Call PutItemID(liste, spalte, betrag)
                    Else
                        satz = iBSStr(dtKABPRB.Rows(zeile)(spalte2)).Trim.Replace(vbCrLf, "|")
                        Call PutItemID(liste, spalte, satz)
                    End If


                Catch ex As Exception
                End Try

            Next

            ' Each KABPRB row becomes one line, appended after the lines already written to sw.
            sw.WriteLine(liste)

        Next


    End Sub


End Class
