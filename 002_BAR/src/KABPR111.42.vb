' Handles the keyboard and menu events of a project maintenance form. It runs a free-text search
' over the project table and rebinds the project grid PRANZ, and menu items choose which column
' layout the grid shows. It also handles input for the project key and the first two
' short-description fields. The search fills dtKABPRO, adds display columns, replaces status codes
' with descriptions from dtKASPST and totals GP_KAL per project before binding. Handlers share
' form state: StartMerker blocks work during startup, ebene moves from 1 to 2 with L_SCHALTEN when
' a description field is entered, and DollarStatus is reset before each ASK dialog and read after
' L_ANZ_PRO. Each dialog is assembled in ASKText through PutItemID keys T0–T5, B0–B5 and BI before
' ASK is called.
Imports System.Windows.Forms
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBSSTD
Imports CYLARIA.ENTW.iBSWaehrung
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Suche"

    Private Sub tstb_SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_SUEIN.KeyDown
        ' Key handling is skipped while StartMerker is set, so keys pressed during form startup
        ' trigger no search or focus change.
        If StartMerker = True Then Exit Sub

        ' Key values match the Keys enumeration: 38 Up, 40 Down, 13 Enter and 9 Tab act; 39, 37,
        ' 34, 33, 36 and 35 (Right, Left, PageDown, PageUp, Home, End) have empty cases and leave
        ' the text box's own handling unchanged.
        Select Case e.KeyValue
            Case 38
                ' The box is hidden and then shown again at once when tsm_F_PERM is checked, so in
                ' that mode the only visible effect is the focus move to the grid.
                PRANZ.Focus()
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If
            Case 40
                PRANZ.Focus()
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If
            Case 39
            Case 37
            Case 34
            Case 33
            Case 36
            Case 13
                ' The database search runs only when tsm_PRLIST or tsm_F_ST is checked; otherwise
                ' Enter falls through to the focus-and-hide steps after End If, like Up and Down.
                If tsm_PRLIST.Checked = True Or tsm_F_ST.Checked = True Then
                    Dim objCommand As New OdbcCommand
                    Try
                        objCommand.Parameters.Clear()
                        objCommand.Connection = cnnPGMKAIBS
                        ' ODBC placeholders are positional, so the five Add calls below must stay
                        ' in the order of the ? marks (NUMMER, KUBEZ1, KUBEZ2, KUBEZ3, BAUHERR);
                        ' the names passed to Add do not bind them.
                        objCommand.CommandText = "SELECT * FROM KABPRO WHERE LOWER(NUMMER) LIKE ? OR LOWER(KUBEZ1) LIKE ? OR LOWER(KUBEZ2) LIKE ? OR LOWER(KUBEZ3) LIKE ?  OR LOWER(BAUHERR) LIKE ? ORDER BY NUMMER, KUBEZ1"

                        ' The term is lower-cased and wrapped in %, so "Ab" becomes "%ab%" and
                        ' matches any of the five lowered columns containing "ab". An empty box
                        ' gives "%%", which matches every row with a non-null value in one of the
                        ' columns.
                        objCommand.Parameters.Add("NUMMER", Data.Odbc.OdbcType.Char).Value = ("%" & tstb_SUEIN.Text.ToLower & "%")
                        objCommand.Parameters.Add("KUBEZ1", Data.Odbc.OdbcType.Char).Value = ("%" & tstb_SUEIN.Text.ToLower & "%")
                        objCommand.Parameters.Add("KUBEZ2", Data.Odbc.OdbcType.Char).Value = ("%" & tstb_SUEIN.Text.ToLower & "%")
                        objCommand.Parameters.Add("KUBEZ3", Data.Odbc.OdbcType.Char).Value = ("%" & tstb_SUEIN.Text.ToLower & "%")
                        objCommand.Parameters.Add("BAUHERR", Data.Odbc.OdbcType.Char).Value = ("%" & tstb_SUEIN.Text.ToLower & "%")

                        objCommand.CommandType = CommandType.Text
                        daKABPRO.SelectCommand = objCommand

                        ' A fresh table is filled each time; PRANZ is rebound only further down,
                        ' so on no hits the grid still shows the previous result.
                        dtKABPRO = New DataTable
                        daKABPRO.Fill(dtKABPRO)
                        ' No hit shows an info dialog and returns focus to the search box without
                        ' touching the grid.
                        If dtKABPRO.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Kein Projekt mit dem Suchbegriff '" & tstb_SUEIN.Text & "' gefunden!")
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

                            tstb_SUEIN.Focus()

                            Exit Sub
                        End If

                        ' ALL and UHR stay empty, ASUMME is filled in the loop below, and ANLAGE
                        ' and LOSP get no values in this method.
                        dtKABPRO.Columns.Add("ALL", GetType(String))            'Spalte erzeugen, die leer bleibt
                        dtKABPRO.Columns.Add("UHR", GetType(String))            'Spalte erzeugen, die leer bleibt
                        dtKABPRO.Columns.Add("ASUMME", GetType(String))          'Akt. Summe [Spalte erzeugen]
                        dtKABPRO.Columns.Add("ANLAGE", GetType(Date))           'Anlage [Spalte erzeugen]
                        dtKABPRO.Columns.Add("LOSP", GetType(Boolean))

                        'Akt. Summe aktualisieren
                        Dim objComX As OdbcCommand
                        ' Each result row gets its status description and its position total
                        ' before the table is bound.
                        For ix = 0 To dtKABPRO.Rows.Count - 1
                            Dim rowX As DataRow
                            rowX = dtKABPRO.Rows(ix)

                            ' An empty STATUS skips only the lookup; the jump lands before the
                            ' total calculation, so every row still gets an ASUMME value.
                            If iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim = "" Then GoTo NextRecord

                            'STATUS AUFLÖSEN Start
                            'Aufloesen Kuerzel zu Bezeichnung Projektstatus
                            For iy = 0 To dtKASPST.Rows.Count - 1
                                ' Trimmed codes are compared and the first match wins. STATUS is
                                ' overwritten in place with the description, so later code reading
                                ' this table sees descriptions, and a code with no match stays as
                                ' it was.
                                If iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim = iBSStr(dtKASPST.Rows(iy)("STATUS")).Trim Then
                                    rowX("STATUS") = iBSStr(dtKASPST.Rows(iy)("BEZEICHNUNG")).Trim
                                    Exit For
                                End If
                            Next iy
                            'STATUS AUFLÖSEN Ende
