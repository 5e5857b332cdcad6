' Saves the invoice detail lines shown in grid RDANZ into table KABRDA and writes the total back
' to KABRKO. L_SPEICHERN_RD first has L_RD_LOE delete all stored lines for the current key. It
' then inserts one row for each non-empty grid line, numbering them 10, 20, 30 and so on. Lines
' flagged R hold arithmetic expressions; their results are summed and written by L_RD_ERZ as MENGE
' of the latest non-R line. All three methods derive the same key from ALF_FNR, DD_TYP, DD_BKR and
' H_RNR, share daKABRDA and dtKABRDA, and each replaces the adapter's select command.
Option Explicit On
Option Strict Off

Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports iBSWindowsControls2
Imports GL


Partial Public Class KABRK300

    Inherits CYLARIA.ENTW.iBS.iBSForm


    Sub L_SPEICHERN_RD()
        Dim l_jahr As Integer = 0, l_bkr As Integer = 0
        Dim l_row As DataRow
        Dim _kzei As Integer
        Dim l_text As String
        Dim l_zeile As Integer, l_text3 As String

        ' Only type R has a year and BKR, and DD_BKR must then hold two dot-separated numbers: for
        ' example, 12.3 gives l_jahr 12 and l_bkr 3. Without a dot, index 1 throws, and this code
        ' is outside any Try. Other types store 0 for both.
        If DD_TYP.Value = "R" Then
            Dim _ro As String() = DD_BKR.Value.split("."c)
            l_jahr = iBSInt(_ro(0))
            l_bkr = iBSInt(_ro(1))
        Else
            l_jahr = 0
            l_bkr = 0
        End If

        l_text = ""
        L_RECHNEN()
        ' Deleting every stored line with this key first means the loop below rewrites the whole
        ' set instead of merging it with old rows.
        L_RD_LOE()
        ' The builder writes the lines by the table's columns, read through a select (the commands
        ' the adapter was given before are disposed).
        daKABRDA.SelectCommand = New Odbc.OdbcCommand("SELECT * FROM KABRDA WHERE FIRMA = -1", cnnPGMKAIBS)

        If tsm_SA.Checked = True Then
            L_PB_ANZ("EIN", rd_anz)
        End If

        ' l_zeile numbers the saved lines, _kzei remembers the ZEILE of the last non-R line as the
        ' target for R results, and w_menge is the running sum of those results.
        l_zeile = 0 : _kzei = 0
        Dim w_menge As Decimal = 0

        Dim _row As UltraGridRow

        Try
            For Each _row In RDANZ.Rows
                l_text = iBSStr(_row.Cells("KZ_").Value).Trim & iBSStr(_row.Cells("BNR").Value).Trim _
                         & iBSStr(_row.Cells("BDA").Value).Trim & iBSStr(_row.Cells("BEZ").Value).Trim _
                         & iBSStr(_row.Cells("FAK").Value).Trim & iBSStr(_row.Cells("SAK").Value).Trim

                ' A row whose six text cells are all blank, or whose LKZ flag is set, is not saved
                ' and uses no line number.
                If l_text = "" Or _row.Cells("LKZ").Value = True Then
                    Continue For
                End If

                If _row.Activated = True Then
                    _row.Activated = False
                Else
                    _row.Activated = True
                End If

                If tsm_SA.Checked = True Then
                    UPB.PerformStep()
                End If

                If iBSStr(_row.Cells("KZ_").Value).Trim <> "R" And w_menge <> 0 Then
                    L_RD_ERZ(_kzei, w_menge)
                    w_menge = 0
                End If

                Try

                    ' dtKABRDA may be the table L_RD_ERZ just filled with one existing row. Update
                    ' sends only Added or Modified rows and accepts changes afterwards, so rows
                    ' already written are not inserted again.
                    l_row = dtKABRDA.NewRow

                    l_row("FIRMA") = ALF_FNR
                    l_row("TYP") = DD_TYP.Value
                    l_row("JAHR") = l_jahr
                    l_row("BKR") = l_bkr

                    l_row("NUMMER") = H_RNR.Value

                    ' Numbering starts at 10 and steps by 10, so ZEILE 0 is never written; the
                    ' counter also advances for a row whose save fails.
                    l_zeile = l_zeile + 10

                    l_row("ZEILE") = l_zeile

                    l_row("KZ") = iBSStr(_row.Cells("KZ_").Value).Trim
                    l_row("BNR") = iBSStr(_row.Cells("BNR").Value).Trim
                    l_row("MENGE") = iBSDec(_row.Cells("MEN").Value)
                    l_row("ME") = iBSStr(_row.Cells("ME_").Value).Trim
                    l_row("TEXT") = iBSStr(_row.Cells("BEZ").Value).Trim
                    l_row("FAKTOR") = iBSDec(_row.Cells("FAK").Value)
                    l_row("UST") = iBSInt(_row.Cells("UST").Value)
                    ' A tax code equal to USTNR is stored as 0.
                    If iBSInt(_row.Cells("UST").Value) = iBSInt(USTNR.Value) Then
                        l_row("UST") = 0
                    End If
                    l_row("PROZENT") = iBSDec(_row.Cells("PRO").Value)
                    l_row("ELKO") = iBSInt(_row.Cells("SAK").Value)
                    l_row("KOST") = iBSInt(_row.Cells("KST").Value)
                    l_row("BMENGE") = iBSInt(_row.Cells("KTR").Value)
                    l_row("ARTIKEL") = iBSStr(_row.Cells("ANR").Value).Trim
                    l_row("ST5") = iBSStr(_row.Cells("ST5").Value)
                    l_row("ST4") = iBSStr(_row.Cells("ST4").Value)
                    l_row("ST3") = iBSStr(_row.Cells("ST3").Value)
                    l_row("ST2") = iBSStr(_row.Cells("ST2").Value)
                    l_row("ST1") = iBSStr(_row.Cells("ST1").Value)
                    l_row("POS") = iBSStr(_row.Cells("POS").Value)
                    l_row("IND") = iBSStr(_row.Cells("IND").Value)

                    'werte aus Datum wandeln
                    Try
                        ' An empty date is stored as an empty string, while a conversion error is
                        ' swallowed and leaves DATUM unassigned on the new row.
                        If iBSStr(_row.Cells("BDA").Value) = "" Then
                            l_row("DATUM") = ""
                        Else
                            l_row("DATUM") = iBSDate(_row.Cells("BDA").Value)
                        End If
                    Catch ex As Exception

                    End Try


                    dtKABRDA.Rows.Add(l_row)
                    ' Each row reaches the database at once, so a later error in the loop does not
                    ' undo lines already saved.
                    daKABRDA.Update(dtKABRDA)

                    ' An R line with text is an expression to evaluate; an R line with empty BEZ
                    ' adds nothing and leaves _kzei unchanged.
                    If iBSStr(_row.Cells("KZ_").Value).Trim = "R" And iBSStr(_row.Cells("BEZ").Value).Trim <> "" Then
                        l_text3 = iBSStr(_row.Cells("BEZ").Value).Trim
                        If l_text3 <> "" Then
                            ' Numbers written with a leading decimal comma get a 0 in front, both
                            ' at the start and after an operator or parenthesis, so ',5+(,25*2)'
                            ' becomes '0,5+(0,25*2)'.
                            If l_text3.Substring(0, 1) = "," Then
                                l_text3 = "0" & l_text3
                            End If

                            Dim sb As New System.Text.StringBuilder
                            sb.Append(l_text3)
                            sb.Replace("+,", "+0,")
                            sb.Replace("-,", "-0,")
                            sb.Replace("*,", "*0,")
                            sb.Replace("/,", "/0,")
                            sb.Replace(":,", ":0,")
                            sb.Replace("(,", "(0,")
                            sb.Replace("),", ")0,")
                            l_text3 = sb.ToString
                        End If

                        Dim _TX() As String = l_text3.Split(" "c)
                        Dim _gleich As String = ""
                        Dim _wert As Decimal = 0
                        rechner1 = New rechnen
                        ' Only the text before the first space is evaluated, and only its part
                        ' before an '=' sign, so '2*3=6 x' evaluates '2*3'. An '=' at position 0
                        ' is not cut off.
                        Dim _Teile As String() = l_text3.Split(" "c)

                        Try
                            Dim Stelle As Integer
                            Dim _wert1 As String()
                            Stelle = _Teile(0).IndexOf("=")
                            If Stelle > 0 Then
                                _wert1 = _Teile(0).Split("="c)
                                _Teile(0) = _wert1(0)
                            End If
                            ' The result is rounded to 3 decimals away from zero, and any
                            ' evaluation error counts as 0 instead of stopping the save.
                            _wert = Math.Round(rechner1.Eval(_Teile(0), GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
                        Catch ex As Exception
                            _wert = 0
                        End Try

                        w_menge = w_menge + _wert

                    Else
                        If iBSStr(_row.Cells("KZ_").Value).Trim <> "R" Then
                            ' This line's ZEILE becomes the target for the R lines that follow.
                            _kzei = l_zeile
                        End If
                    End If


                    Me.iBS_SetStatusText("Speichern der Rechnungsdaten '" & l_zeile & "' aktiv...")
                    Me.Refresh()

                Catch ex As Exception
                    Dim _Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                    ' The unsaved row is discarded. If it was a normal line, _kzei becomes 0, so
                    ' the following R sum targets ZEILE 0, which L_RD_ERZ never finds, rather than
                    ' landing on an earlier line.
                    If iBSStr(_row.Cells("KZ_").Value).Trim <> "R" Then _kzei = 0
                    dtKABRDA.RejectChanges()
                    Continue For
                Finally

                End Try
            Next
        Catch ex As Exception
            ' An error outside a single row ends the save here, which skips the final sum flush,
            ' the totals and L_SCHALTEN.
            Dim _Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' This flushes the R lines that follow the last normal line.
        If w_menge <> 0 Then
            L_RD_ERZ(_kzei, w_menge)
        End If

        L_PB_ANZ("AUS", 0)

        If tsm_SA.Checked = True Then
            L_ANZ_RK(H_RNR.Value)
        End If


        Try

            ' With AZ_Merker False, the shown total is rsumme times ust_fak rounded to cents;
            ' otherwise it is rsumme unchanged. Errors, such as RKANZ having no active row, are
            ' ignored.
            If AZ_Merker = False Then
                RKANZ.ActiveRow.Cells("RSUM").Value = Math.Round(rsumme * ust_fak, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            Else
                RKANZ.ActiveRow.Cells("RSUM").Value = rsumme.ToString("###,###,##0.00")
            End If

        Catch ex As Exception

        End Try

        Try
            ' The first header row gets the unconverted rsumme whatever AZ_Merker is. On failure,
            ' an error text and a single OK choice are passed to ASK.
            dtKABRKO.Rows(0)("RSUMME") = rsumme
            daKABRKO.Update(dtKABRKO)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Zurückschreiben der Rechnungssumme!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        End Try

        ebene = 1

        L_SCHALTEN()
    End Sub

    ''' <summary>
    ''' Deletes every KABRDA line for the current firm, type, year, BKR and number.
    ''' </summary>
    Private Sub L_RD_LOE()
        Dim l_cmd As Odbc.OdbcCommand
        Dim l_jahr As Integer = 0, l_bkr As Integer = 0

        If DD_TYP.Value = "R" Then
            Dim _ro As String() = DD_BKR.Value.split("."c)
            l_jahr = iBSInt(_ro(0))
            l_bkr = iBSInt(_ro(1))
        Else
            l_jahr = 0
            l_bkr = 0
        End If

        l_cmd = New Odbc.OdbcCommand

        Try
            l_cmd.Parameters.Clear()
            l_cmd.Connection = cnnPGMKAIBS
            l_cmd.CommandText = "DELETE FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
            ' ODBC binds ? markers by position, so parameters must be added in the same order as
            ' the placeholders.
            l_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
            l_cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
            l_cmd.Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = l_jahr
            l_cmd.Parameters.Add("BKR", Odbc.OdbcType.Char).Value = l_bkr
            l_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_RNR.Value

            l_cmd.CommandType = CommandType.Text
            daKABRDA.SelectCommand = l_cmd

            l_cmd.ExecuteNonQuery()

        Catch ex As Exception
            Dim _Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If l_cmd IsNot Nothing Then l_cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets MENGE of the stored line whose ZEILE is _lzeile, under the current key, to _erz.
    ''' _lzeile is only read. If no such line exists, as with _lzeile 0, nothing is changed.
    ''' </summary>
    Private Sub L_RD_ERZ(ByRef _lzeile As Integer, ByVal _erz As Decimal)
        Dim l_cmd As Odbc.OdbcCommand
        Dim l_jahr As Integer = 0, l_bkr As Integer = 0

        If DD_TYP.Value = "R" Then
            Dim _ro As String() = DD_BKR.Value.split("."c)
            l_jahr = iBSInt(_ro(0))
            l_bkr = iBSInt(_ro(1))
        Else
            l_jahr = 0
            l_bkr = 0
        End If

        l_cmd = New Odbc.OdbcCommand

        Try
            l_cmd.Parameters.Clear()
            l_cmd.Connection = cnnPGMKAIBS
            l_cmd.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? AND ZEILE = ?"
            l_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
            l_cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
            l_cmd.Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = l_jahr
            l_cmd.Parameters.Add("BKR", Odbc.OdbcType.Char).Value = l_bkr
            l_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_RNR.Value
            l_cmd.Parameters.Add("ZEILE", Odbc.OdbcType.Char).Value = _lzeile

            l_cmd.CommandType = CommandType.Text
            ' The adapter's select must be this single-line query, because the following Update
            ' acts on the row filled through it.
            daKABRDA.SelectCommand = l_cmd

            ' dtKABRDA is replaced by a new table holding just this row, and the caller keeps
            ' adding new lines to that table.
            dtKABRDA = New DataTable
            daKABRDA.Fill(dtKABRDA)

            If dtKABRDA.Rows.Count = 0 Then
                l_cmd.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            Dim _Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            l_cmd.Dispose()
            Exit Sub
        Finally

        End Try

        Try

            ' Only MENGE changes, so Update writes this one modified row.
            dtKABRDA.Rows(0)("MENGE") = _erz
            daKABRDA.Update(dtKABRDA)

        Catch ex As Exception
            Dim _Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If l_cmd IsNot Nothing Then l_cmd.Dispose()
        End Try
    End Sub


End Class
