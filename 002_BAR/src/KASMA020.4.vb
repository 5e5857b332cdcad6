' Creates a new material record in the KASMAT table of the selected catalogue by copying an
' existing record, then shows it in the material grid. L_ANL_NEU first checks write access, the
' entered number and its characters, and each failed check ends in a message shown through ASK. It
' then loads the template row for firma, catalogue and number _aka into dtKASMAT. When no such row
' exists, L_ANL_0 adds a zeroed row numbered "0" to serve as the template. The copy takes its
' number from H_NUMMER, is written back through daKASMAT and is inserted into dtMAT in sort order
' before L_ANZ is called and the matching grid row is activated.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports iBSWindowsControls2.iBSWindowsControls2Module
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies the KASMAT row numbered _aka, or the row numbered as typed in H_NUMMER when _aka is
    ''' blank, to a new row numbered from H_NUMMER. Returns at once without changes when StartMerker
    ''' is True.
    ''' </summary>
    Sub L_ANL_NEU(ByVal _aka As String)

        If StartMerker = True Then Exit Sub
        Dim i As Integer
        Dim WC As String
        Dim aRow As DataRow
        ' Creating is refused when lka_ma equals the selected catalogue, which is the case the
        ' message calls read-only. Only T0, T1 and the OK button carry text.
        If iBSStr(lka_ma).Trim = iBSStr(DD_KAT.Value).Trim Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können hier keine Datensätze anlegen,")
            PutItemID(ASKText, "T1", "da Sie für diesen Katalog '" & iBSStr(DD_KAT.Value).Trim & "' nur Leserechte haben!")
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
            H_NUMMER.Focus()
            Exit Sub
        End If

        ' A blank argument falls back to H_NUMMER, so the lookup below then uses the new number
        ' itself as the template key.
        If iBSStr(_aka).Trim = "" Then
            _aka = iBSStr(H_NUMMER.Value).Trim
        End If

        ' When both are blank, the message is shown and H_NUMMER is reset to NummerAlt before
        ' focus returns to it.
        If iBSStr(_aka).Trim = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Materialnummer eingegeben!")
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
            H_NUMMER.Value = NummerAlt
            H_NUMMER.Focus()
            Exit Sub
        End If

        ' Each of the twelve characters is searched for in H_NUMMER.Text in turn, and the first
        ' one found is named in the message. For example, "AB.12" stops at w = 0 because "." sits
        ' at index 2. Only H_NUMMER is checked, not _aka.
        i = 0
        Dim s1 As String
        s1 = "."
        For w As Integer = 0 To 11
            If w = 0 Then s1 = "."
            If w = 1 Then s1 = "*"
            If w = 2 Then s1 = "\"
            If w = 3 Then s1 = "+"
            If w = 4 Then s1 = "%"
            If w = 5 Then s1 = "#"
            If w = 6 Then s1 = "="
            If w = 7 Then s1 = "?"
            If w = 8 Then s1 = "<"
            If w = 9 Then s1 = ">"
            If w = 10 Then s1 = "|"
            If w = 11 Then s1 = "©"
            i = H_NUMMER.Text.IndexOf(s1)
            If i >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Materialnummer '" & H_NUMMER.Text & "' darf kein '" & s1 & "' enthalten.")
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
                DollarStatus = -1
                H_NUMMER.Value = NummerAlt
                H_NUMMER.Focus()
                Exit Sub
            End If
        Next w

        ' ODBC binds the ? markers by position, so the three parameters must be added in the order
        ' FIRMA, KATALOG, NUMMER; their names play no part in matching.
        Dim cmd As New Odbc.OdbcCommand
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                WC = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka
                .CommandType = CommandType.Text
                .CommandText = WC
            End With
            daKASMAT.SelectCommand = cmd
            ' A fresh table means Rows(0) below is the row just read. Because Fill leaves loaded
            ' rows unchanged, the later Update inserts only the added copy.
            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)
            ' When no template is found, L_ANL_0 adds a default row to dtKASMAT, and that row then
            ' serves as Rows(0).
            If dtKASMAT.Rows.Count = 0 Then
                L_ANL_0()
            End If
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        aRow = dtKASMAT.Rows(0)

        ' The copy takes every column value by name from the template; the fields set below then
        ' overwrite whatever must differ.
        Dim xRow As DataRow
        xRow = dtKASMAT.NewRow
        Dim xCol As DataColumn
        For Each xCol In dtKASMAT.Columns
            xRow(xCol.ColumnName) = aRow(xCol.ColumnName)
        Next

        Try
            xRow("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            ' The short text keeps the template's text behind a "????" prefix, so "Schraube"
            ' becomes "????Schraube".
            xRow("KBEZ") = "????" & iBSStr(xRow("KBEZ")).Trim
            xRow("KPREIS_VOM") = DateTime.Today
            ' The user name is cut to its first 14 characters, so a 20-character name stores only
            ' characters 0 to 13.
            If AppVar.BENUTZER.Length > 14 Then
                xRow("USER_ERF") = AppVar.BENUTZER.Substring(0, 14)
            Else
                xRow("USER_ERF") = AppVar.BENUTZER
            End If
            xRow("DATUM_ERF") = DateTime.Now
            dtKASMAT.Rows.Add(xRow)
            Try
                ' Only the added row is sent. A failed insert is reported and the method ends
                ' before the grid list is touched.
                daKASMAT.Update(dtKASMAT)
            Catch ex As Exception
                Dim ex2 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                Exit Sub
            End Try
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally

        End Try

        'In grid aufnehmen....

        Dim aRow2 As DataRow
        Try
            ' Appended when the list is empty or the new number sorts after its last row, else
            ' inserted before the first greater number.
            If dtMAT.Rows.Count = 0 OrElse dtMAT.Rows(dtMAT.Rows.Count - 1).Item("MNR") <= H_NUMMER.Value Then
                aRow2 = dtMAT.NewRow
                aRow2("MNR") = iBSStr(H_NUMMER.Value).Trim
                aRow2("BEZ") = "????"
                dtMAT.Rows.InsertAt(aRow2, dtMAT.Rows.Count)
            Else
                ' Example: with MNR values 100, 200 and 300 and a new number of 250, the last row
                ' (300) is greater, so the loop stops at index 2 and inserts the new row before
                ' 300.
                For i = 0 To dtMAT.Rows.Count - 1
                    If dtMAT.Rows(i).Item("MNR") > H_NUMMER.Value Then
                        aRow2 = dtMAT.NewRow
                        aRow2("MNR") = iBSStr(H_NUMMER.Value).Trim
                        aRow2("BEZ") = "????"
                        dtMAT.Rows.InsertAt(aRow2, i)
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
        Finally
        End Try

        L_ANZ()

        ' Rows before the match are deactivated, the matching row is activated and the loop stops,
        ' leaving the later rows as they are.
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
            If iBSStr(Row.Cells("MNR").Value) = H_NUMMER.Value Then
                Row.Activated = True
                Exit For
            Else
                Row.Activated = False
            End If
        Next


        ' StartMerker is cleared only on this path; every early exit above leaves it unchanged.
        StartMerker = False
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Builds a placeholder KASMAT row numbered "0" for the current firma and catalogue, with
    ''' numeric fields at 0, date fields null, KA "2" and LO_KA "1", and tries to insert it.
    ''' </summary>
    Sub L_ANL_0()
        Dim aRow As DataRow
        aRow = dtKASMAT.NewRow
        Try
            aRow("FIRMA") = MA_FIRMA
            aRow("KATALOG") = DD_KAT.Value
            aRow("NUMMER") = "0"
            aRow("KPREIS") = 0
            aRow("KPREIS_ALT") = 0
            aRow("VPREIS") = 0
            aRow("RAB_PRO") = 0
            aRow("RAB_DM") = 0
            aRow("LO_STD") = 0
            aRow("GRENZMENGE") = 0
            aRow("GEWICHT") = 0
            aRow("LIE_FAK") = 0
            aRow("SAKO") = 0
            aRow("KOST") = 0
            aRow("GPREIS") = 0
            aRow("GPREIS_EINHEIT") = 0
            aRow("PREIS_RP") = 0
            aRow("PREIS_EINHEIT_RP") = 0
            aRow("PREIS_RP_ALT") = 0
            aRow("SACH_KTO") = 0
            aRow("ELKO") = 0
            aRow("UST") = 0
            aRow("KPREIS_VOM") = DBNull.Value
            aRow("VPREIS_VOM") = DBNull.Value
            aRow("GPREIS_AB") = DBNull.Value
            aRow("PREIS_RP_AB") = DBNull.Value
            aRow("DATUM_ERF") = DBNull.Value
            aRow("KA") = "2"
            aRow("LO_KA") = "1"

            dtKASMAT.Rows.Add(aRow)
            ' If the insert fails, AcceptChanges marks the row unchanged. It therefore stays in
            ' dtKASMAT as the template for L_ANL_NEU, and the caller's later Update does not try
            ' to insert it again.
            Try
                daKASMAT.Update(dtKASMAT)
            Catch ex As Exception
                aRow.AcceptChanges()
            End Try
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
        End Try

    End Sub

End Class
