' Partial form code that handles two features. Right-clicking the active-entry dropdown deletes
' that entry's BARSTART row from KAVOR after a yes/no prompt. L_EIN_GE loads a catalog's material
' articles into dtGEART, adds display columns and binds them to MAANZ through dvKASMAT. A toggle
' panel edits ten guideline fields that are stored as one key/value string in the DATEN column of
' the first dtKABRKO row and saved through daKABRKO. Every prompt is built the same way: ASKText
' is cleared and filled with PutItemID entries T0–T5 for text lines, B0–B5 for buttons and BI for
' the icon, DollarStatus is reset and ASK() shows it.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports GL
Imports GL_EXT_1
Imports combit.ListLabel27

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " "

    ''' <summary>
    ''' Only a right click goes on to the delete; left and any other button return at once. Nothing
    ''' is deleted unless the prompt is confirmed.
    ''' </summary>
    Private Sub DD_AKTIV_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DD_AKTIV.MouseDown

        Dim ODC1AS As Odbc.OdbcCommand

        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Right
                'diese Aktivität entfernen? ja/nein
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll der Eintrag '" & DD_AKTIV.Text & "' entfernt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "Nein")
                PutItemID(ASKText, "B1", "Ja")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "?")
                ' DollarStatus is reset before ASK so a value left over from an earlier prompt
                ' cannot decide this one; if ASK leaves it at 1, the handler returns without
                ' deleting.
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then Exit Sub

            Case System.Windows.Forms.MouseButtons.Left
                Exit Sub

            Case Else
                Exit Sub

        End Select

        'aktuellen Eintrag entfernen
        ODC1AS = New Odbc.OdbcCommand
        ' The command runs on cnnPGMKAIBS and removes every KAVOR row whose PROGRAMM is "BARSTART"
        ' and whose BENUTZER equals the dropdown's current text, so duplicate rows for that text
        ' are all removed together.
        Try
            With ODC1AS
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                .CommandText = "DELETE KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BARSTART"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_AKTIV.Text
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            ' On failure the error is reported with the current stack trace and the handler
            ' returns, so neither the success message nor L_AKTIVE_USER runs; Finally still
            ' disposes the command.
            Dim st As StackTrace = New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally
            ODC1AS.Dispose()
        End Try

        'entfernt Meldung OK
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Eintrag '" & DD_AKTIV.Text & "' wurde entfernt!")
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

        ' L_AKTIVE_USER is reached only after a successful delete and the confirmation message.
        L_AKTIVE_USER()

    End Sub

    ''' <summary>
    ''' Reads all articles of the catalog in KATALOG with ART greater than 0 for AppVar.FIRMA,
    ''' ordered by ART, into a new dtGEART via daGEART. It derives the columns OZ, BZ, EK and ALL
    ''' and then binds the table to MAANZ. Any exception is reported through Fehlermeldung and
    ''' leaves MAANZ unchanged.
    ''' </summary>
    Private Sub L_EIN_GE()

        Dim ODC1KA As Odbc.OdbcCommand
        Dim i As Int32

        iBS_SetStatusText("Einlesen Material (GELA) aktiv...")
        Me.Refresh()

        ODC1KA = New Odbc.OdbcCommand
        ODC1KA.Parameters.Clear()
        Try

            With ODC1KA
                .Connection = cnnPGMDBIBS
                ' The user "tu" queries GEART without a schema prefix; everyone else reads
                ' GEIBS.GEART.
                If (AppVar.BENUTZER = "tu") Then
                    .CommandText = "SELECT * FROM GEART WHERE FIRMA = ? AND KAT = ? AND ART > ? ORDER BY ART"
                Else
                    .CommandText = "SELECT * FROM GEIBS.GEART WHERE FIRMA = ? AND KAT = ? AND ART > ? ORDER BY ART"
                End If
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                .Parameters.Add("KAT", Odbc.OdbcType.Char).Value = KATALOG.Value
                .Parameters.Add("ART", Odbc.OdbcType.Int).Value = "0"
                .CommandType = CommandType.Text
            End With

            With daGEART
                .SelectCommand = ODC1KA
            End With

            ' A fresh DataTable is created on each load, so columns added on an earlier call do
            ' not exist yet and the Columns.Add calls below do not collide.
            dtGEART = New DataTable
            dtGEART.Clear()
            daGEART.Fill(dtGEART)

            ' When the catalog has no articles, a message is shown, MAANZ is hidden and the method
            ' returns before any binding; the Finally block still disposes the command.
            If (dtGEART.Rows.Count = 0) Then
                'Meldung, dass keine Datensätze vorhanden sind????
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog (GELA) '" & KATALOG.Value & "' vorhanden!")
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

                MAANZ.Hide()
                Exit Sub

            End If

            ' L_PB_ANZ is called with "EIN" and the row count before the loop and with "AUS" and 0
            ' after it, bracketing the one UPB.PerformStep per row.
            L_PB_ANZ("EIN", dtGEART.Rows.Count)

            ' The added columns are strings, so EK holds the formatted price text rather than a
            ' number.
            dtGEART.Columns.Add("OZ", GetType(System.String))        'Ordnungszahl für interne Sortierung
            dtGEART.Columns.Add("BZ", GetType(System.String))        'neue Bezeichnung für Anzeige
            dtGEART.Columns.Add("EK", GetType(System.String))        'neuer Einkaufspreis
            dtGEART.Columns.Add("ALL", GetType(System.String))        'Katalogart und Langtext für Sortierung

            i = 0

            iBS_SetStatusText("Einlesen Material (GELA) [" & dtGEART.Rows.Count & "] aktiv...")
            Me.Refresh()

            For i = 0 To dtGEART.Rows.Count - 1

                UPB.PerformStep()

                With dtGEART.Rows(i)
                    Dim Anzahl As Integer = dtGEART.Rows.Count

                    ' OZ is the trimmed article number as text.
                    .Item("OZ") = iBSStr(dtGEART.Rows(i).Item("ART")).Trim

                    ' The three text parts are joined without separators, and a later part is used
                    ' only when all earlier ones are filled. For example TEXT1 "Rohr", TEXT2 ""
                    ' and TEXT3 "DN50" give BZ "Rohr", because TEXT3 is only used when TEXT2 is
                    ' also non-blank. If TEXT1 is blank, BZ is empty.
                    If iBSStr(dtGEART.Rows(i).Item("TEXT1")).Trim <> "" And iBSStr(dtGEART.Rows(i).Item("TEXT2")).Trim <> "" And iBSStr(dtGEART.Rows(i).Item("TEXT3")).Trim <> "" Then
                        'drei Texte vorhanden und gefüllt
                        .Item("BZ") = iBSStr(dtGEART.Rows(i).Item("TEXT1")).Trim & iBSStr(dtGEART.Rows(i).Item("TEXT2")).Trim & iBSStr(dtGEART.Rows(i).Item("TEXT3")).Trim
                    ElseIf iBSStr(dtGEART.Rows(i).Item("TEXT1")).Trim <> "" And iBSStr(dtGEART.Rows(i).Item("TEXT2")).Trim <> "" Then
                        'zweier Texte vorhanden und gefüllt
                        .Item("BZ") = iBSStr(dtGEART.Rows(i).Item("TEXT1")).Trim & iBSStr(dtGEART.Rows(i).Item("TEXT2")).Trim
                    Else
                        'ein Text vorhanden und evtl.nicht gefüllt
                        .Item("BZ") = iBSStr(dtGEART.Rows(i).Item("TEXT1")).Trim
                    End If

                    .Item("ME") = iBSStr(dtGEART.Rows(i).Item("ME")).Trim
                    ' PR_EXT is formatted with thousands grouping and two decimals, so 1234.5
                    ' becomes 1,234.50 under an English culture; the separators follow the current
                    ' culture.
                    .Item("EK") = iBSDec(dtGEART.Rows(i).Item("PR_EXT")).ToString("###,###,##0.00")
                    ' The formatted text is read back through iBSDec, and when that yields 0 the
                    ' field is blanked so zero prices show as empty cells.
                    If iBSDec(.Item("EK")) = 0 Then .Item("EK") = ""

                    ' ALL joins the untrimmed ART and TEXT1 values.
                    .Item("ALL") = .Item("ART") & .Item("TEXT1")    '### hinzugefügt

                End With
            Next

            L_PB_ANZ("AUS", 0)

            ' The view starts with an empty RowFilter, so all loaded rows are shown in MAANZ.
            dvKASMAT = New DataView(dtGEART)
            dvKASMAT.RowFilter = ""
            MAANZ.DataSource = dvKASMAT

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            ODC1KA.Dispose()
        End Try
    End Sub

