' Shows the header data of the current project in a form. L_ANZ reads the project from KABPRO,
' adds its number and KUBEZ1 to the window title, and fills the detail fields from the keyed items
' in the DATEN column of the matching KABPRZ row, creating that row when none exists. L_HOLE_BA
' lists the firm's FIBANK rows in the grid BAANZ, and the grid's key and mouse handlers copy the
' BANKNR of the active row into BANR. Both loaders filter on PR_FIRMA, and L_ANZ needs PROJEKT_AKT
' set before it runs.
Imports System
Imports GL
Imports iBS = CYLARIA.ENTW.iBS
Partial Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The KABPRO lookup must succeed before anything else runs, because the title and BANR lines
    ''' after the first Try read Rows(0) of dtKABPRO without checking it.
    ''' </summary>
    Private Sub L_ANZ()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            ' ODBC binds "?" placeholders by position, not by name, so the order of these Add
            ' calls must match the order of the placeholders in the SQL.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' An empty result is raised as an exception, so the Catch below handles "no row" the
            ' same way as a failed query.
            If dtKABPRO.Rows.Count = 0 Then Throw New Exception("Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
        Catch ex As Exception
            ' Any failure in the lookup, a query error included, shows this same not-found text.
            ' ASKText is rebuilt as keyed items: T0 holds the message, the other text and button
            ' slots are blanked, and B0 "OK" is the only button. Exit Sub then leaves before
            ' Rows(0) is read, while Finally still disposes cmd.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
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
            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' Appends the trimmed project number and KUBEZ1 to the current title, e.g. "Projekt" with
        ' NUMMER "4711  " and KUBEZ1 "Muster" becomes "Projekt · 4711 · Muster". A second call
        ' would append the suffix again.
        Me.Text = Me.Text & " · " & iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim


        ' Every field filled by this method gets the same display colour pair, FARBE_ANZ_V as the
        ' foreground and FARBE_ANZ_H as the background.
        BANR.Appearance.ForeColor = FARBE_ANZ_V
        BANR.Appearance.BackColor = FARBE_ANZ_H
        BANR.Value = iBSInt(dtKABPRO.Rows(0)("BANR"))

        Dim cmd1 As New Odbc.OdbcCommand
        cmd1.Parameters.Clear()
        Try
            cmd1.Connection = cnnPGMKAIBS
            ' KABPRZ is keyed by firm and PROJEKT, which is matched against the same PROJEKT_AKT
            ' that was looked up as NUMMER in KABPRO.
            cmd1.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd1.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd1
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' Without a KABPRZ row, a new one is written whose DATEN holds only the item KAT =
            ' "F". No detail control is set on this path, so the controls keep whatever values
            ' they already had.
            If dtKABPRZ.Rows.Count = 0 Then 'Keine Datensätze in der KABPRZ vorhanden
                Dim drNew As DataRow = dtKABPRZ.NewRow()
                Dim DATEN As String = ""
                UFModule.PutItemID(DATEN, "KAT", "F")
                drNew("DATEN") = DATEN
                drNew("FIRMA") = PR_FIRMA
                drNew("PROJEKT") = PROJEKT_AKT
                dtKABPRZ.Rows.Add(drNew)
                ' Update sends the added row to the database through daKABPRZ. If it fails, the
                ' Catch reports the error and the method ends.
                daKABPRZ.Update(dtKABPRZ)

            Else
                Leitweg_ID.Appearance.ForeColor = FARBE_ANZ_V
                Leitweg_ID.Appearance.BackColor = FARBE_ANZ_H
                ' Each field reads one item from DATEN by key, converts it with iBSStr and trims
                ' it. The key is the stored item name, not the control name; here Leitweg_ID reads
                ' the key "Leitlinien_ID". Only the first KABPRZ row is used.
                Leitweg_ID.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Leitlinien_ID")).Trim

                Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
                Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
                Bestellnummer.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Bestellnummer")).Trim

                Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
                Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
                Vertragsnummer.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Vertragsnummer")).Trim

                Vertragvom.Appearance.ForeColor = FARBE_ANZ_V
                Vertragvom.Appearance.BackColor = FARBE_ANZ_H
                Vertragvom.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Vertragvom")).Trim

                Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
                Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
                Ansprechpartner.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Ansprechpartner")).Trim

                Telefon.Appearance.ForeColor = FARBE_ANZ_V
                Telefon.Appearance.BackColor = FARBE_ANZ_H
                Telefon.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Telefon")).Trim

                eMail.Appearance.ForeColor = FARBE_ANZ_V
                eMail.Appearance.BackColor = FARBE_ANZ_H
                eMail.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "eMail")).Trim

                Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
                Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
                Ansprechpartner_AG.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Ansprechpartner_AG")).Trim

                Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
                Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
                Telefon_AG.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Telefon_AG")).Trim

                eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
                eMail_AG.Appearance.BackColor = FARBE_ANZ_H
                eMail_AG.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "eMail_AG")).Trim

                PDF_DATEI.Appearance.ForeColor = FARBE_ANZ_V
                PDF_DATEI.Appearance.BackColor = FARBE_ANZ_H
                PDF_DATEI.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "PDF_Datei")).Trim

                DB_Name.Appearance.ForeColor = FARBE_ANZ_V
                DB_Name.Appearance.BackColor = FARBE_ANZ_H
                DB_Name.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_Name")).Trim

                DB_Strasse.Appearance.ForeColor = FARBE_ANZ_V
                DB_Strasse.Appearance.BackColor = FARBE_ANZ_H
                DB_Strasse.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_Strasse")).Trim

                DB_PLZ.Appearance.ForeColor = FARBE_ANZ_V
                DB_PLZ.Appearance.BackColor = FARBE_ANZ_H
                DB_PLZ.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_PLZ")).Trim

                DB_Ort.Appearance.ForeColor = FARBE_ANZ_V
                DB_Ort.Appearance.BackColor = FARBE_ANZ_H
                DB_Ort.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_Ort")).Trim

                DB_BST.Appearance.ForeColor = FARBE_ANZ_V
                DB_BST.Appearance.BackColor = FARBE_ANZ_H
                DB_BST.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_BST")).Trim

                DB_KNR.Appearance.ForeColor = FARBE_ANZ_V
                DB_KNR.Appearance.BackColor = FARBE_ANZ_H
                DB_KNR.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_KNR")).Trim

                DB_STNR.Appearance.ForeColor = FARBE_ANZ_V
                DB_STNR.Appearance.BackColor = FARBE_ANZ_H
                DB_STNR.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_STNR")).Trim

                DB_HRNR.Appearance.ForeColor = FARBE_ANZ_V
                DB_HRNR.Appearance.BackColor = FARBE_ANZ_H
                DB_HRNR.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_HRNR")).Trim

                DB_BST.Appearance.ForeColor = FARBE_ANZ_V
                DB_BST.Appearance.BackColor = FARBE_ANZ_H
                DB_BST.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_BST")).Trim

                DB_VON.Appearance.ForeColor = FARBE_ANZ_V
                DB_VON.Appearance.BackColor = FARBE_ANZ_H
                DB_VON.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_VON")).Trim

                DB_BIS.Appearance.ForeColor = FARBE_ANZ_V
                DB_BIS.Appearance.BackColor = FARBE_ANZ_H
                DB_BIS.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "DB_BIS")).Trim


                Bemerkung.Appearance.ForeColor = FARBE_ANZ_V
                Bemerkung.Appearance.BackColor = FARBE_ANZ_H
                Bemerkung.Value = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "Bemerkung")).Trim

            End If


        Catch ex As Exception
            ' An error in the KABPRZ part is only reported. The title and BANR are already set at
            ' this point and stay as they are.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmd1 Is Nothing Then
                cmd1.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Fills the bank grid. The grid is unbound first, so on an empty result or an error it shows
    ''' nothing rather than the previous list.
    ''' </summary>
    Private Sub L_HOLE_BA()
        BAANZ.DataSource = Nothing
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            ' FIBANK is read over cnnPGMDBIBS, a different connection from the one used for the
            ' KABPRO and KABPRZ tables.
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? ORDER BY BANKNR"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.CommandType = CommandType.Text

            daFIBANK.SelectCommand = cmd
            dtFIBANK = New DataTable
            daFIBANK.Fill(dtFIBANK)

            ' With zero rows the method leaves here and the grid stays unbound. Finally still
            ' disposes cmd.
            If dtFIBANK.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Try
            ' Binding has its own Try, so a binding error is reported separately from a query
            ' error, and it happens after the command has already been disposed.
            BAANZ.DataSource = dtFIBANK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the grid's keyboard navigation with explicit grid actions and lets Enter pick the
    ''' active bank.
    ''' </summary>
    Private Sub BAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BAANZ.KeyDown
        ' While StartMerker is set, keys are left to the grid's default handling.
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up 'Pfeil auf
                ' Setting e.Handled after each action keeps the grid from also applying its own
                ' handling of the same key. Left and Right move through the cells in tab order.
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down 'Pfeil ab
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right 'Pfeil rechts
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left 'Pfeil links
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown 'Bild dn
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp 'Bild up
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home 'Pos 1
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case Keys.End   'Ende
                Me.BAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True

            ' Enter copies the active row's BANKNR, converted with iBSInt, into BANR and moves
            ' focus there. If no row is active, nothing happens. e.Handled is not set for this
            ' key.
            Case Keys.Enter
                If BAANZ.ActiveRow Is Nothing Then Exit Sub
                BANR.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
                BANR.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A click selects the same way as Enter but leaves focus in the grid, so the user can keep
    ''' browsing the list.
    ''' </summary>
    Private Sub BAANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BAANZ.MouseClick
        If BAANZ.ActiveRow Is Nothing Then Exit Sub
        BANR.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
    End Sub

End Class
