' Part of the KABRK300 form: totals the invoice lines in the RDANZ grid and writes the net sum to
' the matching invoice row in RKANZ and to its KABRKO record, then shows net, VAT and gross in
' R_STATUS. The current invoice is identified by H_RNR. The form fields rsumme, zsumme, rd_anz and
' AZ_Merker carry the running state of L_RECHNEN. dtKABRKO is read for the surcharge before
' L_RECHNEN reloads it for the update, and L_INI_RK appends a default header row to that same
' table. The rest finds an invoice row in a nested grid, picks a client address through a dialog,
' and forwards focus between text fields.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL.User
Imports GL
Imports GL.iBSVariable

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Recomputes every line's result (ERG) in one pass in grid order, so subtotal and percentage
    ''' lines act only on the rows above them. rsumme is the grand total and zsumme the subtotal
    ''' since the last Z line.
    ''' </summary>
    Public Sub L_RECHNEN()
        Dim SQM As String = ""
        rd_anz = 0
        rsumme = 0
        zsumme = 0
        ' AZ_Merker marks that rsumme is already gross, so VAT must not be added again, neither
        ' here nor in the header and status.
        AZ_Merker = False
        Call L_LESE_MW()
        Call L_HOLE_MW()
        Try
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim MENGE, FAK, PROZ, RES As Decimal

            ' Row order matters: Z lines consume and reset zsumme, and P lines take a percentage
            ' of whatever rsumme holds at that point.
            For Each row In RDANZ.Rows
                Try
                    ' The concatenation is only a test for an entirely blank row; if any cell
                    ' access throws, the row counts as blank.
                    SQM = row.Cells("KZ_").Value & row.Cells("BNR").Value & row.Cells("BDA").Value & row.Cells("MEN").Value & row.Cells("ME_").Value & row.Cells("BEZ").Value & row.Cells("FAK").Value & row.Cells("PRO").Value & row.Cells("SAK").Value & row.Cells("KST").Value
                Catch ex As Exception
                    SQM = ""
                End Try
                If SQM = "" Or row.Cells("LKZ").Value = True Then
                    'Leerzeile oder abgeschaltet
                Else
                    ' rd_anz counts each row that is not blank and not switched off, whatever its
                    ' type.
                    rd_anz = rd_anz + 1
                    MENGE = iBSDec(row.Cells("MEN").Value)
                    FAK = iBSDec(row.Cells("FAK").Value)
                    PROZ = iBSDec(row.Cells("PRO").Value)

                    If iBSStr(row.Cells("KZ_").Value).Trim = "Z" Then
                        ' With PRO = 0 a Z line only displays the subtotal. With a percentage it
                        ' adds that share of the subtotal, e.g. zsumme 200.00 and PRO 10 give ERG
                        ' 20.00, which is added to rsumme only.
                        If iBSDec(row.Cells("PRO").Value) = 0 Then
                            row.Cells("FAK").Value = ""
                            row.Cells("ERG").Value = zsumme.ToString("###,###,##0.00")
                        Else
                            row.Cells("FAK").Value = zsumme.ToString("###,###,##0.00")
                            row.Cells("ERG").Value = Math.Round(((zsumme * iBSDec(row.Cells("PRO").Value)) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            rsumme += iBSDec(row.Cells("ERG").Value)
                        End If
                        ' Each Z line starts a new subtotal block.
                        zsumme = 0
                        'Ergebniszeilen
                    ElseIf iBSStr(row.Cells("KZ_").Value).Trim = "P" Then
                        ' The sign is inverted, so a P line is a deduction from the running total,
                        ' e.g. rsumme 500.00 with PROZ 3 gives ERG -15.00, FAK 500.00, and rsumme
                        ' 485.00.
                        RES = Math.Round((rsumme * PROZ) / -100, 2, MidpointRounding.AwayFromZero)
                        row.Cells("ERG").Value = RES.ToString("###,###,##0.00")
                        row.Cells("FAK").Value = rsumme.ToString("###,###,##0.00")
                        rsumme += RES
                        zsumme += RES
                    ElseIf iBSStr(row.Cells("KZ_").Value).Trim = "A" Then
                        ' A lines never contribute to any sum.
                        row.Cells("ERG").Value = ""
                        'Attache
                    ElseIf iBSStr(row.Cells("KZ_").Value).Trim = "#" Then
                        ' For this customer code with DD_ART "S", ERG is forced to 0, so the row
                        ' is skipped by the test below unless it already holds "X".
                        If GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 And iBSStr(DD_ART.Value).Trim = "S" Then
                            row.Cells("ERG").Value = 0
                        End If
                        If iBSStr(DD_ART.Value).Trim = "A" Then
                            AZ_Merker = True
                        End If
                        ' A # row is processed only if ERG is nonzero or holds the "X" marker.
                        ' Because ERG is left as "X", the row is processed again on every later
                        ' recalculation.
                        If iBSDec(row.Cells("ERG").Value) = 0 And iBSStr(row.Cells("ERG").Value).Trim <> "X" Then
                            'Shit geht daneben
                        Else
                            ' Before the first processed # row, rsumme is converted to gross once
                            ' with Mwst_Satz, e.g. 100.00 at 19 becomes 119.00. With DD_ART "A",
                            ' AZ_Merker is already set, so no conversion happens.
                            If AZ_Merker = False Then
                                rsumme = Math.Round(rsumme * (1 + (Mwst_Satz / 100)), 2, MidpointRounding.AwayFromZero)
                                AZ_Merker = True
                            End If
                            ' RES is FAK plus PRO percent of it, e.g. FAK 100 and PRO 19 give
                            ' 119.00.
                            RES = Math.Round(iBSDec(row.Cells("FAK").Value) + (iBSDec(row.Cells("FAK").Value) * iBSDec(row.Cells("PRO").Value) / 100), 2, MidpointRounding.AwayFromZero)
                            row.Cells("ERG").Value = RES.ToString("###,###,##0.00")
                            ' The computed figure is replaced by "X" for the printout; RES is kept
                            ' only in the local variable.
                            row.Cells("ERG").Value = "X" ' Crystal
                            ' Both branches reduce the sums by the absolute value of RES: a
                            ' negative RES is added and a positive one is subtracted.
                            If RES < 0 Then
                                rsumme += RES
                                zsumme += RES
                            Else
                                rsumme -= RES
                                zsumme -= RES
                            End If
                        End If
                    ElseIf iBSStr(row.Cells("KZ_").Value).Trim = "S" Then
                        'Stichwort - rechnet nicht mit
                    Else
                        'Eigentliches Rechnen
                        If MENGE = 0 And FAK = 0 Then
                            row.Cells("ERG").Value = ""
                        Else
                            ' A price without a quantity counts as one unit; a row with neither
                            ' quantity nor price gets an empty ERG.
                            If MENGE = 0 Then MENGE = 1
                            ' PROZ adjusts the unit price, e.g. MENGE 3, FAK 10 and PROZ -10 give
                            ' 3 × 9 = 27.00.
                            RES = Math.Round(MENGE * (FAK + (FAK * PROZ / 100)), 2, MidpointRounding.AwayFromZero)
                            row.Cells("ERG").Value = RES.ToString("###,###,##0.00")
                            ' The per-line tax amount uses the first MWANZ row whose SL_UST equals
                            ' the row's UST, e.g. 27.00 at SATZ 19 gives USB 5.13. If no rate row
                            ' matches, USB is left unchanged.
                            If iBSInt(row.Cells("UST").Value) > 0 Then
                                For Each usb_row In MWANZ.Rows
                                    If iBSInt(row.Cells("UST").Value) = iBSInt(usb_row.Cells("SL_UST").Value) Then
                                        row.Cells("USB").Value = Math.Round(RES * iBSDec(usb_row.Cells("SATZ").Value) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                        Exit For
                                    End If
                                Next
                            End If
                            rsumme += RES
                            zsumme += RES
                        End If
                    End If
                End If
            Next

        Catch Fehler1 As Exception
            ' Any error in the line loop leaves the method before the header and status are
            ' updated.
            Dim SFEH As New Fehlermeldung(New StackTrace, Fehler1, False)
            Exit Sub
        Finally

        End Try

        ' For DD_ART "G" the total is shown and stored with its sign reversed.
        If DD_ART.Value = "G" Then
            rsumme = rsumme * -1 'Vorzeichen umkehren
        End If

        Try
            ' ZUSCHLAG_PR is read from the dtKABRKO loaded before this call and is subtracted as a
            ' percentage, e.g. 1000.00 at 2 becomes 980.00. A missing row or value is silently
            ' ignored.
            If iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")) <> 0 Then
                rsumme = Math.Round(rsumme - ((rsumme * iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR"))) / 100), 2, MidpointRounding.AwayFromZero)
            End If
        Catch Fehler21 As Exception
            'Zeile auslasen, da einfacher falls kein Zuschlag mitgegeben wird
        End Try

        'Rechnugssumme im Rechnungskopf aktualisieren
        Try
            Dim row_rechnungen As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' Only the first row in RKANZ.Rows whose RENR equals H_RNR is updated.
            For Each row_rechnungen In RKANZ.Rows
                If iBSStr(row_rechnungen.Cells("RENR").Value).Trim = H_RNR.Value Then
                    row_rechnungen.Cells("RNET").Value = rsumme.ToString("###,###,##0.00")
                    Call L_LESE_MW()
                    ' RSUM is gross unless the sum was already made gross by a # row, in which
                    ' case it equals RNET.
                    If AZ_Merker = False Then
                        row_rechnungen.Cells("RSUM").Value = Math.Round(iBSDec(row_rechnungen.Cells("RNET").Value) + (iBSDec(row_rechnungen.Cells("RNET").Value) * Mwst_Satz / 100), 2, MidpointRounding.AwayFromZero)
                    Else
                        row_rechnungen.Cells("RSUM").Value = row_rechnungen.Cells("RNET").Value
                    End If

                    Dim iJAHR As Integer = 0
                    Dim iBKR As Integer = 0

                    If DD_TYP.Value = "R" Then
                        ' For type "R", DD_BKR is expected as "year.number". With fewer than two
                        ' parts the indexing throws, and the outer handler reports it.
                        Dim sBKR As String() = DD_BKR.Value.split("."c)
                        iJAHR = iBSint(sBKR(0))
                        iBKR = iBSint(sBKR(1))
                    End If

                    Dim cmdROKO As New OdbcCommand
                    Try
                        With cmdROKO
                            .Parameters.Clear()
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
                            .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
                            .Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = iJAHR
                            .Parameters.Add("BKR", Odbc.OdbcType.Char).Value = iBKR
                            .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_RNR.Value
                            .CommandType = CommandType.Text
                        End With

                        daKABRKO.SelectCommand = cmdROKO
                        ' dtKABRKO is replaced with a freshly loaded table, so later readers of
                        ' dtKABRKO, including the surcharge step of the next call, see this
                        ' reloaded record.
                        dtKABRKO = New DataTable
                        daKABRKO.Fill(dtKABRKO)

                        If dtKABRKO.Rows.Count > 0 Then
                            Try
                                ' The stored RSUMME is the net value written into RNET above, not
                                ' the gross RSUM.
                                dtKABRKO.Rows(0).Item("RSUMME") = iBSDec(row_rechnungen.Cells("RNET").Value)
                                daKABRKO.Update(dtKABRKO)
                            Catch Fehler31 As Exception
                                SysError("daKABRKO.Update(dtKABRKO)")
                            End Try
                        End If
                    Catch Fehler41 As Exception
                        SysError("daKABRKO.Fill(dtKABRKO)")
                    Finally
                        If Not cmdROKO Is Nothing Then
                            cmdROKO.Dispose()
                        End If
                    End Try
                    ' Stops after the first matching invoice row.
                    Exit For
                End If
            Next
        Catch Fehler2 As Exception
            SysError("RKANZ.Rows")
        End Try

        'Ergebnis anzeigen
        If rsumme = 0 Then
            R_STATUS.Text = ""
        ElseIf rsumme <> 0 Then
            Dim tDM, mDM, tEU As Decimal
            tDM = rsumme
            ' For example, a net of 100.00 at a 19 percent rate shows 19.00 VAT and 119.00 total. A sum
            ' already made gross by a # line (AZ_Merker) gets no VAT again.
            If AZ_Merker = False Then mDM = Math.Round((tDM * Mwst_Satz / 100), 2, MidpointRounding.AwayFromZero)
            ' mDM stays 0 when AZ_Merker is set, so the total equals the net.
            tEU = tDM + mDM
            R_STATUS.Text = "Σ=" & tDM.ToString("###,###,##0.00") & " € + " & mDM.ToString("###,###,##0.00") & " € = " & tEU.ToString("###,###,##0.00") & " €"
            ' A negative total is shown in red.
            If rsumme > 0 Then
                R_STATUS.Appearance.ForeColor = Color.Black
            Else
                R_STATUS.Appearance.ForeColor = Color.Red
            End If
        Else
            'nur Währungsanzeige aufgrund umschalten
            R_STATUS.Text = "Σ " & rsumme.ToString("###,###,##0.00") & " " & Kürzel_WE
            R_STATUS.Appearance.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Depth-first search for the row whose RENR equals H_RNR. A row that has children is matched
    ''' only through its child rows; a row without children is compared itself.
    ''' </summary>
    Private Function L_HOLE_RK(ByRef udr As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        If udr.HasChild() Then
            'Prüfen ob Kinder vorhanden sind
            For Each band As UltraGridChildBand In udr.ChildBands
                'Kindzeilen durchlaufen
                For Each kdr As UltraGridRow In band.Rows
                    If iBSStr(kdr.Cells("RENR").Value).Trim = H_RNR.Value Then
                        'aktivieren und raus
                        kdr.Activated = True
                        kdr.Selected = True
                        ' Activating the row makes it RKANZ.ActiveRow, which is what gets scrolled
                        ' into view.
                        RKANZ.ActiveRowScrollRegion.ScrollRowIntoView(RKANZ.ActiveRow)
                        Return True
                    Else
                        ' Recursion continues into each non-matching child, so matches at any
                        ' nesting depth end the whole search with True.
                        If L_HOLE_RK(kdr) Then
                            Return True
                        End If
                    End If
                Next
            Next
        Else
            ' A match on a row without children is activated and scrolled to, but the function
            ' still returns False here.
            If iBSStr(udr.Cells("RENR").Value).Trim = H_RNR.Value Then
                'aktivieren und raus
                udr.Activated = True
                udr.Selected = True
                RKANZ.ActiveRowScrollRegion.ScrollRowIntoView(RKANZ.ActiveRow)
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Appends a placeholder KABRKO header row with NUMMER "0", name "Vorgabe" and zero sums, then
    ''' writes it with daKABRKO.
    ''' </summary>
    Public Sub L_INI_RK()

        Dim iJAHR As Integer = 0
        Dim iBKR As Integer = 0

        ' Year and BKR come from DD_BKR only for type "R"; otherwise both stay 0.
        If DD_TYP.Value = "R" Then
            Dim sBKR As String() = DD_BKR.Value.split("."c)
            iJAHR = iBSint(sBKR(0))
            iBKR = iBSint(sBKR(1))
        End If

        ' Every column set here must exist in dtKABRKO, otherwise the assignment throws and the
        ' error dialog ends the method.
        Dim neueZeile_ As DataRow = dtKABRKO.NewRow()
        Try
            neueZeile_("FIRMA") = ALF_FNR
            neueZeile_("TYP") = DD_TYP.Value
            neueZeile_("JAHR") = iJAHR
            neueZeile_("BKR") = iBKR
            neueZeile_("NUMMER") = "0"
            neueZeile_("KD") = "0"
            neueZeile_("KZ") = "N"
            neueZeile_("ART") = "N"
            neueZeile_("AG_ANREDE") = ""
            neueZeile_("AG_NAME1") = "Vorgabe"
            neueZeile_("AG_NAME2") = ""
            neueZeile_("AG_NAME3") = ""
            neueZeile_("AG_NAME4") = ""
            neueZeile_("AG_STR") = ""
            neueZeile_("AG_LKZ") = ""
            neueZeile_("AG_PLZ") = ""
            neueZeile_("AG_ORT") = ""
            neueZeile_("TEXT_01") = ""
            neueZeile_("TEXT_02") = ""
            neueZeile_("TEXT_03") = ""
            neueZeile_("TEXT_04") = ""
            neueZeile_("TEXT_05") = ""
            neueZeile_("TEXT_06") = ""
            neueZeile_("TEXT_07") = ""
            neueZeile_("TEXT_08") = ""
            neueZeile_("USTNR") = "0"
            neueZeile_("KATALOG") = ""
            neueZeile_("PROJEKT") = ""
            neueZeile_("SAKO") = "0"
            neueZeile_("KOST") = "0"
            neueZeile_("RSUMME") = 0
            neueZeile_("ZSUMME") = 0
            neueZeile_("RDATUM") = DBNull.Value
            neueZeile_("ZDATUM") = DBNull.Value
            dtKABRKO.Rows.Add(neueZeile_)

            Try
                ' A failed write is only reported through SysError; the added row stays in
                ' dtKABRKO.
                daKABRKO.Update(dtKABRKO)
            Catch Fehler11 As Exception
                SysError("daKABRKO.Update(dtKABRKO)")
            End Try

        Catch Fehler As Exception
            Dim SFEH As New Fehlermeldung(New StackTrace, Fehler, False)
            Exit Sub
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a client address and returns its ident through the ByRef parameter, also
    ''' writing it to AG. On an error the ident is left unchanged.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)

        ' Which dialog is used depends on whether VerboteneVarianten contains "002".
        If VerboteneVarianten.IndexOf("002") >= 0 Then
            'neuen DollarSuch
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim GLIDENT As PASUCH = Nothing
            Try
                GLIDENT = New PASUCH
                GLIDENT.ShowInTaskbar = False
                ' The form is disabled while the modal search is open and re-enabled in Finally,
                ' even on error.
                Enabled = False
                GLIDENT.ShowDialog()
                GLIDENT.Dispose()
            Catch Fehler As Exception
                Dim SFEH As New Fehlermeldung(New StackTrace, Fehler, False)
                Exit Sub
            Finally
                Enabled = True
            End Try
            ' In this branch the result is taken from DollarStatus after the dialog closes,
            ' whatever the dialog result was.
            _ident = DollarStatus
            AG.Value = _ident
        Else
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim GLIDENT As GL.GLADRESSEN = Nothing
            Try
                GLIDENT = New GL.GLADRESSEN
                GLIDENT.EinMitRueckgabe = True
                GLIDENT.EinRueckIDENT = _ident
                GLIDENT.EinReiter = ""
                ' The address dialog starts at the current ident. Only OK changes it, using the
                ' first column of the returned row.
                If GLIDENT.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    _ident = iBSInt(GLIDENT.RueckdrGLADRES.ItemArray(0))
                    AG.Value = _ident
                End If
            Catch Fehler As Exception
                Dim SFEH As New Fehlermeldung(New StackTrace, Fehler, False)
                Exit Sub
            Finally
                If Not GLIDENT Is Nothing Then
                    GLIDENT.Close()
                    GLIDENT.Dispose()
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Ignored while StartMerker is set. Otherwise it ensures display level 2, then looks up the
    ''' address and loads it for the ident that L_GLADRES may have changed.
    ''' </summary>
    Private Sub B_AG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_AG.Click
        If StartMerker = True Then Return

        'Wechsel Anzeige erzeugen
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        Dim _ident As Integer = 0
        Try
            ' A non-numeric AG value starts the lookup with ident 0.
            _ident = iBSInt(AG.Value)
        Catch ex As Exception
            _ident = 0
        End Try

        Call L_GLADRES(_ident)
        L_LESE_AD(_ident)
    End Sub

    ''' <summary>
    ''' When the button receives focus, focus moves on to the field after AKT_FELD in the chain
    ''' TEXT_01 … TEXT_08 → AG_ORT. Any other AKT_FELD leaves focus on the button.
    ''' </summary>
    Private Sub B_AG_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AKT_FELD = "TEXT_01" Then
            TEXT_02.Focus()
        ElseIf AKT_FELD = "TEXT_02" Then
            TEXT_03.Focus()
        ElseIf AKT_FELD = "TEXT_03" Then
            TEXT_04.Focus()
        ElseIf AKT_FELD = "TEXT_04" Then
            TEXT_05.Focus()
        ElseIf AKT_FELD = "TEXT_05" Then
            TEXT_06.Focus()
        ElseIf AKT_FELD = "TEXT_06" Then
            TEXT_07.Focus()
        ElseIf AKT_FELD = "TEXT_07" Then
            TEXT_08.Focus()
        ElseIf AKT_FELD = "TEXT_08" Then
            AG_ORT.Focus()
        End If
    End Sub

End Class
