' Part of the KABEN220 form that turns a chosen search hit into grid content and drives the
' progress bar and the search box. L_HOLE_PV does one of two things. For a number without a
' leading "#", it reads type and number from the active SUANZ row and hands them to the matching
' loader. For a number starting with "#", it reads the KABEKT master record for the current
' company and project and fills EKEIN with description, unit, cost type and a derived unit price,
' then calls L_RECHNEN. L_PB_ANZ sizes UPB and scales its maximum down in bands. The SUEIN
' handlers open via L_F10_CLICK while TLEIN's first row has NR_ = 0, and start B_SUCH on Enter.
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Routes a selected entry either to a detail loader or to a KABEKT lookup that writes one
    ''' EKEIN row. SNR must hold at least one character because its first character picks the
    ''' branch, and only numbers starting with "#" reach the database query below.
    ''' </summary>
    Private Sub L_HOLE_PV(ByRef SNR As String)
        Dim ART As String
        Dim PV As String
        If SNR.Substring(0, 1).ToString = "#" Then
            '--> Wird über Form LEISTUNG0541 gesucht
        Else

            Try
                ' Type and number come from the active SUANZ row; if either read throws, for
                ' example with no active row, the method leaves before anything on the form is
                ' changed.
                ART = iBSStr(SUANZ.ActiveRow.Cells("ART").Value).Trim
            Catch ex As Exception
                Exit Sub
            Finally
            End Try
            Try
                PV = iBSStr(SUANZ.ActiveRow.Cells("POV").Value).Trim
            Catch ex As Exception
                Exit Sub
            Finally
            End Try
            ' The search text is cleared and the hit list hidden before the list for the chosen
            ' type is shown, so only one list is visible afterwards.
            SUEIN.Text = ""
            SUANZ.Hide()
            ' Each type code ticks its own checkbox and shows its own grid; codes other than these
            ' four leave the checkboxes and grids as they are.
            If ART = "ST" Then
                CB_TL.Checked = True
                TLANZ.Show()
            ElseIf ART = "GE" Then
                CB_GE.Checked = True
                GEANZ.Show()
            ElseIf ART = "MA" Then
                CB_MA.Checked = True
                MAANZ.Show()
            ElseIf ART = "LO" Then
                CB_LO.Checked = True
                LOANZ.Show()
            End If

            ' A second dispatch loads the data. "ST" loads through L_HOLE_TL, and "TL" takes no
            ' grid switch above but writes the POV number into TLEIN's first row and calls
            ' L_AEN_TL only when that number is above zero.
            If ART = "MA" Then
                L_HOLE_MA(PV, "", "", "", "")
            ElseIf ART = "ST" Then
                L_HOLE_TL(PV)
            ElseIf ART = "GE" Then
                L_HOLE_GE(PV, "", "", "", "")
            ElseIf ART = "LO" Then
                L_HOLE_LO(PV, "", "", "", "")
            ElseIf ART = "TL" Then
                Dim NR_ As Integer = iBSInt(SUANZ.ActiveRow.Cells("POV").Value)
                If NR_ > 0 Then
                    TLEIN.Rows(0).Cells("NR_").Value = NR_
                    L_AEN_TL()
                End If
            End If
            ' The non-"#" path ends here and never runs the KABEKT query.
            Exit Sub
        End If

        Dim cmdKABEKT As New System.Data.Odbc.OdbcCommand
        Try

            cmdKABEKT.Connection = cnnPGMKAIBS
            ' The record is matched on company, project and SNR; only the first returned row is
            ' used below.
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND STAMM = ? ORDER BY STAMM ASC"
            cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABEKT.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = SNR
            cmdKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdKABEKT
            ' A fresh table is created on every call so rows from an earlier lookup cannot be
            ' read; with no matching row the method returns without touching EKEIN.
            dtKABEKT = New DataTable()
            dtKABEKT.Clear()
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch myException As Exception
            ' Any query error is passed with the current stack trace to GL.Fehlermeldung and the
            ' method returns.
            Dim st As New StackTrace()
            Dim Meldung As New GL.Fehlermeldung(st, myException)
            Exit Sub
        Finally
            ' Runs on every exit from the Try, including the early return on zero rows, so the
            ' command is always disposed.
            If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()
        End Try
        ' With tsm_MALO checked the data goes into EKEIN's active row; otherwise it goes into the
        ' first row whose EP_ is still empty.
        If tsm_MALO.Checked = True Then
            'wird immer gespeichert.
            EKEIN.ActiveRow.Cells("ART").Value = ""
            EKEIN.ActiveRow.Cells("SNR").Value = SNR
            EKEIN.ActiveRow.Cells("BEZ").Value = iBSStr(dtKABEKT.Rows(0).Item("BEZ")).Trim
            EKEIN.ActiveRow.Cells("ME_").Value = iBSStr(dtKABEKT.Rows(0).Item("ME")).Trim
            EKEIN.ActiveRow.Cells("KA_").Value = iBSStr(dtKABEKT.Rows(0).Item("KA")).Trim
            Dim KA_ As String = iBSStr(dtKABEKT.Rows(0).Item("KA")).Trim
            Dim POSI As Integer = 0
            ' KAS210_LEKA looks up the cost type in ka_gruppe, sets POSI to its row in
            ' dtKABKOA_ALLE and reports failure through a negative DollarStatus.
            KAS210_LEKA(ka_gruppe, KA_, POSI)
            If DollarStatus < 0 Then
                ASKText = ""
                ' The dialog is built from text items T0 to T5 and button items B0 to B5; only the
                ' message line and an OK button are filled, and the method stops after ASK with
                ' the row only partly filled.
                PutItemID(ASKText, "T0", "Die Kostenart '" & KA_ & "' ist nicht vorhanden!")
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

                DollarStatus = 0
                ASK()
                Exit Sub
            Else
            End If
            ' POSI selects the cost-type row. Its ART decides the pricing: "S" prices by hours
            ' times a rounded rate, anything else prices by cost times a factor.
            Dim ART_9 As String = iBSStr(dtKABKOA_ALLE.Rows(POSI).Item("ART")).Trim
            Dim ML As Decimal = iBSDec(dtKABKOA_ALLE.Rows(POSI).Item("ML"))
            Dim ZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(POSI).Item("ZFAK"))
            Dim BFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(POSI).Item("BFAK"))
            ' Example: ML 45.50 and BFAK 1.25 give 56.875, rounded away from zero to BFA 56.88.
            Dim BFA As Decimal = Math.Round(ML * BFAK, 2, MidpointRounding.AwayFromZero)

            Dim EP_EURO As Decimal = 0
            Dim STD As Decimal = 0
            Dim KOS As Decimal = 0
            Dim KOF As Decimal = 0
            Dim FAK As Decimal = 0
            Dim LEI As Decimal = 0

            If ART_9 = "S" Then
                ' GRENZE 9 = S  KAS
                STD = iBSDec(dtKABEKT.Rows(0).Item("STD"))
                ' Example: STD 2.5 with BFA 56.88 gives EP 142.20; ZFA then shows the rate with a
                ' euro sign and KOS is blanked.
                EP_EURO = Math.Round(STD * BFA, 2, MidpointRounding.AwayFromZero)
                EKEIN.ActiveRow.Cells("ZFA").Value = BFA.ToString("##0.00") + " €"                                 ' ZFA = BFA
                EKEIN.ActiveRow.Cells("STD").Value = STD.ToString("###,###,##0.0000")
                EKEIN.ActiveRow.Cells("KOS").Value = ""
                EKEIN.ActiveRow.Cells("EP_").Value = EP_EURO.ToString("###,###,##0.00")
            Else
                ' GRENZE 9 = G  KOS
                KOS = iBSDec(dtKABEKT.Rows(0).Item("KOS"))
                ' Example: KOS 100 and BFAK 1.125 give EP 112.50; here ZFA shows the raw factor
                ' with six decimals and STD is blanked.
                EP_EURO = Math.Round(KOS * BFAK, 2, MidpointRounding.AwayFromZero)
                EKEIN.ActiveRow.Cells("ZFA").Value = BFAK.ToString("##0.000000")
                EKEIN.ActiveRow.Cells("STD").Value = ""
                EKEIN.ActiveRow.Cells("KOS").Value = KOS.ToString("###,###,##0.00")
                EKEIN.ActiveRow.Cells("EP_").Value = EP_EURO.ToString("###,###,##0.00")
            End If

            KOF = iBSDec(dtKABEKT.Rows(0).Item("KOF"))
            ' A factor of exactly 1 is shown as an empty cell; any other value is shown with four
            ' decimals.
            If KOF = 1 Then
                EKEIN.ActiveRow.Cells("KOF").Value = ""
            Else
                EKEIN.ActiveRow.Cells("KOF").Value = KOF.ToString("###,###,##0.0000")
            End If

            EKEIN.ActiveRow.Cells("RAF").Value = iBSStr(dtKABEKT.Rows(0).Item("RAF")).Trim               ' = RAF
            EKEIN.ActiveRow.Cells("RAL").Value = iBSStr(dtKABEKT.Rows(0).Item("RAL")).Trim               ' = RAL
            EKEIN.ActiveRow.Cells("FAK").Value = iBSDec(dtKABEKT.Rows(0).Item("FAK"))               ' = FAK
            EKEIN.ActiveRow.Cells("LEI").Value = iBSDec(dtKABEKT.Rows(0).Item("LEI"))
            ' L_RECHNEN runs only after every cell of the row has been written, so it sees the
            ' complete set of values.
            L_RECHNEN()
            EKEIN.Focus()
            ' Leaving edit mode and activating the ART cell puts the cursor back at the start of
            ' the filled row.
            EKEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            EKEIN.ActiveRow.Cells("ART").Activated = True

        Else
            'wird immer gespeichert.
            Try
                ' Only the first row with an empty EP_ is filled, after which the method returns.
                ' If every row already has a price, nothing is written.
                For Each TR As Infragistics.Win.UltraWinGrid.UltraGridRow In EKEIN.Rows
                    If TR.Cells("EP_").Value = "" Then
                        TR.Cells("ART").Value = ""
                        TR.Cells("SNR").Value = SNR
                        TR.Cells("BEZ").Value = iBSStr(dtKABEKT.Rows(0).Item("BEZ")).Trim
                        TR.Cells("ME_").Value = iBSStr(dtKABEKT.Rows(0).Item("ME")).Trim
                        TR.Cells("KA_").Value = iBSStr(dtKABEKT.Rows(0).Item("KA")).Trim
                        Dim KA_ As String = iBSStr(dtKABEKT.Rows(0).Item("KA")).Trim
                        Dim POSI As Integer = 0
                        ' Same cost-type check as in the active-row branch; on failure the dialog
                        ' appears and that row stays partly filled.
                        KAS210_LEKA(ka_gruppe, KA_, POSI)
                        If DollarStatus < 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Kostenart '" & KA_ & "' ist nicht vorhanden!")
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

                            DollarStatus = 0
                            ASK()
                            Exit Sub
                        Else
                        End If
                        Dim ART_9 As String = iBSStr(dtKABKOA_ALLE.Rows(POSI).Item("ART")).Trim
                        Dim ML As Decimal = iBSDec(dtKABKOA_ALLE.Rows(POSI).Item("ML"))
                        Dim ZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(POSI).Item("ZFAK"))
                        Dim BFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(POSI).Item("BFAK"))
                        Dim BFA As Decimal = Math.Round(ML * BFAK, 2, MidpointRounding.AwayFromZero)

                        Dim EP_EURO As Decimal = 0
                        Dim SZA As Decimal = 0
                        Dim STD As Decimal = 0
                        Dim KOS As Decimal = 0
                        Dim SKO As Decimal = 0
                        Dim KOF As Decimal = 0
                        Dim FAK As Decimal = 0
                        Dim LEI As Decimal = 0

                        If ART_9 = "S" Then
                            ' GRENZE 9 = S  KAS
                            STD = iBSDec(dtKABEKT.Rows(0).Item("STD"))
                            EP_EURO = Math.Round(STD * BFA, 2, MidpointRounding.AwayFromZero)
                            TR.Cells("ZFA").Value = BFA.ToString("##0.00") + " €"                                 ' ZFA = BFA
                            TR.Cells("STD").Value = STD.ToString("###,###,##0.0000")
                            TR.Cells("KOS").Value = ""
                            TR.Cells("EP_").Value = EP_EURO.ToString("###,###,##0.00")
                        Else
                            ' GRENZE 9 = G  KOS
                            KOS = iBSDec(dtKABEKT.Rows(0).Item("KOS"))
                            EP_EURO = Math.Round(KOS * BFAK, 2, MidpointRounding.AwayFromZero)
                            TR.Cells("ZFA").Value = BFAK.ToString("##0.000000")
                            TR.Cells("STD").Value = ""
                            TR.Cells("KOS").Value = KOS.ToString("###,###,##0.00")
                            TR.Cells("EP_").Value = EP_EURO.ToString("###,###,##0.00")
                        End If

                        KOF = iBSDec(dtKABEKT.Rows(0).Item("KOF"))
                        If KOF = 1 Then
                            TR.Cells("KOF").Value = ""
                        Else
                            TR.Cells("KOF").Value = KOF.ToString("###,###,##0.0000")
                        End If

                        TR.Cells("RAF").Value = iBSStr(dtKABEKT.Rows(0).Item("RAF")).Trim               ' = RAF
                        TR.Cells("RAL").Value = iBSStr(dtKABEKT.Rows(0).Item("RAL")).Trim               ' = RAL
                        TR.Cells("FAK").Value = iBSDec(dtKABEKT.Rows(0).Item("FAK"))               ' = FAK
                        TR.Cells("LEI").Value = iBSDec(dtKABEKT.Rows(0).Item("LEI"))

                        ' Recalculates and stops at once, so later empty rows are left untouched.
                        L_RECHNEN()
                        Exit Sub
                    End If
                Next
            Catch myException As Exception
                ' Errors while filling rows are reported through GL.Fehlermeldung and the method
                ' ends normally.
                Dim st As New StackTrace()
                Dim Meldung As New GL.Fehlermeldung(st, myException)
            Finally
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Prepares UPB for a run of V_MAX items, or hides it when ART is "AUS". V_MAX is passed by
    ''' value, so the scaled maximum set here does not reach the caller.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        Dim Teiler As Double = 0.0
        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If
        UPB.Value = 0
        ' The bar takes the panel width left over after the function-key buttons F1, F2, F5, F6,
        ' F8, F10, F11 and F12.
        UPB.Width = Panel1.Width - F1.Width - F2.Width - F5.Width - F6.Width - F8.Width - F10.Width - F11.Width - F12.Width
        UPB.Show()
        ' Below 50 the maximum stays unchanged. Above that, each band divides by a step size and
        ' subtracts one: 750 gives 750/100 - 1 = 6.5, rounded away from zero to 7, and 3500 gives
        ' 3500/400 - 1 = 7.75, rounded to 8.
        If V_MAX < 50 Then

        ElseIf V_MAX < 100 Then
            Teiler = (V_MAX / 10) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 500 Then
            Teiler = (V_MAX / 50) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 1000 Then
            Teiler = (V_MAX / 100) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 2000 Then
            Teiler = (V_MAX / 200) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 3000 Then
            Teiler = (V_MAX / 300) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 4000 Then
            Teiler = (V_MAX / 400) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 5000 Then
            Teiler = (V_MAX / 500) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        Else
            Teiler = (V_MAX / 1000) - 1
            V_MAX = Math.Round(Teiler, 0, MidpointRounding.AwayFromZero)
        End If
        UPB.Maximum = V_MAX
        ' UPB_WiN keeps the themed look; otherwise the theme fill is made transparent and the
        ' configured fore and back colours are applied.
        If UPB_WiN Then
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        UPB.Step = 1
    End Sub
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        ' Entering the search box while TLEIN's first row has NR_ 0 triggers L_F10_CLICK first.
        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
            L_F10_CLICK()
        End If
    End Sub

    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        ' Keys are ignored while StartMerker is set.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
            Case Windows.Forms.Keys.Down
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.PageUp
            Case Windows.Forms.Keys.Home
            ' Of the listed keys only Enter acts: it runs the search through the B_SUCH button's
            ' click handling.
            Case Windows.Forms.Keys.Enter

                B_SUCH.PerformClick()

            Case Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave

    End Sub
End Class
