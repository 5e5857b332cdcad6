' Builds the printout of one trade's positions for the current project. It loads the rows from
' KABGOZ, walks them in OZ order and passes each selected row, with its net unit price, to the
' L_GR routines that fill the print dataset LLDRUCK. Group headers and footers are emitted
' whenever a hierarchy level split off the OZ changes, and closing footers, L_GRGES and a trade
' summary row end the output. The work shares form-level state with the routines it calls (the
' totals gp1 to gp5 and ggw, counters, the start markers, the G_ fields and DollarStatus), so that
' state is reset here before the first row.
#Region "Imports"


Imports Infragistics.Win

Imports System.Data.Odbc
Imports BAR.BAR_Subs

Imports GL

#End Region

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisprozeduren"

#Region "Ausfuehren"

#Region "Variablen"

#End Region

    ''' <summary>
    ''' Takes the trade number, the trade description and a sub number. If the sub number has no
    ''' rows it retries once with sub 0, and if sub 0 has none either it shows a message and
    ''' returns.
    ''' </summary>
    Private Sub L_DRUCKEN(ByVal _gnr As String, ByVal _gbz As String, ByVal _sub As Integer)

        ' The loop below checks this flag after each DoEvents, so anything that sets it False
        ' during the run brings up the cancel prompt.
        drucken_aktiv = True

        Dim SQL As String
        Dim CMD As OdbcCommand

        Dim x, z As Integer
        Dim ep1, mult1 As Decimal

        Dim ZeileRow As DataRow

        anzfe = 0

        iBS_SetStatusText("Drucken der Position aktiv...")
        Me.Refresh()

        Me.F7.Text = "F7: Abbrechen"

        L_DEF_VB()

        ' Running totals and group markers are form fields shared with the L_GR routines; without
        ' this reset a previous print would carry its sums and levels into this one.
        gp1 = 0
        gp2 = 0
        gp3 = 0
        gp4 = 0
        gp5 = 0
        ggw = 0
        gpn = 0

        anzpo = 0
        st5_akt = ""
        st4_akt = ""
        st3_akt = ""
        st2_akt = ""
        st1_akt = ""
        pos_akt = ""
        ind_akt = ""

        ' Because every start marker begins empty, the first printed row whose levels are
        ' non-empty differs at every level and opens all group headers.
        start_s5 = "" : start_t5 = ""
        start_s4 = "" : start_t4 = ""
        start_s3 = "" : start_t3 = ""
        start_s2 = "" : start_t2 = ""
        start_s1 = "" : start_t1 = ""

' Re-entered by GoTo with _sub set to 0 when the requested sub number yields no rows; Finally
' disposes the command before the jump.
Startpos:
        CMD = New OdbcCommand
        Try
            With CMD
                ' ODBC binds parameters by position to the ? markers, so the Add order below must
                ' stay FIRMA, PROJEKT, GEWERK, SUB.
                SQL = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ?  AND SUB = ? ORDER BY OZ"
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = SQL
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", OdbcType.Char).Value = _gnr
                .Parameters.Add("SUB", OdbcType.Int).Value = _sub
                .CommandType = CommandType.Text
            End With

            daKABGOZ.SelectCommand = CMD
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            ' For sub 0 the user is told the trade has no positions. Any other sub repeats the
            ' query with sub 0, which cannot loop again because sub 0 takes the first branch.
            If dtKABGOZ.Rows.Count = 0 Then
                If _sub = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen im Gewerk vorhanden!")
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

                    ASK()

                    DollarStatus = -1

                    Exit Sub
                Else
                    _sub = 0
                    GoTo Startpos
                End If
            End If

        Catch ex As Exception
            ' Any failure while building or running the query ends the print after an error
            ' prompt, before any print row exists.
            ASKText = ""

            PutItemID(ASKText, "T0", "Execption im SQL Script!")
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

            DollarStatus = -1

            Exit Sub
        Finally
            CMD.Dispose()
        End Try

        ' Reached only when dtKABGOZ holds at least one row.
        L_GR090(_gnr, _gbz)

        x = 0
        poanz_merker = 1
        ep1 = 0 : mult1 = 0

        ' The progress bar is sized to the row count, so one PerformStep per row reaches its end
        ' on the last row.
        L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

        Try
            For z = 0 To dtKABGOZ.Rows.Count - 1
                UPB.PerformStep()
                ' DoEvents lets pending UI input run between rows; this is how a cancel can reset
                ' drucken_aktiv while the loop is running.
                Application.DoEvents()
                If drucken_aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")

                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Nicht abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")

                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0

                    ASK()

                    ' A DollarStatus of 1 abandons the print without the closing footers or the
                    ' trade row. Any other answer sets the flag back to True and carries on with
                    ' this row.
                    If DollarStatus = 1 Then
                        Me.F7.Text = "F7: Ende"
                        drucken_aktiv = False
                        L_PB_ANZ("AUS", 0)
                        Cursor.Current = Cursors.Default
                        L_ENDE()
                        DollarStatus = -1
                        Exit Sub
                    Else
                        drucken_aktiv = True
                    End If
                End If

                ' The status text is refreshed only every 100 rows. For example, with 950 rows it
                ' updates at z = 100, 200 and so on, and never at z = 0.
                x = z Mod 100

                If x = 0 And z > 0 Then
                    iBS_SetStatusText("Drucken der Positionen ['" & z & "' von'" & dtKABGOZ.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' A row prints unless GOANZ holds a row with the same OZ whose MAR cell is False.
                ' An OZ missing from the grid, or an empty grid, prints. The search stops at the
                ' first matching OZ, and any exception while reading the grid is ignored, leaving
                ' _drucken as it was.
                Dim _drucken As Boolean = True
                Try
                    If Me.GOANZ.Rows.Count > 0 Then
                        For i = 0 To Me.GOANZ.Rows.Count - 1
                            If Me.GOANZ.Rows(i).Cells("OZ_").Value = dtKABGOZ.Rows(z)("OZ") Then
                                If Me.GOANZ.Rows(i).Cells("MAR").Value = False Then
                                    _drucken = False
                                End If
                                Exit For
                            End If
                        Next
                    End If

                Catch ex As Exception

                End Try

                If _drucken = True Then
                    ' Splits the OZ into the shared G_ fields (levels ST5 down to ST1, POS, IND),
                    ' which are compared below with the start markers.
                    KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    ' A change at a level closes that level and every level below it, then opens
                    ' headers from that level down. In these calls L_GR210 to L_GR250 and L_GR110
                    ' to L_GR150 pair with levels 1 to 5. Checks run from level 5 down to 1, so
                    ' the lower checks still run after a higher change.
                    If G_ST5 = start_s5 Then
                    Else
                        L_GR210()
                        L_GR220()
                        L_GR230()
                        L_GR240()
                        L_GR250()
                        L_GR150()

                        ' The OZ is split again before each header call, so each routine starts
                        ' from this row's values in the shared G_ fields, whatever the previous
                        ' call left there.
                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR140()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR130()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR120()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR110()
                    End If

                    If G_ST4 = start_s4 Then
                    Else
                        L_GR210()
                        L_GR220()
                        L_GR230()
                        L_GR240()

                        L_GR140()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR130()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR120()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR110()
                    End If

                    If G_ST3 = start_s3 Then
                    Else
                        L_GR210()
                        L_GR220()

                        L_GR230()

                        L_GR130()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR120()

                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR110()
                    End If

                    If G_ST2 = start_s2 Then
                    Else
                        L_GR210()
                        L_GR220()
                        L_GR120()
                        KAS113_LSHIFT(dtKABGOZ.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        L_GR110()
                    End If

                    If G_ST1 = start_s1 Then
                    Else
                        L_GR210()
                        L_GR110()
                    End If

                    ' Net unit price is EP reduced by the percentage NL_P, rounded to two decimals
                    ' with midpoints away from zero. For example, EP 10.05 and NL_P 5 give 10.05 −
                    ' 0.5025 = 9.5475, which rounds to 9.55.
                    ep1 = iBSDec(dtKABGOZ.Rows(z)("EP"))
                    mult1 = iBSDec(dtKABGOZ.Rows(z)("NL_P"))

                    ep1 = ep1 - (ep1 * mult1) / 100

                    ep1 = Math.Round(ep1, 2, MidpointRounding.AwayFromZero)

                    L_GR300(dtKABGOZ.Rows(z)("OZ"), ep1, iBSStr(dtKABGOZ.Rows(z)("KOM")).Trim)

                    ' A DollarStatus of -1 after L_GR300 closes the form and leaves at once,
                    ' skipping the closing footers below.
                    If DollarStatus = -1 Then
                        Me.Close()
                        Exit Sub
                    End If

                End If

            Next z
        Catch ex As Exception
            ' An exception in the loop is reported through Fehlermeldung and ends the loop. The
            ' closing steps below still run with the rows processed up to that point.
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try

        ' Closes all five levels after the last row, so the groups still open get their footers
        ' before L_GRGES runs.
        L_GR210()
        L_GR220()
        L_GR230()
        L_GR240()
        L_GR250()

        L_GRGES()

        ZeileRow = LLDRUCK.Tables("POSITION").NewRow

        ZeileRow = LLDRUCK.Tables("POSITION").NewRow
        ' The group 400 row carries the trade number and description. Its price is the trade total
        ' ggw only when CB_AUFTRAG is checked, shown with digit grouping and two decimals in the
        ' current culture (1234567.8 becomes 1,234,567.80 with English separators). Otherwise a
        ' blank line is left to fill in by hand.
        ZeileRow("Verbindung") = Verbindung
        ZeileRow("GRUPPE") = "400"
        ZeileRow("OZ") = _gnr
        ZeileRow("KURZTEXT") = _gbz
        If CB_AUFTRAG.Checked = True Then
            ZeileRow("GP") = ggw.ToString("###,###,##0.00")
        Else
            ZeileRow("GP") = "____________________"
        End If

        LLDRUCK.Tables("POSITION").Rows.Add(ZeileRow)

        L_PB_ANZ("AUS", 0)

        Cursor.Current = Cursors.Default

        ' An anzpo of zero after the loop brings up a hint that the supplement number may be
        ' wrong. By this point the trade row above is already in POSITION.
        If anzpo = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden keine Positionen zum Drucken gefunden!")
            PutItemID(ASKText, "T1", "Eventuell ist die Nachtragsnummer falsch?")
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

            ASK()

            Exit Sub
        End If

    End Sub

#End Region

#End Region

End Class
