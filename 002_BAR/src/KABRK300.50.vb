' Drives a payment-entry grid (ZEANZ) on this form. L_ZEIN swaps the RDANZ view for ZEANZ and
' starts editing the RNR cell of the first row. When an invoice number is entered, it is looked up
' in KABRKO and the row is filled with its name, amounts and VAT. The payment date is kept in
' zdatum and carried over to the next empty row. StartMerker suppresses the event handlers, and
' Letzte_RNR lets "+" and "-" step relative to the last invoice that was found.
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports vb = Microsoft.VisualBasic
Imports GL_EXT001
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' For type "R", DD_BKR must hold "number.subnumber", for example "12.3", which gives 12 and 3.
    ''' A value without a dot leaves TEILT with one element, and indexing TEILT(1) throws.
    ''' </summary>
    Private Sub L_ZEIN(ByVal _zw As String)
        Dim BKR_NR As Integer = 0
        Dim BKR_SNR As Integer = 0
        Dim TEILT() As String
        If DD_TYP.Value = "R" Then
            TEILT = DD_BKR.Value.split(Char.Parse("."))
            BKR_NR = iBSInt(TEILT(0))
            BKR_SNR = iBSInt(TEILT(1))
        End If
        ' The level is set before L_SCHALTEN runs, so that call sees level 4.
        ebene = 4
        L_SCHALTEN()
        RDANZ.Hide()
        ZEANZ.Show()
        ' ZEANZ takes over RDANZ's size so it occupies the same area of the form.
        ZEANZ.Width = RDANZ.Width
        ZEANZ.Height = RDANZ.Height
        L_INI_ZE()
        ZEANZ.Focus()
        Dim XX As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' The loop activates the first row that is not already active. Row 0's RNR cell is then
        ' activated in any case, so editing always starts at the top. An empty grid makes Rows(0)
        ' throw.
        For Each XX In ZEANZ.Rows
            If XX.Activated = False Then
                XX.Activated = True
                Exit For
            End If
        Next
        ZEANZ.Rows(0).Cells("RNR").Activated = True
        ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
    End Sub

    Private Sub ZEANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZEANZ.AfterCellActivate
        ' While StartMerker is set, cell activation has no side effects.
        If StartMerker Then Exit Sub

        Try
            ' If no cell is active, ActiveCell is Nothing and the access throws. The catch then
            ' leaves the handler silently.
            If ZEANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case ZEANZ.ActiveCell.Column.Key
            Case "RNR"
                ' The "+" and "-" shortcuts shown here are resolved in ZEANZ_AfterExitEditMode.
                MyBase.iBS_SetStatusText("Berichtsnummer [+:vorige Rechnungsnummer + 1 ▪ -:vorige Rechnungsnummer - 1]")
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
            Case "ZDA"
                ' An empty ZDA is prefilled with the last payment date; ZDA is edited with the date editor.
                If iBSStr(ZEANZ.ActiveRow.Cells("ZDA").Value).Trim = "" Then
                    ZEANZ.ActiveRow.Cells("ZDA").Value = zdatum
                End If
                ZEANZ.DisplayLayout.ActiveRow.Cells("ZDA").EditorComponent = UDT_BDA
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
        End Select
    End Sub

    ''' <summary>
    ''' Runs when a cell's edit ends. An RNR entry triggers the invoice lookup, ZSU is reformatted,
    ''' and ZDA is stored before moving on to the next row.
    ''' </summary>
    Private Sub ZEANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZEANZ.AfterExitEditMode
        If StartMerker Then Exit Sub

        Dim ASK_BETRAG As Decimal = 0
        Dim BKR_NR As Integer = 0
        Dim BKR_SNR As Integer = 0
        Dim TEILT() As String
        If DD_TYP.Value = "R" Then
            TEILT = DD_BKR.Value.split(Char.Parse("."))
            BKR_NR = iBSInt(TEILT(0))
            BKR_SNR = iBSInt(TEILT(1))
        End If
        Try
            If ZEANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Select Case ZEANZ.ActiveCell.Column.Key
            Case "RNR"
                Try
                    Dim AKT_NR As String
                    AKT_NR = iBSStr(ZEANZ.ActiveRow.Cells("RNR").Value).Trim
                    ' A blank RNR leaves the row untouched.
                    If AKT_NR = "" Then Exit Sub
                    ' Only the first character is checked. With Letzte_RNR "1045", both "+" and
                    ' "+7" become "1046", and "-" becomes "1044".
                    If AKT_NR.Substring(0, 1) = "+" Then
                        AKT_NR = (iBSInt(Letzte_RNR) + 1).ToString
                    End If
                    If AKT_NR.Substring(0, 1) = "-" Then
                        AKT_NR = (iBSInt(Letzte_RNR) - 1).ToString
                    End If


                    ' The "?" placeholders are positional, so parameters must be added in the
                    ' order FIRMA, TYP, NUMMER.
                    Dim cmd As New OdbcCommand
                    cmd.Parameters.Clear()
                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KABRKO " & _
                        "WHERE FIRMA = ? AND " & _
                        "TYP = ? AND " & _
                        "NUMMER = ?"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                    cmd.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = AKT_NR
                    cmd.CommandType = CommandType.Text

                    daKABRKO.SelectCommand = cmd
                    ' A fresh table per lookup ensures Rows(0) below refers to the invoice just
                    ' searched.
                    dtKABRKO = New DataTable
                    daKABRKO.Fill(dtKABRKO)
                    ' If the invoice is unknown, an OK-only message is shown and RNR is
                    ' reactivated for correction. The row is not filled.
                    If dtKABRKO.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Rechnung mit der Nummer '" & AKT_NR & "' existiert nicht!")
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
                        PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0 : ASK()
                        ZEANZ.ActiveRow.Cells("RNR").Activate()
                        Exit Sub
                    Else
                        ' Letzte_RNR only advances on a found invoice, so the next "+" or "-"
                        ' builds on a valid number.
                        Letzte_RNR = AKT_NR
                        ' An already recorded payment only warns; the row is still filled.
                        If Not iBSDec(dtKABRKO.Rows(0)("ZSUMME")) = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Für diese Rechnung wurde schon eine Zahlung von '" & iBSDec(dtKABRKO.Rows(0)("ZSUMME")).ToString("###,###,##0.00") & "' erfaßt!")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0 : ASK()
                        End If
                    End If

                Catch ex As Exception
                    ' If the lookup fails, the row is not filled and the error is handed to
                    ' Fehlermeldung.
                    Dim FEHLER As New Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try

                ' ust_fak, used below, is a gross factor: the UST cell shows (ust_fak - 1) * 100
                ' as a percentage.
                L_HOLE_UFAK(iBSInt(dtKABRKO.Rows(0)("USTNR")))

                ' With RSUMME 100.00 and ust_fak 1.19, this gives 119.00. UST then shows 19.00 and
                ' NET shows 119.00 / 1.19 = 100.00.
                ASK_BETRAG = Math.Round(iBSDec(dtKABRKO.Rows(0)("RSUMME")) * ust_fak, 2, MidpointRounding.AwayFromZero)

                ' Invoices of type "G" are forced negative, so 119.00 becomes -119.00. A value
                ' that is already negative stays as it is.
                If iBSStr(dtKABRKO.Rows(0)("ART")) = "G" And ASK_BETRAG > 0 Then
                    ASK_BETRAG = ASK_BETRAG * -1
                End If

                ZEANZ.ActiveRow.Cells("RNR").Value = iBSStr(dtKABRKO.Rows(0)("NUMMER")).Trim
                ZEANZ.ActiveRow.Cells("AG1").Value = iBSStr(dtKABRKO.Rows(0)("AG_NAME1")).Trim
                ZEANZ.ActiveRow.Cells("TE1").Value = iBSStr(dtKABRKO.Rows(0)("TEXT_01")).Trim
                ZEANZ.ActiveRow.Cells("RSU").Value = ASK_BETRAG.ToString("###,###,##0.00")
                ' The payment amount defaults to the full gross amount.
                ZEANZ.ActiveRow.Cells("ZSU").Value = ASK_BETRAG.ToString("###,###,##0.00")
                ZEANZ.ActiveRow.Cells("KNR").Value = iBSInt(dtKABRKO.Rows(0)("KD"))
                ZEANZ.ActiveRow.Cells("INT").Value = iBSStr(dtKABRKO.Rows(0)("TEXT_07")).Trim
                ' If the invoice date cannot be converted, RDA keeps its previous value.
                Try
                    ZEANZ.ActiveRow.Cells("RDA").Value = iBSDate(dtKABRKO.Rows(0)("RDATUM"))
                Catch ex As Exception
                End Try
                ZEANZ.ActiveRow.Cells("RSU").Value = ASK_BETRAG.ToString("###,###,##0.00")
                ZEANZ.ActiveRow.Cells("UST").Value = Math.Round((ust_fak - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                ZEANZ.ActiveRow.Cells("NET").Value = Math.Round(ASK_BETRAG / ust_fak, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            Case "ZSU"
                ' A typed amount is normalised to two decimals with group separators, so 1234.5
                ' shows as 1,234.50. The separator characters follow the current culture.
                ZEANZ.ActiveRow.Cells("ZSU").Value = iBSDec(ZEANZ.ActiveRow.Cells("ZSU").Value).ToString("###,###,##0.00")
            Case "ZDA"
                Try
                    ' An unparsable date leaves zdatum unchanged. zdatum prefills the empty ZDA of
                    ' the next row when that cell is activated.
                    zdatum = CDate(ZEANZ.ActiveRow.Cells("ZDA").Value)
                Catch ex As Exception
                End Try
                ' ZDA acts as the last field of a row, so editing continues at the next row's RNR
                ' cell.
                ZEANZ.PerformAction(UltraGridAction.NextRow)
                ZEANZ.ActiveRow.Cells("RNR").Activated = True
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
        End Select
    End Sub

    ''' <summary>
    ''' Maps navigation keys to grid actions. Keys that are not marked Handled keep the grid's
    ''' default behaviour.
    ''' </summary>
    Private Sub ZEANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZEANZ.KeyDown
        Try
            If ZEANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case e.KeyValue
            Case 46 'Entf


                ' Delete is left to the grid's own handling.
                e.Handled = False

            Case 38 'Cursor-Hoch
                ' In the BEZ column, up and down keep their default behaviour.
                If ZEANZ.ActiveCell.Column.Key = "BEZ" Then Exit Sub
                ZEANZ.PerformAction(UltraGridAction.AboveCell, True, True)
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case 40 ' Cursor-Runter
                If ZEANZ.ActiveCell.Column.Key = "BEZ" Then Exit Sub
                ZEANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            ' Left and right get no special handling.
            Case 39 ' Cursor-Rechts

            Case 37 ' Cursor-Links

            Case 34 'Bild-Runter
                ' Page Down and Page Up jump to the RNR cell of the adjacent row instead of paging
                ' the grid.
                ZEANZ.PerformAction(UltraGridAction.NextRow, False, False)
                ZEANZ.ActiveRow.Cells("RNR").Activated = True
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case 33 ' Bild-Hoch
                ZEANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                ZEANZ.ActiveRow.Cells("RNR").Activated = True
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case 13 'Enter 

                ' Enter moves straight down to the same column in the next row.
                ZEANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                ZEANZ.PerformAction(UltraGridAction.EnterEditMode)

                e.Handled = True

            Case 27 'ESC
                ' Esc has the same effect as clicking F7.
                F7.PerformClick()

                e.Handled = True

            ' These keys are listed without any action and are not marked Handled.
            Case 35 'Ende
            Case 28
            Case 29
            Case 30
            Case 31
            Case 32 'Leer
            Case 36 'Pos1

        End Select


    End Sub

End Class
