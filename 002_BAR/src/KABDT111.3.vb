' Reads unit prices (EP) from the marked rows of the import grid into the project database and
' reports the result. L_SPEICHERN_84 and L_SPEICHERN_GOZ each walk the grid rows with a progress
' bar and a cancel flag. Each eligible row goes to L_SPEICHERN_EP, and messages collect in the
' shared protocol table dtPROTO. Each run then shows a summary dialog, writes the protocol to a
' text file in TMPDIR, opens it in Notepad and closes the form. L_SPEICHERN_EP rebuilds the
' position number, looks it up in KABPOS and stores or passes on the price depending on which
' option box is checked, reporting failure through DollarStatus. L_SPEICHERN_GOZ then totals the
' bidder's KABGOZ prices with quantities from L_OZ_GOZ and stores that total.
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports GL


Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Klassenvariablen"



#End Region

#Region "Steuerelemente"
#End Region

#Region "Erweiterungen EQUI"
    ' DA 84 einlesen (ab DA 84 Satzart '23')
    Private Sub L_SPEICHERN_84()

        ' With CB_LT checked, a cost type in DD_KA is required; the method returns before any
        ' flag, cursor or progress state is changed, so nothing has to be reset.
        If CB_LT.Checked = True And DD_KA.Value = "" Then
            MessageBox.Show("Sie haben keine Kostenart ausgewählt!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            DD_KA.Focus()
            Exit Sub
        End If

        ' einlesen_aktiv is the cancel flag checked after each processed row; it is set True here,
        ' and the F7 caption changes to offer cancelling while the loop runs.
        einlesen_aktiv = True
        Me.iBS_SetStatusText("Einlesen der EP's aktiv...")
        Me.Refresh()
        F7.Text = "F7: Abbrechen"

        Dim IX As Integer = 0
        Dim IX_fehler As Integer = 0

        ' The progress bar is switched on for HITS steps; in this loop PB_OZ advances one step per
        ' marked row only.
        Call L_PB_ANZ("EIN", HITS)

        Cursor.Current = Cursors.WaitCursor

        ' --------------------------
        ' PROTOKOLL-TABELLE aufbauen
        ' --------------------------

        dtPROTO = New DataTable("PROTO")
        ' A fresh single-column table is built per run; it must exist before L_SPEICHERN_EP is
        ' called, because that method appends its message lines to dtPROTO.
        dtPROTO.Columns.Add("TEXT", GetType(String))


        Dim ur As UltraGridRow
        For Each ur In DTANZ.Rows
            ' Only rows whose MA cell is True are processed; unmarked rows get no progress step
            ' and no status update.
            If ur.Cells("MA").Value = True Then

                If ur.Activated = True Then
                    ur.Activated = False
                Else
                    ur.Activated = True
                End If

                PB_OZ.PerformStep()
                ' DoEvents lets queued UI input run, so the cancel flag can change between rows;
                ' the check below then stops the run without writing the protocol file or closing
                ' the form.
                Application.DoEvents()

                ' Abbruch
                If einlesen_aktiv = False Then
                    MessageBox.Show("Der Speichervorgang wurde vom Benutzer abgebrochen!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    F7.Text = "F7: Ende"
                    einlesen_aktiv = False
                    Call L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If


                Try
                    ' A missing or unreadable SA value becomes an empty record type, so the row
                    ' fails the filter below and is passed over.
                    SATZ_ART = ur.Cells("SA").Value
                Catch ex As Exception
                    SATZ_ART = ""
                End Try

                ' Only record types starting with '23' or '21' and rows with a position number are
                ' read; for example, SA '230' qualifies and SA '22' does not. IX is raised first
                ' and taken back when the row ends up not stored.
                If (Strings.Left(SATZ_ART, 2) = "23" Or Strings.Left(SATZ_ART, 2) = "21") And ur.Cells("PO").Value <> "" Then

                    ' Zähler
                    IX = IX + 1

                    ' Rows with an EP of 0 are not written; they are counted in IX_fehler and
                    ' logged instead.
                    If iBSDec(ur.Cells("EP").Value) <> 0 Then

                        ' Einlesen
                        L_SPEICHERN_EP(ur)

                        ' L_SPEICHERN_EP sets DollarStatus to -1 when the position is not in
                        ' KABPOS or its EP could not be saved, so IX counts only stored positions.
                        If DollarStatus < 0 Then
                            IX = IX - 1
                        End If

                    Else

                        ' Einlesen überspringen
                        IX = IX - 1
                        ' IX was incremented above for this row, so it is decremented again; for
                        ' example, three qualifying rows with one zero EP end with IX 2 and
                        ' IX_fehler 1.
                        IX_fehler = IX_fehler + 1


                        ' exit und next record
                        drPROTO = dtPROTO.NewRow()

                        v_st5 = ur.Cells("S5").Value
                        v_st4 = ur.Cells("S4").Value
                        v_st3 = ur.Cells("S3").Value
                        v_st2 = ur.Cells("S2").Value
                        v_st1 = ur.Cells("S1").Value
                        v_pos = ur.Cells("PO").Value
                        v_ind = ur.Cells("IX").Value

                        ' --------------------------------------------------------
                        ' OZ prüfen und in die Zwischenspeicher-Einzelstrukturen verteilen
                        ' --------------------------------------------------------
                        KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)
                        ' RSHIFT joins the row's S5 to S1, PO and IX cells into ozneu, and LSHIFT
                        ' splits it again into the G_ fields; only G_DROZ is used here, as the
                        ' position text of the protocol line.
                        KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                        drPROTO("TEXT") = "Der EP der Position '" & G_DROZ & "' wurde nicht übernommen, da er '0' ist!"

                        dtPROTO.Rows.Add(drPROTO)

                    End If

                End If

                ' The status text shows the running count IX after each marked row, so the number
                ' can stay the same when a row is not stored.
                Me.iBS_SetStatusText("Einlesen der EP's '" & IX & "' aktiv...")


            End If
        Next

        Me.iBS_SetStatusText("Einlesen der EP's beendet.")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)


        ' ASK

        ASKText = ""

        ' ASKText is reset and filled with keyed items before ASK is called; only T0, T2, B0 and
        ' BI carry values here.
        PutItemID(ASKText, "T0", "Es wurden '" & IX & "' EP's eingelesen.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Es wurden '" & IX_fehler & "' EP's überlesen (EP = 0).")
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

        Call ASK()


        ' ------------------------------------------------
        ' PROTOKOLL-TABELLE ausdrucken
        ' ------------------------------------------------

        Dim P_Dateiname As String

        ' There is one file per user in TMPDIR, and L_SPEICHERN_GOZ uses the same name;
        ' File.CreateText overwrites an existing file, so each run replaces the previous protocol.
        P_Dateiname = TMPDIR & "\DA84_" & AppVar.BENUTZER & ".txt"

        Dim SW_PROTO As StreamWriter
        SW_PROTO = File.CreateText(P_Dateiname)


        ' The header holds the current time, the user name and the transfer text, followed by one
        ' line per dtPROTO row.
        SW_PROTO.Write("Protokoll der eingelesenen EP's: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
        SW_PROTO.Write("Übergabetext                   : " & UE_TEXT.Value & vbNewLine & vbNewLine)

        Dim filaRow As DataRow
        For Each filaRow In dtPROTO.Rows
            SW_PROTO.Write(filaRow("TEXT") & vbNewLine)
        Next

        ' The writer is closed before Notepad starts, so all text is flushed to the file.
        SW_PROTO.Close()

        ' Me.Close follows directly, so the protocol stays open in Notepad after the form is gone.
        System.Diagnostics.Process.Start("notepad.exe", P_Dateiname)

        ' ------------------------------------------------------

        Me.Close()


    End Sub

    ' GOZ-Gewerk und Bieter (ab DA 84 Satzart '23')
    Private Sub L_SPEICHERN_GOZ()

        ' Unlike L_SPEICHERN_84, there is no cost-type check and no zero-EP filter; every marked
        ' row with SA exactly '23' is passed to L_SPEICHERN_EP.
        einlesen_aktiv = True
        Me.iBS_SetStatusText("Einlesen der EP's in Gewerk/Bieter aktiv...")
        Me.Refresh()
        F7.Text = "F7: Abbrechen"

        Dim IX As Integer = 0

        Call L_PB_ANZ("EIN", HITS)

        Cursor.Current = Cursors.WaitCursor

        ' --------------------------
        ' PROTOKOLL-TABELLE aufbauen
        ' --------------------------

        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        ' A heading line comes before the per-position messages that L_SPEICHERN_EP adds.
        drPROTO = dtPROTO.NewRow()
        drPROTO("TEXT") = "Einlesen DA84:"
        dtPROTO.Rows.Add(drPROTO)

        Me.iBS_SetStatusText("Einlesen der Bieter-EP's aktiv...")
        Me.Refresh()

        ' Einlesen DA 84
        Dim ur As UltraGridRow
        For Each ur In DTANZ.Rows
            If ur.Cells("MA").Value = True Then

                ' The comparison is exact, so '21' rows and values such as '230' are not read
                ' here; IX counts every row handed over, without checking DollarStatus.
                If ur.Cells("SA").Value = "23" Then
                    IX = IX + 1
                    ur.Activated = True
                    L_SPEICHERN_EP(ur)
                End If

            Else
                ' Unmarked rows are deactivated, and below, the progress bar steps for every row,
                ' marked or not.
                ur.Activated = False
            End If

            PB_OZ.PerformStep()
            Application.DoEvents()

            ' Abbruch
            If einlesen_aktiv = False Then
                ' Cancelling skips both the protocol file and the total recalculation below,
                ' leaving SUMME in KABGOZ as it was.
                MessageBox.Show("Der Speichervorgang wurde vom Benutzer abgebrochen!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                F7.Text = "F7: Ende"
                Call L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

        Next

        Me.iBS_SetStatusText("Einlesen der EP's beendet.")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)


        ' ASK

        ASKText = ""

        PutItemID(ASKText, "T0", "Es wurden '" & IX & "' EP's eingelesen.")
        PutItemID(ASKText, "T1", "")
        ' The dialog names the trade from DD_GEW and the bidder from H_BIETER.
        PutItemID(ASKText, "T2", "Gewerk: " & DD_GEW.Text)
        PutItemID(ASKText, "T3", "Bieter:" & H_BIETER.Value)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")

        Call ASK()


        ' ------------------------------------------------
        ' PROTOKOLL-TABELLE ausdrucken
        ' ------------------------------------------------

        Dim P_Dateiname As String

        P_Dateiname = TMPDIR & "\DA84_" & AppVar.BENUTZER & ".txt"

        Dim SW_PROTO As StreamWriter
        SW_PROTO = File.CreateText(P_Dateiname)


        SW_PROTO.Write("Protokoll der eingelesenen EP's: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
        SW_PROTO.Write("Übergabetext                   : " & UE_TEXT.Value & vbNewLine & vbNewLine)

        Dim filaRow As DataRow
        For Each filaRow In dtPROTO.Rows
            SW_PROTO.Write(filaRow("TEXT") & vbNewLine)
        Next

        SW_PROTO.Close()

        System.Diagnostics.Process.Start("notepad.exe", P_Dateiname)

        ' ------------------------------------------------------

        Dim GP As Decimal = 0
        ' GP accumulates the bidder total across all KABGOZ rows; LV is passed ByRef to L_OZ_GOZ
        ' and replaced with each row's quantity.
        Dim ep As Decimal = 0
        Dim GP_POS As Decimal
        Dim LV As Decimal = 0

        Dim cmdmax As Odbc.OdbcCommand

        cmdmax = New Odbc.OdbcCommand
        Try
            With cmdmax

                .Connection = cnnPGMKAIBS
                ' Selects all price rows for the current firm, project, trade and bidder;
                ' GEWERK_NR and Bieternummer must already hold the selection made in the form.
                .CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("SUB", Odbc.OdbcType.Int).Value = Bieternummer
                .CommandType = CommandType.Text

                daKABGOZ.SelectCommand = cmdmax
                dtKABGOZ = New DataTable

                daKABGOZ.Fill(dtKABGOZ)

                If dtKABGOZ.Rows.Count > 0 Then
                    Dim j As Integer
                    For j = 0 To dtKABGOZ.Rows.Count - 1
                        L_OZ_GOZ(dtKABGOZ.Rows(j)("OZ"), LV)
                        ep = iBSDec(dtKABGOZ.Rows(j)("EP"))
                        ' The discount percent NL_P is taken off before rounding to cents, and
                        ' each position is rounded before it is added. For example, EP 100.00 with
                        ' NL_P 3 gives 100 - 300/100 = 97.00, and with LV 12.5 the position amount
                        ' is 1212.50.
                        ep = Math.Round(ep - (ep * iBSDec(dtKABGOZ.Rows(j)("NL_P"))) / 100, 2, MidpointRounding.AwayFromZero)
                        GP_POS = Math.Round(ep * LV, 2, MidpointRounding.AwayFromZero)
                        GP = GP + GP_POS
                    Next


                End If

            End With
        Catch exp As Exception
            ' If reading fails, the error is reported and the method returns before SUMME is
            ' updated and without closing the form.
            Dim fm As Fehlermeldung

            Dim st As New StackTrace
            fm = New Fehlermeldung(st, exp, False)
            cmdmax.Dispose()
            Exit Sub
        End Try

        ' The command is reused with positional '?' markers, so the old four parameters must be
        ' cleared or they would be bound ahead of the new ones.
        cmdmax.Parameters.Clear()

        Try
            Try

                With cmdmax

                    .Connection = cnnPGMKAIBS
                    ' The WHERE clause has no OZ condition, so the same total is written to SUMME
                    ' in every row of this bidder and trade.
                    .CommandText = "UPDATE KABGOZ SET SUMME = ? WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"
                    .Parameters.Add("SUMME", Odbc.OdbcType.Decimal).Value = GP
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                    .Parameters.Add("SUB", Odbc.OdbcType.Int).Value = Bieternummer
                    .CommandType = CommandType.Text

                    daKABGOZ.SelectCommand = cmdmax
                    dtKABGOZ = New DataTable

                    ' The UPDATE is executed through the adapter's Fill; it returns no rows, so
                    ' dtKABGOZ is left empty afterwards.
                    daKABGOZ.Fill(dtKABGOZ)

                End With

            Catch exp As Exception
                Dim fm As Fehlermeldung

                Dim st As New StackTrace
                fm = New Fehlermeldung(st, exp, False)
                Exit Sub

            End Try
        Finally
            If cmdmax IsNot Nothing Then
                cmdmax.Dispose()
            End If
        End Try

        ' DollarStatus is reset only after both statements succeed; an error in either returns
        ' earlier and leaves it as it was.
        DollarStatus = 0


        Me.Close()


    End Sub

    ''' <summary>
    ''' Looks up position _oz in KABPOS and returns its LV_MENGE in _lv. It returns 0 when the
    ''' position is missing or its POSART selects a PART row whose NEP cell is 'T', so such
    ''' positions add nothing to the bidder total. It replaces the shared dtKABPOS and the adapter's
    ''' SelectCommand, and on an exception it reports the error and leaves _lv with whatever it held
    ''' at that point.
    ''' </summary>
    Private Sub L_OZ_GOZ(ByRef _oz As String, ByRef _lv As Decimal)

        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            With cmd
                ' ---------------------
                ' Tabelle KABPOS lesen
                ' ---------------------
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ' exit und next record
                    ' nur wenn nicht neu aufnehmen
                    _lv = 0
                    Exit Sub
                Else
                    _lv = iBSDec(dtKABPOS.Rows(0)("LV_MENGE"))
                    ' The NEP flag is read from PART's active row right after PART's value is set
                    ' to this position's POSART.
                    PART.Value = iBSStr(dtKABPOS.Rows(0)("POSART")).Trim
                    If PART.ActiveRow.Cells("NEP").Value = "T" Then
                        _lv = 0
                    End If

                End If

            End With
        Catch Exp As Exception
            Dim fm As Fehlermeldung

            Dim st As New StackTrace
            fm = New Fehlermeldung(st, Exp, False)
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Stores the EP of one grid row into the KABPOS position built from its parts. Afterwards
    ''' DollarStatus is -1 if the position is missing or its EP could not be saved, and 0 otherwise.
    ''' One protocol line is added per call.
    ''' </summary>
    Private Sub L_SPEICHERN_EP(ByVal _ur As UltraGridRow)
        Dim meldung As String = ""
        Dim EP As Decimal = 0

        ' -----------------------------
        ' OZ einzeln zusammensetzten
        ' -----------------------------


        DollarStatus = 0


        EP = 0

        v_st5 = _ur.Cells("S5").Value
        v_st4 = _ur.Cells("S4").Value
        v_st3 = _ur.Cells("S3").Value
        v_st2 = _ur.Cells("S2").Value
        v_st1 = _ur.Cells("S1").Value
        v_pos = _ur.Cells("PO").Value
        v_ind = _ur.Cells("IX").Value

        ' ozneu, built from the row's S5 to S1, PO and IX cells, is the key for the KABPOS lookup.
        Call KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            With cmd
                ' ---------------------
                ' Tabelle KABPOS lesen
                ' ---------------------

                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                .CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable

                daKABPOS.Fill(dtKABPOS)

                ' The existence test uses the return value of Fill, which is the number of rows
                ' read by that call.
                If daKABPOS.Fill(dtKABPOS) = 0 Then
                    ' exit und next record
                    ' nur wenn nicht neu aufnehmen

                    Call KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    meldung = "Die Position '" & G_DROZ & "' ist nicht vorhanden!"
                    ' For a missing position, the flow continues past the Try, so its message
                    ' still reaches the protocol table.
                    DollarStatus = -1


                Else


                    EP = iBSDec(_ur.Cells("EP").Value)


                    ' -------------------------------------
                    ' Tabelle LV-Position ändern mit MASKE
                    ' -------------------------------------

                    Call KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    ' Only the first checked option applies: CB_84_EPF writes EP_FAK, else
                    ' CB_84_EPZ writes EP_ZIEL, else CB_84_GOZ hands the price to L_MACHE_GP, and
                    ' otherwise L_MACHE_TL is called. Only row 0 of dtKABPOS is changed.
                    If CB_84_EPF.Checked = True Then
                        ' wir schreiben die Faktura-EP
                        ' as dataset

                        dtKABPOS.Rows(0)("EP_FAK") = EP

                        ' Format example: 1234.5 shows as '1,234.50' with English separators; the
                        ' group and decimal marks follow the current culture.
                        meldung = "Die Position '" & G_DROZ & "' mit dem EP '" & EP.ToString("###,###,##0.00") & "' € eingelesen [-->EP Faktura]."

                        Try
                            ' Update writes the changed row back; on failure DollarStatus becomes
                            ' -1 and the method returns before any protocol line is added.
                            daKABPOS.Update(dtKABPOS)
                        Catch ex As Exception
                            Dim fm As Fehlermeldung

                            Dim st As New StackTrace
                            fm = New Fehlermeldung(st, ex, False)

                            DollarStatus = -1
                            Exit Sub
                        End Try

                    Else

                        If CB_84_EPZ.Checked = True Then

                            ' wir schreiben die Ziel-EP
                            ' as dataset

                            dtKABPOS.Rows(0)("EP_ZIEL") = EP

                            meldung = "Die Position '" & G_DROZ & "' mit dem EP '" & EP.ToString("###,###,##0.00") & "' € eingelesen [-->Ziel EP]."

                            Try
                                ' This is the same write-back and failure handling as for EP_FAK,
                                ' applied to EP_ZIEL.
                                daKABPOS.Update(dtKABPOS)
                            Catch ex As Exception
                                Dim fm As Fehlermeldung

                                Dim st As New StackTrace
                                fm = New Fehlermeldung(st, ex, False)

                                DollarStatus = -1
                                Exit Sub
                            End Try

                        Else

                            If CB_84_GOZ.Checked = True Then
                                ' In these two branches, the message is built from EP alone;
                                ' nothing here checks the outcome of L_MACHE_GP or L_MACHE_TL.
                                Call L_MACHE_GP(ozneu, EP)
                                meldung = "In der Position '" & G_DROZ & "' den Preis '" & EP.ToString("###,###,##0.00") & "' € für Gewerk: " & DD_GEW.Text & "/Bieter: " & H_BIETER.Value & " erzeugt oder geändert."
                            Else
                                Call L_MACHE_TL(ozneu, EP)
                                meldung = "In der Position '" & G_DROZ & "' mit dem EP '" & EP.ToString("###,###,##0.00") & "' € die TL 99 erzeugt."
                            End If
                        End If

                    End If

                End If

            End With
        Catch ExP As Exception
            Dim fm As Fehlermeldung

            Dim st As New StackTrace
            ' Any other exception is reported and ends the call without a protocol line;
            ' DollarStatus keeps its current value.
            fm = New Fehlermeldung(st, ExP, False)

            Exit Sub

        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        '   ------------------------------
        '  Schreiben in die Protokolltabelle
        ' ---------------------------------

        drPROTO = dtPROTO.NewRow()
        ' This is reached after the missing-position case and after each successful branch;
        ' meldung holds the message built there.
        drPROTO("TEXT") = meldung
        dtPROTO.Rows.Add(drPROTO)

    End Sub
#End Region

End Class
