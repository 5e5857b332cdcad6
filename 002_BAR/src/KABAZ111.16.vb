' Runs when the tsm_OP menu item is clicked: it shows the ASKDAT dialog, then loads the company's
' projects with their invoice and payment sums over ODBC and keeps only the rows that are still
' open. A negative DollarStatus after the dialog stops everything before any query runs. The kept
' rows are copied as preformatted text into dtOPA, a total row is appended, and the table is bound
' to the OPANZ grid. When nothing is found, the user gets a message, OPANZ is hidden and
' DollarStatus ends at -1.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl

Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL
Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_OP_Click(sender As Object, e As EventArgs) Handles tsm_OP.Click
        Dim ASKD_DIAG As New ASKDAT
        ASKD_DIAG.ShowInTaskbar = False

        Try
            ' The form stays disabled while the modal dialog is open, and the Finally block
            ' re-enables it even if showing the dialog throws.
            Me.Enabled = False
            ASKD_DIAG.AutoScroll = True
            ASKD_DIAG.ShowInTaskbar = False
            ASKD_DIAG.ShowDialog()
            ASKD_DIAG.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        If DollarStatus < 0 Then Exit Sub
        ' The old binding is dropped first, so stale results never stay visible if the query fails
        ' or finds no rows.
        OPANZ.DataSource = Nothing
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            If tsm_SORT_DATUM.Checked = True Then
                ' Both statements join KABPRO to KABPRA on NUMMER = PROJEKT and differ only in
                ' ORDER BY: RVOM, the invoice date, here and BNR in the other branch.
                cmd.CommandText = "SELECT DISTINCT NUMMER, KTR, KUBEZ1, BAUHERR, AZNR, BNR, RSUM_E, ZSUM_E, RVOM, " &
                            "KZ_STORNO FROM KABPRO, KABPRA " &
                            "WHERE KABPRO.FIRMA = ? " &
                            "AND NUMMER = PROJEKT " &
                            "ORDER BY RVOM ASC"


            ElseIf tsm_SORT_NUMMER.Checked = True Then
                cmd.CommandText = "SELECT DISTINCT NUMMER, KTR, KUBEZ1, BAUHERR, AZNR, BNR, RSUM_E, ZSUM_E, RVOM, " &
                            "KZ_STORNO FROM KABPRO, KABPRA " &
                            "WHERE KABPRO.FIRMA = ? " &
                            "AND NUMMER = PROJEKT " &
                            " ORDER BY BNR ASC"


            End If


            ' ODBC binds positional ? markers by order, so this single parameter fills the
            ' KABPRO.FIRMA condition and its name does not matter.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.CommandType = CommandType.Text
            daOP.SelectCommand = cmd
            dtOP = New System.Data.DataTable
            daOP.Fill(dtOP)
            ' anz_az counts the raw joined rows before the open-item filter below.
            anz_az = dtOP.Rows.Count

            ' No rows at all: an info box with only an OK button is shown through ASK, OPANZ is
            ' hidden, and DollarStatus is left at -1 to signal no result.
            If dtOP.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine OP's vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                OPANZ.Hide()

                DollarStatus = -1
                Exit Sub

            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' The progress bar is sized to the raw row count because the loop calls UPB.PerformStep
        ' once per row, including rows that are filtered out.
        L_PB_ANZ("EIN", dtOP.Rows.Count)


        ' Every column is a string, so amounts and dates arrive in the grid already formatted as
        ' text.
        dtOPA = New System.Data.DataTable
        dtOPA.Columns.Add("ABEZ", GetType(String))
        dtOPA.Columns.Add("PRNR", GetType(String))
        dtOPA.Columns.Add("PRBE", GetType(String))
        dtOPA.Columns.Add("BENR", GetType(String))
        dtOPA.Columns.Add("RVOM", GetType(String))
        dtOPA.Columns.Add("RSUM", GetType(String))
        dtOPA.Columns.Add("ZSUM", GetType(String))
        dtOPA.Columns.Add("DSUM", GetType(String))



        Dim xAZ, xPRNR, xPRBE, xBENR, xRVOM,
            xRSUM, xZSUM, xDSUM As String
        xAZ = ""
        xPRNR = ""
        xPRBE = ""
        xBENR = ""
        xRVOM = ""
        xRSUM = ""
        xZSUM = ""
        xDSUM = ""
        Dim ksumme, gksumme, gzsumme, gssumme As Decimal
        ksumme = 0.0
        gksumme = 0.0
        gzsumme = 0.0
        gssumme = 0.0
        Dim CUMSI As Boolean = True

        Try
            For I = 0 To dtOP.Rows.Count - 1

                UPB.PerformStep()
                ' CUMSI is reset for each row, and any failed check clears it. For example, RSUM_E
                ' 1000 with ZSUM_E 1000 is fully paid and skipped, while RSUM_E 1000 with ZSUM_E
                ' 400 is kept with a difference of 600.00.
                CUMSI = True
                If iBSStr((dtOP.Rows(I)("KZ_STORNO"))).Trim = "A" Or iBSStr((dtOP.Rows(I)("KZ_STORNO"))).Trim = "S" Then CUMSI = False
                If iBSDec((dtOP.Rows(I)("RSUM_E"))) = iBSDec((dtOP.Rows(I)("ZSUM_E"))) Then CUMSI = False
                If iBSDec((dtOP.Rows(I)("RSUM_E"))) = 0D Then CUMSI = False
                ' Both range bounds are inclusive, so an invoice dated exactly DatumVon or
                ' DatumBis is kept.
                If iBSDate((dtOP.Rows(I)("RVOM"))) < DatumVon Or iBSDate((dtOP.Rows(I)("RVOM"))) > DatumBis Then CUMSI = False
                If CUMSI Then
                    gksumme = gksumme + iBSDec((dtOP.Rows(I)("RSUM_E")))
                    gzsumme = gzsumme + iBSDec((dtOP.Rows(I)("ZSUM_E")))
                    gssumme = gssumme + iBSDec((dtOP.Rows(I)("RSUM_E"))) - iBSDec((dtOP.Rows(I)("ZSUM_E")))
                    xAZ = iBSStr((dtOP.Rows(I)("BAUHERR"))).Trim
                    xPRNR = iBSStr((dtOP.Rows(I)("NUMMER"))).Trim
                    xPRBE = iBSStr((dtOP.Rows(I)("KUBEZ1"))).Trim
                    xBENR = iBSStr((dtOP.Rows(I)("BNR"))).Trim
                    ' With the current culture's separators, this format turns 1234.5 into
                    ' 1,234.50 and 0 into 0.00.
                    xRSUM = iBSDec((dtOP.Rows(I)("RSUM_E"))).ToString("###,###,##0.00")
                    xZSUM = iBSDec((dtOP.Rows(I)("ZSUM_E"))).ToString("###,###,##0.00")
                    xDSUM = (iBSDec((dtOP.Rows(I)("RSUM_E"))) - iBSDec((dtOP.Rows(I)("ZSUM_E")))).ToString("###,###,##0.00")
                    xRVOM = iBSDate((dtOP.Rows(I)("RVOM")))
                    dtOPA.Rows.Add(xAZ, xPRNR, xPRBE, xBENR, xRVOM, xRSUM, xZSUM, xDSUM)
                End If

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try
        ' Rows existed but none passed the filter, so unlike the earlier empty case, the progress
        ' bar also has to be switched off here.
        If dtOPA.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine OP's in dem angegebenen Zeitraum vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            OPANZ.Hide()

            DollarStatus = -1
            L_PB_ANZ("AUS")
            Exit Sub
        End If

        ' The total row puts its label in the BENR column, and gssumme always equals gksumme minus
        ' gzsumme because each kept row added the same two values.
        dtOPA.Rows.Add("", "", "", "***Gesamt", "", gksumme.ToString("###,###,##0.00"), gzsumme.ToString("###,###,##0.00"), gssumme.ToString("###,###,##0.00"))

        OPANZ.DataSource = dtOPA


        L_PB_ANZ("AUS")

    End Sub

End Class
