' Drives a panel for creating monthly invoices from marked grid rows, plus the handlers of the
' options menu. B_MONAT_Click resets and opens the panel. The fields Z_BKR, TEXT_NEU, LDATUM and
' CB_BTL form a keyboard chain ending at B_RENEU, and each field swaps colours and status text on
' Enter and Leave. B_RENEU_Click reads the target range from Z_BKR and asks for confirmation. It
' then calls L_KOMO for each marked row with consecutive invoice numbers, calls L_KOLOE for each
' of them, writes a per-user log file, stores the last number and refreshes the owning KABRK300
' form. Most menu handlers only reopen the dropdown so the menu stays open after a click.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports System.IO
Imports GL
Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub B_MONAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_MONAT.Click
        ' While StartMerker is True the button does nothing; the flag is not set in this method.
        If StartMerker = True Then Exit Sub

        ' SUEIN is set before L_RK_LIST runs, so any read of SUEIN during that call already sees
        ' "monat".
        SUEIN.Value = "monat"
        Call L_RK_LIST()

        PANEL_VOR.Show()

        ' Every panel field starts in the display colours FARBE_ANZ_*; its Enter handler switches
        ' it to FARBE_AKT_* and its Leave handler switches it back.
        TEXT_NEU.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_NEU.Appearance.BackColor = FARBE_ANZ_H

        Z_BKR.Appearance.ForeColor = FARBE_ANZ_V
        Z_BKR.Appearance.BackColor = FARBE_ANZ_H

        LDATUM.Appearance.ForeColor = FARBE_ANZ_V
        LDATUM.Appearance.BackColor = FARBE_ANZ_H
        ' Clearing LDATUM each time the panel opens keeps a date from an earlier run from being
        ' carried into the next one.
        LDATUM.Value = System.DBNull.Value

        DD_UST.Appearance.ForeColor = FARBE_ANZ_V
        DD_UST.Appearance.BackColor = FARBE_ANZ_H

        Call L_HOLE_MW()

        ' Focus starts on TEXT_NEU, so Z_BKR is reached only with the Up key or the mouse.
        TEXT_NEU.Focus()

    End Sub

    Private Sub GB_VOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_VOR.Leave

    End Sub

    Private Sub B_AB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AB.Click

        ' Only hides the panel and resets no field. B_RENEU_Click also clicks this button to
        ' abort, so a cancelled run leaves its entries in place until B_MONAT_Click resets them.
        PANEL_VOR.Hide()

    End Sub

    Private Sub Z_BKR_Enter(sender As Object, e As System.EventArgs) Handles Z_BKR.Enter

        Z_BKR.Appearance.ForeColor = FARBE_AKT_V
        Z_BKR.Appearance.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Zielbelegkreis [Jahreswechsel].")

    End Sub

    Private Sub Z_BKR_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Z_BKR.KeyDown

        ' Down and Enter move forward and Up moves back along Z_BKR, TEXT_NEU, LDATUM, CB_BTL,
        ' B_RENEU. Up on Z_BKR keeps focus there because it is the first field. The other listed
        ' keys do nothing and e.Handled is not set, so the control still gets its default key
        ' handling.
        Select Case e.KeyValue

            Case Keys.Up

                Z_BKR.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.Down

                TEXT_NEU.Focus()

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter

                TEXT_NEU.Focus()

        End Select
    End Sub

    Private Sub Z_BKR_Leave(sender As Object, e As System.EventArgs) Handles Z_BKR.Leave

        Z_BKR.Appearance.ForeColor = FARBE_ANZ_V
        Z_BKR.Appearance.BackColor = FARBE_ANZ_H

        Call iBS_SetStatusText(String.Empty)

    End Sub

    Private Sub TEXT_NEU_Enter(sender As Object, e As System.EventArgs) Handles TEXT_NEU.Enter

        TEXT_NEU.Appearance.ForeColor = FARBE_AKT_V
        TEXT_NEU.Appearance.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Der hier eingegebene Text ersetzt den Text in der Zielrechnung der mit #....# gekennzeichnet ist.")

    End Sub

    Private Sub TEXT_NEU_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TEXT_NEU.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                Z_BKR.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.Down

                LDATUM.Focus()

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter

                LDATUM.Focus()

        End Select
    End Sub

    Private Sub TEXT_NEU_Leave(sender As Object, e As System.EventArgs) Handles TEXT_NEU.Leave

        TEXT_NEU.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_NEU.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub LDATUM_Enter(sender As Object, e As System.EventArgs) Handles LDATUM.Enter

        LDATUM.Appearance.ForeColor = FARBE_AKT_V
        LDATUM.Appearance.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Das hier eingegebene Datum ersetzt das Leistungsdatum in der Zielrechnung.")

    End Sub

    Private Sub LDATUM_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LDATUM.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                TEXT_NEU.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.Down

                CB_BTL.Focus()

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter

                CB_BTL.Focus()

        End Select
    End Sub

    Private Sub LDATUM_Leave(sender As Object, e As System.EventArgs) Handles LDATUM.Leave

        LDATUM.Appearance.ForeColor = FARBE_ANZ_V
        LDATUM.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub CB_BTL_Enter(sender As Object, e As System.EventArgs) Handles CB_BTL.Enter

        ' Unlike the other fields, CB_BTL is coloured through its own ForeColor and BackColor
        ' rather than through Appearance.
        CB_BTL.ForeColor = FARBE_AKT_V
        CB_BTL.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Aktiviert: Beim Erzeugen der Monatsrechnungen wird der Betrefftext 1 gelöscht!")

    End Sub

    Private Sub CB_BTL_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CB_BTL.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                LDATUM.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.Down

                B_RENEU.Focus()

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter

                B_RENEU.Focus()

        End Select
    End Sub

    Private Sub CB_BTL_Leave(sender As Object, e As System.EventArgs) Handles CB_BTL.Leave

        CB_BTL.ForeColor = FARBE_ANZ_V
        CB_BTL.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub B_RENEU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_RENEU.Click

        Dim AZAR As Integer
        Dim AMON As Integer

        Dim DRUCKANZ As Integer
        Dim START_RENR As Integer

        Dim ZIEL_BELEGKREIS As String()

        H_TYP.Value = "R"

        AZAR = 0
        AMON = 0

        START_RENR = 0

        ' Z_BKR must contain a dot: the part before it becomes AZAR and the part after it becomes
        ' AMON, both converted by iBSInt.
        ZIEL_BELEGKREIS = Z_BKR.Value.split(CChar("."))

        ASKText = String.Empty

        AZAR = iBSInt(ZIEL_BELEGKREIS(0))
        AMON = iBSInt(ZIEL_BELEGKREIS(1))

        DRUCKANZ = 0

        ' DRUCKANZ counts the rows whose DRUK cell is True; it drives the confirmation text and
        ' the final message.
        For Each ROW As UltraGridRow In RKANZ.Rows

            If ROW.Cells("DRUK").Value = True Then
                DRUCKANZ += 1
            End If

        Next

        ' With no marked row, only an OK box is shown and focus returns to the grid; nothing is
        ' created.
        If DRUCKANZ = 0 Then

            ASKText = String.Empty
            PutItemID(ASKText, "T0", "Keine markierten Monatssätze gefunden.")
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
            Call ASK()

            RKANZ.Focus()

        Else

            ' START_RENR is read after this call as the first new invoice number, both in the
            ' confirmation text and in the numbering loop.
            Call L_HOLE_RN(START_RENR, AZAR, AMON)

            ' A new log table with a single TEXT column is created for each run. This method adds
            ' no rows to it itself; whatever rows it holds after the two loops are written to the
            ' log file.
            dtPROTO = New DataTable("PROTO")

            dtPROTO.Columns.Add("TEXT", GetType(String))

            ASKText = String.Empty
            PutItemID(ASKText, "T0", "Sollen die '" & DRUCKANZ & "' markierten Monatsrechnungen ab Rechnungsnummer '" & START_RENR & "' im Zielbelegkreis '" & Z_BKR.Value & "' neu angelegt werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Textersetzung: " & TEZEI & "..." & TEZEI & "-->" & TEXT_NEU.Value)
            PutItemID(ASKText, "T3", "")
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
            Call ASK()

            ' Any answer other than status 1 hides the panel through B_AB and stops before any
            ' invoice is touched.
            If DollarStatus <> 1 Then

                B_AB.PerformClick()
                Exit Sub

            End If

            ' A second confirmation is needed only when the target range differs from DD_BKR; the
            ' same abort rule applies to it.
            If Z_BKR.Value = DD_BKR.Value Then

                'alles ok

            Else

                ASKText = String.Empty
                PutItemID(ASKText, "T0", "ACHTUNG:")
                PutItemID(ASKText, "T1", "Beim Kopieren der Rechnungen in einen neuen Belegkreis werden die Monatskennzeichen in den Zielbelegkreis")
                PutItemID(ASKText, "T2", "übertragen und im Quellbelegkreis entfernt [Jahreswechsel]!")
                PutItemID(ASKText, "T3", "")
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
                Call ASK()

                If DollarStatus <> 1 Then

                    B_AB.PerformClick()
                    Exit Sub

                End If

            End If

            Call L_PB_ANZ("EIN", DRUCKANZ)

            ' The number is lowered once here and raised before each call, so the first marked row
            ' gets the number that L_HOLE_RN provided. Example: start 100 with three marked rows
            ' gives 100, 101 and 102, and START_RENR ends at 102.
            START_RENR = START_RENR - 1

            ' ichbinzugange stays True through both loops and the log file and is reset just
            ' before L_SETZE_RN.
            ichbinzugange = True

            'RK von A nach B und Textersetzungen etc. 

            For Each ROW As UltraGridRow In RKANZ.Rows
                If ROW.Cells("DRUK").Value = True Then

                    UPB.PerformStep()
                    ' Activating the row and refreshing shows in the grid which row is being
                    ' processed.
                    ROW.Activated = True
                    Refresh()

                    START_RENR = START_RENR + 1

                    ' Each marked row's trimmed RENR is passed with its new number and the target
                    ' year and month parts.
                    Call L_KOMO(iBSStr(ROW.Cells("RENR").Value).Trim, START_RENR, AZAR, AMON)
                End If
            Next

            'kassieren löschen
            For Each ROW As UltraGridRow In RKANZ.Rows

                ' This runs as a separate pass, so every marked row is copied before L_KOLOE is
                ' called for any of them. UPB is stepped again here, so each marked row counts
                ' twice on the progress bar.
                If ROW.Cells("DRUK").Value = True Then

                    UPB.PerformStep()
                    ROW.Activated = True
                    Refresh()

                    Call L_KOLOE(iBSStr(ROW.Cells("RENR").Value).Trim)
                End If
            Next

            Call L_PB_ANZ("AUS", 0)

            Dim DATEINAME As String
            Dim DateiX As StreamWriter

            ' The log path is fixed per user under TMPDIR, and File.CreateText overwrites the file
            ' from an earlier run.
            DATEINAME = TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".txt"

            DateiX = File.CreateText(DATEINAME)

            ' The log has a header line with time and user name, then the replacement text, then
            ' one CRLF-terminated line per log-table row.
            DateiX.Write("Protokoll Monatsrechnungserzeugung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

            DateiX.Write("Textersetzung: " & TEXT_NEU.Value & vbCrLf & vbCrLf)

            For Each DR As DataRow In dtPROTO.Rows

                DateiX.Write(DR("TEXT") & vbCrLf)

            Next

            DateiX.Close()

            ' Process.Start does not wait for Notepad, so the method carries on while the log is
            ' open.
            Process.Start("notepad.exe", DATEINAME)

            ' DD_BKR takes the target value, so a later run into the same target skips the
            ' range-change warning.
            DD_BKR.Value = Z_BKR.Value

            kabrk300_anzeige = False
            ichbinzugange = False

            ' L_SETZE_RN receives the last number actually assigned, not the next free one.
            Call L_SETZE_RN(START_RENR, AZAR, AMON)

            B_NEU.PerformClick()

            Try

                ' If the owner cannot be cast to KABRK300, or its search button fails, the error
                ' is reported and the method exits. The panel then stays open and no success
                ' message appears.
                CType(CType(Owner, KABRK300).B_SUCH, Button).PerformClick()

            Catch ex As Exception

                Dim FF As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, String.Empty)
                Exit Sub
            End Try

            PANEL_VOR.Hide()

            ASKText = String.Empty
            PutItemID(ASKText, "T0", "Es wurden '" & DRUCKANZ & "' neue Rechnungen erzeugt [siehe Protokoll].")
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
            Call ASK()

            Try

                Call iBS_SetStatusText("Rechnungstabelle bereinigen aktiv...")

                ' The loop runs from the last row to the first so that deleting a row does not
                ' shift rows not yet visited. Unmarked rows are deleted without a prompt and
                ' marked rows stay in the grid.
                For X As Integer = RKANZ.Rows.Count - 1 To 0 Step -1
                    If RKANZ.Rows(X).Cells("DRUK").Value = True Then

                        Dim cmdKABRKO As New Odbc.OdbcCommand

                        Try

                            cmdKABRKO.Parameters.Clear()
                            cmdKABRKO.Connection = cnnPGMKAIBS
                            ' For a marked row, the KABRKO record of company ALF_FNR, type "R" and
                            ' that number is read into a new dtKABRKO; any query error is ignored
                            ' and the loop goes on.
                            cmdKABRKO.CommandText = "SELECT * FROM KABRKO WHERE " &
                                    "FIRMA = ? AND " &
                                    "TYP = ? AND " &
                                    "NUMMER = ?"


                            cmdKABRKO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
                            cmdKABRKO.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
                            cmdKABRKO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(RKANZ.Rows(X).Cells("RENR").Value).Trim
                            cmdKABRKO.CommandType = CommandType.Text

                            daKABRKO.SelectCommand = cmdKABRKO
                            dtKABRKO = New DataTable
                            daKABRKO.Fill(dtKABRKO)

                        Catch ex As Exception

                        Finally
                        End Try

                    Else
                        RKANZ.Rows(X).Delete(False)
                    End If

                Next

                Call iBS_SetStatusText(String.Empty)

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Each of these menu items only reopens tsm_OPTIONEN, so the options menu stays open after a
    ''' click.
    ''' </summary>
    Private Sub tsm_RNRVON_Click(sender As Object, e As EventArgs) Handles tsm_RNRVON.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        Call KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        ' Builds PROGRAMM_INFO from the global KAVOR settings, using the row with program "GLOBAL"
        ' and user "ALLE".
        Dim cmdKAVOR As New Odbc.OdbcCommand
        Dim VORNAME As String
        Dim TEMPSTR() As String

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            ' Clearing dtKAVOR first keeps rows from an earlier click out of the result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            VORNAME = ""

            ' Without a settings row the user is warned and no info form is opened.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = String.Empty
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Call ASK()

                Exit Sub
            Else

                ' DRVOR of the first row holds the item list, and its INFO item supplies the
                ' directory.
                VORNAME = dtKAVOR.Rows(0).Item("DRVOR")

                ' Only the title text before the first "[" is used. For a title "Abc [Xyz]" the
                ' path becomes the INFO directory plus "\Abc".
                TEMPSTR = Me.Text.Split(CChar("["))
                PROGRAMM_INFO = iBSStr(GetItemID(VORNAME, "INFO")).Trim & "\" & iBSStr(TEMPSTR(0)).Trim

            End If

        Catch ex As Exception

            Dim FF As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, String.Empty)
            Exit Sub

        Finally
            ' The Finally block also runs on both Exit Sub paths, so the command is disposed on
            ' every path.
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If

        End Try


        ' The info form is shown only when the lookup above succeeded.
        Dim FR5 As New ANZINFO
        ' As an owned form, FR5 is minimized and closed together with this form.
        AddOwnedForm(FR5)
        FR5.ShowInTaskbar = True
        FR5.Text = Me.Text
        Try

            FR5.Show()
            FR5.Activate()

        Catch ex As Exception
            Dim FF As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, String.Empty)
        Finally

        End Try

    End Sub

    Private Sub tsm_P13_Click(sender As Object, e As EventArgs) Handles tsm_P13.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_BAUS_Click(sender As Object, e As EventArgs) Handles tsm_BAUS.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_ORG_Click(sender As Object, e As EventArgs) Handles tsm_ORG.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_ZB_Click(sender As Object, e As EventArgs) Handles tsm_ZB.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_DRUNA_Click(sender As Object, e As EventArgs) Handles tsm_DRUNA.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_RESUM_Click(sender As Object, e As EventArgs) Handles tsm_RESUM.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_AZNETTO_Click(sender As Object, e As EventArgs) Handles tsm_AZNETTO.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_ZBA_OHNE_Click(sender As Object, e As EventArgs) Handles tsm_ZBA_OHNE.Click
        ' If the item is unchecked when the handler runs, it is checked again, both menus reopen
        ' and the others are left as they are. If it is checked, the other two ZBA date items are
        ' cleared. Either way the clicked item ends up checked, so the three items act as a choice
        ' of one.
        If tsm_ZBA_OHNE.Checked = True Then
        Else
            tsm_ZBA_OHNE.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_ZBA.ShowDropDown()
            Exit Sub
        End If

        tsm_ZBA_DAT.Checked = False
        tsm_ZBA_DATU.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_ZBA.ShowDropDown()

    End Sub

    Private Sub tsm_ZBA_DAT_Click(sender As Object, e As EventArgs) Handles tsm_ZBA_DAT.Click
        If tsm_ZBA_DAT.Checked = True Then
        Else
            tsm_ZBA_DAT.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_ZBA.ShowDropDown()
            Exit Sub
        End If

        tsm_ZBA_OHNE.Checked = False
        tsm_ZBA_DATU.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_ZBA.ShowDropDown()
    End Sub

    Private Sub tsm_ZBA_DATU_Click(sender As Object, e As EventArgs) Handles tsm_ZBA_DATU.Click
        If tsm_ZBA_DATU.Checked = True Then
        Else
            tsm_ZBA_DATU.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_ZBA.ShowDropDown()
            Exit Sub
        End If

        tsm_ZBA_OHNE.Checked = False
        tsm_ZBA_DAT.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_ZBA.ShowDropDown()
    End Sub

    ''' <summary>
    ''' tsm_ZBA_NAME is not part of the three-item group; clicking it only reopens both menus.
    ''' </summary>
    Private Sub tsm_ZBA_NAME_Click(sender As Object, e As EventArgs) Handles tsm_ZBA_NAME.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_ZBA.ShowDropDown()
    End Sub

    Private Sub tsm_AUF_Click(sender As Object, e As EventArgs) Handles tsm_AUF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        ' The check state of tsm_TT is copied to UTOOLTIP.Enabled on every click.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

End Class