NextRecord:

                            ' One command per result row, disposed in Finally; the number of
                            ' database round trips grows with the number of hits.
                            objComX = New OdbcCommand
                            Try
                                objComX.Connection = cnnPGMKAIBS
                                ' Totals GP_KAL over all positions of this project within company
                                ' PR_FIRMA.
                                objComX.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
                                objComX.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                                objComX.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(ix)("NUMMER")).Trim
                                objComX.CommandType = CommandType.Text
                                ' Stored as formatted text, so the column sorts as strings. The
                                ' separators follow the current culture: 1234567.5 gives
                                ' "1,234,567.50" in an English culture and "1.234.567,50" in a
                                ' German one.
                                rowX("ASUMME") = iBSDec(objComX.ExecuteScalar).ToString("###,###,###,##0.00") 'WstFormat
                            Catch ex As Exception
                                Dim st As New System.Diagnostics.StackTrace()
                                Dim feh As New Fehlermeldung(st, ex, False, "")
                                Exit Sub
                            Finally
                                objComX.Dispose()
                            End Try
                        Next ix

                        ' Binding happens only after every row has its status and total, so the
                        ' grid never shows half-processed rows.
                        PRANZ.DataSource = dtKABPRO

                        tstb_SUEIN.Visible = False
                        tss_SUEIN.Visible = False

                        If tsm_F_PERM.Checked = True Then
                            tstb_SUEIN.Visible = True
                            tss_SUEIN.Visible = True
                        End If

                        PRANZ.Focus()
                        Exit Sub
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim feh As New Fehlermeldung(st, ex, False, "")
                        Exit Sub
                    End Try
                End If

                ' Reached only when neither search menu item is checked.
                PRANZ.Focus()
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If
            ' Tab behaves like Up and Down: focus to the grid, search box hidden unless tsm_F_PERM
            ' is checked.
            Case 9
                PRANZ.Focus()
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If
            Case 35
        End Select

    End Sub


    Private Sub tstb_SUEIN_Leave(sender As Object, e As EventArgs) Handles tstb_SUEIN.Leave

    End Sub

#End Region

