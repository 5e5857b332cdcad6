' Rebuilds project records in the KABPRZ and KABPRA tables from archived record strings. Each
' routine reads items from the record with GetItemID, takes the company from FA_NEU and the
' project from PR_NEU when that is set, and, if Projekt_überschreiben is on, first deletes the
' matching rows over cnnPGMKAIBS. It then adds one new DataRow to the shared table and sends that
' table through its adapter. Both routines return at once when their table flag (kabprz_fehlt or
' kabpra_fehlt) is set or CB_PRO is off. Failures in the delete and in single fields are
' discarded, while a failing Update is passed to Fehlermeldung.
Imports System.Drawing.Printing

Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule
Imports GL.UFModule

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc

Partial Friend Class ARCHIV
	Inherits iBSForm

    ''' <summary>
    ''' Writes one KABPRZ row for the record: apart from FIRMA and PROJEKT, the whole record text
    ''' goes into DATEN instead of being split into columns.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRZ(ByVal _satz As String)
        If kabprz_fehlt Then Exit Sub
        If Not CB_PRO Then Exit Sub

        ' Lets pending window messages run before the database work starts.
        Application.DoEvents()

        Try
            Dim projekt_satz As String = iBSStr(GetItemID(_satz, "PROJEKT")).Trim

            ' A non-empty PR_NEU replaces the project found in the record, so every record handled
            ' here is then filed under PR_NEU.
            If PR_NEU = "" Then
            Else
                projekt_satz = PR_NEU
            End If

            Call L_MUSTER(projekt_satz)

            Dim row As DataRow = dtKABPRZ.NewRow
            row("FIRMA") = FA_NEU
            row("PROJEKT") = projekt_satz

            ' With Projekt_überschreiben set, every existing KABPRZ row of FA_NEU and this project
            ' is removed so the new row replaces them. Any error from the delete is discarded and
            ' the insert still follows.
            If Projekt_überschreiben Then
                Using command As Odbc.OdbcCommand = New Odbc.OdbcCommand
                    With command
                        Try
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()

                            ' überschreiben Projekt
                            .CommandText = "DELETE KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                            ' ODBC binds the ? markers by position, so parameters must be added in
                            ' the order they appear in the SQL text; their names are not matched.
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = projekt_satz
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    End With
                End Using
            End If

            Try
                Dim pro_sk As Integer = 0
                ' Collects the digits right after the first "pro_sk=" (case ignored) and stops at
                ' the first non-digit: "PRO_SK=12;X" yields "12", so pro_sk becomes 12. With no
                ' digits, cpro_sk stays "" and goes to iBSInt as it is.
                If _satz.ToLower.IndexOf("pro_sk=") >= 0 Then
                    Dim ipos As Integer = _satz.ToLower.IndexOf("pro_sk=") + 7
                    Dim cpro_sk As String = ""
                    While ipos < _satz.Length
                        If _satz.Substring(ipos, 1) >= "0" And _satz.Substring(ipos, 1) <= "9" Then
                            If cpro_sk = "" Then
                                cpro_sk = _satz.Substring(ipos, 1)
                            Else
                                cpro_sk = cpro_sk & _satz.Substring(ipos, 1)
                            End If

                            ipos = ipos + 1
                        Else
                            Exit While
                        End If
                    End While

                    pro_sk = iBSInt(cpro_sk)
                End If

                ' PRO_SK is passed to PutItemID only when the record holds exactly one "pro_sk=",
                ' which is checked by searching the text after the first match. A second
                ' occurrence leaves the record as it is. Errors in this block are ignored.
                If _satz.ToLower.IndexOf("pro_sk=") >= 0 Then
                    Dim ipos As Integer = _satz.ToLower.IndexOf("pro_sk=") + 7
                    Dim saldo_see As String = _satz.Substring(ipos, _satz.Length - ipos)
                    If saldo_see.ToLower.IndexOf("pro_sk=") < 0 Then
                        PutItemID(_satz, "PRO_SK", pro_sk.ToString)
                    End If
                End If
            Catch ex As Exception

            End Try

            ' Each "|" in the record becomes a line break before the text is stored, so "A=1|B=2"
            ' is saved as two lines.
            _satz = iBSStr(_satz).Trim.Replace("|", vbNewLine)
            row("DATEN") = iBSStr(_satz.Trim)

            ' The row is added to the table and the whole table is sent through the adapter; a
            ' failing Update takes the row back out of the table and is reported.
            dtKABPRZ.Rows.Add(row)
            Try
                daKABPRZ.Update(dtKABPRZ)
            Catch ex As Exception
                row.RejectChanges()
                Throw
            End Try

        Catch ex As Exception
            ' Only errors outside the inner Try blocks and failures of Update reach this report;
            ' failures in the delete and the PRO_SK step never get here.
            Dim stacktrace As New StackTrace()
            ' The exception and the current stack trace are handed to Fehlermeldung. The method
            ' then returns normally without rethrowing.
            Dim fm As New Fehlermeldung(stacktrace, ex, False, "")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Writes one KABPRA row per record, mapping single items to columns. The row is keyed by
    ''' FA_NEU, the effective project, KTR and AZNR.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRA(ByVal _satz As String)
        If kabpra_fehlt Then Exit Sub
        If Not CB_PRO Then Exit Sub

        Application.DoEvents()

        Try
            Dim projekt_satz As String = iBSStr(GetItemID(_satz, "PROJEKT")).Trim

            If PR_NEU = "" Then
            Else
                projekt_satz = PR_NEU
            End If

            Call L_MUSTER(projekt_satz)

            Dim row As DataRow = dtKABPRA.NewRow
            row("FIRMA") = FA_NEU
            row("PROJEKT") = projekt_satz
            row("KTR") = iBSStr(GetItemID(_satz, "KTR")).Trim
            row("AZNR") = iBSInt(GetItemID(_satz, "AZNR"))

            ' Scratch holder, reused for each date item below.
            Dim strdatum As String

            ' Here the overwrite deletes only the rows whose four key values match, not the whole
            ' project.
            If Projekt_überschreiben Then
                Using command As Odbc.OdbcCommand = New Odbc.OdbcCommand
                    With command
                        Try
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()

                            ' überschreiben Projekt
                            .CommandText = "DELETE KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = projekt_satz
                            ' KTR is read back from the row, and AZNR is parsed the same way as
                            ' for the row, so the delete targets exactly the key of the row about
                            ' to be inserted.
                            .Parameters.Add("KTR", OdbcType.Char).Value = row("KTR")
                            .Parameters.Add("AZNR", OdbcType.Int).Value = iBSInt(GetItemID(_satz, "AZNR"))
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    End With
                End Using
            End If

            row("BNR") = iBSStr(GetItemID(_satz, "BNR")).Trim
            row("KTO") = iBSInt(GetItemID(_satz, "KTO"))

            row("KOSTENSTELLE") = iBSInt(GetItemID(_satz, "KOSTENSTELLE"))

            ' Amounts get "," in place of "." before assignment, so "12.50" is stored as "12,50".
            ' If the assignment throws, the column gets "0", and one bad amount does not stop the
            ' row.
            Try
                row("RSUM") = iBSStr(GetItemID(_satz, "RSUM")).Replace(".", ",")
            Catch ex As Exception
                row("RSUM") = "0"
            End Try

            Try
                row("RSUM_E") = iBSStr(GetItemID(_satz, "RSUM_E")).Replace(".", ",")
            Catch ex As Exception
                row("RSUM_E") = "0"
            End Try

            Try
                row("ZSUM") = iBSStr(GetItemID(_satz, "ZSUM")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM") = "0"
            End Try

            Try
                row("ZSUM_E") = iBSStr(GetItemID(_satz, "ZSUM_E")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM_E") = "0"
            End Try

            Try
                row("SSUM") = iBSStr(GetItemID(_satz, "SSUM")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM") = "0"
            End Try

            Try
                row("SSUM_E") = iBSStr(GetItemID(_satz, "SSUM_E")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM_E") = "0"
            End Try

            ' Dates are rearranged from 8 characters in year, month, day order into
            ' day/month/year: characters 6–7, then 4–5, then 0–3, joined with "/". A value shorter
            ' than 8 characters makes Substring throw, which is ignored and leaves the column
            ' unset.
            Try
                strdatum = iBSStr(GetItemID(_satz, "RVOM"))
                row("RVOM") = strdatum.Substring(6, 2) & "/" & strdatum.Substring(4, 2) & "/" & strdatum.Substring(0, 4)
            Catch ex As Exception
            End Try

            Try
                strdatum = iBSStr(GetItemID(_satz, "ZVOM"))
                row("ZVOM") = strdatum.Substring(6, 2) & "/" & strdatum.Substring(4, 2) & "/" & strdatum.Substring(0, 4)
            Catch ex As Exception
            End Try

            Try
                row("MWST") = iBSStr(GetItemID(_satz, "MWST")).Replace(".", ",")
            Catch ex As Exception
                row("MWST") = "0"
            End Try

            Try
                row("ZSUM_1") = iBSStr(GetItemID(_satz, "ZSUM_1")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM_1") = "0"
            End Try

            Try
                row("ZSUM_2") = iBSStr(GetItemID(_satz, "ZSUM_2")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM_2") = "0"
            End Try

            Try
                row("ZSUM_3") = iBSStr(GetItemID(_satz, "ZSUM_3")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM_3") = "0"
            End Try

            Try
                row("ZSUM_4") = iBSStr(GetItemID(_satz, "ZSUM_4")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM_4") = "0"
            End Try

            Try
                row("ZSUM_5") = iBSStr(GetItemID(_satz, "ZSUM_5")).Replace(".", ",")
            Catch ex As Exception
                row("ZSUM_5") = "0"
            End Try

            Try
                row("SSUM_1") = iBSStr(GetItemID(_satz, "SSUM_1")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM_1") = "0"
            End Try

            Try
                row("SSUM_2") = iBSStr(GetItemID(_satz, "SSUM_2")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM_2") = "0"
            End Try

            Try
                row("SSUM_3") = iBSStr(GetItemID(_satz, "SSUM_3")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM_3") = "0"
            End Try

            Try
                row("SSUM_4") = iBSStr(GetItemID(_satz, "SSUM_4")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM_4") = "0"
            End Try

            Try
                row("SSUM_5") = iBSStr(GetItemID(_satz, "SSUM_5")).Replace(".", ",")
            Catch ex As Exception
                row("SSUM_5") = "0"
            End Try

            ' ZVOM_1 to ZVOM_5 are copied unchanged and only when not empty, so a missing item
            ' leaves the column at its default instead of an empty string.
            Try
                If iBSStr(GetItemID(_satz, "ZVOM_1")) <> "" Then
                    row("ZVOM_1") = iBSStr(GetItemID(_satz, "ZVOM_1"))
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(GetItemID(_satz, "ZVOM_2")) <> "" Then
                    row("ZVOM_2") = iBSStr(GetItemID(_satz, "ZVOM_2"))
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(GetItemID(_satz, "ZVOM_3")) <> "" Then
                    row("ZVOM_3") = iBSStr(GetItemID(_satz, "ZVOM_3"))
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(GetItemID(_satz, "ZVOM_4")) <> "" Then
                    row("ZVOM_4") = iBSStr(GetItemID(_satz, "ZVOM_4"))
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(GetItemID(_satz, "ZVOM_5")) <> "" Then
                    row("ZVOM_5") = iBSStr(GetItemID(_satz, "ZVOM_5"))
                End If
            Catch ex As Exception
            End Try

            ' The items from here on have no Try of their own. A failing conversion sends the
            ' whole record to the outer handler, and no row is added.
            row("SL_UST") = iBSInt(GetItemID(_satz, "SL_UST"))
            row("ART") = iBSStr(GetItemID(_satz, "ART")).Trim
            row("TEXT") = iBSStr(GetItemID(_satz, "TEXT")).Trim
            row("LSTAND") = iBSDec(GetItemID(_satz, "LSTAND"))
            row("BLVON") = iBSStr(GetItemID(_satz, "BLVON")).Trim
            row("BLBIS") = iBSStr(GetItemID(_satz, "BLBIS")).Trim

            row("MKZ") = iBSInt(GetItemID(_satz, "MKZ"))
            row("GEWERK_NR") = iBSStr(GetItemID(_satz, "GEWERK_NR")).Trim
            row("ABRECH_NR") = iBSStr(GetItemID(_satz, "ABRECH_NR")).Trim
            row("KZ_WAEHR") = iBSStr(GetItemID(_satz, "KZ_WAEHR")).Trim
            row("KZ_STORNO") = iBSStr(GetItemID(_satz, "KZ_STORNO")).Trim

            row("BENUTZER") = iBSStr(GetItemID(_satz, "BENUTZER")).Trim

            Try
                strdatum = iBSStr(GetItemID(_satz, "DATUM"))
                ' Same day/month/year rearrangement as RVOM; a short value leaves DATUM unset.
                row("DATUM") = strdatum.Substring(6, 2) & "/" & strdatum.Substring(4, 2) & "/" & strdatum.Substring(0, 4)
            Catch ex As Exception
            End Try

            row("JAHR") = iBSInt(GetItemID(_satz, "JAHR"))

            row("BKR") = iBSInt(GetItemID(_satz, "BKR"))
            Try
                ' A failure in ABNR is ignored, and the row is still written.
                row("ABNR") = iBSInt(GetItemID(_satz, "ABNR"))
            Catch ex As Exception
            End Try

            ' Only when the database type is "MSS": RVOM and ZVOM whose iBSDate value compares
            ' equal to "#12:00:00 AM#" are stored as DBNull. Errors during this check are ignored.
            If AppVar.DBIBS_DBTYP = "MSS" Then
                Try
                    If iBSDate(row("RVOM")) = "#12:00:00 AM#" Then
                        row("RVOM") = DBNull.Value
                    End If

                    If iBSDate(row("ZVOM")) = "#12:00:00 AM#" Then
                        row("ZVOM") = DBNull.Value
                    End If

                Catch ex As Exception
                End Try

            End If

            ' As for KABPRZ, a failing Update removes the added row with RejectChanges and
            ' rethrows it to the outer report, which passes it to Fehlermeldung.
            dtKABPRA.Rows.Add(row)
            Try
                daKABPRA.Update(dtKABPRA)
            Catch ex As Exception
                row.RejectChanges()
                Throw
            End Try

        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fm As New Fehlermeldung(stacktrace, ex, False, "")
        Finally

        End Try

    End Sub

End Class
