' Reads earlier partial invoices of the current project from KABPRA and uses them to fill the
' print dataset LLDRUCK with deductions for earlier payments. L_LUXEMBURG takes the last
' non-cancelled earlier row as the old performance level in the KOPF row, then derives the net
' level and gpn from it. L_LUX_EZB lists each non-cancelled earlier invoice as a POSITION line
' under a group-520 header. Both run the same guarded query through daKABPRA into the shared
' dtKABPRA field, so each call replaces the table left by the other.
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_LUXEMBURG()
        Dim Abzug As Decimal = 0.0

        If FIBUCHMerker = True Then Exit Sub
        'Einbeziehung Abzüge frühere Zahlungen
        If CB_AEZ.Checked = False Then Exit Sub
        ' Only types A, T, S and N take deductions, and invoice 1 of type A has no earlier
        ' invoices to deduct.
        If DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" And DD_ART.Value <> "N" Then Exit Sub
        If SB_ARNR.Value = 1 And DD_ART.Value = "A" Then Exit Sub
        ' For type N the method goes on only when a nonzero BABZUG value is entered.
        If DD_ART.Value = "N" And iBSDec(BABZUG.Value) = 0 Then Exit Sub

        Dim KTR As String = DD_KTR.Value
        ' An empty cost-unit selection is queried as "0".
        If KTR = "" Then KTR = "0"

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? AND ABNR > ? ORDER BY AZNR ASC"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("KTR", OdbcType.Char).Value = KTR
            ' ODBC binds "?" by position, so these Add calls must stay in the order of the
            ' placeholders. The first ABNR is the upper bound and the second the lower bound, so
            ' SB_ARNR 4 selects invoices 1, 2 and 3.
            cmd.Parameters.Add("ABNR", OdbcType.Int).Value = SB_ARNR.Value
            cmd.Parameters.Add("ABNR", OdbcType.Int).Value = 0
            cmd.CommandType = CommandType.Text
            daKABPRA.SelectCommand = cmd
            dtKABPRA = New DataTable

            daKABPRA.Fill(dtKABPRA)
            ' With no rows but a BABZUG value the method goes on and writes a deduction of 0.
            If dtKABPRA.Rows.Count = 0 And BABZUG.Value = "" Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace
            ' On a query failure the method exits before any field of LLDRUCK is changed.
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try


        Try

            ' Abzug is overwritten rather than summed, so it ends with the LSTAND of the last row
            ' in AZNR order not marked S or D. If every row is skipped it stays 0.
            For i As Integer = 0 To dtKABPRA.Rows.Count - 1
                If iBSStr(dtKABPRA.Rows.Item(i)("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows.Item(i)("KZ_STORNO")).Trim = "D" Then Continue For
                Abzug = iBSDec(dtKABPRA.Rows.Item(i)("LSTAND"))
            Next

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        LLDRUCK.Tables.Item("KOPF").Rows(0).Item("Leistungsstand_Alt") = Abzug.ToString("###,###,##0.00")
        ' The new level minus the old one gives the net level. For example, Leistungsstand_Neu
        ' 10000 and Abzug 6000 give 4,000.00 in an English culture. This assumes KOPF row 0
        ' already holds Leistungsstand_Neu.
        LLDRUCK.Tables.Item("KOPF").Rows(0).Item("Leistungsstand") = (iBSDec(LLDRUCK.Tables.Item("KOPF").Rows(0).Item("Leistungsstand_Neu")) - iBSDec(LLDRUCK.Tables.Item("KOPF").Rows(0).Item("Leistungsstand_Alt"))).ToString("###,###,##0.00")
        gpn = iBSDec(LLDRUCK.Tables.Item("KOPF").Rows(0).Item("Leistungsstand"))
    End Sub

    Private Sub L_LUX_EZB()

        Dim Abzug As Decimal = 0.0

        If FIBUCHMerker = True Then Exit Sub
        'Einbeziehung Abzüge frühere Zahlungen
        If CB_AEZ.Checked = False Then Exit Sub
        ' These are the same guards as in L_LUXEMBURG, except that a type-N invoice is not checked
        ' for a BABZUG value.
        If DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" And DD_ART.Value <> "N" Then Exit Sub
        If SB_ARNR.Value = 1 And DD_ART.Value = "A" Then Exit Sub

        Dim KTR As String = DD_KTR.Value
        If KTR = "" Then KTR = "0"

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? AND ABNR > ? ORDER BY AZNR ASC"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("KTR", OdbcType.Char).Value = KTR
            cmd.Parameters.Add("ABNR", OdbcType.Int).Value = SB_ARNR.Value
            cmd.Parameters.Add("ABNR", OdbcType.Int).Value = 0
            cmd.CommandType = CommandType.Text
            daKABPRA.SelectCommand = cmd
            dtKABPRA = New DataTable

            daKABPRA.Fill(dtKABPRA)
            If dtKABPRA.Rows.Count = 0 And BABZUG.Value = "" Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        Dim neueZeile As DataRow

        'Kopfzeile Abzüge einfügen
        neueZeile = LLDRUCK.Tables.Item("POSITION").NewRow
        ' The group-520 header is added before the loop, so it appears even when every earlier row
        ' is cancelled.
        neueZeile.Item("Verbindung") = Verbindung
        neueZeile.Item("Verteiler") = verteiler_nr
        neueZeile.Item("GRUPPE") = "520"
        neueZeile.Item("OZ") = ""
        neueZeile.Item("KURZTEXT") = "Abzüge aus Erhaltenen Zahlungen [BAR]"
        LLDRUCK.Tables.Item("POSITION").Rows.Add(neueZeile)

        Try

            For i As Integer = 0 To dtKABPRA.Rows.Count - 1
                If iBSStr(dtKABPRA.Rows.Item(i)("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows.Item(i)("KZ_STORNO")).Trim = "D" Then Continue For

                neueZeile = LLDRUCK.Tables.Item("POSITION").NewRow
                neueZeile.Item("Verbindung") = Verbindung
                neueZeile.Item("Verteiler") = verteiler_nr
                neueZeile.Item("GRUPPE") = "522"
                ' The line reads, for example, "2. AR [4711] vom <date> [Rechnungssumme: 1,234.50
                ' €]", built from ABNR, BNR, RVOM and RSUM_E.
                neueZeile.Item("KURZTEXT") = (iBSStr(dtKABPRA.Rows.Item(i)("ABNR"))).Trim & ". AR [" & (iBSStr(dtKABPRA.Rows.Item(i)("BNR"))).Trim & _
                            "] vom " & iBSDate(dtKABPRA.Rows.Item(i)("RVOM")) & " [Rechnungssumme: " & _
                            iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E")).ToString("###,###,##0.00") & " €]"
                LLDRUCK.Tables.Item("POSITION").Rows.Add(neueZeile)
            Next

        Catch ex As Exception
            Dim st As New StackTrace
            ' Rows added before the exception stay in POSITION.
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

    End Sub

End Class
