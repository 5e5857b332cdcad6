' Archives one project's rows from KABPOV, KABTL, KABEKT, KABMEK, KABMET, KABMED and KABME4 as
' text lines written to sw, with one method per table. Each method selects the rows of company
' PR_FIRMA and project PRO_NR over cnnPGMKAIBS into its own adapter and DataTable. It then turns
' every row into one line: liste is reset, each column is handed to PutItemID under its
' upper-cased name, and the finished liste is written. The FIRMA column is keyed with a tag naming
' the source table, so lines from different tables can be told apart in one output. The methods
' share the working fields liste, spalte, satz, betrag, datum_ and l, so calls must not overlap,
' and sw must be open before any of them runs.
Imports System.IO
Imports System.Data.Odbc
Imports GL

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Global-Deklarationen "

    ' Datenquelle

    ' Tabelle KABPOV

    ' Tabelle KABTL
    ' Tabelle KABEKT

    ' Tabelle KABMEK

    ' Tabelle KABMET

    ' Tabelle KABMED

    ' Tabelle KABME4

    ' Temporäre Dateneinspeisung

#End Region

#Region " local "

    ''' <summary>
    ''' Writes one line per KABPOV row of company PR_FIRMA and project PRO_NR to sw, in OZ order.
    ''' When kabpov_fehlt is set or no rows match, nothing is written and nothing is reported. A
    ''' failed query is reported through Fehlermeldung and nothing is written.
    ''' </summary>
    Private Sub L_ARCHIV_KABPOV()
        If kabpov_fehlt Then Exit Sub

        ' Me.Refresh repaints the form at once, so the status text is visible before the query
        ' starts.
        iBS_SetStatusText("Archivierung Variablen aktiv...") : Me.Refresh()
        Dim cmdKABPOV As New OdbcCommand
        Try
            With cmdKABPOV
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, not by parameter name, so the two
                ' Parameters.Add calls must stay in the order FIRMA, then PROJEKT.
                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABPOV.SelectCommand = cmdKABPOV
            ' Fill adds the fetched rows to whatever dtKABPOV already holds and does not clear it
            ' first, so each row is written once only if the table is empty when this runs.
            daKABPOV.Fill(dtKABPOV)
            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed on
            ' this path as well.
            If dtKABPOV.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABPOV Is Nothing Then cmdKABPOV.Dispose()
        End Try

        For r As Integer = 0 To dtKABPOV.Rows.Count - 1
            ' liste is a shared field and is emptied for each row, so every written line holds
            ' only that row's columns.
            liste = ""
            For Each spte As DataColumn In dtKABPOV.Columns
                ' A failure on any single column is swallowed by the empty Catch, so that column
                ' is left out of liste and the row is still written with its other columns.
                Try
                    ' DataColumn.ToString yields the column name here; upper-casing it makes the
                    ' comparisons below independent of how the driver cases the names.
                    spalte = spte.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        ' FIRMA goes under the key "IBS_POV:FIRMA" instead of plain FIRMA, which
                        ' marks the line as coming from KABPOV.
                        PutItemID(liste, "IBS_POV:FIRMA", iBSStr(dtKABPOV.Rows(r).Item(spte)).Trim)
                    ElseIf spalte = "OZ" Then
                        ' OZ skips Trim and the CR LF replacement, so any padding stored in the
                        ' value is kept as it is.
                        satz = iBSStr(dtKABPOV.Rows(r).Item(spte))
                        PutItemID(liste, spalte, satz)
                    Else
                        ' Other columns are trimmed and each CR LF pair becomes "|", so a
                        ' multi-line value cannot split the row over several output lines; a lone
                        ' CR or LF is not replaced.
                        satz = iBSStr(dtKABPOV.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            ' Lines come out in the ORDER BY OZ order of the query.
            sw.WriteLine(liste)
        Next
    End Sub

    ''' <summary>
    ''' Archives KABTL like L_ARCHIV_KABPOV, but it has no *_fehlt guard, so the query always runs.
    ''' It also writes KOS with two decimals and LEI, FAK and STD with four.
    ''' </summary>
    Private Sub L_ARCHIV_KABTL()
        iBS_SetStatusText("Archivierung Teilleistungen aktiv...") : Me.Refresh()
        Dim cmdKABTL As New OdbcCommand
        Try
            With cmdKABTL
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABTL.SelectCommand = cmdKABTL
            daKABTL.Fill(dtKABTL)
            If dtKABTL.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' Without an Exit Sub here, a failed query is reported and the loop below still runs
            ' over whatever rows dtKABTL already holds.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKABTL Is Nothing Then cmdKABTL.Dispose()
        End Try

        For r As Integer = 0 To dtKABTL.Rows.Count - 1
            liste = ""
            For Each spte As DataColumn In dtKABTL.Columns
                Try
                    spalte = spte.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        ' The space in "IBS_TL :FIRMA" makes the tag part as long as the
                        ' seven-character tags with three letters, such as "IBS_POV".
                        PutItemID(liste, "IBS_TL :FIRMA", iBSStr(dtKABTL.Rows(r).Item(spte)).Trim)
                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtKABTL.Rows(r).Item(spte))
                        PutItemID(liste, spalte, satz)
                    ElseIf spalte = "KOS" Then
                        ' The custom format pads to ten integer digits and two decimals. A decimal
                        ' comma from the culture is turned into a dot, and then leading zeros are
                        ' dropped. So 12.5 gives "0000000012,50", then "12.50", and 0 gives ".00".
                        ' A value of -3.2 keeps its zeros as "-0000000003.20", because the string
                        ' starts with the minus sign. More than ten integer digits are not cut
                        ' off.
                        betrag = iBSDec(dtKABTL.Rows(r).Item(spte)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "LEI" Then
                        ' This uses the same scheme with four decimals, so 1.5 becomes "1.5000".
                        betrag = iBSDec(dtKABTL.Rows(r).Item(spte)).ToString("0000000000.0000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "FAK" Or spalte = "STD" Then
                        ' FAK and STD get the same four-decimal format as LEI, in a branch of
                        ' their own.
                        betrag = iBSDec(dtKABTL.Rows(r).Item(spte)).ToString("0000000000.0000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)

                    Else
                        satz = iBSStr(dtKABTL.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            sw.WriteLine(liste)
        Next
    End Sub

    ''' <summary>
    ''' Archives KABEKT under the tag "IBS_EKT" with the KABTL scheme: there is no *_fehlt guard,
    ''' KOS gets two decimals, and STD, FAK, KOF and LEI get four.
    ''' </summary>
    Private Sub L_ARCHIV_KABEKT()
        iBS_SetStatusText("Archivierung EKT's aktiv...") : Me.Refresh()
        Dim cmdKABEKT As New OdbcCommand
        Try
            With cmdKABEKT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABEKT.SelectCommand = cmdKABEKT
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' As in KABTL, the loop still runs after a reported failure, over the rows dtKABEKT
            ' holds at that point.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()
        End Try

        For r As Integer = 0 To dtKABEKT.Rows.Count - 1
            liste = ""
            For Each spte As DataColumn In dtKABEKT.Columns
                Try
                    spalte = spte.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_EKT:FIRMA", iBSStr(dtKABEKT.Rows(r).Item(spte)).Trim)
                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtKABEKT.Rows(r).Item(spte))
                        PutItemID(liste, spalte, satz)
                    ElseIf spalte = "KOS" Then
                        betrag = iBSDec(dtKABEKT.Rows(r).Item(spte)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "STD" Or spalte = "FAK" Or _
                    spalte = "KOF" Or spalte = "LEI" Then
                        ' With four decimals, 0.0625 becomes "0000000000.0625" and, after the
                        ' leading zeros are trimmed, ".0625".
                        betrag = iBSDec(dtKABEKT.Rows(r).Item(spte)).ToString("0000000000.0000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)

                    Else
                        satz = iBSStr(dtKABEKT.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            sw.WriteLine(liste)
        Next
    End Sub

    ''' <summary>
    ''' Archives KABMEK in BLATT order under the tag "IBS_MEK". No number gets a fixed format here,
    ''' but the date columns DATUM_ERF and DATUM_AEN are rewritten.
    ''' </summary>
    Private Sub L_ARCHIV_KABMEK()
        ' When kabmek_fehlt is set, the table is skipped entirely, before any status text or
        ' query.
        If kabmek_fehlt Then Exit Sub
        iBS_SetStatusText("Archivierung Aufmasskopfsätze aktiv...") : Me.Refresh()
        Dim cmdKABMEK As New OdbcCommand
        Try
            With cmdKABMEK
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABMEK.SelectCommand = cmdKABMEK
            daKABMEK.Fill(dtKABMEK)
            If dtKABMEK.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' As in KABTL, the loop still runs after a reported failure.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKABMEK Is Nothing Then cmdKABMEK.Dispose()
        End Try

        For r As Integer = 0 To dtKABMEK.Rows.Count - 1
            liste = ""
            For Each spte As DataColumn In dtKABMEK.Columns
                Try
                    spalte = spte.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_MEK:FIRMA", iBSStr(dtKABMEK.Rows(r).Item(spte)).Trim)
                    ElseIf spalte = "DATUM_ERF" Or spalte = "DATUM_AEN" Then
                        ' A value of the form DD.MM.YYYY, with or without text after it, is
                        ' rearranged to YYYYMMDD from the characters at positions 6 to 9, 3 to 4
                        ' and 0 to 1. The characters at positions 2 and 5 are never checked.
                        datum_ = iBSStr(dtKABMEK.Rows(r).Item(spte)).Trim
                        l = datum_.Length
                        ' Values of at most eight characters, including empty ones, are written as
                        ' an empty entry. A nine-character value makes Substring(6, 4) throw, so
                        ' the empty Catch drops that column instead.
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))

                        Else
                            PutItemID(liste, spalte, "")
                        End If
                    Else
                        satz = iBSStr(dtKABMEK.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            sw.WriteLine(liste)
        Next
    End Sub

    ''' <summary>
    ''' Archives KABMET in BLATT order under the tag "IBS_MET". Apart from FIRMA, every column,
    ''' numeric or not, takes the plain trimmed text path.
    ''' </summary>
    Private Sub L_ARCHIV_KABMET()
        If kabmet_fehlt Then Exit Sub

        iBS_SetStatusText("Archivierung Aufmasskopfsätze [Telekom] aktiv...") : Me.Refresh()
        Dim cmdKABMET As New OdbcCommand
        Try
            With cmdKABMET
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMET WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABMET.SelectCommand = cmdKABMET
            daKABMET.Fill(dtKABMET)
            ' Returning here on zero rows skips the loop, so nothing is written for this table.
            If dtKABMET.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' Unlike KABMEK, a failed KABMET query is reported and then ends here.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABMET Is Nothing Then cmdKABMET.Dispose()
        End Try

        For r As Integer = 0 To dtKABMET.Rows.Count - 1
            liste = ""
            For Each spte As DataColumn In dtKABMET.Columns
                Try
                    spalte = spte.ToString.ToUpper

                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_MET:FIRMA", iBSStr(dtKABMET.Rows(r).Item(spte)).Trim)
                    Else
                        satz = iBSStr(dtKABMET.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            sw.WriteLine(liste)
        Next
    End Sub

    ''' <summary>
    ''' Archives KABMED in ADRESSE order under the tag "IBS_MED". OZ is passed unchanged, and
    ''' FAKTOR, WERT1 to WERT5, ERG, ERG1, ERG2 and ZSU get three decimals. LIDAT and DATUM are
    ''' converted like the KABMEK dates.
    ''' </summary>
    Private Sub L_ARCHIV_KABMED()
        If kabmed_fehlt Then Exit Sub

        iBS_SetStatusText("Archivierung Mengenermittlung aktiv...") : Me.Refresh()
        Dim cmdKABMED As New OdbcCommand
        Try
            With cmdKABMED
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABMED.SelectCommand = cmdKABMED
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' Here too the loop still runs after a reported failure, over the rows dtKABMED
            ' already holds.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKABMED Is Nothing Then cmdKABMED.Dispose()
        End Try

        For r As Integer = 0 To dtKABMED.Rows.Count - 1
            liste = ""
            For Each spte As DataColumn In dtKABMED.Columns
                Try
                    spalte = spte.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_MED:FIRMA", iBSStr(dtKABMED.Rows(r).Item(spte)).Trim)
                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtKABMED.Rows(r).Item(spte))
                        PutItemID(liste, spalte, satz)
                    ElseIf spalte = "FAKTOR" Or
                    spalte = "WERT1" Or spalte = "WERT2" Or
                    spalte = "WERT3" Or spalte = "WERT4" Or
                    spalte = "WERT5" Or
                    spalte = "ERG" Or spalte = "ERG1" Or
                    spalte = "ERG2" Or spalte = "ZSU" Then
                        ' With three decimals and a comma culture, 2.125 gives "0000000002,125"
                        ' and then "2.125". A whole 7 becomes "7.000", and 0 becomes ".000".
                        betrag = iBSDec(dtKABMED.Rows(r).Item(spte)).ToString("0000000000.000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "LIDAT" Or spalte = "DATUM" Then
                        datum_ = iBSStr(dtKABMED.Rows(r).Item(spte)).Trim
                        l = datum_.Length
                        ' The same eight-character limit as in KABMEK applies: short or empty
                        ' dates become an empty entry, and a nine-character value is dropped by
                        ' the Catch.
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If
                    Else
                        satz = iBSStr(dtKABMED.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            sw.WriteLine(liste)
        Next
    End Sub

    ''' <summary>
    ''' This handles KABME4 like KABMED, with the same column lists and the tag "IBS_ME4". A failed
    ''' query is reported through Fehlermeldung and the method then exits.
    ''' </summary>
    Private Sub L_ARCHIV_KABME4()
        ' When kabme4_fehlt is set, the table is skipped before any status text or query. The
        ' status text below is the same one that KABMED shows.
        If kabme4_fehlt Then Exit Sub
        iBS_SetStatusText("Archivierung Mengenermittlung aktiv...") : Me.Refresh()
        Dim cmdKABME4 As New OdbcCommand
        Try
            With cmdKABME4
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABME4 WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PRO_NR
                .CommandType = CommandType.Text
            End With
            daKABME4.SelectCommand = cmdKABME4
            daKABME4.Fill(dtKABME4)
            ' On zero rows, the Finally block still disposes the command before the method
            ' returns.
            If dtKABME4.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABME4 Is Nothing Then cmdKABME4.Dispose()
        End Try

        For r As Integer = 0 To dtKABME4.Rows.Count - 1
            liste = ""
            For Each spte As DataColumn In dtKABME4.Columns
                Try
                    spalte = spte.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        PutItemID(liste, "IBS_ME4:FIRMA", iBSStr(dtKABME4.Rows(r).Item(spte)).Trim)
                    ElseIf spalte = "OZ" Then
                        satz = iBSStr(dtKABME4.Rows(r).Item(spte))
                        PutItemID(liste, spalte, satz)
                    ElseIf spalte = "FAKTOR" Or
                    spalte = "WERT1" Or spalte = "WERT2" Or
                    spalte = "WERT3" Or spalte = "WERT4" Or
                    spalte = "WERT5" Or
                    spalte = "ERG" Or spalte = "ERG1" Or
                    spalte = "ERG2" Or spalte = "ZSU" Then
                        ' These are the same three-decimal rules as in KABMED, so both tables
                        ' produce numbers in the same form.
                        betrag = iBSDec(dtKABME4.Rows(r).Item(spte)).ToString("0000000000.000").Replace(",", ".").TrimStart("0"c)
                        PutItemID(liste, spalte, betrag)
                    ElseIf spalte = "LIDAT" Or spalte = "DATUM" Then
                        datum_ = iBSStr(dtKABME4.Rows(r).Item(spte)).Trim
                        l = datum_.Length
                        If l > 8 Then
                            PutItemID(liste, spalte, datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                        Else
                            PutItemID(liste, spalte, "")
                        End If
                    Else
                        satz = iBSStr(dtKABME4.Rows(r).Item(spte)).Trim.Replace(vbCrLf, "|")
                        PutItemID(liste, spalte, satz)
                    End If
                Catch ex As Exception

                End Try
            Next
            ' No method in this file flushes or closes sw, so that stays with the caller once all
            ' tables are written.
            sw.WriteLine(liste)
        Next

    End Sub

#End Region

End Class