#Region "Anzeige"

    Private Sub tsm_ANZ_LI_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_LI.Click
        ' An item that is unchecked on entry is only checked again and nothing reloads. The layout
        ' switch below runs only when the item is already checked, so a selected display mode
        ' cannot be cleared by clicking it.
        If tsm_ANZ_LI.Checked = False Then
            tsm_ANZ_LI.Checked = True
            Exit Sub
        End If

        ' The four display items act as one group; exactly one of them stays checked.
        tsm_ANZ_ST.Checked = False
        tsm_ANZ_AG.Checked = False
        tsm_ANZ_GR.Checked = False
        tsm_ANZ_LI.Checked = True

        'PRANZ-Spalte Projektleiter
        'FG2A
        '--------------------
        L_PR_LIST()
        '--------------------
        'ENDE FG2A 
        For Each row As UltraGridRow In PRANZ.Rows
            ' Rows are visited in order until L_ZEIGE_PR returns True for one of them; the rest
            ' are not visited.
            If L_ZEIGE_PR(row) Then Exit Sub
        Next
    End Sub

    Private Sub tsm_ANZ_GR_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_GR.Click
        ' Group view needs pr_gruppe from the user settings. Without it a dialog points there and
        ' the menu falls back to list view LI.
        If pr_gruppe = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Gruppe in Ihren Benutzereinstellungen hinterlegt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "-->Programm-->Benutzereinstellungen: Hier können Sie die Gruppe hinterlegen.")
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

            ' Only the check marks are reset to LI here; L_PR_LIST is not called, so the grid
            ' keeps its current columns.
            tsm_ANZ_ST.Checked = False
            tsm_ANZ_AG.Checked = False
            tsm_ANZ_GR.Checked = False
            tsm_ANZ_LI.Checked = True

            Exit Sub
        End If

        ' Same re-check guard as the other display items, applied after the group check.
        If tsm_ANZ_GR.Checked = False Then
            tsm_ANZ_GR.Checked = True
            Exit Sub
        End If

        ' LI and GR both call L_PR_LIST; they differ here only in which menu item is left checked.
        tsm_ANZ_ST.Checked = False
        tsm_ANZ_AG.Checked = False
        tsm_ANZ_GR.Checked = True
        tsm_ANZ_LI.Checked = False

        'PRANZ-Spalte Projektleiter
        'FG2A
        '--------------------
        L_PR_LIST()
        '--------------------
        'ENDE FG2A 
        For Each row As UltraGridRow In PRANZ.Rows
            If L_ZEIGE_PR(row) Then Exit Sub
        Next
    End Sub

    Private Sub tsm_ANZ_ST_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_ST.Click
        If tsm_ANZ_ST.Checked = False Then
            tsm_ANZ_ST.Checked = True
            Exit Sub
        End If

        ' The ST item uses its own layout routine, L_PR_ST, instead of L_PR_LIST.
        tsm_ANZ_ST.Checked = True
        tsm_ANZ_AG.Checked = False
        tsm_ANZ_LI.Checked = False
        tsm_ANZ_GR.Checked = False

        'PRANZ-Spalte 1.Bauleiter
        'FG2A
        '--------------------
        L_PR_ST()
        '--------------------
        'ENDE FG2A 
        For Each row As UltraGridRow In PRANZ.Rows
            If L_ZEIGE_PR(row) Then Exit Sub
        Next

    End Sub

    Private Sub tsm_ANZ_AG_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_AG.Click
        If tsm_ANZ_AG.Checked = False Then
            tsm_ANZ_AG.Checked = True
            Exit Sub
        End If

        ' The AG item uses its own layout routine, L_PR_AG.
        tsm_ANZ_ST.Checked = False
        tsm_ANZ_AG.Checked = True
        tsm_ANZ_LI.Checked = False
        tsm_ANZ_GR.Checked = False

        'PRANZ-Spalte Auftraggeber
        'FG2A
        '--------------------
        L_PR_AG()
        '--------------------
        'ENDE FG2A 
        For Each row As UltraGridRow In PRANZ.Rows
            If L_ZEIGE_PR(row) Then Exit Sub
        Next
    End Sub

#End Region

#Region "Projektkopfdaten"

    ' Inputbemerkung
    Private Sub A_PROJEKT_Enter(sender As Object, e As EventArgs) Handles A_PROJEKT.Enter
        ' Focus entering the project container goes straight on to KUBEZ1.
        KUBEZ1.Focus()
    End Sub

