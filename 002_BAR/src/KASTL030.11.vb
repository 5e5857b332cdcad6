' Creates and deletes numbered KASTL records, with their KASEKT rows, for the company in TL_FIRMA
' and the catalog chosen in DD_KAT. L_ANL_NEU copies the KASTL row and the KASEKT rows of a source
' number to the number typed into H_NUMMER. When the source number has no KASTL row, the
' placeholder row '0' from L_ANL_0 serves as the template. L_ANL_NEU then slots the new number
' into dtTL and rebinds the TLANZ grid. After a confirmation, L_LOESCHEN removes the KASEKT rows
' before the KASTL row, drops the grid row and moves H_NUMMER to the next lower number. Every
' dialog is built by clearing ASKText, filling it with PutItemID, resetting DollarStatus to 0 and
' calling ASK.
Imports System.Data.Odbc
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip


Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Anlegen"
    ''' <summary>
    ''' _aka is the number to copy from, and a blank _aka falls back to H_NUMMER. The target number
    ''' written into KASTL, KASEKT and dtTL always comes from H_NUMMER.Value.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _aka As String)

        ' Neue Nummer anlegen !

        If iBSStr(lka_tl).Trim = iBSStr(DD_KAT.Value).Trim Then

            ' Es wird echt versucht, einen neuen DS anzulegen
            ' und Leserecht ist vorhanden
            ' ==> Abbruch !

            ASKText = ""
            ' Each dialog passes all six text lines T0 to T5, all six button captions B0 to B5 and
            ' the BI code, with unused entries set to empty strings.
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
            ' This exit comes before the StartMerker check, so a catalog matching lka_tl never
            ' reaches the database code.
            Exit Sub

        End If

        ' While StartMerker is True nothing is created. This method sets it back to False only on
        ' its last lines.
        If StartMerker = True Then Exit Sub

        If iBSStr(_aka).Trim = "" Then _aka = iBSStr(H_NUMMER.Value).Trim
        ' The fallback has already replaced a blank _aka with H_NUMMER, so this case means both
        ' were empty. DollarStatus is then set to -1 after the dialog, and H_NUMMER gets back its
        ' earlier value NummerAlt.
        If _aka = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Nummer eingegeben!")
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

        Dim posx As Integer
        posx = 0
        Dim zeichen As String = "."
        ' The check uses the text in H_NUMMER, not _aka, and tests the twelve characters in the
        ' listed order. Only the first character found is reported: 'A*B.C' reports '.' because
        ' '.' is tested first.
        For z As Integer = 0 To 11
            If (z = 0) Then zeichen = "."
            If (z = 1) Then zeichen = "*"
            If (z = 2) Then zeichen = "\"
            If (z = 3) Then zeichen = "+"
            If (z = 4) Then zeichen = "%"
            If (z = 5) Then zeichen = "#"
            If (z = 6) Then zeichen = "="
            If (z = 7) Then zeichen = "?"
            If (z = 8) Then zeichen = "<"
            If (z = 9) Then zeichen = ">"
            If (z = 10) Then zeichen = "|"
            If (z = 11) Then zeichen = "/"

            posx = H_NUMMER.Text.IndexOf(zeichen)
            If (posx >= 0) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Nummer '" & H_NUMMER.Text & "' darf kein '" & zeichen & "' enthalten.")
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
        Next



        ' Nummer vorhanden ?
        ' ----------------------------------------
        Dim daCMD As New OdbcCommand
        ' The query looks up the source number _aka. If _aka has no KASTL row, L_ANL_0 adds the
        ' placeholder row '0' to dtKASTL, so Rows(0) below still exists and becomes the template.
        Try
            daCMD.Connection = cnnPGMKAIBS
            daCMD.CommandText = "SELECT * FROM KASTL " &
                "WHERE FIRMA = ? " &
                "AND KATALOG = ? " &
                "AND NUMMER = ?"
            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            daCMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            daCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka
            daCMD.CommandType = CommandType.Text
            daKASTL.SelectCommand = daCMD

            dtKASTL = New DataTable
            daKASTL.Fill(dtKASTL)


            If dtKASTL.Rows.Count = 0 Then
                ' Neue Nummer anlegen
                Call L_ANL_0()
            End If
        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            ' After a lookup error is reported, the method ends before anything is copied.
            Exit Sub
        Finally
            If Not daCMD Is Nothing Then daCMD.Dispose()
        End Try

        ' neu suchen und Zeile löschen und nach oben aufs Original schreiben !
        ' -------------------------------------------------------------
        Dim drMyOldRowKASTL As DataRow = dtKASTL.Rows(0)
        ' The new row starts as a column-by-column copy of the template row, so every field not
        ' overwritten below is carried over from the source record.
        Dim drMyNewRowKASTL As DataRow = dtKASTL.NewRow

        For Each dc As DataColumn In dtKASTL.Columns
            drMyNewRowKASTL(dc.ColumnName) = drMyOldRowKASTL(dc.ColumnName)
        Next

        Try
            drMyNewRowKASTL("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            ' The description gets the prefix '????', so 'Halter' becomes '????Halter'.
            drMyNewRowKASTL("BEZ") = "????" & iBSStr(drMyNewRowKASTL("BEZ")).Trim

            dtKASTL.Rows.Add(drMyNewRowKASTL)
            Try
                ' If this Update throws, the method ends without a message, and no KASEKT rows or
                ' dtTL entries are added.
                daKASTL.Update(dtKASTL)
            Catch ex As Exception
                Exit Sub
            End Try
        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim cmdKASEKT As New OdbcCommand
        Try
            cmdKASEKT.Connection = cnnPGMKAIBS
            cmdKASEKT.CommandText = "SELECT * FROM KASEKT " &
                "WHERE FIRMA = ? " &
                "AND KATALOG = ? " &
                "AND NUMMER = ?"
            cmdKASEKT.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            cmdKASEKT.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            cmdKASEKT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka
            cmdKASEKT.CommandType = CommandType.Text
            daKASEKT.SelectCommand = cmdKASEKT

            dtKASEKT = New DataTable
            daKASEKT.Fill(dtKASEKT)

            If dtKASEKT.Rows.Count > 0 Then

                ' The For bound is evaluated once, so the copies appended inside the loop are not
                ' visited again. Each pass copies one source row with NUMMER set to H_NUMMER.
                For i As Integer = 0 To dtKASEKT.Rows.Count - 1

                    Dim drMyOldRowKASEKT As DataRow = dtKASEKT.Rows(i)
                    Dim drMyNewRowKASEKT As DataRow = dtKASEKT.NewRow

                    For Each dc As DataColumn In dtKASEKT.Columns
                        drMyNewRowKASEKT(dc.ColumnName) = drMyOldRowKASEKT(dc.ColumnName)
                    Next

                    Try
                        drMyNewRowKASEKT("NUMMER") = iBSStr(H_NUMMER.Value).Trim
                        dtKASEKT.Rows.Add(drMyNewRowKASEKT)
                        Try
                            ' Rows written by an earlier Update are already accepted, so each
                            ' Update sends only the row added in this pass. A failure ends the
                            ' method silently, and the rows copied so far stay in the database.
                            daKASEKT.Update(dtKASEKT)
                        Catch ex As Exception
                            Exit Sub
                        End Try
                    Catch ex As Exception
                        Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                    End Try
                Next

            End If
        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKASEKT Is Nothing Then cmdKASEKT.Dispose()
        End Try


        ' Errors while adding to dtTL are ignored, because the database rows are already written
        ' at this point.
        Try
            ' in tmp-Tabelle tltmp nachtragen !
            If dtTL.Rows.Count > 0 Then
                ' This keeps dtTL ordered by TNR: a number above the last TNR is appended,
                ' otherwise it goes in before the first larger TNR. With 100, 200, 300, the number
                ' 400 is appended and 250 goes to index 2. An equal TNR such as 200 also lands at
                ' index 2, after the existing 200. If dtTL is empty, nothing is added.
                If dtTL.Rows(dtTL.Rows.Count - 1).Item("TNR") < H_NUMMER.Value Then
                    Dim drNewRow As DataRow = dtTL.NewRow
                    drNewRow.Item("TNR") = iBSStr(H_NUMMER.Value).Trim
                    drNewRow.Item("BEZ") = "????"
                    dtTL.Rows.InsertAt(drNewRow, dtTL.Rows.Count)
                Else
                    For i As Integer = 0 To dtTL.Rows.Count - 1
                        If dtTL.Rows(i).Item("TNR") > H_NUMMER.Value Then
                            Dim drNewRow As DataRow = dtTL.NewRow
                            drNewRow.Item("TNR") = iBSStr(H_NUMMER.Value).Trim
                            drNewRow.Item("BEZ") = "????"
                            dtTL.Rows.InsertAt(drNewRow, i)
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception

        End Try


        ' After rebinding TLANZ to dtTL, the loop activates the grid row whose TNR equals
        ' H_NUMMER. Every row before that match is deactivated.
        TLANZ.DataSource = dtTL
        L_ANZ()

        Dim _row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each _row In TLANZ.Rows
            If iBSStr(_row.Cells("TNR").Value) = H_NUMMER.Value Then
                _row.Activated = True
                Exit For
            Else
                _row.Activated = False
            End If
        Next
        StartMerker = False
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' This adds a KASTL row to dtKASTL with only FIRMA, KATALOG and NUMMER '0' set, and tries to
    ''' store it. A failing Update is swallowed, but the row stays in dtKASTL, where L_ANL_NEU picks
    ''' it up as Rows(0).
    ''' </summary>
    Public Sub L_ANL_0()

        Dim drMyNewRowKASTL As DataRow = dtKASTL.NewRow

        Try
            drMyNewRowKASTL("FIRMA") = TL_FIRMA
            drMyNewRowKASTL("KATALOG") = DD_KAT.Value
            drMyNewRowKASTL("NUMMER") = "0"

            dtKASTL.Rows.Add(drMyNewRowKASTL)
            Try
                daKASTL.Update(dtKASTL)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

