' Creates a new measurement sheet from a factor dialog and fills it with one computed entry per
' position in a chosen range. The OK handler checks the factor and the sheet number, then looks
' the sheet up in KABMEK and inserts a new header row. It builds an OZ key range from the from/to
' level fields, loads the matching KABPOS rows and writes one KABMED row per position, with the
' term factor*LV_MENGE and its rounded result. It then reports the count, reloads the sheet grid
' and activates the new sheet. The field handlers colour the fields on focus, pad the sheet number
' with leading zeros and move focus on arrow, Tab and Enter keys. Messages go through the shared
' ASKText/DollarStatus pair: ASKText holds items T0–T5 (text lines), B0–B5 (button captions) and
' BI (a one-letter kind), and ASK shows them.
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Math
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.DBZugriff


Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'OK-Button. Festhakken der Faktoren und Blatt-Nr
    Private Sub GB_FAK_OK_Click(sender As System.Object, e As System.EventArgs) Handles GB_FAK_OK.Click
        'Testen ob der Faktor okay ist
        If iBSDec(GB_FAK_FAK.Value) = 0 Or iBSStr(GB_FAK_FAK.Value).Trim = "" Then
            ' The check fails on a zero value or on a blank entry; because Or does not
            ' short-circuit, both conversions always run. After the message, focus goes back to
            ' the field and nothing is written.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Faktor eingegeben!")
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
            GB_FAK_FAK.Focus()
            Exit Sub
        End If

        'Testen ob eine Blatt-Nr angegeben ist
        If GB_FAK_BNR.Value = "" Then
            ' A blank sheet number stops the handler before any database access.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Blattnummer eingegeben!")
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
            GB_FAK_BNR.Focus()
            Exit Sub
        End If

        'Die Blattnummer muß mindestens 2 Stellen haben
        If GB_FAK_BNR.TextLength < 2 Then
            ' A one-character number such as "7" is rejected here. If tst_LBNR holds a length, the
            ' Leave handler has usually padded the field already, for example "007" for length 3,
            ' so this mostly fires when no padding length is set.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Blattnummer muß mindestens '2' [01,02...] sein!")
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
            GB_FAK_BNR.Focus()
            Exit Sub
        End If

        '--------------------------------------------------------------------------------
        'Erst testen ob die Blatt-Nr. bereits vorhanden ist, dann nicht mehr eintragen !
        Dim KABMEK As DataRow
        ' The select is installed as the adapter's SelectCommand. Its Fill gives dtKABMEK the
        ' table's columns, so the new header row created below has the right schema even when no
        ' row was found.
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the Parameters.Add order
            ' must match the placeholder order.
            cmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(GB_FAK_BNR.Value).Trim

            cmd.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmd
            dtKABMEK = New DataTable
            dtKABMEK.Clear()
            daKABMEK.Fill(dtKABMEK)
            ' An existing sheet with the same company, project and number aborts the handler
            ' before anything is written.
            If dtKABMEK.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Blatt ist bereits vorhanden.")
                PutItemID(ASKText, "T1", "Geben Sie bitte eine neue Blattnummer ein.")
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
                GB_FAK_BNR.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim xFehler As New Fehlermeldung(st, ex, False, "")
        Finally
            ' Finally also runs on the Exit Sub inside Try, so the command is disposed on every
            ' path.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try


        'Den neuen Kopf speichern
        KABMEK = dtKABMEK.NewRow
        Try
            KABMEK("FIRMA") = PR_FIRMA
            KABMEK("PROJEKT") = PROJEKT_NR
            KABMEK("BLATT") = iBSStr(GB_FAK_BNR.Value).Trim
            KABMEK("BLATT_ART") = "M"
            KABMEK("AKTIV_KZ") = iBSDBBool(True)
            KABMEK("TEXT_01") = GB_FAK_BTX.Value
            KABMEK("DATUM_ERF") = Date.Today
            KABMEK("FA_MENGE") = iBSDBBool(True)
            KABMEK("LV_MENGE") = iBSDBBool(False)
            KABMEK("GS_MENGE") = iBSDBBool(False)
            KABMEK("VA_MENGE") = iBSDBBool(False)
            KABMEK("GL_MENGE") = iBSDBBool(False)
            KABMEK("AU_MENGE") = iBSDBBool(False)

            ' The cost carrier is stored only when the menu item is checked and the dropdown is
            ' visible. It is the trimmed text before the first "·", for example "4711" from "4711
            ' · Text". Errors here are swallowed, so the header is still saved without KTRA.
            Dim STATUS() As String
            Try
                If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                    STATUS = DD_KTR.Text.Split("·")
                    If iBSStr(STATUS(0)).Trim = "" Then
                        KABMEK("KTRA") = ""
                    Else
                        KABMEK("KTRA") = iBSStr(STATUS(0)).Trim
                    End If
                End If
            Catch ex As Exception
            End Try

            dtKABMEK.Rows.Add(KABMEK)

            'hier jetzt die Daten in die DB eintragen
            Try
                ' The header is written on its own here. If this Update fails, the error is
                ' reported and the handler stops before any positions are read.
                daKABMEK.Update(dtKABMEK)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim xFehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim xFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        '--------------------------------------------------------------------------------

        Dim KN_VON As String = ""
        ' The to key starts as ten "Z" characters and the from key as empty. Each is then handed
        ' to KAS113_RSHIFT together with the five level fields and the position field.
        Dim KN_BIS As String = "ZZZZZZZZZZ"

        KAS113.KAS113_RSHIFT(KN_VON, "", GB_FAK_ST5_VON.Value, GB_FAK_ST4_VON.Value, GB_FAK_ST3_VON.Value, GB_FAK_ST2_VON.Value, GB_FAK_ST1_VON.Value, GB_FAK_POS_VON.Value, "")
        ' The to-call passes "999" as its last argument where the from-call passes an empty
        ' string. Afterwards, trailing ":" and blank characters are stripped from the from key. A
        ' shorter prefix string compares lower than every OZ that begins with it, so the >= test
        ' includes those.
        KAS113.KAS113_RSHIFT(KN_BIS, "", GB_FAK_ST5_BIS.Value, GB_FAK_ST4_BIS.Value, GB_FAK_ST3_BIS.Value, GB_FAK_ST2_BIS.Value, GB_FAK_ST1_BIS.Value, GB_FAK_POS_BIS.Value, "999")

        'SQL-Command für die KABPOS erzeugen.
        KN_VON = KN_VON.TrimEnd(CType(":", Char), CType(" ", Char))

        Dim cmd1 As New OdbcCommand
        cmd1.Parameters.Clear()
        Try
            cmd1.Connection = cnnPGMKAIBS
            ' Only rows whose KZ_STUFE flag is false and whose KZ_MAS_AUS is "F" or NULL are
            ' selected. They are sorted by OZ, so entries are written in OZ order.
            cmd1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) ORDER BY OZ"

            cmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd1.Parameters.Add("OZ", OdbcType.Char).Value = KN_VON
            cmd1.Parameters.Add("OZ", OdbcType.Char).Value = KN_BIS
            ' MacheCmdParameterBool adds the fifth positional parameter. It must stay between the
            ' OZ parameters and KZ_MAS_AUS to match the placeholders.
            MacheCmdParameterBool(cmd1, "KZ_STUFE", False)
            cmd1.Parameters.Add("KZ_MAS_AUS", OdbcType.Char).Value = "F"

            cmd1.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmd1
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' An empty range ends the handler here. The header row saved above stays in the
            ' database.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Von/Bis Bereich vorhanden!")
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
                GB_FAK_POS_BIS.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim xFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' The progress display is switched on with the row count before the loop and off with
        ' "AUS" after it. L_ADR_HOCH is called once before the loop and L_ADR_PLUS before each
        ' row.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        L_ADR_HOCH()

        ' The step interval grows with the row count. With 250 rows, Mod 50 makes the bar step at
        ' indexes 50, 100, 150 and 200. Below 50 rows PB_ANZ is always 0, so every row after the
        ' first steps.
        Dim PB_ANZ As Integer = 0
        For TMP_COUNT = 0 To dtKABPOS.Rows.Count - 1
            If dtKABPOS.Rows.Count < 50 Then
                PB_ANZ = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                PB_ANZ = TMP_COUNT Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                PB_ANZ = TMP_COUNT Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                PB_ANZ = TMP_COUNT Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                PB_ANZ = TMP_COUNT Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                PB_ANZ = TMP_COUNT Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                PB_ANZ = TMP_COUNT Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                PB_ANZ = TMP_COUNT Mod 500
            Else
                PB_ANZ = TMP_COUNT Mod 1000
            End If

            If PB_ANZ = 0 And TMP_COUNT > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & TMP_COUNT & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()
            End If

            L_ADR_PLUS()

            Dim KABMED As DataRow
            ' Each entry reads ADRESSE from the control right after L_ADR_PLUS and takes its OZ
            ' from the position. It is written with MKZ 3, an empty KZ and FORMEL "91".
            KABMED = dtKABMED.NewRow
            Try
                KABMED("FIRMA") = PR_FIRMA
                KABMED("PROJEKT") = PROJEKT_NR
                KABMED("BLATT") = iBSStr(GB_FAK_BNR.Value).Trim
                KABMED("ADRESSE") = iBSStr(ADRESSE.Value).Trim
                KABMED("OZ") = dtKABPOS.Rows(TMP_COUNT).Item("OZ")

                KABMED("MKZ") = 3
                KABMED("KZ") = ""
                KABMED("FORMEL") = "91"

                'die Mengen übertragen
                KABMED("TERM") = iBSDec(GB_FAK_FAK.Value).ToString("#0.000") & "*" & iBSDec(dtKABPOS.Rows(TMP_COUNT).Item("LV_MENGE")).ToString("########0.000") & "="
                '2013-07-31 für die Ungleich-Fehler. Da muß gerundet werden.
                KABMED("ERG") = Round(iBSDec(GB_FAK_FAK.Value) * iBSDec(dtKABPOS.Rows(TMP_COUNT).Item("LV_MENGE")), nako, MidpointRounding.AwayFromZero)

                KABMED("DATUM") = Date.Today
                KABMED("ERFASSER") = AppVar.BENUTZER

                dtKABMED.Rows.Add(KABMED)

                'hier jetzt die Daten in die DB eintragen
                Try
                    ' Update runs once per row, so earlier entries are already stored if a later
                    ' one fails. The Exit Sub then also skips switching the progress display off.
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim xFehler As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim xFehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

        Next TMP_COUNT

        L_PB_ANZ("AUS", 0)


        ASKText = ""
        ' The count reported is the number of positions fetched, which equals the entries written
        ' when the loop finished.
        PutItemID(ASKText, "T0", "Es wurden '" & dtKABPOS.Rows.Count & "' neue Ansätze erzeugt.")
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
        ASK()

        ' Triggers the GB_FAK_AB button's handler before the sheet grid is reloaded.
        GB_FAK_AB.PerformClick()


        '-----------------------------------------------------------------------------------
        'Nun das Grid neu füllen

        L_HOLE_BL()

        ' After L_HOLE_BL reloads BLANZ, rows are deactivated until the one whose BNR equals the
        ' entered number. That row is activated and the loop stops, then the tsm_KABNR310 menu
        ' action is triggered.
        Dim BL_ROW As UltraGridRow
        For Each BL_ROW In BLANZ.Rows
            If iBSStr(BL_ROW.Cells("BNR").Value) = GB_FAK_BNR.Value Then
                BL_ROW.Activated = True
                Exit For
            Else
                BL_ROW.Activated = False
            End If
        Next BL_ROW
        tsm_KABNR310.PerformClick()
    End Sub

    Private Sub GB_FAK_BNR_Enter(sender As System.Object, e As System.EventArgs) Handles GB_FAK_BNR.Enter
        ' Entering the sheet number field shows the active text colour and the hint text.
        GB_FAK_BNR.ForeColor = FARBE_AKT_V
        GB_FAK_BNR.Appearance.BackColor = Color.LightGreen
        iBS_SetStatusText("Nummer des Aufmaßblattes")
    End Sub
    ''' <summary>
    ''' Down and Enter move to the text field and Up to the to-position field. Right, Left,
    ''' PageDown, Home and End are caught and do nothing. Key value 127 triggers F7.
    ''' </summary>
    Private Sub GB_FAK_BNR_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles GB_FAK_BNR.KeyDown
        Select Case e.KeyValue
            Case Keys.Down
                GB_FAK_BTX.Focus()
            Case Keys.Up
                GB_FAK_POS_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter
                GB_FAK_BTX.Focus()

            Case 127
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' On leaving, a non-empty number is prefixed with zeros until it reaches the length in
    ''' tst_LBNR, for example "7" becomes "007" for "3". If the number is already that long, or
    ''' tst_LBNR is empty, it stays unchanged.
    ''' </summary>
    Private Sub GB_FAK_BNR_Leave(sender As System.Object, e As System.EventArgs) Handles GB_FAK_BNR.Leave
        GB_FAK_BNR.ForeColor = FARBE_ANZ_V
        GB_FAK_BNR.Appearance.BackColor = Color.LightGreen
        iBS_SetStatusText("")

        If GB_FAK_BNR.Value = "" Then
            Exit Sub
        End If

        Dim BNR_STEL As Integer

        'Auf die Stellenanzahl testen
        If tst_LBNR.Text <> "" Then
            BNR_STEL = iBSInt(tst_LBNR.Text)

            Do While GB_FAK_BNR.TextLength < BNR_STEL
                GB_FAK_BNR.Value = "0" & GB_FAK_BNR.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Entering the text field clears any earlier text. The TextChanged handler skips the empty
    ''' value, so no count is shown until typing starts.
    ''' </summary>
    Private Sub GB_FAK_BTX_Enter(sender As System.Object, e As System.EventArgs) Handles GB_FAK_BTX.Enter
        GB_FAK_BTX.Value = ""
        GB_FAK_BTX.Appearance.ForeColor = FARBE_AKT_V
        GB_FAK_BTX.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Text des Aufmaßblattes")
    End Sub
    ''' <summary>
    ''' Down, Tab and Enter move to the factor field and Up to the sheet number. End keeps focus
    ''' here, and key value 127 triggers F7.
    ''' </summary>
    Private Sub GB_FAK_BTX_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles GB_FAK_BTX.KeyDown
        Select Case e.KeyValue
            Case Keys.Down
                GB_FAK_FAK.Focus()
            Case Keys.Up
                GB_FAK_BNR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
                GB_FAK_BTX.Focus()
            Case Keys.Tab
                GB_FAK_FAK.Focus()
            Case Keys.Enter
                GB_FAK_FAK.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Leaving the text field restores the display colours and clears the status text.
    ''' </summary>
    Private Sub GB_FAK_BTX_Leave(sender As System.Object, e As System.EventArgs) Handles GB_FAK_BTX.Leave

        iBS_SetStatusText("")
        GB_FAK_BTX.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_BTX.Appearance.BackColor = FARBE_ANZ_H
    End Sub
    Private Sub GB_FAK_BTX_TextChanged(sender As System.Object, e As System.EventArgs) Handles GB_FAK_BTX.TextChanged
        If GB_FAK_BTX.Value = "" Then
            Exit Sub
        End If
        ' Shows how many characters remain out of 55, for example 20 typed gives 35 remaining.
        iBS_SetStatusText("Es können noch " & 55 - GB_FAK_BTX.TextLength & " Zeichen eingegeben werden [" & GB_FAK_BTX.TextLength & " Zeichen bisher].")
    End Sub


End Class