#Region "Projektkennung"

    Private Sub H_NUMMER_Enter(sender As Object, e As EventArgs) Handles H_NUMMER.Enter
        ' An empty key field does nothing on entry.
        If iBSStr(H_NUMMER.Value).Trim = "" Then Exit Sub

        ' Entering the key field clears the search term, hides the search box unless tsm_F_PERM is
        ' checked, calls SUCHEN on dvKABPRO with an empty term and reloads the project in
        ' H_NUMMER.
        DollarStatus = 0
        tstb_SUEIN.Text = ""
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        SUCHEN(dvKABPRO, "", False)

        L_ANZ_PRO(iBSStr(H_NUMMER.Value).Trim)
        ' Level 1 marks key entry; the description fields' Enter handlers switch to level 2 and
        ' call L_SCHALTEN again.
        ebene = 1
        L_SCHALTEN()

        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H

        ' The hint depends on whether the '+' button B_NEU is visible.
        If B_NEU.Visible = False Then
            iBS_SetStatusText("Neuanlage oder Anzeige eines Projektes: Projektkennung [=Nummer] eingeben und mit Enter auslösen.")
            Me.Refresh()
        Else
            iBS_SetStatusText("Automatische Neuanlage eines Projektes: Schaltfläche '+'. Alternativ: Anzeigen|Neuanlage eines Projektes: Projektkennung [=Nummer] eingeben und dann mit Enter auslösen.")
            Me.Refresh()
        End If
    End Sub

    Private Sub H_NUMMER_TextChanged(sender As Object, e As EventArgs) Handles H_NUMMER.TextChanged
        If StartMerker = True Then Exit Sub

        ' No length hint for an empty value.
        If H_NUMMER.Value = "" Then Exit Sub

        ' Over 10 characters only shows a warning; the text is not shortened, so an 11-character
        ' key stays in the field. At 7 characters the status line reads "Es können noch 3 Zeichen
        ' ...".
        If H_NUMMER.TextLength > 10 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die max. Länge der Projektkennung [=10 Stellen] ist erreicht!")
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
        Else
            iBS_SetStatusText("Es können noch " & 10 - H_NUMMER.TextLength & " Zeichen eingegeben werden [" & H_NUMMER.TextLength & " Zeichen bisher].")
        End If
    End Sub

    Private Sub H_NUMMER_KeyDown(sender As Object, e As KeyEventArgs) Handles H_NUMMER.KeyDown
        ' Only Enter and Tab go on to validation and loading; other keys are handled in the Select
        ' and the handler exits.
        If e.KeyValue = 13 Or e.KeyValue = 9 Then
            'Enter
        Else
            Select Case e.KeyValue
                ' Up clicks F5 once and PageUp six times (iph 0 to 5); Down and PageDown do the
                ' same with F6. e.Handled stops the text box from also acting on those keys.
                Case 38
                    F5.PerformClick()
                    e.Handled = True
                Case 33
                    For iph = 0 To 5
                        F5.PerformClick()
                    Next
                    e.Handled = True
                Case 40
                    F6.PerformClick()
                    e.Handled = True
                Case 34
                    For iph = 0 To 5
                        F6.PerformClick()
                    Next
                    e.Handled = True
            End Select

            Exit Sub
        End If

        ' An empty key shows an error dialog and restores the last valid key from PROJEKT_NR.
        If H_NUMMER.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Projektkennung eingegeben!")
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

            H_NUMMER.Value = PROJEKT_NR

            Exit Sub
        End If

        'Im Projektnummer (H_NUMMER) dürfen keine unerlaubten Zeichen enthalten sein!
        Dim firstPUNKT As Integer
        Dim pkt As String

        firstPUNKT = 0      'Merker 
        pkt = "."

        ' Twelve characters are checked in a fixed order; the first one found is named in the
        ' dialog, the key is restored from PROJEKT_NR and focus stays in H_NUMMER. For "A.1/2"
        ' only the '.' is reported.
        For iph = 0 To 11
            If iph = 0 Then
                pkt = "."
            End If

            If iph = 1 Then
                pkt = "*"
            End If

            If iph = 2 Then
                pkt = "\"
            End If

            If iph = 3 Then
                pkt = "Ü"
            End If

            If iph = 4 Then
                pkt = "%"
            End If

            If iph = 5 Then
                pkt = "#"
            End If

            If iph = 6 Then
                pkt = "="
            End If

            If iph = 7 Then
                pkt = "?"
            End If

            If iph = 8 Then
                pkt = "<"
            End If

            If iph = 9 Then
                pkt = ">"
            End If

            If iph = 10 Then
                pkt = "|"
            End If

            If iph = 11 Then
                pkt = "/"
            End If

            firstPUNKT = H_NUMMER.Text.IndexOf(pkt)
            'Es darf kein '.' im Access-Like - Operator enthalten sein!
            If firstPUNKT >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Projektkennung darf kein '" & pkt & "' enthalten.")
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

                H_NUMMER.Value = PROJEKT_NR
                H_NUMMER.Focus()

                Exit Sub
            End If
        Next

        firstPUNKT = H_NUMMER.Text.Length

        ' The field gets the FARBE_WIF colours before the project is loaded by L_ANZ_PRO.
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")
        Me.Refresh()

        L_ANZ_PRO(H_NUMMER.Value)

        ' DollarStatus 5 after L_ANZ_PRO makes the handler restore the previous key and keep focus
        ' in H_NUMMER instead of moving on.
        If DollarStatus = 5 Then
            H_NUMMER.Value = PROJEKT_NR
            H_NUMMER.Focus()
            Exit Sub
        End If

        ' With tsm_ENTER checked, L_PR_AKT("J") runs right after the project is loaded.
        If tsm_ENTER.Checked = True Then
            L_PR_AKT("J")
        End If

        KUBEZ1.Focus()
    End Sub

    Private Sub H_NUMMER_Leave(sender As Object, e As EventArgs) Handles H_NUMMER.Leave

    End Sub

