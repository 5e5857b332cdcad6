' Handles the end of a cell edit in the EKANZ grid and writes the edited cost, price or
' designation back to KABEKT rows. A KOS edit updates only the one row addressed by the grid row's
' OZ_, TL_ and EK_ cells. An EKO or BEZ edit loads every KABEKT row with the same designation in
' the KaVon to KaBis range, asks for confirmation, and writes the new value to all of them. Each
' path reloads dtKABEKT_UP through daKABEKT_UP and adds the rows fetched to KABPA218_EKT. Messages
' go through ASKText, PutItemID and BAR_Subs.ASK, and the answer comes back in DollarStatus.
Imports GL
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS
Imports System
Imports System.Windows.Forms
Imports Infragistics.Win

Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs after any cell of EKANZ leaves edit mode; only the BEZ, EKO and KOS columns lead to
    ''' work, and any other column leaves w_spalte empty so no branch below matches.
    ''' </summary>
    Private Sub EKANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles EKANZ.AfterExitEditMode
        ' ASKText is cleared before anything else, so it is empty even when StartMerker makes the
        ' handler return at once.
        ASKText = ""
        If StartMerker = True Then Exit Sub

        Dim w_spalte As String = ""

        Select Case EKANZ.ActiveCell.Column.Key
            Case "BEZ"
                w_spalte = "BEZ"
            Case "EKO"
                w_spalte = "EKO"
            Case "KOS"
                w_spalte = "KOS"
        End Select

        '*** Die Kosten pro Menge ***
        If w_spalte = "KOS"
            ' The cell is rewritten with two decimals and group separators in the current culture,
            ' e.g. 1234.5 becomes 1,234.50 under an English culture; the same formatting is used
            ' for EKO below.
            EKANZ.ActiveRow.Cells("KOS").Value = iBSDec(EKANZ.ActiveRow.Cells("KOS").Value).ToString("###,###,##0.00")

            ' The command is disposed in the Finally block on every exit from the Try, including
            ' the early Exit Sub after the warning.
            Dim cmdDBREAD As Odbc.OdbcCommand = New Odbc.OdbcCommand()

            Try
                '*** EKT lesen ***
                cmdDBREAD.Parameters.Clear()
                cmdDBREAD.Connection = cnnPGMKAIBS
                ' ODBC binds the "?" markers by position, so the Parameters.Add calls below must
                ' keep the order FIRMA, PROJEKT, OZ, TL, NR.
                cmdDBREAD.CommandText = "SELECT * FROM KABEKT WHERE " &
                                        "FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"

                cmdDBREAD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdDBREAD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

                cmdDBREAD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = EKANZ.ActiveRow.Cells("OZ_").Value
                cmdDBREAD.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(EKANZ.ActiveRow.Cells("TL_").Value)
                cmdDBREAD.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSInt(EKANZ.ActiveRow.Cells("EK_").Value)

                cmdDBREAD.CommandType = CommandType.Text
                daKABEKT_UP.SelectCommand = cmdDBREAD

                ' A new DataTable replaces the old one so that Fill builds its columns from this
                ' SELECT * result.
                dtKABEKT_UP.Clear()
                dtKABEKT_UP = New DataTable
                daKABEKT_UP.Fill(dtKABEKT_UP)

                If dtKABEKT_UP.Rows.Count > 0 Then
                    ' Only the first fetched row gets the new cost; the value is read back from
                    ' the cell just reformatted above.
                    dtKABEKT_UP.Rows(0).Item("KOS") = iBSDec(EKANZ.ActiveRow.Cells("KOS").Value)
                    Try
                        ' Update sends the changed row back through daKABEKT_UP; on failure a
                        ' Fehlermeldung is built from the stack trace and exception, and the
                        ' handler stops before KABPA218_EKT is raised.
                        daKABEKT_UP.Update(dtKABEKT_UP)
                    Catch ex As Exception
                        Dim trace As StackTrace = New StackTrace()
                        Dim fehler As Fehlermeldung = New Fehlermeldung(trace, ex)
                        Exit Sub
                    End Try
                Else
                    ASKText = ""
                    ' No row matched the key, so a single-button warning names the TL_ and EK_
                    ' values that were searched for and the handler ends without writing.
                    PutItemID(ASKText, "T0", "Kann den EKT TL=" & iBSInt(EKANZ.ActiveRow.Cells("TL_").Value) _
                              & "EKT=" & iBSInt(EKANZ.ActiveRow.Cells("EK_").Value) & " nicht lesen!")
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
                    ' DollarStatus is reset to 0 before every ASK call, so a stale answer from an
                    ' earlier dialog cannot be mistaken for the current one.
                    DollarStatus = 0

                    BAR_Subs.ASK()

                    Exit Sub
                End If
            Catch ex As Exception
                Dim trace As StackTrace = New StackTrace()
                Dim fehler As Fehlermeldung = New Fehlermeldung(trace, ex)
                Exit Sub
            Finally
                If cmdDBREAD IsNot Nothing Then cmdDBREAD.Dispose()
            End Try

            ' Reached only after a successful update of at least one fetched row, so the counter
            ' grows by the number of rows read, not by the number changed.
            KABPA218_EKT = KABPA218_EKT + dtKABEKT_UP.Rows.Count

        Else

            '*** Die Bezeichnung und die Kosten pro Einheit ***
            If w_spalte = "EKO"
                ' A price change spreads to rows by designation, so without a BEZ there is no key;
                ' the cell goes back to eko_alt and nothing is read or written.
                If iBSStr(EKANZ.ActiveRow.Cells("BEZ").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Bezeichung des EKT nicht vorhanden!")
                    PutItemID(ASKText, "T1", "Eine Preisaktualisierung ist nur bei vorhandener Bezeichnung möglich!")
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

                    BAR_Subs.ASK()

                    EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(eko_alt).ToString("###,###,##0.00")

                    Exit Sub
                End If

                ' The edited price is normalised to two decimals first, so eko_neu is compared
                ' with eko_alt as a decimal rather than as text.
                EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(EKANZ.ActiveRow.Cells("EKO").Value).ToString("###,###,##0.00")

                Dim eko_neu As Decimal

                eko_neu = iBSDec(EKANZ.ActiveRow.Cells("EKO").Value)

                ' An unchanged price ends the handler before any database access or dialog.
                If eko_neu = eko_alt Then
                    Exit Sub
                End If

                Dim cmdDBREAD As Odbc.OdbcCommand = New Odbc.OdbcCommand()

                Try
                    '*** EKT lesen ***
                    cmdDBREAD.Parameters.Clear()
                    cmdDBREAD.Connection = cnnPGMKAIBS
                    ' Loads every row of the company and project with the same designation whose
                    ' KA lies between KaVon and KaBis, ordered by NR; the two KA parameters share
                    ' a name but are bound by position, lower bound first.
                    cmdDBREAD.CommandText = "SELECT * FROM KABEKT WHERE " &
                                            "FIRMA = ? AND PROJEKT = ? AND BEZ = ? AND (KA >= ? AND KA <= ?) ORDER BY NR"

                    cmdDBREAD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdDBREAD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    ' The designation is trimmed before it is bound, so trailing blanks in the
                    ' cell do not affect the match.
                    cmdDBREAD.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = iBSStr(EKANZ.ActiveRow.Cells("BEZ").Value).Trim
                    cmdDBREAD.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaVon
                    cmdDBREAD.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaBis

                    cmdDBREAD.CommandType = CommandType.Text
                    daKABEKT_UP.SelectCommand = cmdDBREAD

                    dtKABEKT_UP.Clear()
                    dtKABEKT_UP = New DataTable
                    daKABEKT_UP.Fill(dtKABEKT_UP)

                    If dtKABEKT_UP.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Kann die EKT's '" & iBSStr(EKANZ.ActiveRow.Cells("BEZ").Value).Trim & "' nicht lesen!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Kostenart Von: " & KaVon & " | Kostenart Bis: " & KaBis)
                        PutItemID(ASKText, "T4", "")
                        ' The hint suggests switching the view to the row's own KA_ value, since
                        ' no row matched inside the current KaVon to KaBis range.
                        PutItemID(ASKText, "T5", "Tip: Stellen Sie die Anzeige um auf die entsprechende Kostenart, " _
                                  & "z.B. '" & iBSStr(EKANZ.ActiveRow.Cells("KA_").Value).Trim & "'")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0

                        BAR_Subs.ASK()

                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim trace As StackTrace = New StackTrace()
                    Dim fehler As Fehlermeldung = New Fehlermeldung(trace, ex)
                    Exit Sub
                Finally
                    If cmdDBREAD IsNot Nothing Then cmdDBREAD.Dispose()
                End Try

                ASKText = ""
                ' The confirmation shows the number of fetched rows together with the old and new
                ' price formatted with two decimals.
                PutItemID(ASKText, "T0", "Sollen die '" & dtKABEKT_UP.Rows.Count & "' gefundenen EKT's jetzt geändert werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alter Preis: " & eko_alt.ToString("###,###,##0.00") & " €")
                PutItemID(ASKText, "T3", "Neuer Preis: " & eko_neu.ToString("###,###,##0.00") & " €")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbrechen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0

                BAR_Subs.ASK()

                ' Only DollarStatus = 1 after ASK lets the change go on; any other answer restores
                ' eko_alt in the cell and leaves the database untouched.
                If DollarStatus = 1 Then

                Else
                    EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(eko_alt).ToString("###,###,##0.00")
                    Exit Sub
                End If

                Dim kosdec As Decimal

                ' kosdec is taken from the cell again and equals eko_neu, since the cell has not
                ' changed since it was formatted.
                kosdec = iBSDec(EKANZ.ActiveRow.Cells("EKO").Value)

                Dim suche As String
                Dim anzDS As Integer

                ' The SNR value is kept for L_MA_UP, which runs later only when CB_STAMM is
                ' checked.
                suche = iBSStr(EKANZ.ActiveRow.Cells("SNR").Value).Trim

                anzDS = 0

                ' With a new price of zero no row is changed; the cell shows the old price again
                ' and nothing is written.
                If kosdec = 0 Then
                    EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(eko_alt).ToString("###,###,##0.00")
                    Exit Sub

                Else
                    For I As Integer = 0 To dtKABEKT_UP.Rows.Count - 1
                        Dim delta As Decimal
                        delta = iBSDec(dtKABEKT_UP.Rows(I).Item("KOS"))
                        ' Rows that already hold the new price are skipped and not counted, so
                        ' anzDS can be smaller than the number of rows fetched; e.g. with 5 rows
                        ' of which 2 already cost kosdec, at most 3 are counted.
                        If delta = kosdec Then
                        Else
                            ' A row is changed and counted when its trimmed KA is at least KaVon
                            ' or at most KaBis.
                            If iBSStr(dtKABEKT_UP.Rows(I).Item("KA")).Trim >= KaVon Or iBSStr(dtKABEKT_UP.Rows(I).Item("KA")).Trim <= KaBis Then
                                dtKABEKT_UP.Rows(I).Item("KOS") = kosdec

                                anzDS = anzDS + 1
                            End If
                        End If
                    Next I
                End If

                Try
                    ' All rows changed in the loop are written in one Update call; on an exception
                    ' the handler stops before the counter, the result message, L_MA_UP and the
                    ' reload.
                    daKABEKT_UP.Update(dtKABEKT_UP)
                Catch ex As Exception
                    Dim trace As StackTrace = New StackTrace()
                    Dim fehler As Fehlermeldung = New Fehlermeldung(trace, ex)
                    Exit Sub
                End Try

                ' As in the KOS branch, the counter grows by all fetched rows, while the message
                ' below reports anzDS.
                KABPA218_EKT = KABPA218_EKT + dtKABEKT_UP.Rows.Count

                ASKText = ""
                ' Reports how many rows the loop actually changed, as an information dialog.
                PutItemID(ASKText, "T0", "Es wurden '" & anzDS & "' EKT's geändert!")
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

                BAR_Subs.ASK()

                If CB_STAMM.Checked = True
                    ' Passes the SNR search value and the new price on to L_MA_UP, only when the
                    ' CB_STAMM box is checked.
                    L_MA_UP(suche, kosdec)
                End If

                '*** Die EKT's im Jetzt-Zustand ***
                If tsm_EKTAKT.Checked = True Then
                    Dim wZeile As Integer

                    ' The row index is saved before L_EK_LIST reloads the grid, because the reload
                    ' replaces the rows and the active row is lost.
                    wZeile = EKANZ.ActiveRow.Index
                    L_EK_LIST()

                    Try
                        ' The row after the edited one is activated; if that index does not exist,
                        ' e.g. index 9 in a grid that now has 10 rows, the exception falls back to
                        ' activating the same index again.
                        EKANZ.Rows(wZeile + 1).Activated = True
                    Catch ex As Exception
                        EKANZ.Rows(wZeile).Activated = True
                    End Try
                End If

            Else
                ' A BEZ edit renames all rows that carry the old designation inside the KaVon to
                ' KaBis range.
                If w_spalte = "BEZ"
                    '*** Jetzt Bezeichnung ***
                    Dim bez As String

                    ' Uses the cell's displayed Text, trimmed, rather than its Value; equality
                    ' with bez_alt ends the handler without any database access.
                    bez = iBSStr(EKANZ.ActiveRow.Cells("BEZ").Text).Trim

                    If bez = bez_alt Then
                        Exit Sub
                    End If

                    Dim cmdDBREAD As Odbc.OdbcCommand = New Odbc.OdbcCommand()

                    Try
                        '*** EKT lesen ***
                        cmdDBREAD.Parameters.Clear()
                        cmdDBREAD.Connection = cnnPGMKAIBS
                        cmdDBREAD.CommandText = "SELECT * FROM KABEKT WHERE " &
                                                "FIRMA = ? AND PROJEKT = ? AND BEZ = ? AND (KA >= ? AND KA <= ?) ORDER BY NR"

                        cmdDBREAD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdDBREAD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        ' The search uses bez_alt, the designation before the edit, so the rows
                        ' still holding the old text are found.
                        cmdDBREAD.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = bez_alt
                        cmdDBREAD.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaVon
                        cmdDBREAD.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaBis

                        cmdDBREAD.CommandType = CommandType.Text
                        daKABEKT_UP.SelectCommand = cmdDBREAD

                        dtKABEKT_UP.Clear()
                        dtKABEKT_UP = New DataTable
                        daKABEKT_UP.Fill(dtKABEKT_UP)

                        ' When nothing is found the handler shows a warning and returns; the grid
                        ' cell keeps the new text, as it is not reset here.
                        If dtKABEKT_UP.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Kann die EKT's nicht lesen!")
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
                            DollarStatus = 0

                            BAR_Subs.ASK()

                            Exit Sub
                        End If
                    Catch ex As Exception
                        Dim trace As StackTrace = New StackTrace()
                        Dim fehler As Fehlermeldung = New Fehlermeldung(trace, ex)
                        Exit Sub
                    Finally
                        If cmdDBREAD IsNot Nothing Then cmdDBREAD.Dispose()
                    End Try

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sollen die '" & dtKABEKT_UP.Rows.Count & "' gefundenen EKT's jetzt geändert werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alter Text: " & bez_alt)
                    PutItemID(ASKText, "T3", "Neuer Text: " & bez)
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0

                    BAR_Subs.ASK()

                    ' As in the price branch, any answer other than 1 puts bez_alt back into the
                    ' cell and ends the handler.
                    If DollarStatus = 1 Then

                    Else
                        EKANZ.ActiveRow.Cells("BEZ").Value = bez_alt
                        Exit Sub
                    End If

                    Dim anzDS As Integer

                    anzDS = 0

                    ' Unlike the price loop there is no skip for rows that already hold the new
                    ' value; every row passing the KA test is changed and counted.
                    For I As Integer = 0 To dtKABEKT_UP.Rows.Count - 1
                        If iBSStr(dtKABEKT_UP.Rows(I).Item("KA")).Trim >= KaVon Or iBSStr(dtKABEKT_UP.Rows(I).Item("KA")).Trim <= KaBis Then
                            dtKABEKT_UP.Rows(I).Item("BEZ") = bez

                            anzDS = anzDS + 1
                        End If
                    Next I

                    Try
                        daKABEKT_UP.Update(dtKABEKT_UP)
                    Catch ex As Exception
                        Dim trace As StackTrace = New StackTrace()
                        Dim fehler As Fehlermeldung = New Fehlermeldung(trace, ex)
                        Exit Sub
                    End Try

                    ' The counter again grows by the number of rows fetched rather than by anzDS.
                    KABPA218_EKT = KABPA218_EKT + dtKABEKT_UP.Rows.Count

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es wurden '" & anzDS & "' EKT's geändert!")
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

                    BAR_Subs.ASK()

                    ' The list is always reloaded after a rename, independent of tsm_EKTAKT, and
                    ' no row is activated again afterwards.
                    L_EK_LIST()
                End If
            End If
        End If
    End Sub
End Class
