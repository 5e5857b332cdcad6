' Two KAL350 form routines fill shared form state used for printing and e-invoice data. The first
' routine lists earlier partial invoices from KABPRA that have not been cancelled and turns each
' gross amount into a net deduction. Each deduction lowers the running net total gpn and the field
' BD_BSU and becomes a "521" row in LLDRUCK's POSITION table. A closing "521S" row and a gross
' difference in the KOPF row follow. The menu handler opens the KABXR111 dialog modally, then
' reloads the project's KABPRZ record and copies its DATEN entries into the XR_ fields, or creates
' the record if it is missing.
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Zugferd-Variablen


    Private Sub L_LUXEMBURG_Calvavel()
        Dim nettorechnungslimune As Decimal = 0
        Dim nettonl_0_sub As Decimal

        'FIBUCHMerker gesetzt und noch nicht kaufmännsche abrechnung --> weggehen
        If FIBUCHMerker = True Then Exit Sub
        ' Each guard ends the routine silently, before any query runs or any LLDRUCK row is
        ' written: a set FIBUCHMerker, an unchecked CB_AEZ, a type other than A, T, S or N, a
        ' first A invoice, or an N invoice with no BABZUG deduction.
        If CB_AEZ.Checked = False Then Exit Sub

        If DD_ART.Value <> "A" Then
            If DD_ART.Value <> "T" Then
                If DD_ART.Value <> "S" Then
                    If DD_ART.Value <> "N" Then Exit Sub
                End If
            End If
        End If

        If SB_ARNR.Value = 1 And DD_ART.Value = "A" Then
            Exit Sub
        End If

        If DD_ART.Value = "N" Then
            If iBSDec(BABZUG.Value) = 0 Then
                Exit Sub
            End If
        End If

        Dim ktr As String
        ktr = DD_KTR.Value
        ' An empty cost-unit value is queried as "0".
        If ktr = "" Then ktr = "0"

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = Me.cnnPGMKAIBS
            ' ODBC binds the ? markers by position, not by name. The two parameters both called
            ' "ABNR" therefore work only in this order: the current number SB_ARNR is the
            ' exclusive upper bound and 0 is the exclusive lower bound. With SB_ARNR = 4, partial
            ' invoices 1 to 3 are read, ordered by AZNR.
            cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? AND ABNR > ? ORDER BY AZNR ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("KTR", OdbcType.Char).Value = ktr
            cmd.Parameters.Add("ABNR", OdbcType.Int).Value = SB_ARNR.Value
            cmd.Parameters.Add("ABNR", OdbcType.Int).Value = 0
            cmd.CommandType = CommandType.Text
            daKABPRA.SelectCommand = cmd
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
            ' With no earlier rows but a non-empty BABZUG, the routine goes on and still writes
            ' the "521S" row with gpn unchanged.
            If dtKABPRA.Rows.Count = 0 And BABZUG.Value = "" Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        Dim netto15 As Decimal = 0
        Dim netton As Decimal = 0
        Dim nettoGes As Decimal
        Dim MwSt15 As Decimal = 0
        Dim MwSt17 As Decimal = 0
        Dim netto17 As Decimal = 0
        Dim netto_0 As Decimal = 0
        Dim SummeBrutto As Decimal = 0
        Dim nettoOhneProjekt As Decimal = 0
        Dim nettoRundungssumme As Decimal = 0
        Dim nettolkwplus As Decimal = 0
        nettoGes = gpn

        Dim NL_PRO01 As Decimal 'nettolkwplus
        Dim NL_PRO02 As Decimal 'nettolkwminus
        Dim NL_PRO09 As Decimal 'nettonlkwplus
        Dim NL_PRO10 As Decimal 'nettonlkwminus

        ' dtKABPRO must already hold at least one row when this runs. Zero values leave the locals
        ' at their default of 0.
        If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01")) <> 0 Then
            NL_PRO01 = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01"))
        End If
        If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02")) <> 0 Then
            NL_PRO02 = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02"))
        End If
        If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09")) <> 0 Then
            NL_PRO09 = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09"))
        End If
        If iBSDec(dtKABPRO.Rows(0).Item("NL_PRO10")) <> 0 Then
            NL_PRO10 = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO10"))
        End If

        Try
            For i = 0 To dtKABPRA.Rows.Count - 1
                ' Rows marked S or D in KZ_STORNO are skipped, so they reduce neither BD_BSU nor
                ' gpn.
                If iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "D" Then
                    Continue For
                End If
                nettonl_0_sub = iBSDec(dtKABPRA.Rows(i).Item("RSUM_E"))
                ' BD_BSU is lowered by the gross total of all six amount columns, ZSUM_E and
                ' ZSUM_1 to ZSUM_5, without removing VAT.
                BD_BSU -= iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E")) + iBSDec(dtKABPRA.Rows(i).Item("ZSUM_1")) + iBSDec(dtKABPRA.Rows(i).Item("ZSUM_2")) + iBSDec(dtKABPRA.Rows(i).Item("ZSUM_3")) + iBSDec(dtKABPRA.Rows(i).Item("ZSUM_4")) + iBSDec(dtKABPRA.Rows(i).Item("ZSUM_5"))
                Dim nl_0 As Decimal = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E"))
                Dim nl_1 As Decimal = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_1"))
                Dim nl_2 As Decimal = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_2"))
                Dim nl_3 As Decimal = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_3"))
                Dim nl_4 As Decimal = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_4"))
                Dim nl_5 As Decimal = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_5"))
                Dim _Mwst As Decimal = iBSDec(dtKABPRA.Rows(i).Item("MWST"))

                ' Each column is converted to net at the row's own MWST rate and rounded to two
                ' decimals before summing. For example, 117.00 at 17 gives 100.00, and 50.00 at 17
                ' gives 42.7350… and so 42.74. A row with 0 rate is taken unchanged.
                Dim NL_0n As Decimal = Math.Round(nl_0 / (1 + (_Mwst / 100)), 2, MidpointRounding.AwayFromZero)
                Dim NL_1n As Decimal = Math.Round(nl_1 / (1 + (_Mwst / 100)), 2, MidpointRounding.AwayFromZero)
                Dim NL_2n As Decimal = Math.Round(nl_2 / (1 + (_Mwst / 100)), 2, MidpointRounding.AwayFromZero)
                Dim NL_3n As Decimal = Math.Round(nl_3 / (1 + (_Mwst / 100)), 2, MidpointRounding.AwayFromZero)
                Dim NL_4n As Decimal = Math.Round(nl_4 / (1 + (_Mwst / 100)), 2, MidpointRounding.AwayFromZero)
                Dim NL_5n As Decimal = Math.Round(nl_5 / (1 + (_Mwst / 100)), 2, MidpointRounding.AwayFromZero)

                ' The sum is negated so that the printed position and gpn both show a deduction.
                ' The two example values above give -142.74.
                nettoRundungssumme = -1 * (NL_0n + NL_1n + NL_2n + NL_3n + NL_4n + NL_5n)

                gpn = gpn + nettoRundungssumme

                Dim zeile As DataRow = LLDRUCK.Tables("POSITION").NewRow
                zeile = LLDRUCK.Tables("POSITION").NewRow
                zeile.Item("Verbindung") = Verbindung
                zeile.Item("Verteiler") = verteiler_nr
                zeile.Item("GRUPPE") = "521"
                zeile.Item("XGruppe622_Belegnummer") = iBSStr(dtKABPRA.Rows(i).Item("BNR")).Trim
                zeile.Item("XGruppe622_Abschlagnummer") = iBSStr(dtKABPRA.Rows(i).Item("ABNR")).Trim
                'Zugferd-Abschläge 22.03.2022
                Try
                    Dim A As String = iBSDate(dtKABPRA.Rows(i).Item("ZVOM"))
                    ' Only the first ten characters of the date text are kept. If ZVOM cannot be
                    ' read or formatted, the date column is simply left unset and the row is still
                    ' added.
                    zeile.Item("XGruppe622_AZ_Datum") = A.ToString.Substring(0, 10)
                Catch ex As Exception

                End Try

                zeile.Item("KURZTEXT") = ""
                ' One POSITION row per partial invoice, group "521", carries its document and
                ' partial-invoice numbers and the negative net amount.
                zeile.Item("XAnlage_Netto") = nettoRundungssumme.ToString("###,###,##0.00")

                LLDRUCK.Tables("POSITION").Rows.Add(zeile)

                'Zugferd-Variablen---------------------
                Dim zug As Decimal

                zug = Math.Round(iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E")) + iBSDec(dtKABPRA.Rows(i).Item("SSUM_E")), 2, MidpointRounding.AwayFromZero)


                'Netto
                If _Mwst = 3 Then
                    nettolkwplus += nettoRundungssumme
                ElseIf _Mwst = 16 Then
                    netto17 += nettoRundungssumme
                ElseIf _Mwst = 17 Then
                    netton += nettoRundungssumme
                End If
                '----------------------------------------
                If iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")) <> iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E")) Then
                    nettoOhneProjekt += iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")) - iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E"))
                End If

            Next i
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
            ' If any row fails, the routine ends here. Earlier rows have then already changed
            ' BD_BSU and gpn and added their POSITION rows, and no "521S" row is written.
            Exit Sub
        Finally

        End Try

        ' The summary row "521S" shows gpn after all deductions, i.e. the remaining net amount of
        ' this invoice.
        Dim zeile15 As DataRow = LLDRUCK.Tables("POSITION").NewRow
        zeile15 = LLDRUCK.Tables("POSITION").NewRow
        zeile15.Item("Verbindung") = Verbindung
        zeile15.Item("Verteiler") = verteiler_nr
        zeile15.Item("GRUPPE") = "521S"
        zeile15.Item("XAnlage_Netto") = gpn.ToString("###,###,##0.00")
        LLDRUCK.Tables("POSITION").Rows.Add(zeile15)


        Try

            ' Zugferd 22.03.2022
            Dim nettosumme1 As Decimal = 0
            Dim nettosumme2 As Decimal = 0
            Dim lkwplus As Decimal = 0
            Dim nettosumme3 As Decimal = 0

            ' The buckets were built from negative deductions, so they are turned into positive
            ' amounts here.
            If nettolkwplus < 0 Then
                nettolkwplus = nettolkwplus * (-1)
            End If
            If netto17 < 0 Then
                netto17 = netto17 * (-1)
            End If
            If netton < 0 Then
                netton = netton * (-1)
            End If

            ' The gross difference uses the single form-wide rate mwst_satz, not the per-row
            ' rates. For example, gpn 1000.00 at 17 gives 1,170.00.
            LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF") = Math.Round(gpn * (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Private Sub tsm_KABXR111_Click(sender As Object, e As EventArgs) Handles tsm_KABXR111.Click
        ' The wait cursor stays until Windows resets it, for example once the modal dialog takes
        ' input.
        Cursor.Current = Cursors.WaitCursor

        Dim frm = New KABXR111
        frm.ShowInTaskbar = False

        Try
            ' The calling form is disabled while the dialog is open. The Finally block turns it
            ' back on even if ShowDialog throws.
            Me.Enabled = False
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        ' The KABPRZ record is read after the dialog has closed, so any changes saved in KABXR111
        ' are picked up. It is keyed by PROJEKT_AKT, whereas the deduction query above uses
        ' PROJEKT_NR.
        Dim cmdProz As New OdbcCommand
        cmdProz.Parameters.Clear()

        Try
            ' KABPRZ
            cmdProz.Connection = Me.cnnPGMKAIBS
            cmdProz.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdProz.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdProz.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
            cmdProz.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdProz
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            ' If the project has no record, one is created whose DATEN holds only the entry KAT=F,
            ' and it is written back through daKABPRZ. In that case the XR_ fields keep whatever
            ' values they held before.
            If dtKABPRZ.Rows.Count = 0 Then
                Dim newrw As DataRow = dtKABPRZ.NewRow
                Dim itmstLiefer As String = ""
                PutItemID(itmstLiefer, "KAT", "F")  'KABXR111
                newrw.Item("DATEN") = itmstLiefer
                newrw.Item("FIRMA") = BAR_Global.PR_FIRMA
                newrw.Item("PROJEKT") = BAR_Global.PROJEKT_AKT
                dtKABPRZ.Rows.Add(newrw)
                daKABPRZ.Update(dtKABPRZ)
            Else
                ' Each XR_ field is read from the packed DATEN text by key. The Leitweg field is
                ' read from the key "Leitlinien_ID".
                XR_Leitweg_ID = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Leitlinien_ID")).Trim
                XR_Bestellnummer = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Bestellnummer")).Trim
                XR_Vertragsnummer = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Vertragsnummer")).Trim
                XR_Ansprechpartner = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Ansprechpartner")).Trim
                XR_Telefon = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Telefon")).Trim
                XR_eMail = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "eMail")).Trim
                XR_Ansprechpartner_AG = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Ansprechpartner_AG")).Trim
                XR_Telefon_AG = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Telefon_AG")).Trim
                XR_eMail_AG = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "eMail_AG")).Trim
                XR_PDF_Datei = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "PDF_Datei")).Trim
                Dim Vertragvom As String = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Vertragvom")).Trim
                Try
                    ' The contract date is reordered from the DD.MM.YYYY text layout into YYYYMMDD
                    ' by character positions 6–9, 3–4 and 0–1. Text shorter than ten characters
                    ' makes Substring throw, and XR_Vertragvom is then set to empty.
                    XR_Vertragvom = Vertragvom.Substring(6, 4) & Vertragvom.Substring(3, 2) & Vertragvom.Substring(0, 2)
                Catch ex As Exception
                    XR_Vertragvom = ""
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            ' Errors are passed to Fehlermeldung without being rethrown, so the handler always
            ' returns normally.
            Dim MyFehler = New Fehlermeldung(st, ex, False, "")
        Finally
            If cmdProz IsNot Nothing Then cmdProz.Dispose()
        End Try

    End Sub

End Class