#End Region

#Region "Kurzbezeichnung 1"

    Private Sub KUBEZ1_Enter(sender As Object, e As EventArgs) Handles KUBEZ1.Enter
        ' The first entry into a description field moves ebene from 1 to 2 and calls L_SCHALTEN
        ' once; later entries at level 2 skip it.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records the focused field before L_GRID_EA is called.
        AKT_FELD = "KUBEZ1"

        KUBEZ1.Appearance.ForeColor = FARBE_AKT_V
        KUBEZ1.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kurzbezeichnung 1 für dieses Projekt.")
        Me.Refresh()

        L_GRID_EA()
    End Sub

    Private Sub KUBEZ1_KeyDown(sender As Object, e As KeyEventArgs) Handles KUBEZ1.KeyDown
        ' Up stays in KUBEZ1 as the first field; Down and Enter move to KUBEZ2; key value 127
        ' clicks F7.
        Select Case e.KeyValue
            Case 38
                KUBEZ1.Focus()
            Case 40
                KUBEZ2.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                KUBEZ2.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    Private Sub KUBEZ1_TextChanged(sender As Object, e As EventArgs) Handles KUBEZ1.TextChanged
        If StartMerker = True Then Exit Sub

        ' An empty value returns early, so neither the length hint nor the colour below is
        ' updated.
        If KUBEZ1.Value = "" Then Exit Sub

        ' Over 50 characters only shows a warning; the text is kept.
        If KUBEZ1.TextLength > 50 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die max. Länge der Kurzbezeichnung [=50 Stellen] ist erreicht!")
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
        Else
            iBS_SetStatusText("Es können noch " & 50 - KUBEZ1.TextLength & " Zeichen eingegeben werden [" & KUBEZ1.TextLength & " Zeichen bisher].")
        End If

        ' From 46 characters on the text turns OrangeRed as an early hint before the 50 limit; at
        ' 45 or fewer it returns to FARBE_AKT_V.
        If KUBEZ1.TextLength > 45 Then
            KUBEZ1.Appearance.ForeColor = Color.OrangeRed
        Else
            KUBEZ1.Appearance.ForeColor = FARBE_AKT_V
        End If

    End Sub

    Private Sub KUBEZ1_Leave(sender As Object, e As EventArgs) Handles KUBEZ1.Leave
        ' Leaving restores the display colours and clears the status line set on entry.
        KUBEZ1.Appearance.ForeColor = FARBE_ANZ_V
        KUBEZ1.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "Kurzbezeichnung 2"

    Private Sub KUBEZ2_Enter(sender As Object, e As EventArgs) Handles KUBEZ2.Enter
        ' Same level switch as in KUBEZ1_Enter.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KUBEZ2"

        KUBEZ2.Appearance.ForeColor = FARBE_AKT_V
        KUBEZ2.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kurzbezeichnung 2 für dieses Projekt.")
        Me.Refresh()

        L_GRID_EA()
    End Sub

    Private Sub KUBEZ2_KeyDown(sender As Object, e As KeyEventArgs) Handles KUBEZ2.KeyDown
        Select Case e.KeyValue
            ' Up goes back to KUBEZ1; Down and Enter move to KUBEZ3; key value 127 clicks F7.
            Case 38
                KUBEZ1.Focus()
            Case 40
                KUBEZ3.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                KUBEZ3.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

#End Region

#End Region

End Class
