' Writes the rows that seven project tables hold for the current company (BAR_Global.PR_FIRMA) and
' project (PRO_NR) as text lines to sw, with one method per table. Each method may first return on
' its *_fehlt flag. It then shows a status text and fills its own adapter and DataTable through
' cnnPGMKAIBS. Finally it walks every row and column, formats each value by column name, collects
' it with PutItemID into the shared field liste and writes that row as one line. The working
' fields liste, spalte, satz, betrag, datum_, l and uhrzei are shared by all methods and
' overwritten per row and column, and sw must be writable before any of these methods runs.
Imports System.Math
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class ARCHIV
    Inherits iBSForm

    ''' <summary>
    ''' Reads KABPRI for the current company and project and writes one line per row, with the
    ''' amount columns as plain decimal strings that use a dot separator. Unlike most methods here,
    ''' a query failure is swallowed without a message and nothing is written.
    ''' </summary>
    Private Sub L_ARCHIV_KABPRI()  ' Daten aus Kopf tabelle KABPRI lesen

        ' A set kabpri_fehlt flag skips this table entirely, so no lines are written for it.
        If kabpri_fehlt = True Then Exit Sub

        iBS_SetStatusText("Archivierung Submissionen aktiv...")
        ' Repaints the form so the new status text is visible before the query runs.
        Me.Refresh()

        Dim cmdKABPRI As New Odbc.OdbcCommand

        Try
            ' DATEN KABPRI (Tabelle) aus DB lesen
            ' ==============================

            With cmdKABPRI
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, so the parameters must be added in
                ' this order, company first and then project; the names given to Add play no part
                ' in binding.
                .CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRI.SelectCommand = cmdKABPRI
            ' Fill adds the fetched rows to whatever dtKABPRI already holds, and it opens and
            ' closes the connection itself if the connection is closed.
            daKABPRI.Fill(dtKABPRI)

            ' With no rows there is nothing to write; the Finally block still disposes the command
            ' before the method returns.
            If dtKABPRI.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' Any query error ends the method silently, so a failing KABPRI read leaves no line
            ' and no message.
            Exit Sub

        Finally
            If Not (cmdKABPRI Is Nothing) Then
                cmdKABPRI.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtKABPRI.Rows.Count - 1

            ' liste collects one row and is cleared here, so items from the previous row are not
            ' carried over.
            liste = ""

            For Each column As DataColumn In dtKABPRI.Columns
                ' Each column is guarded on its own: if reading or formatting one value throws,
                ' that item is left out and the rest of the row is still written.
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        ' FIRMA is written under a key with a table-specific prefix (IBS_PRI here;
                        ' the other methods use IBS_PRN, IBS_PRT, IBS_POS, IBS_OPO, IBS_PON and
                        ' IBS_POT), while every other column is keyed by its upper-case name.
                        PutItemID(liste, "IBS_PRI:FIRMA", iBSStr(dtKABPRI.Rows(z).Item(column)).Trim)
                    ElseIf spalte = "AN_SUMME" Or spalte = "ANGEBOT_PR" Or spalte = "ANGEBOT_BT" Or spalte = "AB_SUMME" Then
                        ' The format pads to ten integer digits with two rounded decimals, a
                        ' decimal comma from the current culture becomes a dot, and leading zeros
                        ' are stripped. For example, 1234.567 gives "0000001234.57" and then
                        ' "1234.57", and zero gives ".00". A negative value keeps its zeros
                        ' because the string starts with "-", as in "-0000000005.00".
                        betrag = iBSDec(dtKABPRI.Rows(z).Item(column)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)
                    Else
                        ' allgemein alle Strings  können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtKABPRI.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        ' Trim runs before the replacement, so only inner CR LF pairs become "|";
                        ' a lone CR or LF is left in the value.
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            ' The row is written as one line even when every column failed and liste is still
            ' empty.
            sw.WriteLine(liste)

        Next

    End Sub

    ''' <summary>
    ''' Reads KABPRN and writes one line per row, converting the four date columns to an eight-digit
    ''' year-month-day form.
    ''' </summary>
    Private Sub L_ARCHIV_KABPRN()  ' Daten aus Kopf tabelle KABPRN lesen

        If kabprn_fehlt = True Then Exit Sub

        iBS_SetStatusText("Archivierung Projekttexte aktiv...")
        Me.Refresh()

        Dim cmdKABPRN As New Odbc.OdbcCommand

        Try
            ' DATEN KABPRN (Tabelle) aus DB lesen
            ' ==============================

            With cmdKABPRN
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRN.SelectCommand = cmdKABPRN
            daKABPRN.Fill(dtKABPRN)

            If dtKABPRN.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' The error is reported through Fehlermeldung, and execution then falls through to the
            ' row loop, which writes whatever rows dtKABPRN holds at that point.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If Not (cmdKABPRN Is Nothing) Then
                cmdKABPRN.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtKABPRN.Rows.Count - 1
            liste = ""
            For Each column As DataColumn In dtKABPRN.Columns
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_PRN:FIRMA", iBSStr(dtKABPRN.Rows(z).Item(column)).Trim)
                    ElseIf spalte = "DAT_ANL" Or spalte = "DAT_AEN" Or spalte = "DAT_VOR" Or spalte = "DAT_ERL" Then
                        datum_ = iBSStr(dtKABPRN.Rows(z).Item(column)).Trim
                        l = datum_.Length
                        ' The substrings expect day, month and four-digit year at positions 0, 3
                        ' and 6, as in "dd.mm.yyyy hh:mm:ss", which becomes "yyyymmdd". A value of
                        ' 8 characters or fewer, including an empty one, is written as an empty
                        ' item. A value of exactly 9 characters passes this test, but Substring(6,
                        ' 4) then throws and the catch drops the column.
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If
                    Else
                        ' allgemein alle Strings können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtKABPRN.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            sw.WriteLine(liste)

        Next

    End Sub

    ''' <summary>
    ''' Reads KABPRT and writes one line per row; apart from the prefixed FIRMA key, every column is
    ''' written as trimmed text.
    ''' </summary>
    Private Sub L_ARCHIV_KABPRT()  ' Daten aus Kopf tabelle KABPRT lesen

        If kabprt_fehlt = True Then Exit Sub

        iBS_SetStatusText("Archivierung Projektanschriften aktiv...")
        Me.Refresh()

        Dim cmdKABPRT As New Odbc.OdbcCommand

        Try
            ' DATEN KABPRT (Tabelle) aus DB lesen
            ' ==============================

            With cmdKABPRT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRT WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRT.SelectCommand = cmdKABPRT
            daKABPRT.Fill(dtKABPRT)

            If dtKABPRT.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' As in the other methods that report errors, a failed query does not stop the row
            ' loop below.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If Not (cmdKABPRT Is Nothing) Then
                cmdKABPRT.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtKABPRT.Rows.Count - 1
            liste = ""
            For Each column As DataColumn In dtKABPRT.Columns
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_PRT:FIRMA", iBSStr(dtKABPRT.Rows(z).Item(column)).Trim)
                    Else
                        ' allgemein alle Strings  können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtKABPRT.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            sw.WriteLine(liste)

        Next

    End Sub

    ''' <summary>
    ''' Reads KABPOS and writes one line per row, using a fixed number of decimals for each group of
    ''' numeric columns and converting the date and time columns. It has no *_fehlt check and always
    ''' runs.
    ''' </summary>
    Private Sub L_ARCHIV_KABPOS()  ' Daten aus Kopf tabelle KABPOS lesen

        iBS_SetStatusText("Archivierung Positionen aktiv...")
        Me.Refresh()

        Dim cmdKABPOS As New Odbc.OdbcCommand

        Try
            ' DATEN KABPOS (Tabelle) aus DB lesen
            ' ==============================

            With cmdKABPOS
                .Connection = cnnPGMKAIBS
                ' ORDER BY OZ makes the output lines follow the OZ sequence.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOS.SelectCommand = cmdKABPOS
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If Not (cmdKABPOS Is Nothing) Then
                cmdKABPOS.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtKABPOS.Rows.Count - 1
            liste = ""
            For Each column As DataColumn In dtKABPOS.Columns
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_POS:FIRMA", iBSStr(dtKABPOS.Rows(z).Item(column)).Trim)
                    ElseIf spalte = "OZ" Then                 ' OZ bleibt immer gleich
                        ' OZ is taken without Trim, unlike the other text columns, so any padding
                        ' in the value reaches the output unchanged.
                        satz = iBSStr(dtKABPOS.Rows(z).Item(column))
                        PutItemID(liste, spalte, satz)

                    ElseIf spalte = "EP_KAL" Or spalte = "EP_FAK" Or spalte = "EP_ZIEL" Or spalte = "GP_KAL" Or spalte = "GP_FAK" Or spalte = "PROZENT" Or spalte = "ARGE_EP" Or spalte = "ARGE_RAB" Then
                        ' These columns get the same formatting as the KABPRI amounts: ten integer
                        ' digits, two decimals, a dot separator and leading zeros stripped.
                        betrag = iBSDec(dtKABPOS.Rows(z).Item(column)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "LV_MENGE" Or spalte = "FA_MENGE" Or spalte = "FP_MENGE" Or spalte = "SF_MENGE" Or spalte = "VA_MENGE" Then
                        ' Quantities keep three decimals, so 12.5 gives "0000000012.500" and then
                        ' "12.500".
                        betrag = iBSDec(dtKABPOS.Rows(z).Item(column)).ToString("0000000000.000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "STD_VOR" Or spalte = "STD_IST" Or spalte = "LGK_FAK" Or spalte = "LGK_AEN" Then
                        ' These columns keep four decimals, so 0.25 gives "0000000000.2500" and
                        ' then ".2500".
                        betrag = iBSDec(dtKABPOS.Rows(z).Item(column)).ToString("0000000000.0000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "SCHUETTELN" Then
                        ' Only three integer digits are padded here, but eight decimals are kept:
                        ' 1.5 gives "001.50000000" and then "1.50000000", and larger integer parts
                        ' still print in full.
                        betrag = iBSDec(dtKABPOS.Rows(z).Item(column)).ToString("000.00000000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "DAT_ANL" Or spalte = "DAT_FAK" Then
                        datum_ = iBSStr(dtKABPOS.Rows(z).Item(column)).Trim
                        l = datum_.Length
                        ' Uses the same day-month-year rearrangement and length rule as
                        ' L_ARCHIV_KABPRN, so a 9-character value again throws and is dropped.
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If
                    ElseIf spalte = "UHR_ANL" Then
                        uhrzei = iBSStr(dtKABPOS.Rows(z).Item(column)).Trim
                        ' Hour and minute are read from positions 11 and 14, as in "dd.mm.yyyy
                        ' hh:mm:ss", and wrapped in zeros to the 16-character form
                        ' "00000000hhmm0000". There is no length check, so a value shorter than 16
                        ' characters throws and the column is left out of the row.
                        PutItemID(liste, spalte, "00000000" & uhrzei.Substring(11, 2) & uhrzei.Substring(14, 2) & "0000")
                    ElseIf spalte = "RTF_LANG" Then
                        Try
                            ' Read without telleRioStr, so DBNull or a non-string value throws
                            ' here; the inner guard drops just this item.
                            satz = dtKABPOS.Rows(z).Item(column).Trim.Replace(vbCrLf, "|")
                            PutItemID(liste, spalte, satz)
                        Catch ex As Exception
                        End Try
                    Else
                        ' allgemein alle Strings können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtKABPOS.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            sw.WriteLine(liste)
        Next


    End Sub

    ''' <summary>
    ''' Reads OKABPOS in OZ order and writes one line per row with the prefixed FIRMA key, an
    ''' untrimmed OZ and all other columns as trimmed text. Like L_ARCHIV_KABPOS, it has no flag
    ''' check.
    ''' </summary>
    Private Sub L_ARCHIV_OKABPOS()  ' Daten aus Kopf tabelle OKABPOS lesen

        iBS_SetStatusText("Archivierung Positionen [O...] aktiv...")
        Me.Refresh()

        Dim cmdOKABPOS As New Odbc.OdbcCommand

        Try
            ' DATEN OKABPOS (Tabelle) aus DB lesen
            ' ==============================

            With cmdOKABPOS
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daOKABPOS.SelectCommand = cmdOKABPOS
            daOKABPOS.Fill(dtOKABPOS)

            If dtOKABPOS.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' The error is reported, and the row loop still runs over whatever dtOKABPOS holds.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If Not (cmdOKABPOS Is Nothing) Then
                cmdOKABPOS.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtOKABPOS.Rows.Count - 1

            liste = ""

            For Each column As DataColumn In dtOKABPOS.Columns
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_OPO:FIRMA", iBSStr(dtOKABPOS.Rows(z).Item(column)).Trim)
                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtOKABPOS.Rows(z).Item(column))
                        PutItemID(liste, spalte, satz)
                    Else
                        ' allgemein alle Strings  können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtOKABPOS.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            sw.WriteLine(liste)

        Next

    End Sub

    ''' <summary>
    ''' Reads KABPON in OZ order and writes one line per row, treating the columns the same way as
    ''' L_ARCHIV_OKABPOS but only when kabpon_fehlt is not set.
    ''' </summary>
    Private Sub L_ARCHIV_KABPON()  ' Daten aus Kopf tabelle KABPON lesen

        If kabpon_fehlt = True Then Exit Sub

        iBS_SetStatusText("Archivierung Positionsnotizen aktiv...")
        Me.Refresh()

        Dim cmdKABPON As New Odbc.OdbcCommand

        Try
            ' DATEN KABPON (Tabelle) aus DB lesen
            ' ==============================

            With cmdKABPON
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPON.SelectCommand = cmdKABPON
            daKABPON.Fill(dtKABPON)

            If dtKABPON.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' A reported error does not end the method; rows already in dtKABPON are still
            ' written.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If Not (cmdKABPON Is Nothing) Then
                cmdKABPON.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtKABPON.Rows.Count - 1

            liste = ""

            For Each column As DataColumn In dtKABPON.Columns
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_PON:FIRMA", iBSStr(dtKABPON.Rows(z).Item(column)).Trim)
                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtKABPON.Rows(z).Item(column))
                        PutItemID(liste, spalte, satz)
                    Else
                        ' allgemein alle Strings  können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtKABPON.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            sw.WriteLine(liste)

        Next

    End Sub

    ''' <summary>
    ''' Reads KABPOT in OZ order and writes one line per row. It is the only method here that marks
    ''' its own table as missing when the query fails.
    ''' </summary>
    Private Sub L_ARCHIV_KABPOT()  ' Daten aus Kopf tabelle KABPOT lesen


        If kabpot_fehlt = True Then Exit Sub

        iBS_SetStatusText("Archivierung Textergänzungen aktiv...")
        Me.Refresh()

        Dim cmdKABPOT As New Odbc.OdbcCommand

        Try
            ' DATEN KABPOT (Tabelle) aus DB lesen
            ' ==============================

            With cmdKABPOT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOT WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOT.SelectCommand = cmdKABPOT
            daKABPOT.Fill(dtKABPOT)

            If dtKABPOT.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception

            ' Setting kabpot_fehlt makes every later call of this method return at the flag check
            ' above, so a failed KABPOT query is not retried while the flag stays set.
            kabpot_fehlt = True

            Exit Sub

        Finally
            If Not (cmdKABPOT Is Nothing) Then
                cmdKABPOT.Dispose()
            End If

        End Try

        For z As Integer = 0 To dtKABPOT.Rows.Count - 1
            liste = ""

            For Each column As DataColumn In dtKABPOT.Columns
                Try
                    spalte = column.ToString().ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_POT:FIRMA", iBSStr(dtKABPOT.Rows(z).Item(column)).Trim)
                    ElseIf spalte = "OZ" Then
                        ' As in the other position tables, OZ keeps its untrimmed form.
                        satz = iBSStr(dtKABPOT.Rows(z).Item(column))
                        PutItemID(liste, spalte, satz)
                    Else
                        ' allgemein alle Strings  können Returns enthalten, die umgewandelt werden müssen
                        satz = iBSStr(dtKABPOT.Rows(z).Item(column)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Writes one line per KABPOT row.
            sw.WriteLine(liste)

        Next


    End Sub

End Class
