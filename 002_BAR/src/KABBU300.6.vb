' Lists invoices for the booking screen: it reads KABRKO invoices of type "R" for the current
' firm, limited to a status picked with the CB_KZ_* boxes and to the year/period range spanned by
' the keys in dtBKR. It then keeps only those of the period chosen in DD_BKR, so they can be shown
' in the RKANZ grid through dtRKO. While loading, invoices whose cost centre has a booking lock
' trigger a warning through the shared ASKText/DollarStatus dialog and are left out. The grid
' handlers move the cursor by keyboard and flip the DRUK mark: Space or a click flips one row, and
' a click on the DRUK header flips every row. Every handler does nothing while StartMerker is
' True, and the marks only have rows to act on after L_RK_LIST has bound dtRKO.
Imports GL
Imports iBS = GL.GLModule

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Rebuilds dtRKO from the database and binds it to RKANZ. The grid stays hidden and unbound
    ''' until the end, so a failure or an empty result leaves it hidden.
    ''' </summary>
    Private Sub L_RK_LIST()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.RKANZ.DataSource = Nothing
        Me.RKANZ.Hide()

        ' The first checked box wins, in the order D, B, S, A. If no box is checked, Status stays
        ' "D".
        Dim Status As String = "D"
        If Me.CB_KZ_D.Checked = True Then
            Status = "D"
        Else
            If Me.CB_KZ_B.Checked = True Then
                Status = "B"
            Else
                If Me.CB_KZ_S.Checked = True Then
                    Status = "S"
                Else
                    If Me.CB_KZ_A.Checked = True Then
                        Status = "A"
                    End If
                End If
            End If
        End If


        Dim KEYarray() As String
        Dim jahr1 As Integer = 0
        Dim bkr1 As Integer = 0
        Dim jahr2 As Integer = 0
        Dim bkr2 As Integer = 0


        Try
            ' The first KEY gives the lower year and period, and the last KEY gives the upper
            ' year. For example, "2023.11" splits into 2023 and 11. If dtBKR is empty or a key has
            ' no second part, the exception is swallowed and any bound not yet read stays 0.
            KEYarray = dtBKR.Rows(0).Item("KEY").Split("."c)
            jahr1 = KEYarray(0)
            bkr1 = KEYarray(1)

            KEYarray = dtBKR.Rows(dtBKR.Rows.Count - 1).Item("KEY").Split("."c)
            jahr2 = KEYarray(0)
            bkr2 = KEYarray(1)
        Catch ex As Exception

        End Try


        Try

            Dim i As Integer
            i = 0
            Dim bkr As Integer = 0

            ' bkr2 is replaced by the highest period of any key, not the last key's period. Year
            ' and period are bounded together: keys 2023.11, 2023.12 and 2024.01 give 2023.11
            ' to 2024.12.
            For counter = 0 To dtBKR.Rows.Count - 1

                Dim test2() As String
                ' A key without a "." throws at test2(1). The catch then skips the assignment
                ' below, so bkr2 keeps the value read from the last key.
                test2 = dtBKR.Rows(counter).Item("KEY").Split("."c)

                bkr = test2(1)

                If bkr > i Then
                    i = bkr
                End If
            Next
            ' With an empty dtBKR the loop never runs and bkr2 becomes 0.
            bkr2 = i



        Catch ex As Exception

        End Try


        Dim cmdDBI As New System.Data.Odbc.OdbcCommand
        cmdDBI.Parameters.Clear()
        cmdDBI.Connection = Me.cnnPGMKAIBS
        ' The two range conditions compare (JAHR, BKR) as a pair against (jahr1, bkr1) and (jahr2,
        ' bkr2). With bounds 2023.11 and 2024.12, a row 2023.10 fails the lower test and 2024.05
        ' passes both. If all bounds are 0, only rows of year 0 with BKR <= 0 match.
        cmdDBI.CommandText = "SELECT * FROM KABRKO " & _
                  "WHERE " & _
                  "FIRMA = ? AND " & _
                  "TYP = ? AND " & _
                  "(JAHR > ? OR (JAHR = ? AND BKR >= ?)) AND " & _
                  "(JAHR < ? OR (JAHR = ? AND BKR <= ?)) AND " & _
                  "NUMMER <> ? AND " & _
                  "KZ = ? " & _
                  "ORDER BY NUMMER DESC"
        ' ODBC binds "?" placeholders by position, so the Add calls must follow the order of the
        ' placeholders in the text. The names play no part in binding, which is why JAHR is added
        ' twice for each bound.
        cmdDBI.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
        cmdDBI.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"


        cmdDBI.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = jahr1
        cmdDBI.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = jahr1
        cmdDBI.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = bkr1
        cmdDBI.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = jahr2
        cmdDBI.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = jahr2
        cmdDBI.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = bkr2
        ' NUMMER is bound as text, so the filter drops rows whose number is exactly "0".
        cmdDBI.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
        cmdDBI.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = Status


        Try

            cmdDBI.CommandType = CommandType.Text
            daKABRKO.SelectCommand = cmdDBI
            ' A new table on each call means no rows from an earlier load carry over.
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)

            If dtKABRKO.Rows.Count = 0 Then

                ' Each status gets its own "nothing found" message. Leaving here keeps the grid
                ' hidden and unbound.
                If Status = "D" Then
                    ' ASKText is rebuilt from empty for each dialog. T0 to T5 are text lines, B0
                    ' to B5 are button captions, and BI is "I" here and "!" for the lock warnings.
                    ' DollarStatus is reset to 0 before ASK, so the value read afterwards comes
                    ' from this dialog.
                    ASKText = ""
                    UFModule.PutItemID(ASKText, "T0", "Keine zu verbuchenden Rechnungen gefunden!")
                    UFModule.PutItemID(ASKText, "T1", "")
                    UFModule.PutItemID(ASKText, "T2", "")
                    UFModule.PutItemID(ASKText, "T3", "")
                    UFModule.PutItemID(ASKText, "T4", "")
                    UFModule.PutItemID(ASKText, "T5", "")
                    UFModule.PutItemID(ASKText, "B0", "OK")
                    UFModule.PutItemID(ASKText, "B1", "")
                    UFModule.PutItemID(ASKText, "B2", "")
                    UFModule.PutItemID(ASKText, "B3", "")
                    UFModule.PutItemID(ASKText, "B4", "")
                    UFModule.PutItemID(ASKText, "B5", "")
                    UFModule.PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                Else
                    If Status = "B" Then
                        ASKText = ""
                        UFModule.PutItemID(ASKText, "T0", "Keine gebuchten Rechnungen gefunden!")
                        UFModule.PutItemID(ASKText, "T1", "")
                        UFModule.PutItemID(ASKText, "T2", "")
                        UFModule.PutItemID(ASKText, "T3", "")
                        UFModule.PutItemID(ASKText, "T4", "")
                        UFModule.PutItemID(ASKText, "T5", "")
                        UFModule.PutItemID(ASKText, "B0", "OK")
                        UFModule.PutItemID(ASKText, "B1", "")
                        UFModule.PutItemID(ASKText, "B2", "")
                        UFModule.PutItemID(ASKText, "B3", "")
                        UFModule.PutItemID(ASKText, "B4", "")
                        UFModule.PutItemID(ASKText, "B5", "")
                        UFModule.PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    Else
                        If Status = "S" Then
                            ASKText = ""
                            UFModule.PutItemID(ASKText, "T0", "Keine Stornorechnungen gefunden!")
                            UFModule.PutItemID(ASKText, "T1", "")
                            UFModule.PutItemID(ASKText, "T2", "")
                            UFModule.PutItemID(ASKText, "T3", "")
                            UFModule.PutItemID(ASKText, "T4", "")
                            UFModule.PutItemID(ASKText, "T5", "")
                            UFModule.PutItemID(ASKText, "B0", "OK")
                            UFModule.PutItemID(ASKText, "B1", "")
                            UFModule.PutItemID(ASKText, "B2", "")
                            UFModule.PutItemID(ASKText, "B3", "")
                            UFModule.PutItemID(ASKText, "B4", "")
                            UFModule.PutItemID(ASKText, "B5", "")
                            UFModule.PutItemID(ASKText, "BI", "I")
                            DollarStatus = 0
                            ASK()
                            Exit Sub
                        Else
                            If Status = "A" Then
                                ASKText = ""
                                UFModule.PutItemID(ASKText, "T0", "Keine abgeschlossenen Rechnungen gefunden!")
                                UFModule.PutItemID(ASKText, "T1", "")
                                UFModule.PutItemID(ASKText, "T2", "")
                                UFModule.PutItemID(ASKText, "T3", "")
                                UFModule.PutItemID(ASKText, "T4", "")
                                UFModule.PutItemID(ASKText, "T5", "")
                                UFModule.PutItemID(ASKText, "B0", "OK")
                                UFModule.PutItemID(ASKText, "B1", "")
                                UFModule.PutItemID(ASKText, "B2", "")
                                UFModule.PutItemID(ASKText, "B3", "")
                                UFModule.PutItemID(ASKText, "B4", "")
                                UFModule.PutItemID(ASKText, "B5", "")
                                UFModule.PutItemID(ASKText, "BI", "I")
                                DollarStatus = 0
                                ASK()
                                Exit Sub
                            End If
                        End If

                    End If

                End If


            End If

            ' totzeile sizes the progress display. TLAktuell first holds the fetched count and is
            ' replaced by the number of listed rows after the loop.
            Dim totzeile As Integer = dtKABRKO.Rows.Count

            TLAktuell = dtKABRKO.Rows.Count


            L_PB_ANZ("EIN", totzeile)


            ' The schema is rebuilt on every call. Rows.Add below fills the columns by position,
            ' so its argument order must match this column order.
            dtRKO.Clear()
            dtRKO.Columns.Clear()

            dtRKO.Columns.Add("DRUK", GetType(System.Boolean))
            dtRKO.Columns.Add("RENR", GetType(System.String))
            dtRKO.Columns.Add("AG01", GetType(System.String))
            dtRKO.Columns.Add("KDNR", GetType(System.String))
            dtRKO.Columns.Add("TE01", GetType(System.String))
            dtRKO.Columns.Add("KONR", GetType(System.String))
            dtRKO.Columns.Add("SAKO", GetType(System.String))
            dtRKO.Columns.Add("RSUM", GetType(System.String))
            dtRKO.Columns.Add("RDAT", GetType(System.String))
            dtRKO.Columns.Add("KZ__", GetType(System.String))
            dtRKO.Columns.Add("JAHR", GetType(System.Int32))
            dtRKO.Columns.Add("BKR_", GetType(System.Int32))
            dtRKO.Columns.Add("RDAN", GetType(System.DateTime))


            ' x is never changed, so every listed invoice starts with its DRUK mark off.
            Dim x As Boolean = False

            Dim rdatum As String = ""
            Dim rdatumdate As Date

            ' The four buttons are hidden while loading, and UPB takes their combined width so it
            ' fills their place. Both paths after the loop make them visible again.
            Me.B_ALL.Visible = False
            Me.B_DEM.Visible = False
            Me.F7.Visible = False
            Me.F8.Visible = False
            Me.UPB.Width = Me.B_ALL.Width + Me.B_DEM.Width + Me.F7.Width + Me.F8.Width

            Dim x_zahl As Integer = 0
            Dim KZ_RUECKZAHLUNG As Boolean = False


            For zeile = 0 To dtKABRKO.Rows.Count - 1

                Dim RECHNUMMER As String = iBS.iBSStr(dtKABRKO.Rows(zeile).Item("NUMMER")).Trim

                Me.UPB.PerformStep()
                ' The status text and repaint happen on rows 100, 200 and so on. Row 0 is
                ' excluded, so fewer than 101 rows never update the text.
                x_zahl = zeile Mod 100
                If x_zahl = 0 And zeile > 0 Then
                    MyBase.iBS_SetStatusText("Einlesen der Rechnungen... ['" & zeile & "' von'" & totzeile & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim i_jahr As Integer = iBSInt(dtKABRKO.Rows(zeile).Item("JAHR"))
                Dim i_bkr As Integer = iBSInt(dtKABRKO.Rows(zeile).Item("BKR"))


                Dim RENR As String = iBS.iBSStr(dtKABRKO.Rows(zeile).Item("NUMMER")).Trim
                Dim AG As String = iBS.iBSStr(dtKABRKO.Rows(zeile).Item("AG_NAME1")).Trim
                ' "#########0" prints the number without grouping and shows 0 as "0".
                Dim KDNR As String = iBS.iBSInt(dtKABRKO.Rows(zeile).Item("KD")).ToString("#########0")
                Dim TE As String = iBS.iBSStr(dtKABRKO.Rows(zeile).Item("TEXT_01")).Trim
                ' When TEXT_01 is blank, L_LESE_RD is called with the row's year, period, number
                ' and TE.
                If TE = "" Then
                    L_LESE_RD(i_jahr, i_bkr, RENR, TE)
                End If
                Dim kost As String = iBS.iBSInt(dtKABRKO.Rows(zeile).Item("KOST")).ToString("#########0")
                Dim SAKO As String = iBS.iBSInt(dtKABRKO.Rows(zeile).Item("SAKO")).ToString("#########0")
                Aktuelle_RNR = iBS.iBSStr(dtKABRKO.Rows(zeile).Item("NUMMER")).Trim
                ' Two decimals with grouping in the current culture. For example, 1234.5 becomes
                ' "1,234.50" under English settings.
                Dim RSUM As String = iBS.iBSDec(dtKABRKO.Rows(zeile).Item("RSUMME")).ToString("###,###,##0.00")


                Try
                    ' rdatum receives the date converted to text in the current culture, and
                    ' rdatumdate keeps the Date for the RDAN column. If the conversion throws,
                    ' both keep the previous row's values.
                    rdatum = iBS.iBSDate(dtKABRKO.Rows(zeile).Item("RDATUM")).Date
                    rdatumdate = iBS.iBSDate(dtKABRKO.Rows(zeile).Item("RDATUM")).Date
                Catch ex As Exception
                Finally

                End Try

                Dim KZ As String = iBS.iBSStr(dtKABRKO.Rows(zeile).Item("KZ")).Trim
                Dim BuchNichtErlaubt As Boolean = False

                ' The cost-centre lock checks run only for invoices of the selected period, so no
                ' warning appears for an invoice that the period filter below leaves out.
                If i_jahr & "." & i_bkr = Me.DD_BKR.Value And iBS.iBSInt(dtKABRKO.Rows(zeile).Item("KOST")) > 0 And KZ_RUECKZAHLUNG = False Then
                    Dim cmdKST As New System.Data.Odbc.OdbcCommand
                    cmdKST.Parameters.Clear()
                    cmdKST.Connection = Me.cnnPGMDBIBS
                    With cmdKST
                        Try
                            .Connection = Me.cnnPGMDBIBS
                            .CommandText = "SELECT * FROM BBKSTK WHERE FIRMA = ? AND KST = ? ORDER BY KST"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                            .Parameters.Add("KST", Odbc.OdbcType.Int).Value = iBS.iBSInt(dtKABRKO.Rows(zeile).Item("KOST"))
                            .CommandType = CommandType.Text

                            daBBKST1.SelectCommand = cmdKST
                            dtBBKST1 = New DataTable
                            dtBBKST1.Clear()
                            daBBKST1.Fill(dtBBKST1)


                            If dtBBKST1.Rows.Count > 0 Then


                                ' A set KZ_BUCSP is a lock with no start date. If BUCSP_AB is also
                                ' reached for the same row, two warnings appear.
                                If iBS.iBSBool(dtBBKST1.Rows(0).Item("KZ_BUCSP")) = True Then
                                    ASKText = ""
                                    UFModule.PutItemID(ASKText, "T0", "In der Kostenstelle '" & iBS.iBSInt(dtKABRKO.Rows(zeile).Item("KOST")) & "' ist die Buchungssperre gesetzt!")
                                    UFModule.PutItemID(ASKText, "T1", "")
                                    UFModule.PutItemID(ASKText, "T2", "Rechnungsnummer = " & RECHNUMMER)
                                    UFModule.PutItemID(ASKText, "T3", "")
                                    UFModule.PutItemID(ASKText, "T4", "")
                                    UFModule.PutItemID(ASKText, "T5", "")
                                    UFModule.PutItemID(ASKText, "B0", "OK")
                                    UFModule.PutItemID(ASKText, "B1", "Nicht mehr warnen")
                                    UFModule.PutItemID(ASKText, "B2", "")
                                    UFModule.PutItemID(ASKText, "B3", "")
                                    UFModule.PutItemID(ASKText, "B4", "")
                                    UFModule.PutItemID(ASKText, "B5", "")
                                    UFModule.PutItemID(ASKText, "BI", "!")
                                    DollarStatus = 0
                                    ASK()
                                    BuchNichtErlaubt = True
                                    ' A result of 2 sets KZ_RUECKZAHLUNG. Later rows then skip
                                    ' both lock checks, so they are neither warned about nor
                                    ' excluded for the rest of this load.
                                    If DollarStatus = 2 Then KZ_RUECKZAHLUNG = True
                                End If

                            End If

                            If dtBBKST1.Rows.Count > 0 Then

                                If iBS.iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim <> "" Then

                                    ' Positions 6..9 and 3..4 are read as year and month of a
                                    ' "dd.MM.yyyy" text, then fixed to day 01. For example,
                                    ' "15.03.2024" gives "20240301". Written as yyyyMMdd, the
                                    ' string comparison below orders the dates correctly.
                                    Dim BUCSP_AB As String = iBS.iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(6, 4) & iBS.iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(3, 2) & "01"
                                    ' BUMO's value text is cut the same way. A booking month of
                                    ' 01.04.2024 gives "20240401", which is at or after
                                    ' "20240301", so the warning appears.
                                    Dim BUMODT As String = Me.BUMO.Value.ToString.Substring(6, 4) & Me.BUMO.Value.ToString.Substring(3, 2) & "01"

                                    If BUMODT >= BUCSP_AB Then
                                        ASKText = ""
                                        UFModule.PutItemID(ASKText, "T0", "In der Kostenstelle '" & iBS.iBSInt(dtKABRKO.Rows(zeile).Item("KOST")) & "' ist die Buchungssperre (ab Datum...) gesetzt!")
                                        UFModule.PutItemID(ASKText, "T1", "")
                                        UFModule.PutItemID(ASKText, "T2", "Rechnungsnummer = " & RECHNUMMER & " / Rechnungsdatum = " & rdatum)
                                        UFModule.PutItemID(ASKText, "T3", "Buchungssperre ab " & iBS.iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(6, 4) & "." & iBS.iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(3, 2))
                                        UFModule.PutItemID(ASKText, "T4", "")
                                        UFModule.PutItemID(ASKText, "T5", "")
                                        UFModule.PutItemID(ASKText, "B0", "OK")
                                        UFModule.PutItemID(ASKText, "B1", "")
                                        UFModule.PutItemID(ASKText, "B2", "")
                                        UFModule.PutItemID(ASKText, "B3", "")
                                        UFModule.PutItemID(ASKText, "B4", "")
                                        UFModule.PutItemID(ASKText, "B5", "")
                                        UFModule.PutItemID(ASKText, "BI", "!")
                                        DollarStatus = 0
                                        ASK()
                                        BuchNichtErlaubt = True
                                    End If

                                End If


                            End If


                        Catch expKOSTSp As Exception
                            ' A failing check, such as a BUCSP_AB text too short for Substring, is
                            ' reported here. The row is then still handled by the steps below with
                            ' the BuchNichtErlaubt value it had reached.
                            Dim neuerfehler1 As New GL.Fehlermeldung(New StackTrace, expKOSTSp, False, "")
                        Finally
                            If cmdKST IsNot Nothing Then cmdKST.Dispose()
                        End Try
                    End With
                End If


                If BuchNichtErlaubt = True Then
                    ' A locked invoice never reaches dtRKO, so it cannot be marked.
                    Continue For
                End If


                Try
                    ' Rows from other periods in the fetched range are read but not listed. Only
                    ' the selected period's rows are added.
                    If i_jahr & "." & i_bkr = Me.DD_BKR.Value Then
                        dtRKO.Rows.Add(x, RENR, AG, KDNR, TE, kost, SAKO, RSUM, rdatum, KZ, i_jahr, i_bkr, rdatumdate)
                    End If

                Catch expRKO As Exception
                    Dim neuerfehler1 As New GL.Fehlermeldung(New StackTrace, expRKO, False, "")
                    ' Leaves the whole method, so the grid is not bound for this load.
                    Exit Sub
                End Try


            Next

            ' TLAktuell now counts the listed rows, not the fetched ones.
            TLAktuell = dtRKO.Rows.Count

            Me.B_ALL.Visible = True
            Me.B_DEM.Visible = True
            Me.F7.Visible = True
            Me.F8.Visible = True
            Me.UPB.Hide()
            Me.RKANZ.DataSource = dtRKO
            Me.RKANZ.Show()

        Catch ex As Exception
            ' On any other error the buttons come back, but RKANZ stays hidden with no data
            ' source.
            Dim neuerfehler1 As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Me.B_ALL.Visible = True
            Me.B_DEM.Visible = True
            Me.F7.Visible = True
            Me.F8.Visible = True
        Finally
            ' This runs for every exit from the Try, including the early Exit Sub paths, so the
            ' command is always released.
            If cmdDBI IsNot Nothing Then cmdDBI.Dispose()
        End Try
        ' The early Exit Sub paths end before these two lines.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)

    End Sub


    Private Sub RKANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles RKANZ.KeyDown
        ' While StartMerker is True, keys reach the grid's own handling because e.Handled stays
        ' False.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case 38 ' Pfeil hoch
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40 ' Pfeil runter
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case 39 ' Pfeil rechts
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case 37 ' Pfeil links
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                e.Handled = True

            Case 34 ' Pfeil page down
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case 33 ' Pfeil page up
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True

            ' Home goes to the first cell of the row.
            Case 36
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True

            ' End goes to the last cell of the row.
            Case 35
                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True

            ' Enter matches this case, which has no statements, so nothing happens here and
            ' e.Handled stays False.
            Case 13 ' Enter
            Case 32 ' Space
                ' Space flips DRUK on the active row and then moves down, so repeated presses mark
                ' consecutive rows. e.Handled keeps the grid from acting on the key itself.
                If Me.RKANZ.ActiveRow Is Nothing Then Exit Sub
                If Me.RKANZ.ActiveRow.Cells("DRUK").Value = True Then
                    Me.RKANZ.ActiveRow.Cells("DRUK").Value = False
                Else
                    Me.RKANZ.ActiveRow.Cells("DRUK").Value = True
                End If

                Me.RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True

        End Select
    End Sub

    Private Sub RKANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles RKANZ.AfterRowActivate
        If StartMerker = True Then Exit Sub
        If Me.RKANZ.ActiveRow Is Nothing Then Exit Sub
        If ichbinzugange = True Then Exit Sub
    End Sub

    Private Sub RKANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles RKANZ.ClickCell
        ' A click flips the print mark of the row, as Space does in RKANZ_KeyDown; marked rows
        ' are selected.
        If StartMerker = True Then Exit Sub
        If Me.RKANZ.ActiveRow Is Nothing Then Exit Sub
        Me.RKANZ.ActiveRow.Cells("DRUK").Value = Not CBool(Me.RKANZ.ActiveRow.Cells("DRUK").Value)
        Me.RKANZ.ActiveRow.Selected = CBool(Me.RKANZ.ActiveRow.Cells("DRUK").Value)
    End Sub

    Private Sub RKANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles RKANZ.BeforeSortChange
        ' A click on the DRUK header flips the print mark of every row; other headers sort.
        If e.Band.Index > 0 OrElse e.SortedColumns.Count = 0 Then Exit Sub
        If e.SortedColumns(0).Key.ToUpper <> "DRUK" Then Exit Sub
        ' Each row is inverted on its own rather than all being set to one value. Marks True,
        ' False, False become False, True, True.
        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.RKANZ.Rows
            Zeile.Cells("DRUK").Value = Not CBool(Zeile.Cells("DRUK").Value)
        Next
        ' Cancelling keeps the current row order, so the header click only flips the marks and
        ' never sorts by DRUK.
        e.Cancel = True
    End Sub

End Class
