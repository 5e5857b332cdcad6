' Exports the records of several tables to an archive file, one text line per record, through the
' open writer sw. The four KAB methods share one shape: stop if the table's flag marks it as
' absent, show a status message, select the rows for the current company (BAR_Global.PR_FIRMA) and
' project (PRO_NR) into a form-level DataTable, then build one line per row. For each row,
' PutItemID adds every column as a key/value item to the shared buffer liste, with amounts and
' dates reformatted before writing. The GLADRES methods look up one address by IDENT and write it
' as a single line, each under its own key prefix. All methods reuse the same buffers (liste,
' spalte, satz, betrag, datum_, l), so they must not run at the same time.
Imports System.IO
Imports System.Data.Odbc
Imports GL
Partial Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '***KAB

    Private Sub L_ARCHIV_KABKTM()

        ' When the table is flagged as absent, no query runs and no KTM lines are written.
        If kabktm_fehlt Then Exit Sub

        iBS_SetStatusText("Archivierung Kostenträgerschnellfaktura aktiv...")

        ' Repaints the form so the new status text shows before the query blocks the UI thread.
        Me.Refresh()

        '*** Sätze:
        Dim Cmd As OdbcCommand
        Dim sCommandText As String


        Cmd = New OdbcCommand()
        Cmd.Connection = cnnPGMKAIBS

        ' ORDER BY OZ writes the KTM lines in OZ order. The other sections have no ORDER BY, so
        ' their lines follow whatever order the database returns.
        sCommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"

        ' ODBC binds the "?" placeholders by position, so the order of Parameters.Add must match
        ' the order of the placeholders in the SQL. The parameter names play no part in the
        ' binding.
        Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
        Cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR

        Cmd.CommandText = sCommandText
        Cmd.CommandType = CommandType.Text

        daKABKTM.SelectCommand = Cmd

        Try

            ' Fill adds rows to what dtKABKTM already holds. Nothing in this method clears the
            ' table first.
            daKABKTM.Fill(dtKABKTM)
            ' Leaving from inside the Try still runs the Finally block, so the command is disposed
            ' on every path.
            If dtKABKTM.Rows.Count = 0 Then Exit Sub

        Catch ex As System.Exception
            ' A failed query is reported and ends this section, so the archive has no KTM lines.
            Dim xx As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        For s = 0 To dtKABKTM.Rows.Count - 1

            ' Resetting liste keeps each output line limited to the fields of the current row.
            liste = ""

            For Each spalte_ As DataColumn In dtKABKTM.Columns
                Try
                    ' Column names are upper-cased so the comparisons below match however the
                    ' driver reports their case.
                    spalte = spalte_.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        ' FIRMA is written under the key IBS_KTM:FIRMA instead of its plain name,
                        ' so KTM lines carry a key that differs from the FIRMA items of the other
                        ' sections.
                        PutItemID(liste, "IBS_KTM:FIRMA", iBSStr(dtKABKTM.Rows(s).Item(spalte_)).Trim)

                    ElseIf spalte = "OZ" Then
                        ' OZ is the only text column that is not trimmed, so any padding in the
                        ' stored value is kept.
                        satz = iBSStr(dtKABKTM.Rows(s).Item(spalte_))
                        PutItemID(liste, spalte, satz)

                    ElseIf spalte = "NEU" Or spalte = "BISHER" Then
                        ' The fixed format is followed by a dot for comma swap, because the
                        ' current culture may use a comma as decimal separator. Then the leading
                        ' zeros are cut. Example: 1234.5 becomes "0000001234.500" and then
                        ' "1234.500". Zero becomes ".000". A negative value such as -12.5 keeps
                        ' its zeros, "-0000000012.500", because TrimStart stops at the minus sign.
                        betrag = iBSDec(dtKABKTM.Rows(s).Item(spalte_)).ToString("0000000000.000").Replace(",", ".").TrimStart("0")
                        PutItemID(liste, spalte, betrag)

                    Else
                        ' Each CR LF pair becomes "|" so a multi-line text cannot split the record
                        ' over several archive lines. A lone CR or LF is left unchanged.
                        satz = iBSStr(dtKABKTM.Rows(s).Item(spalte_)).Trim.Replace(Chr(13) & Chr(10), Chr(124))
                        PutItemID(liste, spalte, satz)

                    End If

                Catch ex As System.Exception

                End Try

            Next

            ' Writes one archive line per selected row.
            sw.WriteLine(liste)

        Next

    End Sub

    Private Sub L_ARCHIV_KABAUS()

        If kabaus_fehlt Then Exit Sub

        iBS_SetStatusText("Archivierung Ausschreibungen aktiv...")

        Me.Refresh()

        '*** Sätze:
        Dim Cmd As OdbcCommand
        Dim sCommandText As String


        Cmd = New OdbcCommand()
        Cmd.Connection = cnnPGMKAIBS

        ' No ORDER BY here, so the AUS lines follow the database's row order.
        sCommandText = "SELECT * FROM KABAUS WHERE FIRMA = ? AND PROJEKT = ?"

        Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
        Cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR

        Cmd.CommandText = sCommandText
        Cmd.CommandType = CommandType.Text

        daKABAUS.SelectCommand = Cmd

        Try

            daKABAUS.Fill(dtKABAUS)
            If dtKABAUS.Rows.Count = 0 Then Exit Sub

        Catch ex As System.Exception
            Dim xx As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        For s = 0 To dtKABAUS.Rows.Count - 1

            liste = ""

            For Each spalte_ As DataColumn In dtKABAUS.Columns
                Try
                    spalte = spalte_.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_AUS:FIRMA", iBSStr(dtKABAUS.Rows(s).Item(spalte_)).Trim)

                    ElseIf spalte = "DAT_AB" Then


                        ' Dates are expected as DD.MM.YYYY and are rewritten as YYYYMMDD:
                        ' characters 6–9 give the year, 3–4 the month and 0–1 the day. A value of
                        ' 8 characters or fewer is written as an empty item. A 9-character value
                        ' passes the check but makes Substring(6, 4) throw, so the empty Catch
                        ' leaves that column out completely.
                        datum_ = iBSStr(dtKABAUS.Rows(s).Item(spalte_)).Trim
                        l = datum_.Length
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If

                    Else
                        satz = iBSStr(dtKABAUS.Rows(s).Item(spalte_)).Trim.Replace(Chr(13) & Chr(10), Chr(124))
                        PutItemID(liste, spalte, satz)

                    End If

                Catch ex As System.Exception

                End Try

            Next

            sw.WriteLine(liste)

        Next

    End Sub

    Private Sub L_ARCHIV_KABGOZ()

        If kabgoz_fehlt Then Exit Sub

        iBS_SetStatusText("Archivierung Gewerkepositionen aktiv...")

        Me.Refresh()

        '*** Sätze:
        Dim Cmd As OdbcCommand
        Dim sCommandText As String


        Cmd = New OdbcCommand()
        Cmd.Connection = cnnPGMKAIBS

        sCommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ?"

        Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
        Cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR

        Cmd.CommandText = sCommandText
        Cmd.CommandType = CommandType.Text

        daKABGOZ.SelectCommand = Cmd

        Try

            daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count = 0 Then Exit Sub

        Catch ex As System.Exception
            Dim xx As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        For s = 0 To dtKABGOZ.Rows.Count - 1

            liste = ""

            For Each spalte_ As DataColumn In dtKABGOZ.Columns
                Try
                    spalte = spalte_.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        ' FIRMA gets the GOZ-specific key, IBS_GOZ:FIRMA.
                        PutItemID(liste, "IBS_GOZ:FIRMA", iBSStr(dtKABGOZ.Rows(s).Item(spalte_)).Trim)

                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtKABGOZ.Rows(s).Item(spalte_))
                        PutItemID(liste, spalte, satz)

                    ElseIf spalte = "EP" Or spalte = "SUMME" Or spalte = "NL_P" Or spalte = "NL_B" Then
                        ' These four amount columns keep two decimal places. MENGE below keeps
                        ' three. Example: EP 7.5 gives "0000000007.50" and then "7.50".
                        betrag = iBSDec(dtKABGOZ.Rows(s).Item(spalte_)).ToString("0000000000.00").Replace(",", ".").TrimStart("0")
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "MENGE" Then
                        betrag = iBSDec(dtKABGOZ.Rows(s).Item(spalte_)).ToString("0000000000.000").Replace(",", ".").TrimStart("0")
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "DAT_AUS" Or spalte = "DAT_EIN" Then

                        ' DAT_AUS and DAT_EIN use the same DD.MM.YYYY to YYYYMMDD reordering as
                        ' the other sections.
                        datum_ = iBSStr(dtKABGOZ.Rows(s).Item(spalte_)).Trim
                        l = datum_.Length
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If

                    Else
                        satz = iBSStr(dtKABGOZ.Rows(s).Item(spalte_)).Trim.Replace(Chr(13) & Chr(10), Chr(124))
                        PutItemID(liste, spalte, satz)

                    End If

                Catch ex As System.Exception

                End Try

            Next

            sw.WriteLine(liste)


        Next


    End Sub

    Private Sub L_ARCHIV_KABBIE()

        If kabbie_fehlt Then Exit Sub


        iBS_SetStatusText("Archivierung Bieterangaben aktiv...")

        Me.Refresh()

        '*** Sätze:
        Dim Cmd As OdbcCommand
        Dim sCommandText As String


        Cmd = New OdbcCommand()
        Cmd.Connection = cnnPGMKAIBS

        sCommandText = "SELECT * FROM KABBIE WHERE FIRMA = ? AND PROJEKT = ?"

        Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
        Cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR

        Cmd.CommandText = sCommandText
        Cmd.CommandType = CommandType.Text

        daKABBIE.SelectCommand = Cmd

        ' Unlike the AUS and GOZ sections, a failed query here ends the method through the Exit
        ' Sub below.
        Try
            daKABBIE.Fill(dtKABBIE)
            If dtKABBIE.Rows.Count = 0 Then Exit Sub
        Catch ex As System.Exception
            ' A failed query is reported and skips the bidder lines.
            Dim xx As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        For s = 0 To dtKABBIE.Rows.Count - 1

            liste = ""

            For Each spalte_ As DataColumn In dtKABBIE.Columns
                Try
                    spalte = spalte_.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_BIE:FIRMA", iBSStr(dtKABBIE.Rows(s).Item(spalte_)).Trim)

                    ElseIf spalte = "B1" Or spalte = "B2" Or spalte = "P1" Or spalte = "P2" Then
                        ' B1, B2, P1 and P2 are written with two decimal places. Example: 0.25
                        ' gives "0000000000.25" and then ".25", because every leading zero is cut,
                        ' including the one before the dot.
                        betrag = iBSDec(dtKABBIE.Rows(s).Item(spalte_)).ToString("0000000000.00").Replace(",", ".").TrimStart("0")
                        PutItemID(liste, spalte, betrag)

                    ElseIf spalte = "AUSGANG" Or spalte = "EINGANG" Then
                        ' AUSGANG and EINGANG go through the same date reordering. A value of 8
                        ' characters or fewer is written empty.
                        datum_ = iBSStr(dtKABBIE.Rows(s).Item(spalte_)).Trim
                        l = datum_.Length
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If


                    Else
                        satz = iBSStr(dtKABBIE.Rows(s).Item(spalte_)).Trim.Replace(Chr(13) & Chr(10), Chr(124))
                        PutItemID(liste, spalte, satz)

                    End If

                Catch ex As System.Exception

                End Try

            Next

            sw.WriteLine(liste)


        Next


    End Sub

    ''' <summary>
    ''' Returns NAME1 and PLZ_STR of one GLADRES address through the ByRef arguments. Nothing is
    ''' written to the archive.
    ''' </summary>
    Private Sub xxxxxxxL_ARCHIV_ADRL(ByRef _ident As Integer, ByRef _name As String, ByRef _plz_ As String)

        '*** Sätze:
        Dim Cmd As OdbcCommand

        ' Both outputs start empty, so the caller gets empty strings when no row matches or the
        ' query fails.
        _name = ""
        _plz_ = ""

        Cmd = New OdbcCommand()

        Try
            Cmd.Parameters.Clear()
            Cmd.Connection = cnnPGMDBIBS

            Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            Cmd.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            Cmd.CommandType = CommandType.Text

            ' Clearing first ensures that row 0 belongs to this IDENT and not to an earlier lookup
            ' that used the same shared table.
            dtGLADRES.Clear()
            daGLADRES.SelectCommand = Cmd
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then Exit Sub

            _name = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            _plz_ = iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim

        Catch ex As System.Exception
            ' Errors are not reported here. The caller only sees the empty strings set above.
            Exit Sub

        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Writes the full GLADRES row for one IDENT as a single line keyed IBS_ADR1. ADR2 and ADR3
    ''' follow the same steps and differ only in the key prefix.
    ''' </summary>
    Private Sub L_ARCHIV_ADR1(ByRef _ident As Integer)

        '*** Sätze:
        Dim Cmd As OdbcCommand

        Cmd = New OdbcCommand()

        Try
            Cmd.Parameters.Clear()
            Cmd.Connection = cnnPGMDBIBS

            Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            Cmd.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            Cmd.CommandType = CommandType.Text

            ' Clearing first ensures that row 0 belongs to this IDENT and not to an earlier
            ' lookup.
            dtGLADRES.Clear()
            daGLADRES.SelectCommand = Cmd
            daGLADRES.Fill(dtGLADRES)
            ' When no address matches, or the query fails, nothing is written for this IDENT, not
            ' even an empty line.
            If dtGLADRES.Rows.Count = 0 Then Exit Sub

        Catch ex As System.Exception
            Exit Sub
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        liste = ""

        For Each spalte_ As DataColumn In dtGLADRES.Columns
            Try
                spalte = spalte_.ToString.ToUpper


                If spalte = "IDENT" Then
                    ' IDENT carries the record-type prefix, so this line is keyed as the first
                    ' address.
                    PutItemID(liste, "IBS_ADR1:IDENT", iBSInt(dtGLADRES.Rows(0).Item(spalte_)))

                ElseIf spalte = "DAT_ANL" Or
                        spalte = "DAT_AEN" Or
                        spalte = "GEB_DAT" Or
                      spalte = "LOCK_STAMP_DATUM" Or
                         spalte = "LOCK_STAMP_ZEIT" Then
                    ' All five columns, including LOCK_STAMP_ZEIT, go through the DD.MM.YYYY to
                    ' YYYYMMDD reordering. A value of 8 characters or fewer is written as an empty
                    ' item.
                    datum_ = iBSStr(dtGLADRES.Rows(0).Item(spalte_)).Trim
                    l = datum_.Length
                    If l > 8 Then
                        PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                    Else
                        PutItemID(liste, spalte, "")
                    End If

                Else
                    ' Address columns are only trimmed. Unlike the KAB sections, CR LF pairs are
                    ' not replaced here.
                    satz = iBSStr(dtGLADRES.Rows(0).Item(spalte_)).Trim
                    PutItemID(liste, spalte, satz)

                End If

            Catch ex As System.Exception

            End Try

        Next

        ' Writes exactly one line for the found address, since only row 0 is read.
        sw.WriteLine(liste)

    End Sub

    Private Sub L_ARCHIV_ADR2(ByRef _ident As Integer)

        '*** Sätze:
        Dim Cmd As OdbcCommand

        Cmd = New OdbcCommand()

        Try
            Cmd.Parameters.Clear()
            Cmd.Connection = cnnPGMDBIBS

            Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            Cmd.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            Cmd.CommandType = CommandType.Text

            dtGLADRES.Clear()
            daGLADRES.SelectCommand = Cmd
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then Exit Sub

        Catch ex As System.Exception
            Exit Sub
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        liste = ""

        For Each spalte_ As DataColumn In dtGLADRES.Columns
            Try
                spalte = spalte_.ToString.ToUpper


                If spalte = "IDENT" Then
                    ' The IBS_ADR2 prefix is the only difference from ADR1 and ADR3.
                    PutItemID(liste, "IBS_ADR2:IDENT", iBSInt(dtGLADRES.Rows(0).Item(spalte_)))

                ElseIf spalte = "DAT_ANL" Or
                        spalte = "DAT_AEN" Or
                        spalte = "GEB_DAT" Or
                      spalte = "LOCK_STAMP_DATUM" Or
                         spalte = "LOCK_STAMP_ZEIT" Then
                    datum_ = iBSStr(dtGLADRES.Rows(0).Item(spalte_)).Trim
                    l = datum_.Length
                    If l > 8 Then
                        ' Same DD.MM.YYYY to YYYYMMDD reordering as in ADR1. A 9-character value
                        ' throws in Substring and that column is left out.
                        PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                    Else
                        PutItemID(liste, spalte, "")
                    End If

                Else
                    satz = iBSStr(dtGLADRES.Rows(0).Item(spalte_)).Trim
                    PutItemID(liste, spalte, satz)

                End If

            Catch ex As System.Exception

            End Try

        Next

        ' One line for the second address.
        sw.WriteLine(liste)

    End Sub

    Private Sub L_ARCHIV_ADR3(ByRef _ident As Integer)

        '*** Sätze:
        Dim Cmd As OdbcCommand

        Cmd = New OdbcCommand()

        Try
            Cmd.Parameters.Clear()
            Cmd.Connection = cnnPGMDBIBS

            Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            Cmd.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            Cmd.CommandType = CommandType.Text

            dtGLADRES.Clear()
            daGLADRES.SelectCommand = Cmd
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then Exit Sub

        Catch ex As System.Exception
            Exit Sub
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()

        End Try

        liste = ""

        For Each spalte_ As DataColumn In dtGLADRES.Columns
            Try
                spalte = spalte_.ToString.ToUpper

                If spalte = "IDENT" Then
                    ' The IBS_ADR3 prefix marks this line as the third address.
                    PutItemID(liste, "IBS_ADR3:IDENT", iBSInt(dtGLADRES.Rows(0).Item(spalte_)))

                ElseIf spalte = "DAT_ANL" Or
                        spalte = "DAT_AEN" Or
                        spalte = "GEB_DAT" Or
                      spalte = "LOCK_STAMP_DATUM" Or
                         spalte = "LOCK_STAMP_ZEIT" Then
                    datum_ = iBSStr(dtGLADRES.Rows(0).Item(spalte_)).Trim
                    l = datum_.Length
                    If l > 8 Then
                        PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                    Else
                        PutItemID(liste, spalte, "")
                    End If

                Else
                    ' Other columns are only trimmed before they are added to liste.
                    satz = iBSStr(dtGLADRES.Rows(0).Item(spalte_)).Trim
                    PutItemID(liste, spalte, satz)

                End If

            Catch ex As System.Exception

            End Try

        Next

        ' One line for the third address. Nothing is written if the lookup above exited early.
        sw.WriteLine(liste)

    End Sub


End Class