#End Region


#Region "Leitlinien"

    ''' <summary>
    ''' Checking the toolbar button shows GB_XR over the whole client area and loads the fields from
    ''' DATEN in row 0 of dtKABRKO, which must hold at least one row. Unchecking only hides the
    ''' panel and leaves the field values as they were.
    ''' </summary>
    Private Sub tsb_XR_Click(sender As Object, e As EventArgs) Handles tsb_XR.Click

        If tsb_XR.Checked = True Then
            GB_XR.Dock = DockStyle.Fill
            GB_XR.Visible = True
            ' When DATEN is blank, every field is cleared, but the field colors are left as they
            ' are. The empty assignment to Vertragvom is wrapped in a Try whose Catch ignores any
            ' failure.
            If iBSStr(dtKABRKO.Rows(0).Item("DATEN")).Trim = "" Then
                'Vorgangssatz enthält keinen Leitlinien Datensatz
                Leitlinien_ID.Value = ""
                Bestellnummer.Value = ""
                Vertragsnummer.Value = ""
                Ansprechpartner.Value = ""
                Telefon.Value = ""
                eMail.Value = ""
                Ansprechpartner_AG.Value = ""
                Telefon_AG.Value = ""
                eMail_AG.Value = ""
                Try
                    Vertragvom.Value = ""
                Catch ex As Exception

                End Try
            Else
                'Vorgangssatz enthält einen Leitlinien Datensatz
                Leitlinien_ID.Appearance.ForeColor = FARBE_ANZ_V
                Leitlinien_ID.Appearance.BackColor = FARBE_ANZ_H
                ' Each field is read with GetItemID from DATEN under the same key that XR_OK_Click
                ' writes, then trimmed; before that it is given the display colors.
                Leitlinien_ID.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Leitlinien_ID")).Trim
                Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
                Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
                Bestellnummer.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Bestellnummer")).Trim
                Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
                Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
                Vertragsnummer.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Vertragsnummer")).Trim
                Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
                Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
                Ansprechpartner.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Ansprechpartner")).Trim
                Telefon.Appearance.ForeColor = FARBE_ANZ_V
                Telefon.Appearance.BackColor = FARBE_ANZ_H
                Telefon.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Telefon")).Trim
                eMail.Appearance.ForeColor = FARBE_ANZ_V
                eMail.Appearance.BackColor = FARBE_ANZ_H
                eMail.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "eMail")).Trim
                Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
                Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
                Ansprechpartner_AG.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Ansprechpartner_AG")).Trim
                Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
                Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
                Telefon_AG.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Telefon_AG")).Trim
                eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
                eMail_AG.Appearance.BackColor = FARBE_ANZ_H
                eMail_AG.Value = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "eMail_AG")).Trim
                Dim XDAT As String
                XDAT = iBSStr(GetItemID(CStr(dtKABRKO.Rows(0).Item("DATEN")), "Vertragvom")).Trim
                Try
                    ' The stored Vertragvom text is rearranged by position: a ten-character value
                    ' laid out as DD.MM.YYYY becomes YYYYMMDD. A value shorter than ten characters
                    ' makes Substring throw, and the field is then cleared.
                    Vertragvom.Value = XDAT.Substring(6, 4) & XDAT.Substring(3, 2) & XDAT.Substring(0, 2)
                Catch ex As Exception
                    Vertragvom.Value = ""
                End Try

            End If

        Else
            GB_XR.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Saves the panel: a new key/value string is built from the ten fields and replaces DATEN in
    ''' row 0 of dtKABRKO. Keys that the old DATEN held besides these ten are dropped.
    ''' daKABRKO.Update then writes the change to the database, and the panel is closed.
    ''' </summary>
    Private Sub XR_OK_Click(sender As Object, e As EventArgs) Handles XR_OK.Click

        Dim DATEN As String = ""

        PutItemID(DATEN, "Leitlinien_ID", Leitlinien_ID.Value)
        PutItemID(DATEN, "Bestellnummer", Bestellnummer.Value)
        PutItemID(DATEN, "Vertragsnummer", Vertragsnummer.Value)
        ' Vertragvom is stored exactly as the control's Value returns it, with no reordering back
        ' into the DD.MM.YYYY layout that tsb_XR_Click expects.
        PutItemID(DATEN, "Vertragvom", Vertragvom.Value)
        PutItemID(DATEN, "Ansprechpartner", Ansprechpartner.Value)
        PutItemID(DATEN, "Telefon", Telefon.Value)
        PutItemID(DATEN, "eMail", eMail.Value)
        PutItemID(DATEN, "Ansprechpartner_AG", Ansprechpartner_AG.Value)
        PutItemID(DATEN, "Telefon_AG", Telefon_AG.Value)
        PutItemID(DATEN, "eMail_AG", eMail_AG.Value)

        dtKABRKO.Rows(0).Item("DATEN") = DATEN
        daKABRKO.Update(dtKABRKO)

        ' The toolbar button is unchecked as well as the panel hidden, so the next click checks it
        ' again and reloads the fields.
        tsb_XR.Checked = False
        GB_XR.Visible = False

    End Sub

    ''' <summary>
    ''' Cancels the panel without touching DATEN; edits stay only in the controls until the next
    ''' opening reloads them.
    ''' </summary>
    Private Sub XR_AB_Click(sender As Object, e As EventArgs) Handles XR_AB.Click

        tsb_XR.Checked = False
        GB_XR.Visible = False

    End Sub

    ''' <summary>
    ''' On focus the field takes the active colors and its name shows in the status bar; Leave
    ''' restores the display colors and clears the status text. Me.Refresh repaints the form at once
    ''' in each case.
    ''' </summary>
    Private Sub Leitlinien_ID_Enter(sender As Object, e As EventArgs) Handles Leitlinien_ID.Enter

        Leitlinien_ID.Appearance.ForeColor = FARBE_AKT_V
        Leitlinien_ID.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Leitlinien ID")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' 38 and 40 are the Up and Down arrow key codes and 13 is Enter. Up here keeps focus on this
    ''' first field, while Down and Enter move on to Bestellnummer.
    ''' </summary>
    Private Sub Leitlinien_ID_KeyDown(sender As Object, e As KeyEventArgs) Handles Leitlinien_ID.KeyDown

        Select Case e.KeyValue
            Case 38
                Leitlinien_ID.Focus()
            Case 40
                Bestellnummer.Focus()
            ' These keys return without moving focus, so the control handles them itself.
            Case 39, 37, 34, 36, 127, 35 'rechts, links, next, home, del, end
                Exit Sub
            Case 13
                Bestellnummer.Focus()
        End Select

    End Sub

    Private Sub Leitlinien_ID_Leave(sender As Object, e As EventArgs) Handles Leitlinien_ID.Leave

        Leitlinien_ID.Appearance.ForeColor = FARBE_ANZ_V
        Leitlinien_ID.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The same highlight-and-status pattern as Leitlinien_ID, with the status text
    ''' "Bestellnummer".
    ''' </summary>
    Private Sub Bestellnummer_Enter(sender As Object, e As EventArgs) Handles Bestellnummer.Enter

        Bestellnummer.Appearance.ForeColor = FARBE_AKT_V
        Bestellnummer.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bestellnummer")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes back to Leitlinien_ID, while Down and Enter go forward to Vertragsnummer.
    ''' </summary>
    Private Sub Bestellnummer_KeyDown(sender As Object, e As KeyEventArgs) Handles Bestellnummer.KeyDown

        Select Case e.KeyValue
            Case 38
                Leitlinien_ID.Focus()
            Case 40
                Vertragsnummer.Focus()
            Case 39, 37, 34, 36, 127, 35 'rechts, links, next, home, del, end
                Exit Sub
            Case 13
                Vertragsnummer.Focus()
        End Select

    End Sub

    Private Sub Bestellnummer_Leave(sender As Object, e As EventArgs) Handles Bestellnummer.Leave

        Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
        Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The same highlight-and-status pattern, with the status text "Vertragsnummer".
    ''' </summary>
    Private Sub Vertragsnummer_Enter(sender As Object, e As EventArgs) Handles Vertragsnummer.Enter

        Vertragsnummer.Appearance.ForeColor = FARBE_AKT_V
        Vertragsnummer.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Vertragsnummer")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes back to Bestellnummer, while Down and Enter go forward to Ansprechpartner.
    ''' </summary>
    Private Sub Vertragsnummer_KeyDown(sender As Object, e As KeyEventArgs) Handles Vertragsnummer.KeyDown

        Select Case e.KeyValue
            Case 38
                Bestellnummer.Focus()
            Case 40
                Ansprechpartner.Focus()
            Case 39, 37, 34, 36, 127, 35 'rechts, links, next, home, del, end
                Exit Sub
            Case 13
                Ansprechpartner.Focus()
        End Select

    End Sub

    Private Sub Vertragsnummer_Leave(sender As Object, e As EventArgs) Handles Vertragsnummer.Leave

        Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
        Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' The same highlight-and-status pattern, with the status text "AN Ansprechpartner".
    ''' </summary>
    Private Sub Ansprechpartner_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner.Enter

        Ansprechpartner.Appearance.ForeColor = FARBE_AKT_V
        Ansprechpartner.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AN Ansprechpartner")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes back to Vertragsnummer, while Down and Enter go forward to Telefon.
    ''' </summary>
    Private Sub Ansprechpartner_KeyDown(sender As Object, e As KeyEventArgs) Handles Ansprechpartner.KeyDown

        Select Case e.KeyValue
            Case 38
                Vertragsnummer.Focus()
            Case 40
                Telefon.Focus()
            Case 39, 37, 34, 36, 127, 35 'rechts, links, next, home, del, end
                Exit Sub
            Case 13
                Telefon.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The display colors are restored and the status text is cleared when focus leaves.
    ''' </summary>
    Private Sub Ansprechpartner_Leave(sender As Object, e As EventArgs) Handles Ansprechpartner.Leave

        Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
        Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

#End Region

End Class
