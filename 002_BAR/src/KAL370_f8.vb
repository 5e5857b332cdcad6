' Starts a print run for form KAL370 when the F8 control is clicked. It checks the sheet range in
' H_BLVON/H_BLBIS, can reset a chosen quantity column in KABPOS over a position range, checks the
' print template and temporary folders, and then calls one of the output routines. Each check
' shows a dialog through BAR_Subs.ASK: the dialog text is built in BAR_Global.ASKText and the
' answer comes back in BAR_Global.DollarStatus. Many answers end the handler early. The order
' matters: quantities are reset in the database before the sheet numbers are checked, and the HVAB
' and Excel branches return before L_HOLE_VT runs.
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The handler is a chain of guards, and every Exit Sub ends the whole print request. State set
    ''' before that point (Druckgruppe_270, reset quantities, MengenKZ) stays as it is, and nothing
    ''' after it runs.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click

        Dim odbc_cmd As OdbcCommand
        Dim fr As System.IO.StreamReader
        Dim ADAT_STR As String

        ' An exception while comparing the two values or showing this dialog is caught and
        ' ignored. The handler then goes on as if the range were valid.
        Try
            ' Example: Von = 5 and Bis = 3 shows both numbers, moves focus back to the Von field
            ' and stops. Equal values pass.
            If H_BLVON.Value > H_BLBIS.Value Then
                ' ASKText describes the dialog by keys: T0–T5 are text lines, B0–B5 are button
                ' captions and BI holds a one-letter indicator (I, !, ?, W in this handler).
                ' DollarStatus is set to 0 before each ASK call and read afterwards to learn which
                ' button was pressed.
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Achtung, da kann etwas nicht stimmen!")
                PutItemID(BAR_Global.ASKText, "T1", "Die 'Blattnummer Von' (=" & iBSStr(H_BLVON.Value).Trim & ") " & _
                          "ist größer als die 'Blattnummer Bis' (=" & iBSStr(H_BLBIS.Value).Trim & ")!")
                PutItemID(BAR_Global.ASKText, "T2", "Bitte überprüfen Sie Ihre Eingaben!")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                H_BLVON.Focus()
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        ' Reset on every click so the value from an earlier run does not carry over. It becomes
        ' True only when Adressinfo is on and the template text contains "druckgruppe 270" in any
        ' letter case.
        Druckgruppe_270 = False
        If tsm_ADRINF.Checked = True Then
            ' The template is read whole from DRUCKVORLAGEN\<DD_DV.Text>.LST and closed again
            ' before the search.
            fr = New System.IO.StreamReader(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")                       'Druckvorlage
            ADAT_STR = fr.ReadToEnd                                                                          'zuweisen
            fr.Close()
            If ADAT_STR.ToLower.IndexOf("druckgruppe 270") >= 0 Then
                Druckgruppe_270 = True
            End If
        End If

        '3.10.2018 
        If (tsm_MÜ_VA.Checked = True Or tsm_MÜ_LV.Checked = True Or tsm_MÜ_SF.Checked = True) And CB_EINBLA.Checked = True Then
            ' Quantity transfer together with single-sheet printing only shows this notice and
            ' ends the handler. Nothing is zeroed and nothing is printed.
            Dim MERK_TEXT As String = "LV Menge"
            If tsm_MÜ_VA.Checked = True Then MERK_TEXT = "VA Menge"
            If tsm_MÜ_SF.Checked = True Then MERK_TEXT = "SF Menge"
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Bei aktiviertem Mengenübertrag und aktiviertem Einzelblattausdruck")
            PutItemID(BAR_Global.ASKText, "T1", "werden keine Mengen übertragen!")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        ' Transfer mode without single-sheet printing asks for confirmation, then sets the chosen
        ' quantity column to 0 for the KABPOS rows in the position range. Printing continues
        ' afterwards.
        If tsm_MÜ_VA.Checked = True Or tsm_MÜ_LV.Checked = True Or tsm_MÜ_SF.Checked = True Then
            ' The caption names SF if tsm_MÜ_SF is checked, else VA if tsm_MÜ_VA is checked, else
            ' LV.
            Dim MERK_TEXT As String = "LV Menge"
            If tsm_MÜ_VA.Checked = True Then MERK_TEXT = "VA Menge"
            If tsm_MÜ_SF.Checked = True Then MERK_TEXT = "SF Menge"
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Hinweis: Die berechneten Positionsmengen werden in die '" & MERK_TEXT & "' der jeweiligen Position übertragen!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Achtung:")
            PutItemID(BAR_Global.ASKText, "T3", "• Vor dem Übertrag werden bei allen Positionen (im Von/Bis Positionsbereich) diese Mengen auf '0' gesetzt!")
            PutItemID(BAR_Global.ASKText, "T4", "• Vor diesen Übertrag sollte das Projekt 'sicherheitshalber' archiviert werden!")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' The code treats 1 as the first button (OK). Only that answer leads to the second
            ' confirmation.
            If BAR_Global.DollarStatus = 1 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Positionsmengen tatsächlich (im Von/Bis Positionsbereich) auf '0' setzen?")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "?")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' A value above 1 stops the handler here, before anything in the database has
                ' changed.
                If BAR_Global.DollarStatus > 1 Then
                    Exit Sub
                End If
                Dim OZ_VON As String = ""
                Dim OZ_BIS As String = ""
                Dim MERKOZ As String = ""
                ' KAS113_RSHIFT builds the position key OZ from the five level fields, the
                ' position and the index of the Von inputs (and of the Bis inputs in the next
                ' call). MERKOZ is cleared between the two calls.
                KAS113.KAS113_RSHIFT(OZ_VON, MERKOZ, ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, IND_VON.Value)
                MERKOZ = ""
                KAS113.KAS113_RSHIFT(OZ_BIS, MERKOZ, ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, IND_BIS.Value)
                ' Empty bounds are widened. An empty Von becomes a key of blank levels, and an
                ' empty or all-blank Bis becomes an all-"z" key, which compares above keys made of
                ' blanks and digits. With both bounds empty, the range therefore covers the
                ' project's positions.
                If OZ_VON = "" Then OZ_VON = "   :   :   :   :   :        :zzz"
                If OZ_BIS = "" Or OZ_BIS = "   :   :   :   :   :        :   " Then OZ_BIS = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"

                odbc_cmd = New OdbcCommand

                Try
                    odbc_cmd.Parameters.Clear()
                    ' Fill below opens a closed connection by itself, but the later
                    ' ExecuteNonQuery and ExecuteScalar calls need cnnPGMKAIBS to be open.
                    odbc_cmd.Connection = cnnPGMKAIBS

                    ' ODBC parameters are bound by position. The values must be added in the order
                    ' of the ? marks, which is why both OZ bounds can share the name "OZ".
                    odbc_cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ >= ? AND OZ <= ? " &
                                           "ORDER BY OZ"

                    odbc_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    ' Only rows whose KZ_STUFE is false are selected. This list feeds the log file
                    ' and the count shown in the last confirmation.
                    DBZugriff.MacheCmdParameterBool(odbc_cmd, "KZ_STUFE", False)
                    odbc_cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_VON
                    odbc_cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_BIS
                    odbc_cmd.CommandType = CommandType.Text

                    '... Auswahlkomando zuweisen
                    daKABPOS.SelectCommand = odbc_cmd
                    ' A fresh table each time keeps rows from an earlier click out of the list.
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                    ' The error is passed to Fehlermeldung with the current stack trace. The
                    ' handler stops before any UPDATE.
                    Dim mystacktrace As New StackTrace()
                    Dim meldung As New Fehlermeldung(mystacktrace, ex)
                    Exit Sub
                Finally
                    odbc_cmd.Dispose()
                End Try
                ' With no matching rows there is no log and no third confirmation, but the UPDATE
                ' below still runs.
                If dtKABPOS.Rows.Count > 0 Then
                    ' dtPROT collects one text line per position, in the form "<G_DROZ>: Alte
                    ' <column> Menge = <value>".
                    dtPROT = New DataTable("PROTO")
                    dtPROT.Columns.Add("TEXT", GetType(String))
                    For ROW_NR As Integer = 0 To dtKABPOS.Rows.Count - 1
                        drPROT = dtPROT.NewRow
                        Dim MERK_ZEILE As String = ""
                        ' KAS113_LSHIFT splits the row's OZ into the shared G_ fields. G_DROZ from
                        ' that call starts each log line.
                        KAS113.KAS113_LSHIFT(dtKABPOS.Rows(ROW_NR).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        ' The log and the UPDATE choose the column in this order: LV if tsm_MÜ_LV
                        ' is checked, else SF if tsm_MÜ_SF is checked, else VA.
                        If tsm_MÜ_LV.Checked = True Then
                            MERK_ZEILE = ": Alte LV Menge = "
                            ' The format keeps three decimals and uses the current culture's
                            ' separators. For example, 1234.5 becomes "1,234.500" under en-US and
                            ' 0 becomes "0.000".
                            drPROT("TEXT") = G_DROZ & MERK_ZEILE & iBSDec(dtKABPOS.Rows(ROW_NR).Item("LV_MENGE")).ToString("###,###,##0.000")
                        Else
                            If tsm_MÜ_SF.Checked = True Then
                                MERK_ZEILE = ": Alte SF Menge = "
                                drPROT("TEXT") = G_DROZ & MERK_ZEILE & iBSDec(dtKABPOS.Rows(ROW_NR).Item("SF_MENGE")).ToString("###,###,##0.000")
                            Else
                                MERK_ZEILE = ": Alte VA Menge = "
                                drPROT("TEXT") = G_DROZ & MERK_ZEILE & iBSDec(dtKABPOS.Rows(ROW_NR).Item("VA_MENGE")).ToString("###,###,##0.000")
                            End If
                        End If
                        dtPROT.Rows.Add(drPROT)
                    Next
                    BAR_Global.ASKText = ""
                    ' The count is the number of rows the SELECT found. For example, 12 rows give
                    ' "Bei '12' Positionen ...".
                    PutItemID(BAR_Global.ASKText, "T0", "Bei '" & dtKABPOS.Rows.Count & "' Positionen wird die Menge jetzt auf '0' gesetzt!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "I")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' Only 2 cancels here, unlike the check for values above 1 in the previous
                    ' dialog.
                    If BAR_Global.DollarStatus = 2 Then
                        Exit Sub
                    End If

                    ' There is one log file per user under TMPDIR. File.CreateText overwrites a
                    ' file left from an earlier run.
                    Dim P_FILE As String = TMPDIR & "\KAL370_0_Mengen_" & BENUTZER & ".txt"
                    Dim SW_P As IO.StreamWriter = IO.File.CreateText(P_FILE)
                    ' The header holds the current date and time and BENUTZERNAME, followed by the
                    ' project number, an empty line and the collected lines.
                    SW_P.Write("Protokoll Druck Menge-->0: " & Date.Now & " von: " & BENUTZERNAME & vbNewLine)
                    SW_P.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & vbNewLine & vbNewLine)
                    For Each drZeile As DataRow In dtPROT.Rows
                        SW_P.Write(drZeile("TEXT") & vbNewLine)
                    Next
                    ' Close flushes the writer before Notepad opens the file. Process.Start does
                    ' not wait, so the UPDATE runs while Notepad is still open.
                    SW_P.Close()
                    'Neue shellfunktion
                    Process.Start("notepad.exe", P_FILE) '26.4.2019
                End If
                ' The UPDATE filters on FIRMA, PROJEKT and the two OZ bounds. Unlike the SELECT,
                ' it has no KZ_STUFE condition.
                Try
                    odbc_cmd.Connection = cnnPGMKAIBS
                    odbc_cmd.Parameters.Clear()
                    If tsm_MÜ_LV.Checked = True Then
                        odbc_cmd.CommandText = "UPDATE KABPOS SET LV_MENGE = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"
                        ' The new value is added first because its ? comes before the WHERE
                        ' placeholders. The next four follow in WHERE order.
                        odbc_cmd.Parameters.Add("LV_MENGE", Odbc.OdbcType.Decimal).Value = 0
                    Else
                        If tsm_MÜ_SF.Checked = True Then
                            odbc_cmd.CommandText = "UPDATE KABPOS SET SF_MENGE = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"
                            odbc_cmd.Parameters.Add("SF_MENGE", Odbc.OdbcType.Decimal).Value = 0
                        Else
                            odbc_cmd.CommandText = "UPDATE KABPOS SET VA_MENGE = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"
                            odbc_cmd.Parameters.Add("VA_MENGE", Odbc.OdbcType.Decimal).Value = 0
                        End If
                    End If
                    odbc_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    odbc_cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_VON
                    odbc_cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_BIS
                    odbc_cmd.CommandType = CommandType.Text
                    odbc_cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' A failed UPDATE is reported and ends the handler before any printing.
                    Dim mystacktrace As New StackTrace()
                    Dim meldung As New Fehlermeldung(mystacktrace, ex)
                    Exit Sub
                Finally
                    odbc_cmd.Dispose()
                End Try
            Else
                ' Any answer other than the first button to the first transfer notice ends the
                ' handler here.
                Exit Sub
            End If

        End If

        ' On every path that gets this far, both sheet numbers must exist in KABMEK for the
        ' current firm and project.
        odbc_cmd = New OdbcCommand

        odbc_cmd.Parameters.Clear()

        Try
            odbc_cmd.Connection = cnnPGMKAIBS
            odbc_cmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            odbc_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            odbc_cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLVON.Value
            odbc_cmd.CommandType = CommandType.Text
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' matches. A result that iBSInt turns into 0 counts as "sheet not found".
            Dim iBSintTemp As Integer = iBSInt(odbc_cmd.ExecuteScalar)
            ' Example: Von = 7 with no KABMEK row for sheet 7 shows the message, focuses the Von
            ' field and stops.
            If iBSintTemp = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die eingegebene Blattnummer (Von) '" & H_BLVON.Value & "' ist nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                H_BLVON.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Dim mystacktrace As New StackTrace()
            Dim meldung As New Fehlermeldung(mystacktrace, ex)
            Exit Sub
        Finally
            odbc_cmd.Dispose()
        End Try

        ' The same check runs for the Bis sheet and puts focus on H_BLBIS if it fails.
        odbc_cmd.Parameters.Clear()

        Try
            odbc_cmd.Connection = cnnPGMKAIBS
            odbc_cmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            odbc_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            odbc_cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLBIS.Value
            odbc_cmd.CommandType = CommandType.Text
            Dim iBSintTemp As Integer = iBSInt(odbc_cmd.ExecuteScalar)
            If iBSintTemp = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die eingegebene Blattnummer (Bis) '" & H_BLBIS.Value & "' ist nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                H_BLBIS.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Dim mystacktrace As New StackTrace()
            Dim meldung As New Fehlermeldung(mystacktrace, ex)
            Exit Sub
        Finally
            odbc_cmd.Dispose()
        End Try

        ' Only for a single sheet (Von = Bis) with CB_VORTRAG checked does that sheet's row decide
        ' MengenKZ.
        If H_BLVON.Value = H_BLBIS.Value And CB_VORTRAG.Checked = True Then
            odbc_cmd.Parameters.Clear()

            Try
                odbc_cmd.Connection = cnnPGMKAIBS
                odbc_cmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                odbc_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                odbc_cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(H_BLVON.Value).Trim
                odbc_cmd.CommandType = CommandType.Text

                '... Auswahlkomando zuweisen
                daKABMEK.SelectCommand = odbc_cmd
                dtKABMEK = New DataTable
                dtKABMEK.Clear()
                daKABMEK.Fill(dtKABMEK)
                ' The flags are tested in the order LV, VA, GS. LV gives 1, VA gives 2, GS leaves
                ' MengenKZ as it was, and none of them gives 3.
                If iBSBool(dtKABMEK.Rows(0).Item("LV_MENGE")) = True Then
                    MengenKZ = 1
                ElseIf iBSBool(dtKABMEK.Rows(0).Item("VA_MENGE")) = True Then
                    MengenKZ = 2
                ElseIf iBSBool(dtKABMEK.Rows(0).Item("GS_MENGE")) = True Then
                Else
                    MengenKZ = 3
                End If

            Catch ex As Exception
                ' Errors here are reported but the handler has no Exit Sub here, so it goes on
                ' with MengenKZ unchanged. This happens, for example, when no row matches and
                ' Rows(0) throws.
                Dim mystacktrace As New StackTrace()
                Dim meldung As New Fehlermeldung(mystacktrace, ex)
            Finally
                odbc_cmd.Dispose()
            End Try
        End If


        'Bei Grafikausgabe Schrift kontrollieren
        If CB_GRAFIK.Checked = True Then
            ' The template is read again, even if it was already read for druckgruppe 270, and
            ' searched for "druckgruppe 265" in any letter case.
            fr = New System.IO.StreamReader(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")                       'Druckvorlage
            ADAT_STR = fr.ReadToEnd                                                                          'zuweisen
            fr.Close()
            If ADAT_STR.ToLower.IndexOf("druckgruppe 265") < 0 Then
                'NICHT INABOX FONT, FRAGEN
                ADAT_STR = Nothing
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Sie haben als Druckoption 'Grafikausgabe Formel 22' aktiviert.")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "In der Druckvorlage '" & DD_DV.Text & "'")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "ist aber die Druckgruppe '265' (=Grafikausgabe der Formel 22) nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK, Trotzdem Drucken")
                PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' OK (1) switches graphic output off and lets printing continue. Any other answer
                ' ends the handler.
                If BAR_Global.DollarStatus = 1 Then CB_GRAFIK.Checked = False Else Exit Sub
            Else
                ADAT_STR = Nothing
            End If

            ' F22_NR starts at 0. The per-user folder TMPDIR & "F22_" & BENUTZER is emptied by
            ' deleting it recursively and creating it again. These steps also run when CB_GRAFIK
            ' was unchecked just above.
            F22_NR = 0
            If IO.Directory.Exists(TMPDIR & "F22_" & BENUTZER) = True Then
                Try
                    IO.Directory.Delete(TMPDIR & "F22_" & BENUTZER, True)
                Catch ex As Exception
                    ' If the folder cannot be deleted, graphic output is switched off. The second
                    ' button (DollarStatus above 1) also passes the exception to Fehlermeldung.
                    ' Printing continues either way.
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Löschen des temporären Verzeichnisses:")
                    PutItemID(BAR_Global.ASKText, "T1", TMPDIR & "F22_" & BENUTZER)
                    PutItemID(BAR_Global.ASKText, "T2", "Eventuell ist dieses Verzeichnis im Zugriff!?")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "Weitere Fehlermeldung anzeigen!")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "!")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    If BAR_Global.DollarStatus > 1 Then
                        Dim mystacktrace As New StackTrace()
                        Dim meldung As New Fehlermeldung(mystacktrace, ex)
                    End If
                    CB_GRAFIK.Checked = False
                End Try
            End If
            Try                                                                                                              'Pfad anlegen
                ' CreateDirectory is also tried after a failed delete. It does not fail when the
                ' folder already exists. A failure here switches graphic output off in the same
                ' way.
                IO.Directory.CreateDirectory(TMPDIR & "F22_" & BENUTZER)
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Anlegen des temporären Verzeichnisses:")
                PutItemID(BAR_Global.ASKText, "T1", TMPDIR & "F22_" & BENUTZER)
                PutItemID(BAR_Global.ASKText, "T2", "Eventuell ist dieses Verzeichnis im Zugriff!?")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "Weitere Fehlermeldung anzeigen!")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "!")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                If BAR_Global.DollarStatus > 1 Then
                    Dim mystacktrace As New StackTrace()
                    Dim meldung As New Fehlermeldung(mystacktrace, ex)
                End If
                CB_GRAFIK.Checked = False
            End Try
        End If

        '27.9.2007 Zwischendaten abfüllen (=hässlich)
        If tsm_HVAB.Checked = True Then
            ' HVAB printing returns before the empty-range, Adressinfo and Excel checks and before
            ' L_HOLE_VT.
            Call L_DRUCKEN_HVAB()
            Exit Sub
        End If

        ' If either sheet field compares equal to Nothing, the message says the project has no
        ' sheets and the handler stops with focus on Von.
        If H_BLVON.Value = Nothing Or H_BLBIS.Value = Nothing Then
			BAR_Global.ASKText = ""
			PutItemID(BAR_Global.ASKText, "T0", "Es gibt keine Aufmaßblätter für dieses Projekt!")
			PutItemID(BAR_Global.ASKText, "T1", "")
			PutItemID(BAR_Global.ASKText, "T2", "")
			PutItemID(BAR_Global.ASKText, "T3", "")
			PutItemID(BAR_Global.ASKText, "T4", "")
			PutItemID(BAR_Global.ASKText, "T5", "")
			PutItemID(BAR_Global.ASKText, "B0", "OK")
			PutItemID(BAR_Global.ASKText, "B1", "")
			PutItemID(BAR_Global.ASKText, "B2", "")
			PutItemID(BAR_Global.ASKText, "B3", "")
			PutItemID(BAR_Global.ASKText, "B4", "")
			PutItemID(BAR_Global.ASKText, "B5", "")
			PutItemID(BAR_Global.ASKText, "BI", "W")
			BAR_Global.DollarStatus = 0
			BAR_Subs.ASK()
            H_BLVON.Focus()
            Exit Sub
        End If
		' This is a warning only. There is no Exit Sub, so printing continues and later takes the
		' single-sheet path.
		If CB_EINBLA.Checked = True And tsm_ADRINF.Checked = True Then
			BAR_Global.ASKText = ""
			PutItemID(BAR_Global.ASKText, "T0", "Sie haben die Optionen 'Einzelblattausdruck' und 'Adressinfo' aktiviert!")
			PutItemID(BAR_Global.ASKText, "T1", "Hierbei wird die Option 'Adressinfo' nicht berücksichtigt!")
			PutItemID(BAR_Global.ASKText, "T2", "")
			PutItemID(BAR_Global.ASKText, "T3", "")
			PutItemID(BAR_Global.ASKText, "T4", "")
			PutItemID(BAR_Global.ASKText, "T5", "")
			PutItemID(BAR_Global.ASKText, "B0", "OK")
			PutItemID(BAR_Global.ASKText, "B1", "")
			PutItemID(BAR_Global.ASKText, "B2", "")
			PutItemID(BAR_Global.ASKText, "B3", "")
			PutItemID(BAR_Global.ASKText, "B4", "")
			PutItemID(BAR_Global.ASKText, "B5", "")
			PutItemID(BAR_Global.ASKText, "BI", "!")
			BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End If

        '18.01.08 Excel Daten über Menü
        If DRANZ_MERKER Then
            Dim dname As String = TMPDIR & BENUTZER
            Dim dnamen As String = ""
            dnamen = dname & ".xls"
            'VERSUCHE DATEI ZU ÖFFNEN UND INHALT ZU LÖSCHEN
            Try
                'wenn vorher datei gleichen namens für den gleichen benutzer noch vorhanden dann löschen
                If System.IO.File.Exists(dnamen) Then
                    ' If the old file cannot be deleted, for example because it is still open,
                    ' only a warning is shown. The export below is still tried.
                    System.IO.File.Delete(dnamen)
                End If
            Catch ex As Exception
				BAR_Global.ASKText = ""
				PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & dnamen & "'kann nicht geöffnet werden!")
				PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
				PutItemID(BAR_Global.ASKText, "T2", "")
				PutItemID(BAR_Global.ASKText, "T3", "")
				PutItemID(BAR_Global.ASKText, "T4", "")
				PutItemID(BAR_Global.ASKText, "T5", "")
				PutItemID(BAR_Global.ASKText, "B0", "OK")
				PutItemID(BAR_Global.ASKText, "B1", "")
				PutItemID(BAR_Global.ASKText, "B2", "")
				PutItemID(BAR_Global.ASKText, "B3", "")
				PutItemID(BAR_Global.ASKText, "B4", "")
				PutItemID(BAR_Global.ASKText, "B5", "")
				PutItemID(BAR_Global.ASKText, "BI", "W")
				BAR_Global.DollarStatus = 0
				BAR_Subs.ASK()
            End Try
            'AUS ULTRAGRID DATEN IM DATEINAME EXPORTIEREN
            'EXCEL ÖFFNEN MIT DEM INHALT 

            Try
                ' The status text is set and the form repainted before the export, which runs on
                ' the UI thread.
                MyBase.iBS_SetStatusText("Starten von Excel aktiv...[-->" & dnamen & "]")
                Me.Refresh()
                ' Errors from the export or from starting Excel are reported. The status text is
                ' still cleared below.
                UltraGridExcelExporter.Export(DRANZ, dnamen)
                'Neue shellfunktion
                Process.Start("excel.exe", dnamen)
            Catch ex As Exception
                Dim mystacktrace As New StackTrace()
                Dim meldung As New Fehlermeldung(mystacktrace, ex)
            End Try

            ' This runs whether the export succeeded or not, and resets the status text, the form
            ' and the cursor.
            MyBase.iBS_SetStatusText("")
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.Arrow

            'SIGNALISIERT WIE KOMMT MAN WIEDER AUF DIE URSPRUNGSMENÜS
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()

            Exit Sub
        End If
        '------------------------------------------------------------------------------------------------------------------
        Call L_HOLE_VT()

		' A negative DollarStatus after L_HOLE_VT moves focus to B_VT and ends the handler before
		' any printing.
		If DollarStatus < 0 Then
			B_VT.Focus()
			Exit Sub
		End If

		'12.2.09 kein Dialog, sonst erwischt der ALT F8 den Dialog, nicht mehr das KAL370
		LLDesignerAufrufen = False
		' This gives brief visual feedback: F8 shows F8Farbe, the form repaints, the UI thread
		' sleeps 100 ms, and then F8_FARBE_H is set.
		F8.BackColor = F8Farbe
		Me.Refresh()
		Threading.Thread.Sleep(100)
		F8.BackColor = F8_FARBE_H

		'11.6.09
		If tsm_HVAB.Checked = True Then
		Else
            ' L_NR runs unless tsm_HVAB is checked at this point.
            Call L_NR()
		End If

        '26.10.2006 Einzelblattausdruck mit combit 
        If CB_EINBLA.Checked = True Then
            ' Single-sheet printing takes the place of L_DRUCKEN. With CB_EINBLA off, the handler
            ' ends with L_DRUCKEN.
            Call L_EINZELBLATT()
            Exit Sub
        End If

        Call L_DRUCKEN()

    End Sub

End Class
