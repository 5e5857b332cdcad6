' Drives the surcharge (Zuschlag) calculation of a Kaba project form. L_KA_UP clears the group 'A'
' cost types in KABKOA, then copies the five factors and their product from the ZFANZ grid into
' the matching rows and saves them. L_NR runs that transfer before opening the KABNR220 side
' calculator modally, unless the project is archived, and afterwards refreshes the count display.
' L_RECHNEN recomputes the ZFANZ factor products, applies each factor in turn to the net amount of
' the matching KAANZ row, and then calls L_HKA_SUM. L_HOLE_SF totals the calculated unit prices of
' the positions tied to the project's first KABPOA row flagged FIKTIV.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Archived projects (ARCHIV = "T") are left untouched, so neither the transfer nor the dialog
    ''' runs. If dtKASPST has no row or lacks the column, the exception is swallowed and the work
    ''' goes on as if the project were not archived.
    ''' </summary>
    Private Sub L_NR()
        ' Kaba Projekt aktuallen.
        Try
            If GL.GLModule.iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                Return
            End If
        Catch ex As Exception

        End Try

        ' The factors are written to KABKOA before the dialog opens.
        L_KA_UP()

        ' Nebenrechner
        Dim suf As New KABNR220

        ' The mode passed to the dialog comes from the menu checks. LV is tested first, then VA,
        ' and FA is the fallback whenever neither of them is checked.
        If tsm_MH_LV.Checked = True Then
            suf.KABZG220_MH = "LV"
        ElseIf tsm_MH_VA.Checked = True Then
            suf.KABZG220_MH = "VA"
        Else
            suf.KABZG220_MH = "FA"
        End If

        suf.ShowInTaskbar = False

        Try

            ' The form is disabled while the modal dialog runs and is re-enabled in Finally, so it
            ' becomes usable again even when ShowDialog throws.
            Me.Enabled = False

            suf.ShowDialog()
            suf.Dispose()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

            ' On this path the count display below is not refreshed, but Finally still re-enables
            ' the form.
            Exit Sub

        Finally

            Me.Enabled = True

        End Try

        ' The format "########0" prints whole numbers without grouping, so 1234 is shown as
        ' "1234".
        AnzahlStat.Value = "TL=" & AnzahlTL.ToString("########0") & " · EKT=" & AnzahlEK.ToString("########0") & " · MO=" & AnzahlMO.ToString("########0")

    End Sub

    Public Sub L_KA_UP()
        ' Übernahme von a) Preisanteile und b) Kosten der Gruppen zugewiesenen Positionen in die Kaba

        iBS_SetStatusText("Zuschlagsübernahme in Kostenarten aktiv...") : Me.Refresh()
        ' StartMerker is reset to False only on the normal path at the end of this method, so
        ' every early Exit Sub leaves it True.
        StartMerker = True

        Dim FA As Decimal
        Dim WA As Decimal
        Dim BA As Decimal
        Dim AG As Decimal
        Dim WU As Decimal
        Dim ML As Decimal
        Dim SUM As Decimal

        ' Aufnahme der Kostenarten der Gruppen "A" in die Kostenartentabelle dtKABKOA

        Dim cmd As New Odbc.OdbcCommand

        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds '?' markers by position, so the parameters must be added in the order
            ' FIRMA, PROJEKT, GRUPPE. Their names are not used for matching.
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' With no group 'A' cost types there is nothing to transfer. A one-button OK message
            ' is shown through ASK, and the method ends before anything is written.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten der Gruppe 'A' gefunden!")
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
            End If
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally
            cmd?.Dispose()
        End Try

        ' Alle bestehenden Kosten löschen

        For i = 0 To dtKABKOA.Rows.Count - 1

            ' Every loaded cost type starts from zero in all cost and hour columns, so amounts
            ' from an earlier transfer cannot carry over.
            dtKABKOA.Rows(i).Item("KOS_D") = 0
            dtKABKOA.Rows(i).Item("KOS_I") = 0
            dtKABKOA.Rows(i).Item("KOS_U") = 0
            dtKABKOA.Rows(i).Item("KOS_F") = 0
            dtKABKOA.Rows(i).Item("KOS_V") = 0
            dtKABKOA.Rows(i).Item("KOS_NEP") = 0
            dtKABKOA.Rows(i).Item("KOS_VA") = 0
            dtKABKOA.Rows(i).Item("KOS_FA") = 0
            dtKABKOA.Rows(i).Item("KOS_GS") = 0
            dtKABKOA.Rows(i).Item("KOS_IST") = 0
            dtKABKOA.Rows(i).Item("STUNDEN") = 0
            dtKABKOA.Rows(i).Item("STUNDEN_F") = 0
            dtKABKOA.Rows(i).Item("STD_VA") = 0
            dtKABKOA.Rows(i).Item("STD_FA") = 0
            dtKABKOA.Rows(i).Item("STD_GS") = 0
            dtKABKOA.Rows(i).Item("STD_IST") = 0

        Next

        Try
            ' The reset is saved before any factor is written, so the zeroed values reach the
            ' database even if the factor loop below fails.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub
        End Try

        ' Kostenarten der Gruppen "A" in die Kostenartentabelle DtKABKOA erneut laden

        Try
            ' The same rows are reloaded after the save so the table holds database state again.
            ' The positional parameter order is the same as in the first query.
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
            End If
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally
            cmd?.Dispose()
        End Try

        Try
            ' Each ZFANZ grid row carries the five factors for one cost type number. KFAK, ZFAK,
            ' BGK, AGK and WUG are read as decimals.
            For Each r As UltraGridRow In ZFANZ.Rows
                FA = iBSDec(r.Cells("KFAK").Value)
                WA = iBSDec(r.Cells("ZFAK").Value)
                BA = iBSDec(r.Cells("BGK").Value)
                AG = iBSDec(r.Cells("AGK").Value)
                WU = iBSDec(r.Cells("WUG").Value)
                If iBSDec(r.Cells("MLA").Value) = 0 Then
                    ML = 0
                Else
                    ML = iBSDec(r.Cells("MLA").Value)
                End If

                ' BFAK is the product of all five factors, rounded to six places. For example, 1.1
                ' × 1.2 × 1.05 × 1.08 × 1.03 = 1.5417864, which is stored as 1.541786.
                SUM = Math.Round((FA * WA * BA * AG * WU), 6, MidpointRounding.AwayFromZero)


                Dim nstr As String = ""

                Try
                    ' A missing or unreadable NUMMER cell gives an empty key. The grid value is
                    ' compared untrimmed, while the table value is trimmed.
                    nstr = r.Cells("NUMMER").Value
                Catch ex As Exception
                    nstr = ""
                End Try

                ' A linear search finds the cost type with the same number. Only the first match
                ' is updated, and grid rows without a match change nothing.
                For i = 0 To dtKABKOA.Rows.Count - 1

                    If iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim = nstr Then
                        ' Besides the factors, only STUNDEN, KOS_D and KOS_I are zeroed again
                        ' here. The other cost columns keep the zeros set before the first save.
                        dtKABKOA.Rows(i).Item("STUNDEN") = 0
                        dtKABKOA.Rows(i).Item("KOS_D") = 0
                        dtKABKOA.Rows(i).Item("KOS_I") = 0

                        dtKABKOA.Rows(i).Item("KFAK") = FA
                        dtKABKOA.Rows(i).Item("ZFAK") = WA
                        dtKABKOA.Rows(i).Item("BGK") = BA
                        dtKABKOA.Rows(i).Item("AGK") = AG
                        dtKABKOA.Rows(i).Item("WUG") = WU

                        dtKABKOA.Rows(i).Item("BFAK") = SUM

                        dtKABKOA.Rows(i).Item("ML") = ML
                        Exit For
                    End If

                Next

            Next
        Catch ex As Exception

            ' Any failure in the loop ends the method before the second save, so the factor
            ' changes made so far exist only in the in-memory table.
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub
        End Try

        ' Kosten speichern
        Try
            ' This second save writes the factors, BFAK and ML of the matched rows.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub
        End Try

        StartMerker = False

        iBS_SetStatusText("") : Me.Refresh()

    End Sub

    ''' <summary>
    ''' Recomputes the display values of both grids from the ZFANZ factors without touching the
    ''' database, and finishes with L_HKA_SUM.
    ''' </summary>
    Public Sub L_RECHNEN()
        Dim GK, ML, ZVA, MV, ZVASUM As Decimal
        Dim FA1, WA1, BA1, AG1, WU1, ML1 As Decimal
        Dim nstr2 As String = ""

        For Each r1 As UltraGridRow In ZFANZ.Rows
            FA1 = iBSDec(r1.Cells("KFAK").Value)
            WA1 = iBSDec(r1.Cells("ZFAK").Value)
            BA1 = iBSDec(r1.Cells("BGK").Value)
            AG1 = iBSDec(r1.Cells("AGK").Value)
            WU1 = iBSDec(r1.Cells("WUG").Value)
            ML1 = iBSDec(r1.Cells("MLA").Value)
            ' This is the same six-place factor product as in L_KA_UP. MLB is that product times
            ' MLA, rounded to cents, and it is shown blank when it is zero.
            GK = Math.Round((FA1 * WA1 * BA1 * AG1 * WU1), 6, MidpointRounding.AwayFromZero)
            ML = Math.Round(GK * ML1, 2, MidpointRounding.AwayFromZero)
            r1.Cells("BFAK").Value = GK.ToString("#0.000000")
            r1.Cells("MLB").Value = ML.ToString("##0.00")
            If ML = 0 Then
                r1.Cells("MLB").Value = ""
            End If
            nstr2 = (iBSStr(r1.Cells("NUMMER").Value).Trim)
            Dim nstr3 As String = ""
            Try
                ' Looks up the KAANZ row whose KNR equals this ZFANZ number. An empty number never
                ' matches, and only the first hit is filled.
                For Each r0 As UltraGridRow In KAANZ.Rows
                    Try
                        nstr3 = (iBSStr(r0.Cells("KNR").Value).Trim)
                    Catch ex As Exception
                        nstr3 = ""
                    End Try
                    If nstr3 = nstr2 And nstr3 <> "" Then
                        ZVA = iBSDec(r0.Cells("NET").Value)
                        ' When tsm_KFAKTOR is unchecked, the net amount NET is first multiplied by
                        ' KFAK. When it is checked, NET is used as it is.
                        If tsm_KFAKTOR.Checked = False Then
                            ZVA = Math.Round(ZVA * FA1, 2, MidpointRounding.AwayFromZero)
                        End If
                        ' Each surcharge applies to the running total of the ones before it, and
                        ' every step is rounded to cents. With NET 1000, ZFAK 1.10, BGK 1.05, AGK
                        ' 1.08 and WUG 1.03: GEM is 100.00, BGA is 1100×0.05 = 55.00, AGA is
                        ' 1155×0.08 = 92.40, WUA is 1247.40×0.03 = 37.42, and SUM is 1284.82.
                        MV = Math.Round(ZVA * (WA1 - 1), 2, MidpointRounding.AwayFromZero)
                        ZVASUM = Math.Round(ZVA + MV, 2, MidpointRounding.AwayFromZero)
                        r0.Cells("GEM").Value = MV.ToString("###,###,##0.00")
                        ZVASUM = Math.Round(ZVA + MV, 2, MidpointRounding.AwayFromZero)
                        ' From here on BA1, AG1 and WU1 hold amounts instead of factors. They are
                        ' read from the grid again at the top of the next ZFANZ row, so each row
                        ' starts from its own factors.
                        BA1 = Math.Round(ZVASUM * (BA1 - 1), 2, MidpointRounding.AwayFromZero)
                        r0.Cells("BGA").Value = BA1.ToString("###,###,##0.00")
                        ZVASUM = Math.Round(ZVA + MV + BA1, 2, MidpointRounding.AwayFromZero)
                        AG1 = Math.Round(ZVASUM * (AG1 - 1), 2, MidpointRounding.AwayFromZero)
                        r0.Cells("AGA").Value = AG1.ToString("###,###,##0.00")
                        ZVASUM = Math.Round(ZVA + MV + BA1 + AG1, 2, MidpointRounding.AwayFromZero)
                        WU1 = Math.Round(ZVASUM * (WU1 - 1), 2, MidpointRounding.AwayFromZero)
                        r0.Cells("WUA").Value = WU1.ToString("###,###,##0.00")
                        ZVASUM = Math.Round(ZVA + MV + BA1 + AG1 + WU1, 2, MidpointRounding.AwayFromZero)
                        r0.Cells("SUM").Value = ZVASUM.ToString("###,###,##0.00")
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ' An error in one row is reported, and the loop continues with the next ZFANZ row.
                Dim st As New StackTrace()
                Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        Next

        L_HKA_SUM()

    End Sub

    ''' <summary>
    ''' Shows in GESAMT_FIK the sum of EP_KAL over the matching positions. The display stays at
    ''' "0,00 €" when there is no FIKTIV row, no matching position, or a query error.
    ''' </summary>
    Private Sub L_HOLE_SF()
        Cursor.Current = Cursors.WaitCursor
        GESAMT_FIK.Value = "0,00 €"
        ' Kalkulationsposition mit Kostenart auslesen
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND FIKTIV = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            GL.DBZugriff.MacheCmdParameterBool(cmd, "FIKTIV", True)
            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
            cmd?.Dispose()
        End Try

        Dim NUMMER As Integer
        Dim KURZ As String
        ' Only the first FIKTIV row is used, even if the query returned several. Its NUMMER and
        ' KURZ are the two values that a position's POSART may hold.
        NUMMER = iBSInt(dtKABPOA.Rows(0).Item("NUMMER"))
        KURZ = iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim


        ' Positions-Detais auslesen
        Dim cmd1 As New Odbc.OdbcCommand
        cmd1.Parameters.Clear()
        Try
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND (POSART = ? OR POSART = ?) ORDER BY OZ ASC"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            GL.DBZugriff.MacheCmdParameterBool(cmd1, "KZ_STUFE", False)
            ' Both parameters share the name POSART. This works because ODBC binds by position:
            ' the number fills the first POSART marker and the short name fills the second.
            cmd1.Parameters.Add("POSART", Odbc.OdbcType.Char).Value = NUMMER
            cmd1.Parameters.Add("POSART", Odbc.OdbcType.Char).Value = KURZ
            cmd1.CommandType = CommandType.Text
            daKABPOS_F.SelectCommand = cmd1
            dtKABPOS_F = New DataTable
            daKABPOS_F.Fill(dtKABPOS_F)
            If dtKABPOS_F.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmd1?.Dispose()
        End Try


        Dim EPGES As Decimal = 0
        Dim EP As Decimal = 0
        ' EPGES adds up EP_KAL of every matching position. No quantity is applied to the prices.
        For i = 0 To dtKABPOS_F.Rows.Count - 1
            EP = iBSDec(dtKABPOS_F.Rows(i).Item("EP_KAL"))
            EPGES += iBSDec(dtKABPOS_F.Rows(i).Item("EP_KAL"))
        Next

        ' The total is shown with grouping, two decimals and a euro sign. The separators follow
        ' the current culture, so 1234.5 becomes "1,234.50 €" or "1.234,50 €".
        GESAMT_FIK.Value = EPGES.ToString("###,###,###,##0.00") & " €"
    End Sub

End Class
