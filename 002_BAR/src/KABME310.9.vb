' Builds the quantity-takeoff grid for the current position: it loads the KABMED rows for firm
' PR_FIRMA, project PROJEKT_NR and position OZAktuell over ODBC and turns each row of an active
' sheet into one display row in dtMED. Along the way it computes the 'Z' and 'P' subtotals, writes
' them and some results back into dtKABMED, and saves them through daKABMED. It then sums sheet
' and overall quantities and shows them with prices in the form fields. When tsb_LVVA is checked,
' it also reports the LV, VA and GS totals in a dialog. The form-level fields dtMED, dtKABMED,
' daKABMED and LetzteAdresse carry the state between these steps.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Rebuilds MEANZ, BL_MENGE, GS_MENGE, TP and GP from the database. The grid table is either
    ''' rebuilt or appended to, depending on CB_OFF and the current size of dtMED.
    ''' </summary>
    Private Sub L_ME_ANZ()

        ' Hides the picture panel and clears the quantity fields first, so an early exit on a
        ' query failure leaves zeros rather than the previous position's totals.
        PIBOX.Hide()
        PIBOX_ANZ.Checked = False
        BL_MENGE.Value = 0
        GS_MENGE.Value = 0
        ' These three totals collect ERG per MKZ code (1, 2 and 9). They are only shown in the
        ' dialog at the end.
        Dim LV_ERGAB As Decimal = 0
        Dim VA_ERGAB As Decimal = 0
        Dim GSUMME_ERGAB As Decimal = 0
        ' Append mode: with CB_OFF checked and more than 10 rows already in dtMED, the grid table
        ' is kept and only the last KABMED row is added (see the loop). For example, 25 existing
        ' rows plus CB_OFF gives one new row at the end instead of a full rebuild.
        Dim wAnhaengen As Boolean = CB_OFF.Checked And dtMED.Rows.Count > 10
        If wAnhaengen Then
        Else
            ' The column order here must match the positional values in the dtMED.Rows.Add calls
            ' further down. Because of that order, the grid column HEG receives wErg and the
            ' column ERG receives wHeg.
            dtMED = New DataTable
            dtMED.Columns.Add("BNR", GetType(String))
            dtMED.Columns.Add("KZ_", GetType(String))
            dtMED.Columns.Add("FNR", GetType(String))
            dtMED.Columns.Add("KOM", GetType(String))
            dtMED.Columns.Add("FAK", GetType(String))
            dtMED.Columns.Add("TEK", GetType(String))
            dtMED.Columns.Add("HEG", GetType(String))
            dtMED.Columns.Add("ERG", GetType(String))
            dtMED.Columns.Add("ZSU", GetType(String))
            dtMED.Columns.Add("ADR", GetType(String))
            dtMED.Columns.Add("KTR", GetType(String))
            dtMED.Columns.Add("ANR", GetType(String))
            dtMED.Columns.Add("GRA", GetType(String))
        End If

        ' The command is disposed in Finally. The adapter daKABMED keeps this command as its
        ' SelectCommand.
        Dim KABMEDcmd As New Odbc.OdbcCommand
        Try
            KABMEDcmd.Connection = cnnPGMKAIBS                              ' Set our connection
            ' ##################################################################
            ' #### Stationen  #############################################
            ' ##################################################################
            KABMEDcmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY BLATT ASC, ADRESSE ASC"
            ' ODBC binds the '?' placeholders by position, so these three parameters must stay in
            ' the same order as FIRMA, PROJEKT and OZ in the WHERE clause.
            KABMEDcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            KABMEDcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            KABMEDcmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            KABMEDcmd.CommandType = CommandType.Text                        ' Set our type to text
            daKABMED.SelectCommand = KABMEDcmd                          ' Select data
            ' A fresh table on every call. Rows come sorted by BLATT and then ADRESSE, which the
            ' sheet-change detection and the running subtotals in the loop depend on.
            dtKABMED = New DataTable                                    ' New datatable for data
            daKABMED.Fill(dtKABMED)                                     ' Datatable needs to be filled
            ' With no rows, the grid is bound to dtMED right away; the method still runs on
            ' through the empty loop and the totals.
            If dtKABMED.Rows.Count = 0 Then
                MEANZ.Show()
                MEANZ.DataSource = dtMED
            End If
        Catch ex As Exception
            ' On a query failure the error is reported and the method leaves with the current
            ' grid table and the zeroed totals.
            Dim ST As New StackTrace
            ' Reports the error without a message text. The following line keeps the grid bound to
            ' whatever dtMED now holds.
            Dim MSG As New Fehlermeldung(ST, ex, False, "")
            MEANZ.DataSource = dtMED
            Exit Sub
        Finally
            If KABMEDcmd IsNot Nothing Then KABMEDcmd.Dispose()
        End Try

        ' Working values for one output row. They keep their value from the previous row unless a
        ' branch below sets them, so a field a branch does not assign shows the previous row's
        ' value.
        Dim wBlatt As String = "" : Dim wAdr As String = "" : Dim wKz As String = "" : Dim wKom As String = "" : Dim wFak As String = "" : Dim wFornr As String = "" : Dim wTek As String = ""
        Dim wHeg As String = "" : Dim wErg As String = "" : Dim wZsu As String = "" : Dim wErgTxt As String = "" : Dim wTerm As String = ""
        ' wErg1 is the running sum for 'Z' subtotals and wErg2 the running sum for 'P' subtotals.
        ' Both are cleared on a sheet change and after they are written.
        Dim wErg1 As Decimal = 0 : Dim wErg2 As Decimal = 0 : Dim wErg3 As Decimal = 0
        Dim w1 As String = "" : Dim w2 As String = "" : Dim w3 As String = "" : Dim w4 As String = "" : Dim w5 As String = ""
        Dim wAdr1 As String = "" : Dim wAdr2 As String = "" : Dim wAdr3 As String = ""
        Dim wrz1 As String = "" : Dim wrz2 As String = "" : Dim wrz3 As String = "" : Dim wrz4 As String = "" : Dim wrz5 As String = ""
        ' wZaehl counts consecutive formula-22 rows. LZaehl counts consecutive formula-52 rows,
        ' and GZaehl consecutive formula-54 rows.
        Dim wZaehl As Integer = 0 : Dim LZaehl As Integer = 0 : Dim GZaehl As Integer = 0
        ' wM1 collects the current sheet's quantity and wM3 the quantity over all sheets, both
        ' from MKZ 3 rows.
        Dim wGra As String = "" : Dim wM1 As Decimal = 0 : Dim wM3 As Decimal = 0
        Dim wBlattLast As String = ""
        For i_kabmed As Integer = 0 To dtKABMED.Rows.Count - 1

            If wAnhaengen Then
                Try
                    ' In append mode the previous grid row is deactivated. A failure here, such as
                    ' a negative index, is ignored.
                    MEANZ.Rows(i_kabmed - 1).Activated = False
                    MEANZ.Rows(i_kabmed - 1).Selected = False
                Catch ex As Exception

                End Try
                ' Jumps the loop index to the last row, so in append mode only that row is
                ' processed. The subtotal sums still start at zero, so a 'Z' or 'P' row appended
                ' this way covers only itself.
                i_kabmed = dtKABMED.Rows.Count - 1
            End If

            wKom = "" : wFak = ""
            ' Rows on sheets that Blatt_Aktiv rejects are skipped completely: they appear in
            ' neither the grid nor any total, and they get no ZSU write-back.
            If Blatt_Aktiv(iBSStr(dtKABMED.Rows(i_kabmed)("BLATT")).Trim) Then
                If wBlattLast = "" Then
                    wBlattLast = iBSStr(dtKABMED.Rows(i_kabmed)("BLATT")).Trim
                Else
                    ' When BLATT changes, both running subtotals restart, so a 'Z' or 'P' subtotal
                    ' never spans two sheets.
                    If wBlattLast <> iBSStr(dtKABMED.Rows(i_kabmed)("BLATT")).Trim Then
                        wErg1 = 0
                        wBlattLast = iBSStr(dtKABMED.Rows(i_kabmed)("BLATT")).Trim
                        wErg2 = 0
                    End If
                End If
                ' Form-level state: it holds the address of the last active row read.
                LetzteAdresse = iBSStr(dtKABMED.Rows(i_kabmed)("ADRESSE")).Trim
                wAdr2 = iBSStr(dtKABMED.Rows(i_kabmed)("ADRVOR")).Trim
                wAdr3 = iBSStr(dtKABMED.Rows(i_kabmed)("ADRNAE")).Trim
                wTek = iBSStr(dtKABMED.Rows(i_kabmed)("FORMEL")).Trim
                ' Pads single-digit formula codes, so "5" becomes "05". Without this, the string
                ' comparisons against "00" and "30" would not match.
                If wTek.Length = 1 Then
                    wTek = "0" & wTek
                End If
                wAdr1 = iBSStr(dtKABMED.Rows(i_kabmed)("KTR")).Trim
                wFornr = iBSStr(dtKABMED.Rows(i_kabmed)("ARNR")).Trim
                wGra = iBSStr(dtKABMED.Rows(i_kabmed)("GRAFIK")).Trim

                ' Abfrage auf Blitz.
                If wTek = "22" Then
                    ' A formula-22 row whose RZ3 or RZ5 is "=" resets the count to 0, so the next
                    ' formula-22 row counts as 1 again, the head of a new group.
                    wZaehl = wZaehl + 1
                    If iBSStr(dtKABMED.Rows(i_kabmed)("RZ3")).Trim = "=" Or
                       iBSStr(dtKABMED.Rows(i_kabmed)("RZ5")).Trim = "=" Then wZaehl = 0
                Else
                    wZaehl = 0
                End If
                ' Check auf Kopfposition für Zwischensumme 'Z'
                If ((wAdr3 = "") And (wTek = "91")) _
                    Or (wTek <> "91") _
                    Or (wZaehl = 1) Then
                    ' KZ and KOMMENTAR are taken only for head rows: any non-91 formula, a 91 row
                    ' without ADRNAE, or the first row of a formula-22 group. Other formula-91
                    ' rows keep wKz empty, since it is cleared at the end of every row.
                    wKz = iBSStr(dtKABMED.Rows(i_kabmed)("KZ")).Trim
                    wKom = iBSStr(dtKABMED.Rows(i_kabmed)("KOMMENTAR")).Trim
                End If
                ' Factor text for formula 91, 00 or 30 without ADRVOR, and for formulas 22 and 23.
                ' For example, FAKTOR 2.5 formats as "2,500". The blanking only matches "0,000",
                ' which is the zero text under a comma-decimal culture. With VZ "-", a blank
                ' factor becomes "-1,000" and any other factor gets a leading minus.
                If ((wAdr2 = "") And (wTek = "91")) _
                    Or ((wAdr2 = "") And ((wTek = "00") Or (wTek = "30"))) _
                    Or (wTek = "23") _
                    Or (wTek = "22") Then
                    wKom = iBSStr(dtKABMED.Rows(i_kabmed)("KOMMENTAR")).Trim
                    wFak = iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")).ToString("##0.000")
                    If wFak = "0,000" Then wFak = ""
                    If iBSStr(dtKABMED.Rows(i_kabmed)("VZ")).Trim = "-" Then
                        If wFak = "" Then
                            wFak = "-1,000"
                        Else
                            wFak = "-" & wFak
                        End If
                    End If
                Else
                    ' Alle anderen denen kein Vorzeichen und Faktor zugeordnet werden darf.
                End If
                ' The same factor text again for formulas 00 and 30 whose ADRNAE is empty,
                ' regardless of ADRVOR.
                If ((wAdr3 = "") _
                    And ((wTek = "00") Or (wTek = "30"))) Then
                    wKom = iBSStr(dtKABMED.Rows(i_kabmed)("KOMMENTAR")).Trim
                    wFak = iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")).ToString("##0.000")
                    If wFak = "0,000" Then wFak = ""
                    If iBSStr(dtKABMED.Rows(i_kabmed)("VZ")).Trim = "-" Then
                        If wFak = "" Then
                            wFak = "-1,000"
                        Else
                            wFak = "-" & wFak
                        End If
                    End If
                End If
                ' The same factor text again for numeric formula codes 1 to 19. Codes that are not
                ' numeric fail this test through iBSInt.
                If iBSInt(wTek) > 0 _
                    And iBSInt(wTek) < 20 Then
                    wKom = iBSStr(dtKABMED.Rows(i_kabmed)("KOMMENTAR")).Trim
                    wFak = iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")).ToString("##0.000")
                    If wFak = "0,000" Then wFak = ""
                    If iBSStr(dtKABMED.Rows(i_kabmed)("VZ")).Trim = "-" Then
                        If wFak = "" Then
                            wFak = "-1,000"
                        Else
                            wFak = "-" & wFak
                        End If
                    End If
                Else
                    ' Alle anderen denen kein Vorzeichen und Faktor zugeordnet werden darf.
                End If
                wBlatt = iBSStr(dtKABMED.Rows(i_kabmed)("BLATT")).Trim
                wAdr = iBSStr(dtKABMED.Rows(i_kabmed)("ADRESSE")).Trim
                ' wTek is cleared here, so '*' text rows end up with an empty formula column and
                ' take the non-91 path in the grid test below.
                wTek = ""
                ' A '*' row is a pure text line: its term comes from KOM, and no result, subtotal
                ' or sum is touched.
                If wKz = "*" Then
                    wHeg = ""
                    wZsu = ""
                    wErgTxt = ""
                    wErg = ""
                    wTerm = iBSStr(dtKABMED.Rows(i_kabmed)("KOM")).Trim
                Else
                    wTek = iBSStr(dtKABMED.Rows(i_kabmed)("FORMEL")).Trim
                    If wTek.Length = 1 Then
                        wTek = "0" & wTek
                    End If
                    ' Formula 91 shows its stored TERM, and formulas 52 and 54 show fixed labels.
                    ' Every other formula builds its term from five operands.
                    If wTek = "91" Then
                        wTerm = iBSStr(dtKABMED.Rows(i_kabmed)("TERM")).Trim
                    Else
                        If wTek = "52" Then
                            wTerm = "Formel 52: Stationen - Breite 1/2"
                        ElseIf wTek = "54" Then
                            wTerm = "Formel 54: Stationen - Breite - Tiefe 1/2"
                        ElseIf wTek = "56" Then
                            ' A formula-56 term already holding "[LS" is shown as it is. Otherwise
                            ' a delivery-note line is built: WERT1 1234.5 gives
                            ' "1.234,500=[LS-Nr.:…" under a comma-decimal culture. WERT1 is also
                            ' copied into ERG, so the saving step further down stores it.
                            If iBSStr(dtKABMED.Rows(i_kabmed)("TERM")).Trim.IndexOf("[LS") >= 0 Then
                                wTerm = iBSStr(dtKABMED.Rows(i_kabmed)("TERM")).Trim
                            Else
                                wTerm = iBSDec(dtKABMED.Rows(i_kabmed)("WERT1")).ToString("###,###,##0.000") _
                                    & "=" _
                                    & "[LS-Nr.:" & iBSStr(dtKABMED.Rows(i_kabmed)("KOMMENTAR")).Trim _
                                    & "/Vom:" & iBSDate(dtKABMED.Rows(i_kabmed)("DATUM")) _
                                    & "] " _
                                    & iBSStr(dtKABMED.Rows(i_kabmed)("KOM")).Trim
                                dtKABMED.Rows(i_kabmed)("ERG") = iBSDec(dtKABMED.Rows(i_kabmed)("WERT1"))
                            End If
                        Else
                            ' Each operand is the reference text in ADRn if present, otherwise
                            ' WERTn formatted. Zero texts are blanked, except that formulas 21, 23
                            ' and 25 keep a zero first operand, and formulas 21, 22, 23 and 25
                            ' keep a zero second operand.
                            If iBSStr(dtKABMED.Rows(i_kabmed)("ADR1")).Trim = "" Then
                                w1 = iBSDec(dtKABMED.Rows(i_kabmed)("WERT1")).ToString("###,###,##0.000")
                                If wTek = "21" Or wTek = "23" Or wTek = "25" Then
                                    If wTek = "22" Then w1 = ""
                                Else
                                    If w1 = "0,000" Then w1 = ""
                                End If
                            Else
                                w1 = iBSStr(dtKABMED.Rows(i_kabmed)("ADR1")).Trim
                            End If
                            If iBSStr(dtKABMED.Rows(i_kabmed)("ADR2")).Trim = "" Then
                                w2 = iBSDec(dtKABMED.Rows(i_kabmed)("WERT2")).ToString("###,###,##0.000")
                                If wTek = "21" Or wTek = "22" Or wTek = "23" Or wTek = "25" Then
                                Else
                                    If w2 = "0,000" Then w2 = ""
                                End If
                            Else
                                w2 = iBSStr(dtKABMED.Rows(i_kabmed)("ADR2")).Trim
                            End If
                            If iBSStr(dtKABMED.Rows(i_kabmed)("ADR3")).Trim = "" Then
                                ' For operands three to five, formulas 21, 22 and 25 keep zero
                                ' texts. All other formulas, 23 included, blank them.
                                w3 = iBSDec(dtKABMED.Rows(i_kabmed)("WERT3")).ToString("###,###,##0.000")
                                If wTek = "21" Or wTek = "22" Or wTek = "25" Then
                                ElseIf wTek = "23" Then
                                    If w3 = "0,000" Then w3 = ""
                                Else
                                    If w3 = "0,000" Then w3 = ""
                                End If
                            Else
                                w3 = iBSStr(dtKABMED.Rows(i_kabmed)("ADR3")).Trim
                            End If
                            If iBSStr(dtKABMED.Rows(i_kabmed)("ADR4")).Trim = "" Then
                                w4 = iBSDec(dtKABMED.Rows(i_kabmed)("WERT4")).ToString("###,###,##0.000")
                                If wTek = "21" Or wTek = "22" Or wTek = "25" Then
                                ElseIf wTek = "23" Then
                                    If w4 = "0,000" Then w4 = ""
                                Else
                                    If w4 = "0,000" Then w4 = ""
                                End If
                            Else
                                w4 = iBSStr(dtKABMED.Rows(i_kabmed)("ADR4")).Trim
                            End If
                            If iBSStr(dtKABMED.Rows(i_kabmed)("ADR5")).Trim = "" Then
                                w5 = iBSDec(dtKABMED.Rows(i_kabmed)("WERT5")).ToString("###,###,##0.000")
                                If wTek = "21" Or wTek = "22" Or wTek = "25" Then
                                ElseIf wTek = "23" Then
                                    If w5 = "0,000" Then w5 = ""
                                Else
                                    If w5 = "0,000" Then w5 = ""
                                End If
                            Else
                                w5 = iBSStr(dtKABMED.Rows(i_kabmed)("ADR5")).Trim
                            End If
                            wrz1 = iBSStr(dtKABMED.Rows(i_kabmed)("RZ1")).Trim
                            wrz2 = iBSStr(dtKABMED.Rows(i_kabmed)("RZ2")).Trim
                            wrz3 = iBSStr(dtKABMED.Rows(i_kabmed)("RZ3")).Trim
                            wrz4 = iBSStr(dtKABMED.Rows(i_kabmed)("RZ4")).Trim
                            wrz5 = iBSStr(dtKABMED.Rows(i_kabmed)("RZ5")).Trim
                            ' Formula 21 drops operands four and five when RZ3 is "=". It turns a
                            ' kept zero first operand into blanks so the column alignment is
                            ' preserved.
                            If wTek = "21" Then
                                If wrz3 = "=" Then
                                    w4 = ""
                                    w5 = ""
                                End If
                                If w1 = "0,000" Then
                                    w1 = "     "
                                End If
                            End If
                            If wTek = "22" And wrz3 = "=" Then
                                w4 = ""
                                w5 = ""
                            End If
                            ' Formula 25 never shows a fifth operand.
                            If wTek = "25" Then
                                w5 = ""
                            End If
                            ' Joins each operand with its RZ sign, using one space before the sign
                            ' and two after, and trims the end. For example, "2,000", "*",
                            ' "3,000", "=" with everything else empty gives "2,000 *  3,000 =".
                            wTerm = iBSStr(w1 & " " & wrz1 & "  " &
                                          w2 & " " & wrz2 & "  " &
                                          w3 & " " & wrz3 & "  " &
                                          w4 & " " & wrz4 & "  " &
                                          w5 & " " & wrz5).Trim
                        End If
                    End If
                    ' 'H' rows show their ERG in the HEG column and feed no subtotal. All other
                    ' rows show ERG in the ERG column and add to the running subtotals.
                    If wKz = "H" Then
                        wErg = iBSDec(dtKABMED.Rows(i_kabmed)("ERG")).ToString("###,###,##0.000")
                        If wErg = "0,000" Then wErg = ""
                        wHeg = ""
                        wZsu = ""
                        wErgTxt = ""
                    Else
                        wErg = ""
                        wHeg = iBSDec(dtKABMED.Rows(i_kabmed)("ERG")).ToString("###,###,##0.000")
                        If wHeg = "0,000" Then wHeg = ""
                        If wTek <> "52" And wTek <> "54" Then
                            ' Formula 52 and 54 rows are kept out of the plain sum here, because
                            ' their own blocks below manage wErg1. wErg2 for 'P' takes every row.
                            wErg1 = wErg1 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                        End If
                        wErg2 = wErg2 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                        ' Breite 1/2
                        If wTek = "52" Then
                            ' The first row of a formula-52 run restarts wErg1 with its own ERG,
                            ' dropping what came before. For example, ERG 10 (formula 00), then 4
                            ' and 6 (formula 52), gives wErg1 4 and then 10.
                            If LZaehl = 0 Then
                                LZaehl = LZaehl + 1
                                wErg1 = iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                            Else
                                LZaehl = LZaehl + 1
                                wErg1 = wErg1 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                            End If
                        Else
                            ' A run of 52 rows followed by any other formula clears wErg1, so a
                            ' run's sum never carries into later rows. The 54 block below applies
                            ' the same rule with GZaehl.
                            If LZaehl > 0 Then wErg1 = 0
                            LZaehl = 0
                        End If
                        ' Breite + Tiefe 1/2
                        If wTek = "54" Then
                            If GZaehl = 0 Then
                                GZaehl = GZaehl + 1
                                wErg1 = iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                            Else
                                GZaehl = GZaehl + 1
                                wErg1 = wErg1 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                            End If
                        Else
                            If GZaehl > 0 Then wErg1 = 0
                            GZaehl = 0
                        End If
                        ' ZSU is zeroed first, so only a 'Z' or 'P' row with an empty ADRNAE keeps
                        ' a nonzero subtotal.
                        dtKABMED.Rows(i_kabmed)("ZSU") = 0
                        If wKz = "Z" Then
                            If wAdr3 = "" Then
                                ' For a 'Z' row of formula 54 or 52, a nonzero FAKTOR scales the
                                ' subtotal, rounded to 2 places away from zero. Continuing the
                                ' example above, FAKTOR 0.5 turns 10 into ZSU 5.
                                If iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")) <> 0 And wTek = "54" Then
                                    wErg1 = Math.Round(wErg1 * iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")), 2, MidpointRounding.AwayFromZero)
                                End If
                                If iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")) <> 0 And wTek = "52" Then
                                    wErg1 = Math.Round(wErg1 * iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")), 2, MidpointRounding.AwayFromZero)
                                End If
                                dtKABMED.Rows(i_kabmed)("ZSU") = wErg1
                                wErg1 = 0
                            End If
                            LZaehl = 0
                            GZaehl = 0
                        Else
                            ' A 'P' row with an empty ADRNAE takes the running sum of all rows
                            ' since the last 'P' row or sheet change.
                            If wKz = "P" Then
                                If wAdr3 = "" Then
                                    dtKABMED.Rows(i_kabmed)("ZSU") = wErg2
                                    wErg2 = 0
                                End If
                            Else
                                dtKABMED.Rows(i_kabmed)("ZSU") = 0
                            End If

                        End If
                        wZsu = iBSDec(dtKABMED.Rows(i_kabmed)("ZSU")).ToString("###,###,##0.000")
                        If wZsu = "0,000" Then wZsu = ""
                    End If
                End If
                ' With the single-sheet option checked, rows from other sheets are left out of the
                ' grid, but they have already updated the subtotals above.
                If tsm_1BLATT.Checked = True And wBlatt <> BLATT.Value Then
                Else
                    If ((wAdr3 = "") And (wTek = "91")) _
                       Or (wTek <> "91") _
                       Or (wZaehl = 1) Then
                        Try
                            ' On a 'Z' row of formula 52 or 54, the FAK column shows the factor
                            ' that scaled the subtotal, replacing the text built earlier.
                            If wTek = "54" And wKz = "Z" And iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")) <> 0 Then
                                wFak = iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")).ToString("##0.000")
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            If wTek = "52" And wKz = "Z" And iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")) <> 0 Then
                                wFak = iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")).ToString("##0.000")
                            End If
                        Catch ex As Exception

                        End Try

                        ' Values go in by column position, so the eighth value, wHeg, lands in the
                        ' ERG column.
                        dtMED.Rows.Add(wBlatt, wKz, wTek, wKom, wFak, wTerm, wErg, wHeg, wZsu, wAdr, wAdr1, wFornr, wGra)
                    Else
                        ' Formula-91 rows that fail the head-row test land here with their KZ
                        ' shown as empty.
                        If wKz = "*" Then
                            dtMED.Rows.Add(wBlatt, "*", wTek, wKom, wFak, wTerm, wErg, wHeg, wZsu, wAdr, wAdr1, wFornr, wGra)
                        Else
                            dtMED.Rows.Add(wBlatt, "", wTek, wKom, wFak, wTerm, wErg, wHeg, wZsu, wAdr, wAdr1, wFornr, wGra)
                        End If
                    End If
                End If
                ' Text rows and 'H' rows are left out of every quantity total.
                If wKz = "*" Or wKz = "H" Then
                Else
                    ' Menge auf LV ermitteln.
                    If iBSInt(dtKABMED.Rows(i_kabmed)("MKZ")) = 3 Then
                        ' MKZ 3 rows feed the overall total wM3 and, on the current sheet, wM1. A
                        ' 'Z' row of formula 52 with a factor other than 0 or 1 contributes its
                        ' scaled ZSU instead of ERG.
                        If wBlatt = BLATT.Value Then
                            ' Blitz 52
                            If wTek = 52 And wKz = "Z" And iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")) <> 0 _
                            And iBSDec(dtKABMED.Rows(i_kabmed)("FAKTOR")) <> 1 Then
                                wM1 = wM1 + iBSDec(dtKABMED.Rows(i_kabmed)("ZSU"))
                                wM3 = wM3 + iBSDec(dtKABMED.Rows(i_kabmed)("ZSU"))
                            Else
                                wM1 = wM1 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                                wM3 = wM3 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                            End If
                        Else
                            wM3 = wM3 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                        End If
                    End If
                    If tsm_1BLATT.Checked = True And wBlatt <> BLATT.Value Then
                    Else
                        ' MKZ 1, 2 and 9 results go into the LV, VA and GS totals. With the
                        ' single-sheet option checked, only rows of the current sheet count.
                        If iBSInt(dtKABMED.Rows(i_kabmed)("MKZ")) = 1 Then
                            LV_ERGAB = LV_ERGAB + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                        ElseIf iBSInt(dtKABMED.Rows(i_kabmed)("MKZ")) = 2 Then
                            VA_ERGAB = VA_ERGAB + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                        ElseIf iBSInt(dtKABMED.Rows(i_kabmed)("MKZ")) = 9 Then
                            GSUMME_ERGAB = GSUMME_ERGAB + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                        End If
                    End If
                End If
                If tsm_1BLATT.Checked And iBSInt(dtKABMED.Rows(i_kabmed)("MKZ")) = 3 = False And wBlatt = BLATT.Value Then
                    wM1 = wM1 + iBSDec(dtKABMED.Rows(i_kabmed)("ERG"))
                End If
                wKz = ""
            End If
        Next
        Try
            ' Hands the ERG and ZSU values written into dtKABMED back to daKABMED. If this fails,
            ' the error is reported and the method leaves before the grid and totals are
            ' refreshed.
            daKABMED.Update(dtKABMED)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim MSG As New Fehlermeldung(ST, ex, False, "")

            Exit Sub
        End Try
        MEANZ.Show()
        MEANZ.DataSource = dtMED
        ' The wM1 built in the loop is discarded. The sheet quantity is recomputed from the grid's
        ' ERG column (the wHeg text) for rows of the current sheet that are not '*' or 'H' rows.
        wM1 = 0
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In MEANZ.Rows
            If iBSStr(ROW.Cells("KZ_").Value).Trim <> "*" And iBSStr(ROW.Cells("KZ_").Value).Trim <> "H" Then
                If iBSStr(ROW.Cells("BNR").Value).Trim = iBSStr(BLATT.Value).Trim Then
                    wM1 = wM1 + iBSDec(ROW.Cells("ERG").Value)
                End If
            End If
        Next
        BL_MENGE.Value = wM1.ToString("###,###,##0.000")
        GS_MENGE.Value = wM3.ToString("###,###,##0.000")
        ' Prices are EP_FAK times the quantity, rounded to 2 places away from zero. For example,
        ' 0.25 × 0.5 = 0.125 gives 0,13.
        TP.Value = Math.Round(iBSDec(EP_FAK.Value) * iBSDec(BL_MENGE.Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        GP.Value = Math.Round(iBSDec(EP_FAK.Value) * iBSDec(GS_MENGE.Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        TP.Appearance.BackColor = FARBE_ANZ_H
        GP.Appearance.BackColor = FARBE_WIF_H
        ' A quantity above 110% of LV_MENGE is highlighted: with LV_MENGE 100, a value of 111
        ' turns RosyBrown. Nothing here resets the color once it has been set.
        If iBSDec(GS_MENGE.Value) > iBSDec(LV_MENGE.Value) * 1.1 Then GS_MENGE.Appearance.BackColor = System.Drawing.Color.RosyBrown
        If iBSDec(BL_MENGE.Value) > iBSDec(LV_MENGE.Value) * 1.1 Then BL_MENGE.Appearance.BackColor = System.Drawing.Color.RosyBrown

        ' The LV/VA/GS summary is shown once per request. The check box is cleared afterwards, so
        ' the next refresh skips the dialog.
        If tsb_LVVA.Checked Then
            If LV_ERGAB <> 0 Or VA_ERGAB <> 0 Or GSUMME_ERGAB <> 0 Then
                ' ASKText is filled item by item (texts T0 to T5, buttons B0 to B5 and BI) before
                ' ASK shows it, with DollarStatus set to 0 first.
                ASKText = ""
                PutItemID(ASKText, "T0", "Gesamtmenge aus LV Berechnung: " & LV_ERGAB.ToString("###,###,##0.000") & " " & H_ME.Value)
                PutItemID(ASKText, "T1", "Gesamtmenge aus VA Berechnung: " & VA_ERGAB.ToString("###,###,##0.000") & " " & H_ME.Value)
                PutItemID(ASKText, "T2", "Gesamtmenge aus GS Berechnung: " & GSUMME_ERGAB.ToString("###,###,##0.000") & " " & H_ME.Value)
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
            Else
                ' When all three totals are zero, a notice is shown instead, saying that the Σ
                ' button only sums the LV, VA and GS takeoffs.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Mengenermittlung 'LV', 'VA' oder 'GS' in der aktuellen Position vorhanden.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Über die Schaltfläche 'Σ' werden nur die Summen aus der 'LV', 'VA' und 'GS' Mengenermittlung ermittelt!")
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
            End If
            tsb_LVVA.Checked = False
        End If
        Try
            ' Activates the last grid row and scrolls it into view. On an empty grid this fails,
            ' and the failure is ignored.
            MEANZ.Rows(MEANZ.Rows.Count - 1).Activated = True
            MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
        Catch ex As Exception

        End Try

    End Sub


End Class