#End Region

#Region "Löschen"
    ''' <summary>
    ''' This deletes the record shown in H_NUMMER for TL_FIRMA and the current catalog after asking
    ''' the user. A DollarStatus of 1 after ASK ends the method with nothing deleted.
    ''' </summary>
    Private Sub L_LOESCHEN()
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
        PutItemID(ASKText, "T1", "'" & H_NUMMER.Value & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Satz löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        If DollarStatus = 1 Then Exit Sub

        Dim daCMD As New OdbcCommand
        Try
            daCMD.Connection = cnnPGMKAIBS
            daCMD.Parameters.Clear()
            ' KASEKT rows are deleted before the KASTL row. A failure in either step shows a
            ' message, but the method carries on with the next step.
            daCMD.CommandText = "DELETE FROM KASEKT WHERE " &
            "FIRMA = ? " &
            "AND KATALOG = ? " &
            "AND NUMMER = ?"
            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            daCMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            daCMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            daCMD.CommandType = CommandType.Text

            ' Zero affected rows is not an error, since a number may have no KASEKT rows.
            If daCMD.ExecuteNonQuery = 0 Then
                'Keine EKT reihe vorhanden, alles OK!
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen der EKT's fehlgeschlagen!")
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
            If Not daCMD Is Nothing Then daCMD.Dispose()
        End Try

        Dim daTLDEL As New OdbcCommand
        Try
            daTLDEL.Connection = cnnPGMKAIBS
            daTLDEL.Parameters.Clear()
            daTLDEL.CommandText = "DELETE FROM KASTL WHERE " &
            "FIRMA = ? " &
            "AND KATALOG = ? " &
            "AND NUMMER = ?"
            daTLDEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            daTLDEL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            daTLDEL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            daTLDEL.CommandType = CommandType.Text

            If daTLDEL.ExecuteNonQuery = 0 Then
                'Keine Reihe vorhanden, alles OK!
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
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
            If Not daTLDEL Is Nothing Then daTLDEL.Dispose()
        End Try

        'in TLANZ entfernen
        Dim _row As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        ' Delete(False) removes the matching grid row without a further prompt from the grid,
        ' because the user has already confirmed.
        For Each _row In TLANZ.Rows
            If iBSStr(_row.Cells("TNR").Value).Trim = H_NUMMER.Value Then
                _row.Delete(False)
                Exit For
            End If
        Next

        Try
            daTLDEL.Connection = cnnPGMKAIBS

            ' Because NUMMER < deleted value is sorted descending, Rows(0) is the closest lower
            ' number. Deleting 200 from 100, 200, 300 moves H_NUMMER to 100. Deleting the lowest
            ' number finds no row and leaves H_NUMMER unchanged.
            daTLDEL.CommandText = "SELECT * FROM KASTL " &
                   "WHERE FIRMA = ? AND KATALOG = ? " &
                   "AND NUMMER < ? " &
                   "ORDER BY NUMMER DESC"

            daTLDEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            daTLDEL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            daTLDEL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            daTLDEL.CommandType = CommandType.Text
            daKASTL.SelectCommand = daTLDEL

            dtKASTL = New DataTable
            daKASTL.Fill(dtKASTL)
            If dtKASTL.Rows.Count > 0 Then
                H_NUMMER.Value = iBSStr(dtKASTL.Rows(0).Item("NUMMER")).Trim
            End If

        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If Not daTLDEL Is Nothing Then daTLDEL.Dispose()
        End Try

        ' L_ANZ is called with H_NUMMER already moved to the predecessor, or still on the deleted
        ' number if there was none.
        L_ANZ()
        H_NUMMER.Focus()
    End Sub
#End Region

End Class
