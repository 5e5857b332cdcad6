' Deletes a catalog after the user confirms, together with the rows that point to it in one of
' four dependent tables chosen by the catalog's TYP, and then removes its row from the KTANZ grid.
' L_LOESCHEN drives the whole flow: it asks the user, calls a *_PRUEF routine to count the
' dependent rows, asks again if any exist, calls the matching *_LOESCH routine, deletes the KASKAT
' row and updates the grid. The routines report to each other through the shared field anz_kat,
' which holds the count from the last check or -1 after any failure. Every dialog is built in the
' shared ASKText, and its answer comes back through DollarStatus. All commands run on cnnPGMKAIBS,
' which must already be open because nothing here opens it; otherwise the execute call throws and
' ends up in the Catch.
Imports GL

Partial Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Removes the catalog whose number is in H_NUMMER, and reads its type and stored number from
    ''' row 0 of dtKASKAT, so dtKASKAT must hold at least one row before this runs. Every early exit
    ''' (cancel, failed count, failed child delete) leaves both the KASKAT row and the grid
    ''' unchanged.
    ''' </summary>
    Private Sub L_LOESCHEN()

        ' This text is the KASKAT key for the final delete; it is also shown in the prompts and
        ' matched against the KNR grid cells.
        Dim kataNR As String = CStr(H_NUMMER.Value)

        ' ASKText is emptied and all thirteen keys are set, including the blank ones, before each
        ' ASK call. DollarStatus is zeroed first, so a value left from an earlier dialog cannot be
        ' read as this answer. A value of 1 after ASK ends the method with nothing deleted.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Katalog mit der Nummer")
        PutItemID(ASKText, "T1", "'" & kataNR & "'")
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

        ' Trim lets padded CHAR values match the one-letter codes. For TYP "M" and "G" the count
        ' uses kataNR from H_NUMMER, while "L" and "T" use NUMMER from dtKASKAT; the delete
        ' routines always use NUMMER from dtKASKAT. A TYP that matches none of the four codes goes
        ' straight to the KASKAT delete.
        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim() = "M" Then 'kann MA sein, nach Katalog löschen

            L_MA_PRUEF(kataNR)
            ' -1 means the count failed and was already reported, so nothing is deleted. Zero
            ' skips the second prompt and the child delete. Three matching KASMAT rows, for
            ' example, show "'3' Datensätze!" and need a second confirmation.
            If anz_kat < 0 Then Exit Sub
            If anz_kat > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Katalog")
                PutItemID(ASKText, "T1", "'" & kataNR & "'")
                PutItemID(ASKText, "T2", "existieren noch:")
                PutItemID(ASKText, "T3", "'" & CStr(anz_kat) & "' Datensätze!")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Trotzdem löschen?")
                PutItemID(ASKText, "B0", "Abbrechen")
                PutItemID(ASKText, "B1", "Alles löschen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then Exit Sub
                ' A failure inside this routine shows a message and sets anz_kat to -1, so the
                ' catalog entry below is then kept.
                L_MA_LOESCH()
                If anz_kat < 0 Then Exit Sub
            End If
        End If

        ' Same steps as the "M" branch, but against KASGER with GE_FIRMA.
        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim() = "G" Then 'kann Gerät sein, nach Katalog löschen

            L_GE_PRUEF(kataNR)
            If anz_kat < 0 Then Exit Sub
            If anz_kat > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Katalog")
                PutItemID(ASKText, "T1", "'" & kataNR & "'")
                PutItemID(ASKText, "T2", "existieren noch:")
                PutItemID(ASKText, "T3", "'" & CStr(anz_kat) & "' Datensätze!")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Trotzdem löschen?")
                PutItemID(ASKText, "B0", "Abbrechen")
                PutItemID(ASKText, "B1", "Alles löschen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then Exit Sub
                L_GE_LOESCH()
                If anz_kat < 0 Then Exit Sub
            End If
        End If

        ' Same steps against KASLON with LO_FIRMA. Here both the check and the prompt use NUMMER
        ' from dtKASKAT instead of kataNR.
        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim() = "L" Then 'kann Lohn sein, nach Katalog-Nummer löschen

            L_LO_PRUEF(iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim())
            If anz_kat < 0 Then Exit Sub
            If anz_kat > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Katalog")
                PutItemID(ASKText, "T1", "'" & iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim() & "'")
                PutItemID(ASKText, "T2", "existieren noch:")
                PutItemID(ASKText, "T3", "'" & CStr(anz_kat) & "' Datensätze!")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Trotzdem löschen?")
                PutItemID(ASKText, "B0", "Abbrechen")
                PutItemID(ASKText, "B1", "Alles löschen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then Exit Sub
                L_LO_LOESCH()
                If anz_kat < 0 Then Exit Sub
            End If
        End If

        ' Same steps against KASTL with TL_FIRMA, again keyed by NUMMER from dtKASKAT, with
        ' L_TL_LOESCH doing the child delete.
        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim() = "T" Then 'kann Teilliste sein, nach Katalog-Nummer löschen

            L_TL_PRUEF(iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim())
            If anz_kat < 0 Then Exit Sub
            If anz_kat > 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Katalog")
                PutItemID(ASKText, "T1", "'" & iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim() & "'")
                PutItemID(ASKText, "T2", "existieren noch:")
                PutItemID(ASKText, "T3", "'" & CStr(anz_kat) & "' Datensätze!")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Trotzdem löschen?")
                PutItemID(ASKText, "B0", "Abbrechen")
                PutItemID(ASKText, "B1", "Alles löschen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then Exit Sub
                L_TL_LOESCH()
                If anz_kat < 0 Then Exit Sub
            End If
        End If

        ' The catalog row is deleted only after its dependents, so a cancelled or failed child
        ' step leaves the catalog in place. It is keyed by KT_FIRMA, which is a separate field
        ' from the firm values used for the child tables.
        Dim cmdINSB As New Odbc.OdbcCommand

        Try

            cmdINSB.Connection = cnnPGMKAIBS
            cmdINSB.Parameters.Clear()
            cmdINSB.CommandText = "DELETE FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdINSB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            cmdINSB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = kataNR
            cmdINSB.CommandType = CommandType.Text
            If cmdINSB.ExecuteNonQuery = 0 Then
            End If

        Catch ex As Exception

            ' After this message the method ends, so the grid row is kept when the database delete
            ' failed.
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
            Exit Sub

        Finally

            ' Finally also runs after the Exit Sub in the Catch, so the command is disposed on
            ' both paths.
            If cmdINSB IsNot Nothing Then cmdINSB.Dispose()

        End Try


        ' When the first grid row already holds the deleted number, nothing happens here; for any
        ' other first row, the F5 button is clicked before the row is removed. This reads
        ' KTANZ.Rows(0), so the grid is expected to hold at least one row.
        If iBSStr(KTANZ.Rows(0).Cells("KNR").Value).Trim() = kataNR Then

        Else

            F5.PerformClick()

        End If

        ' Delete(False) removes the row without a confirmation prompt. Exit For stops at the first
        ' row whose KNR matches, so a duplicate KNR further down stays in the grid.
        For Each Line As Infragistics.Win.UltraWinGrid.UltraGridRow In KTANZ.Rows

            If iBSStr(Line.Cells("KNR").Value).Trim() = kataNR Then

                Line.Delete(False)
                Exit For

            End If

        Next

        ' Focus goes back to the number field, ready for the next catalog.
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Counts the KASMAT rows that reference catalog _ktnr under MA_FIRMA and leaves the count in
    ''' anz_kat. anz_kat is zeroed first so an earlier value never leaks into this result;
    ''' afterwards it is 0 or more on success and -1 after a failure.
    ''' </summary>
    Private Sub L_MA_PRUEF(ByVal _ktnr As String)

        anz_kat = 0

        Dim cmdQRY_KASMAT As New Odbc.OdbcCommand

        cmdQRY_KASMAT.Parameters.Clear()

        Try

            cmdQRY_KASMAT.Connection = cnnPGMKAIBS
            cmdQRY_KASMAT.CommandText = "SELECT COUNT(NUMMER) FROM KASMAT " _
                        & "WHERE FIRMA = ? AND KATALOG = ?"
            cmdQRY_KASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmdQRY_KASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = _ktnr
            cmdQRY_KASMAT.CommandType = CommandType.Text

            ' COUNT returns a single value, which iBSInt converts. If no rows match, the result is
            ' 0, and the caller then skips the second prompt and the child delete.
            anz_kat = iBSInt(cmdQRY_KASMAT.ExecuteScalar)

        Catch ex As Exception

            ' The error goes to Fehlermeldung; anz_kat is set to -1 so the caller stops.
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            anz_kat = -1

        Finally

            If cmdQRY_KASMAT IsNot Nothing Then cmdQRY_KASMAT.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every KASMAT row for the catalog in row 0 of dtKASKAT, not for a passed number.
    ''' Errors are shown to the user and reported to the caller by setting anz_kat to -1.
    ''' </summary>
    Private Sub L_MA_LOESCH()

        Dim cmdDEL_KASMAT As New Odbc.OdbcCommand

        Try

            cmdDEL_KASMAT.Connection = cnnPGMKAIBS
            cmdDEL_KASMAT.Parameters.Clear()
            cmdDEL_KASMAT.CommandText = "DELETE FROM KASMAT WHERE FIRMA = ? AND KATALOG = ?"
            cmdDEL_KASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmdDEL_KASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim()
            cmdDEL_KASMAT.CommandType = CommandType.Text
            If cmdDEL_KASMAT.ExecuteNonQuery = 0 Then
            End If

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen 'KASMAT' fehlgeschlagen!")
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
            anz_kat = -1

        Finally

            If cmdDEL_KASMAT IsNot Nothing Then cmdDEL_KASMAT.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Same count as L_MA_PRUEF, but against KASGER with GE_FIRMA. A failure is passed to
    ''' Fehlermeldung and sets anz_kat to -1; no ASK dialog is built here.
    ''' </summary>
    Private Sub L_GE_PRUEF(ByVal _ktnr As String)

        anz_kat = 0

        Dim cmdQRY_KASGER As New Odbc.OdbcCommand

        cmdQRY_KASGER.Parameters.Clear()

        Try

            cmdQRY_KASGER.Connection = cnnPGMKAIBS
            cmdQRY_KASGER.CommandText = "SELECT COUNT(NUMMER) FROM KASGER " _
                        & "WHERE FIRMA = ? AND KATALOG = ?"
            cmdQRY_KASGER.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
            cmdQRY_KASGER.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = _ktnr
            cmdQRY_KASGER.CommandType = CommandType.Text

            anz_kat = iBSInt(cmdQRY_KASGER.ExecuteScalar)

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            anz_kat = -1

        Finally

            If cmdQRY_KASGER IsNot Nothing Then cmdQRY_KASGER.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every KASGER row for the catalog number in row 0 of dtKASKAT under GE_FIRMA. On
    ''' error it shows a message naming KASGER and sets anz_kat to -1, which L_LOESCHEN checks so
    ''' the catalog row is kept. The number of deleted rows is not used, so deleting zero rows still
    ''' counts as success.
    ''' </summary>
    Private Sub L_GE_LOESCH()

        Dim cmdDEL_KASGER As New Odbc.OdbcCommand

        Try

            cmdDEL_KASGER.Connection = cnnPGMKAIBS
            cmdDEL_KASGER.Parameters.Clear()
            cmdDEL_KASGER.CommandText = "DELETE FROM KASGER WHERE FIRMA = ? AND KATALOG = ?"
            cmdDEL_KASGER.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
            cmdDEL_KASGER.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim()
            cmdDEL_KASGER.CommandType = CommandType.Text
            If cmdDEL_KASGER.ExecuteNonQuery = 0 Then
            End If

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen 'KASGER' fehlgeschlagen!")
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
            anz_kat = -1

        Finally

            If cmdDEL_KASGER IsNot Nothing Then cmdDEL_KASGER.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Same count against KASLON with LO_FIRMA. The caller passes the trimmed NUMMER from dtKASKAT
    ''' as _ktnr.
    ''' </summary>
    Private Sub L_LO_PRUEF(ByVal _ktnr As String)

        anz_kat = 0

        Dim cmdQRY_KASLON As New Odbc.OdbcCommand

        cmdQRY_KASLON.Parameters.Clear()

        Try

            cmdQRY_KASLON.Connection = cnnPGMKAIBS
            cmdQRY_KASLON.CommandText = "SELECT COUNT(NUMMER) FROM KASLON " _
                        & "WHERE FIRMA = ? AND KATALOG = ?"
            cmdQRY_KASLON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmdQRY_KASLON.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = _ktnr
            cmdQRY_KASLON.CommandType = CommandType.Text

            anz_kat = iBSInt(cmdQRY_KASLON.ExecuteScalar)

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            anz_kat = -1

        Finally

            If cmdQRY_KASLON IsNot Nothing Then cmdQRY_KASLON.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every KASLON row for NUMMER in row 0 of dtKASKAT under LO_FIRMA. A failure shows a
    ''' message naming KASLON and sets anz_kat to -1, so the caller returns before touching KASKAT.
    ''' </summary>
    Private Sub L_LO_LOESCH()

        Dim cmdDEL_KASLON As New Odbc.OdbcCommand

        Try

            cmdDEL_KASLON.Connection = cnnPGMKAIBS
            cmdDEL_KASLON.Parameters.Clear()
            cmdDEL_KASLON.CommandText = "DELETE FROM KASLON WHERE FIRMA = ? AND KATALOG = ?"
            cmdDEL_KASLON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmdDEL_KASLON.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim()
            cmdDEL_KASLON.CommandType = CommandType.Text
            If cmdDEL_KASLON.ExecuteNonQuery = 0 Then
            End If

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen 'KASLON' fehlgeschlagen!")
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
            anz_kat = -1

        Finally

            If cmdDEL_KASLON IsNot Nothing Then cmdDEL_KASLON.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Same count against KASTL with TL_FIRMA. anz_kat ends up 0 or more on success and -1 after a
    ''' failure reported through Fehlermeldung.
    ''' </summary>
    Private Sub L_TL_PRUEF(ByVal _ktnr As String)

        anz_kat = 0

        Dim cmdQRY_KASTL As New Odbc.OdbcCommand

        cmdQRY_KASTL.Parameters.Clear()

        Try

            cmdQRY_KASTL.Connection = cnnPGMKAIBS
            cmdQRY_KASTL.CommandText = "SELECT COUNT(NUMMER) FROM KASTL " _
                        & "WHERE FIRMA = ? AND KATALOG = ?"
            cmdQRY_KASTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            cmdQRY_KASTL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = _ktnr
            cmdQRY_KASTL.CommandType = CommandType.Text

            anz_kat = iBSInt(cmdQRY_KASTL.ExecuteScalar)

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            anz_kat = -1

        Finally

            If cmdQRY_KASTL IsNot Nothing Then cmdQRY_KASTL.Dispose()

        End Try

    End Sub

End Class
