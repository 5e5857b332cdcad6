' Imports data from a spreadsheet chosen on the form, in one of two modes. First the click handler
' checks the form fields and stops with a message at the first one that fails. It then opens the
' workbook read-only through late-bound Excel automation and walks the rows from NEU_ZVON to
' NEU_ZBIS on worksheet NeuIndex. In unit-price mode (CB_EP) each priced row is matched to a
' KABPOS or KABGOZ record and the price is written back, with a protocol written to a text file.
' Otherwise each row becomes a string row in dtPOS, which is bound to EXANZ. The shared flag
' Import_aktiv is checked after DoEvents on every row so the user can cancel.
Imports System.Object
Imports System.Exception
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.SqlClient
Imports System.IO
Imports GL

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every check below builds the message in ASKText through PutItemID slots T0–T5, B0–B5 and BI,
    ''' zeroes DollarStatus, calls ASK, moves focus to the field at fault and returns before Excel
    ''' is started.
    ''' </summary>
    Private Sub NEU_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NEU_OK.Click

        'Jetzt checken wir zuerst, ob das Excelfile vorhanden ist:
        If Not System.IO.File.Exists(NEU_EIN.Value) Then
            ' ASKText is emptied first so no slot from an earlier message survives; unused slots
            ' are set to "" explicitly.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabedatei '" & NEU_EIN.Value & "' existiert nicht!.")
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
            NEU_EIN.Focus()
            Exit Sub
        End If
        ' The test ignores letter case and matches "xls" anywhere in the path, so ".xlsx" and
        ' ".xlsm" pass as well.
        If NEU_EIN.Text.ToLower.IndexOf("xls") < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabedatei ist keine Exceldatei!")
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
            NEU_EIN.Focus()
            Exit Sub
        End If

        ' A start row that iBSInt turns into 0 is refused, because cell addresses are built as
        ' column letter plus row number and row 0 does not exist.
        If iBSInt(NEU_ZVON.Value) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die (Excel) Zeile '0' ist nicht definiert!")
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
            NEU_ZVON.Focus()
            ' The start field is set to "1" after the message, so a second click goes ahead from
            ' the first sheet row.
            NEU_ZVON.Value = "1"
            Exit Sub
        End If
        ' Only a zero end row is refused; if it is below the start row, the loops below run no
        ' iterations and dtPOS stays empty, giving the "no positions found" message.
        If iBSInt(NEU_ZBIS.Value) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die (Excel) Zeile 'Bis' ist nicht definiert!")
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
            NEU_ZBIS.Focus()
            Exit Sub
        End If
        ' Either an OZ column (NEU_SP1_0) or a starting running number (NEU_LFD) is required; with
        ' NEU_LFD set, the OZ is generated and no OZ column is read.
        If NEU_SP1_0.Value = "" And NEU_LFD.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Spalte für die Ordnungszahl darf nicht leer sein!")
            PutItemID(ASKText, "T1", "Alternativ geben Sie eine laufende Nummer z.B. '1000' ein")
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
            NEU_SP1_0.Focus()
            Exit Sub
        End If
        ' At least one of SP1_0 and SP2–SP7 must name a column; SP8 and the OZ sub-columns SP1_1
        ' and SP1_2 do not count towards this rule.
        If NEU_SP1_0.Value = "" And
            NEU_SP2.Value = "" And
            NEU_SP3.Value = "" And
            NEU_SP4.Value = "" And
            NEU_SP5.Value = "" And
            NEU_SP6.Value = "" And
            NEU_SP7.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel!")
            PutItemID(ASKText, "T1", "Es muß wenigsten eine Spalte aktiviert sein!")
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
            NEU_SP1_0.Focus()
            Exit Sub
        End If

        ' Unit-price mode reads the price only from column SP6, so that column is required before
        ' anything is opened.
        If CB_EP.Checked And NEU_SP6.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Option 'Nur Einheitspreise einlesen' aktiviert,")
            PutItemID(ASKText, "T1", "aber die Spalte des EP's freigelassen!")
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
            NEU_SP6.Focus()
            Exit Sub
        End If

        ' The user confirms unit-price mode; if DollarStatus ends above 1 after ASK, the method
        ' returns and nothing is imported.
        If CB_EP.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen nur die Einheitspreise eingelesen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus > 1 Then
                NEU_SP6.Focus()
                Exit Sub
            End If
        End If

        'Jetzt das Start der Kommunikation zwischen Excel und POLIA //

        Dim xlNeuApp As Object = Nothing
        ' Holds the workbook returned by WorkBooks.Open; sheets are reached through its worksheets
        ' collection with NeuIndex.
        Dim xlNeuSheet As Object = Nothing
        ' Worksheet index defaults to 1; only a positive NEU_NR replaces it, so zero or a negative
        ' entry still reads the first sheet.
        Dim NeuIndex As Integer = 1
        ' ZNR is declared outside both loops, which share it.
        Dim ZNR As Integer = 1
        'Nun wird der Index für das Excelsheet angelegt:
        If iBSInt(NEU_NR.Value) > 0 Then NeuIndex = iBSInt(NEU_NR.Value)
        ' dtPOS is rebuilt on each click; all eight columns are strings, so prices and quantities
        ' are kept as the cell text, not as numbers.
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("OZ", GetType(String))
        dtPOS.Columns.Add("LV", GetType(String))
        dtPOS.Columns.Add("ME", GetType(String))
        dtPOS.Columns.Add("KT", GetType(String))
        dtPOS.Columns.Add("LT", GetType(String))
        dtPOS.Columns.Add("EP", GetType(String))
        dtPOS.Columns.Add("DO", GetType(String))
        dtPOS.Columns.Add("PA", GetType(String))

        ' L_PB_ANZ is called with "EIN" and the row span before either loop starts, and with "AUS"
        ' and 0 when a loop ends or the user cancels; UPB.PerformStep advances it once per row.
        L_PB_ANZ("EIN", iBSInt(NEU_ZBIS.Value) - iBSInt(NEU_ZVON.Value))

        ' Set before the loops; the DoEvents call in each iteration lets other form events run,
        ' and if one of them clears this flag, the cancel prompt appears.
        Import_aktiv = True

        If CB_EP.Checked = True Then
            ' dtPROTO collects one text line per written price and is later dumped to the protocol
            ' file.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))
            Dim NEWOZ As String = ""
            Dim TXTEP As String = ""
            Dim anz As Integer = 0
            Dim Anweisungen() As String
            Dim TXTOrdZahl As String
            Dim NewRow As DataRow
            Dim KABGOZ As Boolean
            Dim E1 As String

            Try
                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                iBS_SetStatusText("Öffnen des Excelsheets aktiv...")
                Me.Refresh()
                ' Late binding through CreateObject means every call on xlNeuApp and xlNeuSheet is
                ' resolved at run time; a misspelled member fails only when executed.
                xlNeuApp = CreateObject("Excel.Application")
                ' The third argument of Workbooks.Open is ReadOnly, so the source file is never
                ' changed; the second (UpdateLinks) is left out.
                xlNeuSheet = xlNeuApp.WorkBooks.Open(NEU_EIN.Value, , True)

                Dim Von_Z As Integer = iBSInt(NEU_ZVON.Value)
                Dim Bis_Z As Integer = iBSInt(NEU_ZBIS.Value)
                ' Row numbers are inclusive and are appended to a column letter to form an
                ' address, e.g. SP6 "F" and ZNR 12 read cell "F12".
                For ZNR = Von_Z To Bis_Z
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen aus Excel '" & ZNR & "' aktiv...")
                    Me.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    ' After ASK, a DollarStatus of 1 ends the import; any other value sets the
                    ' flag back to True and the loop continues with this row. The Exit Sub still
                    ' runs the Finally below, which quits Excel.
                    If Import_aktiv = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Einlesevorgang wird vom Benutzer abgebrochen!")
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
                        If DollarStatus = 1 Then
                            Import_aktiv = False
                            L_PB_ANZ("AUS", 0)
                            Windows.Forms.Cursor.Current = Cursors.Default
                            NEU_EIN.Focus()
                            Exit Sub
                        Else
                            Import_aktiv = True
                        End If
                    End If
                    'Zu Beginn checken wir, ob in der Spalte EP etwas vorhanden ist - 
                    'diese müssen wir schon aufgrund der Speicherunginfo machen:

                    TXTEP = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP6.Value & ZNR).value)
                    ' A price that iBSDec turns into 0 (empty cell, zero or text) skips OZ
                    ' parsing; such rows cannot pass the test further down and are neither written
                    ' nor counted.
                    If iBSDec(TXTEP) = 0 Then
                    Else
                        'Hier machen wir jetzt die Ordnungszahl.. 
                        TXTOrdZahl = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP1_0.Value & ZNR).value)
                        ' Segments are mapped from the right: the last one is v_pos, the one
                        ' before it is v_st1, and so on. For example, "01.02.0030" has length 3,
                        ' giving v_st2 "01", v_st1 "02" and v_pos "0030".
                        Anweisungen = TXTOrdZahl.Split(".")

                        ' Cleared for each priced row so levels from a longer OZ in an earlier row
                        ' do not carry into a shorter one.
                        v_st5 = ""
                        v_st4 = ""
                        v_st3 = ""
                        v_st2 = ""
                        v_st1 = ""
                        v_pos = ""
                        v_ind = ""

                        Select Case Anweisungen.Length
                            Case 6 : v_st5 = Anweisungen(0) : v_st4 = Anweisungen(1) : v_st3 = Anweisungen(2) : v_st2 = Anweisungen(3) : v_st1 = Anweisungen(4) : v_pos = Anweisungen(5)
                            Case 5 : v_st4 = Anweisungen(0) : v_st3 = Anweisungen(1) : v_st2 = Anweisungen(2) : v_st1 = Anweisungen(3) : v_pos = Anweisungen(4)
                            Case 4 : v_st3 = Anweisungen(0) : v_st2 = Anweisungen(1) : v_st1 = Anweisungen(2) : v_pos = Anweisungen(3)
                            Case 3 : v_st2 = Anweisungen(0) : v_st1 = Anweisungen(1) : v_pos = Anweisungen(2)
                            Case 2 : v_st1 = Anweisungen(0) : v_pos = Anweisungen(1)
                            ' One segment, or more than six, lands here and only the first segment
                            ' becomes v_pos; an empty cell splits into one empty segment, so v_pos
                            ' stays "" and the LSHIFT call is skipped.
                            Case Else : v_pos = Anweisungen(0)
                        End Select
                    End If

                    E1 = ""
                    ' NEWOZ is declared once before the loop and is not assigned anywhere else in
                    ' this method, so any non-empty OZ used below comes from these two KAS113
                    ' calls. E1 is emptied before each call.
                    KAS113.KAS113_RSHIFT(NEWOZ, E1, v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)

                    'So, jetzt machen wir die Rückumwandlung für das Feld 'OZ':
                    Try
                        ' Any exception from LSHIFT is swallowed, leaving NEWOZ and G_DROZ as they
                        ' were; G_DROZ is the OZ text written into the protocol line.
                        If Not v_pos = "" Then KAS113.KAS113_LSHIFT(NEWOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind, G_DROZ)
                    Catch ex As Exception : End Try

                    KABGOZ = False
                    ' A row is stored only with both a non-empty converted OZ and a non-zero
                    ' price.
                    If NEWOZ <> "" And Not iBSDec(TXTEP) = 0 Then
                        KABGOZ = False
                        'Die Daten sind jetzt vorhanden:...
                        Dim gew() As String = DD_GEW.Text.Split("·")
                        gew(0) = iBSStr(gew(0)).Trim
                        If iBSStr(gew(0)).Trim = "" Then
                            ' ODBC binds "?" placeholders by position, not by parameter name, so
                            ' the Add calls must keep the order of the WHERE clause.
                            Dim cmdGO As New Odbc.OdbcCommand
                            cmdGO.Parameters.Clear()
                            Try

                                cmdGO.Connection = cnnPGMKAIBS
                                cmdGO.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                cmdGO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmdGO.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmdGO.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = NEWOZ
                                cmdGO.CommandType = CommandType.Text
                                ' The adapter's SelectCommand is replaced on every row; the later
                                ' Update call writes through the same adapter, so it needs an
                                ' UpdateCommand for the changed row.
                                daKABPOS.SelectCommand = cmdGO
                                dtKABPOS = New DataTable
                                daKABPOS.Fill(dtKABPOS)
                            Catch ex As Exception
                                Dim stTrace As New StackTrace()
                                Dim myVALRODEXFehler As New GL.Fehlermeldung(stTrace, ex, False)
                                ' A failed lookup ends the whole method; the outer Finally still
                                ' quits Excel, but no protocol is written and F7 is not clicked.
                                Exit Sub
                            Finally


                            End Try
                            ' Only the first matching KABPOS row gets the price. If no row
                            ' matches, the Excel row is skipped and not counted or logged.
                            If dtKABPOS.Rows.Count = 0 Then
                                cmdGO.Dispose()
                                Continue For
                            End If
                            ' The price goes into EP_ZIEL of the first matching row as a decimal.
                            dtKABPOS.Rows(0)("EP_ZIEL") = iBSDec(TXTEP)
                            Try
                                daKABPOS.Update(dtKABPOS)
                            Catch ex As Exception
                                Dim stTrace As New StackTrace()
                                Dim myVALRODEXFehler As New GL.Fehlermeldung(stTrace, ex, False)
                            Finally
                                ' cmdGO is disposed here on both the success and the failure of
                                ' Update.
                                If Not cmdGO Is Nothing Then cmdGO.Dispose()
                            End Try

                        Else
                            'Hier den Filter verwenden:
                            Dim CMD As New Odbc.OdbcCommand
                            CMD.Parameters.Clear()
                            Try
                                CMD.Connection = cnnPGMKAIBS
                                ' KABGOZ records are keyed additionally by trade and by SUB
                                ' (Bieternummer), so the same OZ can carry a different price per
                                ' trade and bidder.
                                CMD.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB = ?"
                                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                CMD.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = gew(0)
                                CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = NEWOZ
                                CMD.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = Bieternummer
                                CMD.CommandType = CommandType.Text
                                daKABGOZ.SelectCommand = CMD
                                ' The table is cleared and then replaced with a new one, so each
                                ' row starts with only the rows returned for the current OZ.
                                dtKABGOZ.Clear()
                                dtKABGOZ = New DataTable
                                daKABGOZ.Fill(dtKABGOZ)

                                Dim CNT As Integer = dtKABGOZ.Rows.Count
                                ' Only the first returned row gets the new price; KABGOZ becomes
                                ' True only after Update returns without an exception.
                                If CNT > 0 Then
                                    'Hier wurde ein Eintrag gefunden:
                                    Try

                                        dtKABGOZ.Rows(0)("EP") = iBSDec(TXTEP)
                                        daKABGOZ.Update(dtKABGOZ)
                                        KABGOZ = True

                                    Catch ex As Exception
                                        If Not CMD Is Nothing Then CMD.Dispose()
                                    End Try

                                End If
                            Catch ex As Exception
                            Finally
                                If Not CMD Is Nothing Then CMD.Dispose()
                            End Try

                            ' With the flag still False, a new row is built from the current key
                            ' fields and price and inserted through daKABGOZ.Update, which needs
                            ' an InsertCommand on that adapter.
                            If KABGOZ = False Then
                                Try

                                    NewRow = dtKABGOZ.NewRow
                                    NewRow("FIRMA") = PR_FIRMA
                                    NewRow("PROJEKT") = PROJEKT_NR
                                    NewRow("GEWERK") = gew(0)
                                    NewRow("OZ") = NEWOZ
                                    NewRow("EP") = iBSDec(TXTEP)
                                    NewRow("SUB") = Bieternummer
                                    dtKABGOZ.Rows.Add(NewRow)
                                    daKABGOZ.Update(dtKABGOZ)

                                Catch ex As Exception
                                    Dim stTrace As New StackTrace()
                                    Dim myVALRODEXFehler As New GL.Fehlermeldung(stTrace, ex, False)
                                Finally
                                End Try
                            End If
                        End If

                        ' Reached after either branch unless Continue For skipped the row. The
                        ' price is formatted with the current culture, e.g. 1234.5 gives
                        ' "1,234.50" in English settings, and 0.5 gives ".50" because the pattern
                        ' has no leading zero digit.
                        EinlesenEP = EinlesenEP + 1
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = "Position: " & G_DROZ & " / EP=" & iBSDec(TXTEP).ToString("###,###,##.00")

                        dtPROTO.Rows.Add(drPROTO)
                    End If
                Next ZNR
                L_PB_ANZ("AUS", 0)
                ASKText = ""

                ' EinlesenEP is shown as it stands after the loop.
                PutItemID(ASKText, "T0", "Es wurden '" & EinlesenEP & "' EP's eingelesen.")

                PutItemID(ASKText, "T1", "Sie erhalten jetzt ein Protokoll der eingelesenen EP's")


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
                ASK()

                ' The protocol file name depends only on TMPDIR and the user, and File.CreateText
                ' overwrites an existing file, so each run replaces the previous protocol.
                Dim stPROTO As String = TMPDIR & "\Einlesen_EP_" & AppVar.BENUTZER & ".txt"
                Dim streamWriter As StreamWriter = File.CreateText(stPROTO)

                streamWriter.Write("Protokoll der eingelesenen Einheitspreise: " & Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

                For Each dr As DataRow In dtPROTO.Rows
                    streamWriter.Write(dr("TEXT") & vbCrLf)
                Next


                streamWriter.Close()

                ' Notepad is started on the file and the method does not wait for it.
                Process.Start("notepad.exe", stPROTO)

            Catch ex As Exception
                Dim stTrace As New StackTrace()
                Dim myVALRODEXFehler As New GL.Fehlermeldung(stTrace, ex, False)
            Finally
                ' Runs on normal end, after caught errors and after any Exit Sub inside the Try,
                ' so the Excel instance is quit in each of these cases.
                If Not xlNeuApp Is Nothing Then
                    xlNeuApp.Quit()
                End If
                xlNeuApp = Nothing
            End Try

            ' Reached only when the Try block above ends without an Exit Sub, including after a
            ' caught error; the Exit Sub then keeps the general import below from running.
            F7.PerformClick()

            Exit Sub

        End If

        Try

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            iBS_SetStatusText("Öffnen des Excelsheets aktiv...")
            Me.Refresh()
            ' The general import opens its own Excel instance, also read-only, and quits it in its
            ' own Finally.
            xlNeuApp = CreateObject("Excel.Application")
            xlNeuSheet = xlNeuApp.WorkBooks.Open(NEU_EIN.Value, , True)

            Dim OZ0 As String = ""
            Dim OZ1 As String = ""
            Dim OZ2 As String = ""

            Dim V1 As Integer = iBSInt(NEU_ZVON.Value)
            Dim V2 As Integer = iBSInt(NEU_ZBIS.Value)

            For ZNR = V1 To V2
                UPB.PerformStep()
                ' The start field follows the current row, so after a cancel or a read error it
                ' shows the row where the import stopped.
                NEU_ZVON.Value = ZNR.ToString("###0")
                iBS_SetStatusText("Einlesen aus Excel '" & ZNR & "' aktiv...")
                Me.Refresh()
                System.Windows.Forms.Application.DoEvents()
                If Import_aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Einlesevorgang wird vom Benutzer abgebrochen!")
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
                    If DollarStatus = 1 Then
                        Import_aktiv = False
                        L_PB_ANZ("AUS", 0)
                        Windows.Forms.Cursor.Current = Cursors.Default
                        NEU_EIN.Focus()
                        Exit Sub
                    Else
                        Import_aktiv = True
                    End If
                End If


                'Mit einem DataRow zu arbeiten macht das Programmieren einfacher, gell?
                drPOS = dtPOS.NewRow
                Try

                    ' With NEU_LFD empty the OZ is joined from up to three columns; otherwise a
                    ' running number replaces it.
                    If NEU_LFD.Value = "" Then

                        'So, jetzt geben wir die Daten in das DataTable dtPOS
                        OZ0 = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP1_0.Value & ZNR).value)
                        OZ1 = ""
                        OZ2 = ""
                        If Not NEU_SP1_1.Value = "" Then OZ1 = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP1_1.Value & ZNR).value)
                        If Not NEU_SP1_2.Value = "" Then OZ2 = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP1_2.Value & ZNR).value)
                        ' Parts are joined with ".", e.g. "01", "02", "" gives "01.02". A third
                        ' part is used only when the second is present, so "01", "", "03" gives
                        ' just "01".
                        If Not OZ2 = "" And Not OZ1 = "" Then
                            drPOS("OZ") = OZ0 & "." & OZ1 & "." & OZ2
                        Else
                            If Not OZ1 = "" Then
                                drPOS("OZ") = OZ0 & "." & OZ1
                            Else
                                drPOS("OZ") = OZ0
                            End If
                        End If

                    Else
                        ' For example, NEU_LFD "1000" gives this row the OZ "1000" and advances
                        ' the field to "1001". The field keeps the next number, so a later import
                        ' continues the sequence; "0000" only sets a minimum of four digits.
                        drPOS("OZ") = iBSInt(NEU_LFD.Value).ToString("0000")
                        NEU_LFD.Value = (iBSInt(NEU_LFD.Value) + 1).ToString("0000")
                    End If

                Catch ex As Exception
                    ' Any exception while reading the OZ cells is reported as a missing worksheet
                    ' and ends the import; the rows read so far are not shown, because binding to
                    ' EXANZ comes later.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Lesen des Excel Arbeitsblattes!")
                    PutItemID(ASKText, "T1", "Das Arbeitsblatt '" & NEU_NR.Value & "' ist nicht vorhanden!")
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
                    ASK()
                    Import_aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Windows.Forms.Cursor.Current = Cursors.Default
                    NEU_EIN.Focus()
                    Exit Sub

                End Try

                'So, die OZ wäre gemacht, wir machen also weiter:
                'Wir machen weiter mit dem LV:

                If Not NEU_SP2.Value = "" Then
                    ' Each optional column is read only when its letter is set; otherwise that
                    ' field stays DBNull in the new row.
                    drPOS("LV") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP2.Value & ZNR).value)
                End If

                'Als nächstes holen wir die Einheiten der Tabelle:
                If Not NEU_SP3.Value = "" Then
                    drPOS("ME") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP3.Value & ZNR).value)
                End If

                'Als nächstes holen wir die Kurztexte der Tabelle:
                If Not NEU_SP4.Value = "" Then
                    drPOS("KT") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP4.Value & ZNR).value)
                    ' KT and LT are trimmed and two fixed character sequences are replaced by
                    ' single plain letters.
                    drPOS("KT") = iBSStr(drPOS("KT")).Trim.Replace("Ã§", "c")
                    drPOS("KT") = iBSStr(drPOS("KT")).Trim.Replace("Ã®", "i")
                End If

                If Not NEU_SP5.Value = "" Then
                    drPOS("LT") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP5.Value & ZNR).value)
                    drPOS("LT") = iBSStr(drPOS("LT")).Trim.Replace("Ã§", "c")
                    drPOS("LT") = iBSStr(drPOS("LT")).Trim.Replace("Ã®", "i")
                End If

                'Als nächst machen wir die Menge und den Einheitspreis:
                If Not NEU_SP6.Value = "" Then
                    ' EP, DO and PA are stored as the cell text without conversion.
                    drPOS("EP") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP6.Value & ZNR).value)
                End If

                If Not NEU_SP7.Value = "" Then
                    drPOS("DO") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP7.Value & ZNR).value)
                End If

                If Not NEU_SP8.Value = "" Then
                    drPOS("PA") = iBSStr(xlNeuSheet.worksheets(NeuIndex).range(NEU_SP8.Value & ZNR).value)
                End If
                dtPOS.Rows.Add(drPOS)
            Next ZNR

            L_PB_ANZ("AUS", 0)

            Dim foundOz As Boolean = False
            Dim I2 As Integer = 0
            ' Stops at the first row with a non-empty OZ; the result only chooses which message is
            ' shown, and empty rows stay in dtPOS either way.
            Do Until I2 > dtPOS.Rows.Count - 1
                If Not dtPOS.Rows(I2)("OZ") = "" Then
                    foundOz = True
                    Exit Do
                End If
                I2 = I2 + 1
            Loop

            If foundOz = True Then
                ASKText = ""

                ' The message shows the number of rows in dtPOS, e.g. 6 for rows 5 to 10.
                PutItemID(ASKText, "T0", "Es wurden '" & dtPOS.Rows.Count & "' Excelzeilen eingelesen.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Tipp: Aktivieren Sie jetzt eine beliebige Positionszeile und wählen Sie")
                PutItemID(ASKText, "T3", "dann 'F2: Mustererzeugung aus gewählter Ordnungszahl'!")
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
                ASKText = ""

                PutItemID(ASKText, "T0", "Es wurden keine Positionen gefunden!")
                PutItemID(ASKText, "T1", "Eventuell wurde das falsche Arbeitsblatt (1,2,...) eingelesen?")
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
                ASK()

            End If

            ' Cleared so a later press of the cancel control does not affect a finished import.
            Import_aktiv = False

            ' NEU_AB is clicked before the binding, and then dtPOS is shown in EXANZ whether or
            ' not any OZ was found.
            NEU_AB.PerformClick()
            EXANZ.DataSource = dtPOS

            GB_EIN.Visible = True
            ' HITS takes the same number of rows, so EIN_BIS becomes 6 for rows 5 to 10.
            HITS = dtPOS.Rows.Count
            ' The selection range is set to the whole imported table, from row 1 to HITS.
            EIN_VON.Value = 1
            EIN_BIS.Value = HITS

        Catch ex As Exception
            ' A GL.Fehlermeldung is created with the stack trace and the exception; the Finally
            ' still quits Excel.
            Dim stTrace As New StackTrace()
            Dim myVALRODEXFehler As New GL.Fehlermeldung(stTrace, ex, False)
        Finally
            If Not xlNeuApp Is Nothing Then
                xlNeuApp.Quit()
            End If
            xlNeuApp = Nothing
        End Try

    End Sub

End Class
