' Handles the cost type screen: entering a cost type number, creating a new cost type, deleting
' one, and switching the function keys between the browse level and the edit level. Typing a
' number in H_NUMMER and pressing Enter or Tab first validates it. It then looks the number up in
' KASKOA and either shows the row through L_ANZ or creates it through L_ANL_NEU, then moves focus
' to BEZ. Entering any edit field while ebene is 1 sets ebene to 2 and calls L_SCHALTEN, which
' locks the number field and the grid. The methods share dtKASKOA and dtKASKOE with their
' adapters, the ODBC connection cnnPGMKAIBS, the firm KA_FIRMA, and the ASKText/DollarStatus pair
' used for every dialog.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KASKA010
    Inherits iBSForm



#Region "Funktionen"
    ''' <summary>
    ''' Creates the cost type whose number is in H_NUMMER. With a blank _aka it inserts a default
    ''' KASKOA row; otherwise it copies the KASKOA row of cost type _aka under the new number. It
    ''' then copies the first KASKOE row found for the source number, reloads the list and activates
    ''' the new entry in KAANZ. For example, with _aka "4711" and H_NUMMER "4800", the 4711 row is
    ''' read, duplicated with NUMMER "4800" and written back.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _aka As String)
        ' bStandard records the blank case before _aka is replaced by the new number, so the later
        ' copy step can tell that the default row is already stored.
        Dim bStandard As Boolean = (iBSStr(_aka).Trim = "")
        If iBSStr(_aka).Trim = "" Then
            Try
                Dim cRow As DataRow
                ' KFAK through BFAK_K start at 1 and the other numeric columns at 0, while BEZ
                ' gets a placeholder text.
                cRow = dtKASKOA.NewRow
                cRow("FIRMA") = KA_FIRMA
                cRow("NUMMER") = iBSStr(H_NUMMER.Value).Trim
                cRow("BEZ") = "????"
                cRow("KFAK") = 1
                cRow("ZFAK") = 1
                cRow("BGK") = 1
                cRow("AGK") = 1
                cRow("WUG") = 1
                cRow("BFAK") = 1
                cRow("BFAK_K") = 1

                cRow("BEBU_SACH") = 0
                cRow("BEBU_ZEILE") = 0

                cRow("UMLAGE") = 0

                cRow("AUF_FAK") = 0

                cRow("FELD") = 0
                cRow("SK_PRO") = 0
                cRow("LN_PRO") = 0

                ' The row is written at once, so the SELECT that follows finds it in the database;
                ' if this fails, the error is reported and nothing else runs.
                dtKASKOA.Rows.Add(cRow)
                daKASKOA.Update(dtKASKOA)
            Catch ex As Exception
                Dim ff As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally

            End Try
            ' From here on _aka holds the new number, so the following reads look up the row just
            ' inserted.
            _aka = iBSStr(H_NUMMER.Value).Trim
        End If
        Dim rowTMP As DataRow
        Dim row As DataRow

        Dim cmA As New Odbc.OdbcCommand
        Try
            With cmA
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Reads the source cost type: the template in the copy case, or the row just
                ' inserted in the default case. If no row is found, the method ends without
                ' refreshing the display.
                .CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka
                .CommandType = CommandType.Text
                daKASKOA.SelectCommand = cmA
                dtKASKOA.Clear()
                ' A fresh table is filled so its columns come from this query; later rows are
                ' added to this new instance.
                dtKASKOA = New Data.DataTable
                daKASKOA.Fill(dtKASKOA)
                If dtKASKOA.Rows.Count = 0 Then
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If cmA IsNot Nothing Then cmA.Dispose()
        End Try
        ' A row is added here only in the copy case; in the default case the row is already
        ' stored.
        If Not bStandard Then
            row = dtKASKOA.Rows(0)
            rowTMP = dtKASKOA.NewRow
            ' Every column value is copied by name and then NUMMER is replaced, so the new cost
            ' type keeps all settings of the template.
            For Each C As DataColumn In dtKASKOA.Columns
                rowTMP(C.ColumnName) = row(C.ColumnName)
            Next
            Try
                rowTMP("NUMMER") = H_NUMMER.Value
                dtKASKOA.Rows.Add(rowTMP)
                Try
                    ' An error from this Update is reported and the account assignments are not
                    ' copied.
                    daKASKOA.Update(dtKASKOA)
                Catch ex As Exception
                    Dim ff As New Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim ff As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally

            End Try
        End If

        ' cntKASKOE counts the KASKOE rows of the source number and stays 0 if there are none or
        ' the read fails.
        Dim cntKASKOE As Integer
        cntKASKOE = 0

        Dim cmE As New Odbc.OdbcCommand
        Try
            With cmE
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka
                .CommandType = CommandType.Text
                daKASKOE.SelectCommand = cmE
                dtKASKOE.Clear()
                dtKASKOE = New Data.DataTable
                daKASKOE.Fill(dtKASKOE)
                cntKASKOE = dtKASKOE.Rows.Count
            End With
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            ' On a read error, the cost type already created is still shown through L_ANZ before
            ' the method leaves.
            L_ANZ()
            Exit Sub
        Finally
            If cmE IsNot Nothing Then cmE.Dispose()
        End Try

        ' Without KASKOE rows nothing is copied; otherwise the first returned row is duplicated
        ' under the new number, just as the KASKOA row was.
        If cntKASKOE = 0 Then

        Else
            Dim rowTMPE As DataRow
            Dim rowE As DataRow
            rowE = dtKASKOE.Rows(0)
            rowTMPE = dtKASKOE.NewRow
            For Each C As DataColumn In dtKASKOE.Columns
                rowTMPE(C.ColumnName) = rowE(C.ColumnName)
            Next
            Try
                rowTMPE("NUMMER") = H_NUMMER.Value
                dtKASKOE.Rows.Add(rowTMPE)
                Try
                    daKASKOE.Update(dtKASKOE)
                Catch ex As Exception
                    ' An Update error here is reported, but the method continues and still
                    ' refreshes the display.
                    Dim ff As New Fehlermeldung(New StackTrace, ex)
                End Try
            Catch ex As Exception
                Dim ff As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally

            End Try
        End If

        ' StartMerker is True only while L_HOLE_KA runs. H_NUMMER's value is kept in tNr across
        ' that call and written back afterwards, so the field still shows the new number.
        StartMerker = True
        Dim tNr As String
        tNr = H_NUMMER.Value
        L_HOLE_KA()
        H_NUMMER.Value = tNr
        StartMerker = False
        L_ANZ()

        ' Activates the first grid row whose trimmed NUMMER equals the new number and stops there;
        ' rows before it are deactivated and rows after it are left as they are.
        For Each RowA As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            If iBSStr(RowA.Cells("NUMMER").Value).Trim = H_NUMMER.Value Then
                RowA.Activated = True
                Exit For
            Else
                RowA.Activated = False
            End If
        Next

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the cost type in H_NUMMER from KASKOA, and also from
    ''' KASKOE if the first delete removed a row. It finally reloads the list through L_HOLE_KA.
    ''' dtKASKOA must hold at least one row, because its first row supplies the number shown in the
    ''' prompt.
    ''' </summary>
    Private Sub L_LOESCHEN()
        Dim tANR As String
        tANR = iBSStr(dtKASKOA.Rows(0).Item("NUMMER")).Trim
        ' ASKText is emptied and then filled by key: T0 to T5 hold text lines, B0 to B5 hold
        ' button captions, and BI holds one further value passed to ASK.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Kostenart")
        PutItemID(ASKText, "T1", "'" & tANR & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Kostenart löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK. A value of 1 afterwards leaves the cost type
        ' untouched; any other value goes on to delete it.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then

        Else
            Dim bGeloescht As Boolean = False
            Dim cmd As New Odbc.OdbcCommand
            Try
                With cmd
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                    .CommandType = CommandType.Text
                    ' ExecuteNonQuery returns the number of deleted rows, and bGeloescht is True
                    ' only for a count above zero. With no matching KASKOA row, nothing further is
                    ' deleted.
                    Dim LS As Integer = .ExecuteNonQuery
                    If LS = 0 Then

                    End If
                    bGeloescht = (LS > 0)
                End With
            Catch ex As Exception
                ' A database error is shown in a dialog with a single OK button, and bGeloescht
                ' stays False.
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen der Kostenart fehlgeschlagen !")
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
            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try

            ' The account rows are deleted only if deleting the cost type removed at least
            ' one row.
            If bGeloescht Then
            Dim cmdE As New Odbc.OdbcCommand
            Try
                With cmdE
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KASKOE WHERE FIRMA = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                    .CommandType = CommandType.Text
                    Dim LS As Integer = .ExecuteNonQuery
                    If LS = 0 Then

                    End If
                End With
            Catch ex As Exception
                ' Same dialog pattern, with its own message for a failed KASKOE delete.
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen der Kostenart [Sachkonten] fehlgeschlagen!")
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
            Finally
                If cmdE IsNot Nothing Then cmdE.Dispose()
            End Try
            End If

            ' The list is reloaded whether or not the delete succeeded.
            L_HOLE_KA()
            H_NUMMER.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets up the screen for the current level. At ebene 1, the number field, the grid and keys
    ''' F1, F5, F6, F11 and F12 are usable, F8 is disabled and F7 is captioned "Ende". At any other
    ''' level, L_ANZ refreshes the display, the number field, the grid and those keys are locked, F7
    ''' is captioned "Abbruch", and F7 and F8 are enabled.
    ''' </summary>
    Private Sub L_SCHALTEN()
        ' Both controls are enabled first and disabled again only in the Else branch, so returning
        ' to level 1 always re-enables them.
        H_NUMMER.Enabled = True
        KAANZ.Enabled = True

        If ebene = 1 Then
            F7.Text = "F7: Ende"
            F1.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
        Else
            L_ANZ()
            KAANZ.Enabled = False
            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False
        End If
    End Sub

#End Region

#Region "KA eintippen"

    ''' <summary>
    ''' DollarStatus is reset on entry, the field gets the active colours, and the status bar
    ''' explains that Enter creates a new cost type.
    ''' </summary>
    Private Sub H_NUMMER_Enter(sender As Object, e As System.EventArgs) Handles H_NUMMER.Enter
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenartennummer: Neue Kostenart anlegen: Nummer eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only Enter and Tab go on to validate and look up the number. Escape and F7 trigger the F7
    ''' button. Up and Down trigger F5 and F6 once; Page Up and Page Down trigger them six times
    ''' each, since the loop runs from 0 to 5. Any other key returns without further action.
    ''' </summary>
    Private Sub H_NUMMER_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then
            F7.PerformClick()
            Exit Sub
        End If
        If e.KeyValue = Keys.Return Or e.KeyValue = Keys.Tab Then
        Else
            Select Case e.KeyValue
                Case 38
                    F5.PerformClick()
                    e.Handled = True
                Case 33
                    For i = 0 To 5
                        F5.PerformClick()
                    Next
                    e.Handled = True
                Case 40
                    F6.PerformClick()
                    e.Handled = True
                Case 34
                    For i = 0 To 5
                        F6.PerformClick()
                    Next
                    e.Handled = True
            End Select
            Exit Sub
        End If
        ' An empty number is rejected with a message, and the method returns before any lookup.
        If H_NUMMER.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenartennummer eingegeben!")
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
            Exit Sub
        End If

        ' Rejects the number if it contains any of eleven characters, each picked by the loop
        ' counter from 0 to 10. The first one found is named in the message, and the field is
        ' cleared and refocused. For example, "47.11" is stopped on the first pass, at '.'.
        Dim cntz As Integer
        Dim Zname As String
        cntz = 0
        Zname = "."
        For cntz = 0 To 10
            If cntz = 0 Then Zname = "."
            If cntz = 1 Then Zname = "*"
            If cntz = 2 Then Zname = "\"
            If cntz = 3 Then Zname = "Ü"
            If cntz = 4 Then Zname = "%"
            If cntz = 5 Then Zname = "#"
            If cntz = 6 Then Zname = "="
            If cntz = 7 Then Zname = "?"
            If cntz = 8 Then Zname = "<"
            If cntz = 9 Then Zname = ">"
            If cntz = 10 Then Zname = "|"
            Dim pos1 As Integer = 0
            pos1 = H_NUMMER.Text.IndexOf(Zname)
            If pos1 >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Kostenartennummer darf keinen '" & Zname & "' beinhalten.")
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
                H_NUMMER.Value = ""
                H_NUMMER.Focus()
                Exit Sub
            End If
        Next

        ' Looks up the entered number. If there is no KASKOA row, a new cost type is created from
        ' letzte_ka: a copy if letzte_ka is set, defaults if it is blank. An existing row is only
        ' displayed.
        Dim cmd As New Odbc.OdbcCommand
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                .CommandType = CommandType.Text
                daKASKOA.SelectCommand = cmd
                dtKASKOA = New Data.DataTable
                daKASKOA.Fill(dtKASKOA)
                If dtKASKOA.Rows.Count = 0 Then
                    L_ANL_NEU(letzte_ka)
                Else
                    L_ANZ()
                End If
            End With
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' Moving focus to BEZ raises BEZ_Enter, which switches to level 2; this also happens after
        ' a lookup error.
        BEZ.Focus()
    End Sub

    ''' <summary>
    ''' Leaving the number field sets the FARBE_WIF colours and clears the status text.
    ''' </summary>
    Private Sub H_NUMMER_Leave(sender As Object, e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' The first edit field entered at level 1 raises ebene to 2 and calls L_SCHALTEN, and AKT_FELD
    ''' records which field is active. KBEZ_Enter, H_ME_Enter and KAART_Enter repeat this pattern.
    ''' </summary>
    Private Sub BEZ_Enter(sender As Object, e As System.EventArgs) Handles BEZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEZ"

        BEZ.Appearance.ForeColor = FARBE_AKT_V
        BEZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up keeps focus on BEZ, Down and Enter move to KBEZ, and key value 127 triggers F7. The other
    ''' listed codes do nothing, and e.Handled is never set, so the control still receives every
    ''' key.
    ''' </summary>
    Private Sub BEZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown

        Select Case e.KeyValue
            Case 38
                BEZ.Focus()
            Case 40
                KBEZ.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                KBEZ.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Leaving BEZ restores the FARBE_ANZ display colours; KBEZ and H_ME do the same when they are
    ''' left.
    ''' </summary>
    Private Sub BEZ_Leave(sender As Object, e As System.EventArgs) Handles BEZ.Leave
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub KBEZ_Enter(sender As Object, e As System.EventArgs) Handles KBEZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KBEZ"

        KBEZ.Appearance.ForeColor = FARBE_AKT_V
        KBEZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kurzbezeichnung für Anzeige/Druck")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to BEZ; Down and Enter move to H_ME; key value 127 triggers F7.
    ''' </summary>
    Private Sub KBEZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KBEZ.KeyDown

        Select Case e.KeyValue
            Case 38
                BEZ.Focus()
            Case 40
                H_ME.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                H_ME.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub KBEZ_Leave(sender As Object, e As System.EventArgs) Handles KBEZ.Leave
        KBEZ.Appearance.ForeColor = FARBE_ANZ_V
        KBEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub H_ME_Enter(sender As Object, e As System.EventArgs) Handles H_ME.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "H_ME"

        H_ME.Appearance.ForeColor = FARBE_AKT_V
        H_ME.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves to CB_MIT_FAK; Down and Enter move to KAART; key value 127 triggers F7.
    ''' </summary>
    Private Sub H_ME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown

        Select Case e.KeyValue
            Case 38
                CB_MIT_FAK.Focus()
            Case 40
                KAART.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                KAART.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub H_ME_Leave(sender As Object, e As System.EventArgs) Handles H_ME.Leave
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Same level switch as the other edit fields; the status text shows that this field assigns a
    ''' main group.
    ''' </summary>
    Private Sub KAART_Enter(sender As Object, e As System.EventArgs) Handles KAART.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KAART"
        KAART.Appearance.ForeColor = FARBE_AKT_V
        KAART.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zuordnung zu einer Hauptgruppe")
        Me.Refresh()
    End Sub


#End Region

End Class
