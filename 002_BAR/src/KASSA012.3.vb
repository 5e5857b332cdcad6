' Maintains KASSDA records for the company in SD_FIRMA, one record per number typed into H_NUMMER.
' Confirming a number runs a parameterised lookup into the shared dtKASSDA. A missing number is
' created by copying every column of the last shown record (letzte_sa), or of a freshly inserted
' number "0" record if that one is missing too. L_ANZ then copies the row into the form's fields
' and marks its row in the SAANZ grid. The ebene field switches the form between browsing at level
' 1 and editing at any other level, where L_SCHALTEN locks navigation; entering BEZ or DD_KA
' starts editing, and L_LOESCHEN deletes the shown number after a confirmation dialog.
Imports System.Data.Odbc
Imports GL
Partial Friend Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Loads and shows the record for H_NUMMER; if the company has no such number, L_ANL_NEU
    ''' creates it and itself ends by calling L_ANZ, so the fields are filled by that inner call and
    ''' then again here from the same reloaded dtKASSDA.
    ''' </summary>
    Public Sub L_ANZ()
        Dim objODBCCOMMAND As New OdbcCommand
        Try
            With objODBCCOMMAND
                .Connection = cnnPGMKAIBS
                ' ODBC binds the question marks by position, so the Parameters.Add calls must stay
                ' in the order FIRMA, NUMMER; the names play no part in binding.
                .CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                .CommandType = CommandType.Text
                daKASSDA.SelectCommand = objODBCCOMMAND
                ' A new table on each lookup so no rows from an earlier lookup or insert remain;
                ' every method here reads dtKASSDA right after such a fill.
                dtKASSDA = New DataTable
                daKASSDA.Fill(dtKASSDA)
                If dtKASSDA.Rows.Count = 0 Then
                    L_ANL_NEU()
                End If
            End With
        Catch ex As Exception
            Dim objSTACK As New StackTrace
            Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
            ' After a failed query the fields keep their previous values and the number field is
            ' not recoloured.
            Exit Sub
        Finally
            If Not IsNothing(objODBCCOMMAND) Then
                objODBCCOMMAND.Dispose()
                objODBCCOMMAND = Nothing
            End If
        End Try

        ' Recoloured before the empty check, so the number field returns to its inactive colours
        ' even when nothing could be loaded.
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        ' Still empty when the creation in L_ANL_NEU failed, because a failed save there clears
        ' dtKASSDA.
        If dtKASSDA.Rows.Count = 0 Then Exit Sub
        H_NUMMER.Value = iBSStr(dtKASSDA.Rows(0).Item("NUMMER")).Trim
        ' letzte_sa remembers the last number actually shown; L_ANL_NEU copies that record as the
        ' template for the next new number.
        letzte_sa = H_NUMMER.Value

        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        BEZ.Value = iBSStr(dtKASSDA.Rows(0).Item("BEZ")).Trim

        DD_KA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA.Appearance.BackColor = FARBE_ANZ_H
        DD_KA.Value = iBSStr(dtKASSDA.Rows(0).Item("KA")).Trim

        DD_TAB.Appearance.ForeColor = FARBE_ANZ_V
        DD_TAB.Appearance.BackColor = FARBE_ANZ_H
        DD_TAB.Value = iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim

        ' Only TABELLE "G" enables the GER_* and KA_* dropdowns; for any other value GER_LOHN and
        ' GER_BETR are cleared and disabled, while the KA_* dropdowns are disabled but still
        ' receive their stored values below.
        If iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "G" Then
            DD_GER_LOHN.Appearance.ForeColor = FARBE_ANZ_V
            DD_GER_LOHN.Appearance.BackColor = FARBE_ANZ_H
            DD_GER_LOHN.Value = iBSStr(dtKASSDA.Rows(0).Item("GER_LOHN")).Trim

            DD_GER_BETR.Appearance.ForeColor = FARBE_ANZ_V
            DD_GER_BETR.Appearance.BackColor = FARBE_ANZ_H
            DD_GER_BETR.Value = iBSStr(dtKASSDA.Rows(0).Item("GER_BETR")).Trim

            DD_GER_LOHN.Enabled = True
            DD_GER_BETR.Enabled = True
            DD_KA_LOHN.Enabled = True
            DD_KA_BST.Enabled = True
            DD_KA_AFA.Enabled = True
            DD_KA_ZINS.Enabled = True
            DD_KA_STEUER.Enabled = True
            DD_KA_VERSI.Enabled = True
            DD_KA_REP.Enabled = True
            DD_KA_REIFEN.Enabled = True
        Else
            DD_GER_LOHN.Enabled = False
            DD_GER_LOHN.Value = ""
            DD_GER_BETR.Enabled = False
            DD_GER_BETR.Value = ""
            DD_KA_LOHN.Enabled = False
            DD_KA_BST.Enabled = False
            DD_KA_AFA.Enabled = False
            DD_KA_ZINS.Enabled = False
            DD_KA_STEUER.Enabled = False
            DD_KA_VERSI.Enabled = False
            DD_KA_REP.Enabled = False
            DD_KA_REIFEN.Enabled = False
        End If

        DD_RART.Appearance.ForeColor = FARBE_ANZ_V
        DD_RART.Appearance.BackColor = FARBE_ANZ_H
        DD_RART.Value = iBSStr(dtKASSDA.Rows(0).Item("RART")).Trim

        ' These eight values load whatever TABELLE holds, so a record with another table still
        ' shows its stored KA_* values in the disabled dropdowns.
        DD_KA_LOHN.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_LOHN")).Trim
        DD_KA_BST.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_BST")).Trim
        DD_KA_AFA.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_AFA")).Trim
        DD_KA_ZINS.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_ZINS")).Trim
        DD_KA_STEUER.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_STEUER")).Trim
        DD_KA_VERSI.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_VERSI")).Trim
        DD_KA_REP.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_REP")).Trim
        DD_KA_REIFEN.Value = iBSStr(dtKASSDA.Rows(0).Item("KA_REIFEN")).Trim

        ' Activates and selects the grid row whose SNR equals the trimmed number and clears all
        ' others; only the number is trimmed, so SNR "12" matches H_NUMMER "12 " but SNR "12 "
        ' would not match.
        Dim objROWS As Infragistics.Win.UltraWinGrid.RowEnumerator
        objROWS = SAANZ.Rows.GetEnumerator()
        Do While objROWS.MoveNext
            With objROWS.Current
                If iBSStr(.Cells("SNR").Value) = iBSStr(H_NUMMER.Value).Trim Then
                    .Activated = True
                    .Selected = True
                Else
                    .Activated = False
                    .Selected = False
                End If
            End With
        Loop

        ' With search text present and SUEIN_AKTIV set, focus goes back to the search box with the
        ' caret at its end so typing can continue; otherwise it goes to the number field.
        If (SUEIN.Value <> "") And SUEIN_AKTIV = True Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            H_NUMMER.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Creates the record for H_NUMMER from the letzte_sa template. Example: letzte_sa "12", new
    ''' number "17": row 12 is loaded, all columns copied, NUMMER set to "17" and BEZ to "????", the
    ''' row inserted, ("17","????") appended to dtSDA, and L_ANZ shows record 17.
    ''' </summary>
    Public Sub L_ANL_NEU()
        Dim objODBCCOMMAND As New OdbcCommand
        Try
            With objODBCCOMMAND
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = letzte_sa
                .CommandType = CommandType.Text
                daKASSDA.SelectCommand = objODBCCOMMAND
                dtKASSDA = New DataTable
                daKASSDA.Fill(dtKASSDA)
                ' No template under letzte_sa: L_ANL_0 inserts a number "0" record, which then
                ' stays in dtKASSDA and is copied below instead.
                If dtKASSDA.Rows.Count = 0 Then
                    L_ANL_0()
                End If
            End With
        Catch ex As Exception
            ' No Exit Sub here, so after a failed query the row count check below decides whether
            ' to continue.
            Dim objSTACK As New StackTrace
            Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
        Finally
            If Not IsNothing(objODBCCOMMAND) Then
                objODBCCOMMAND.Dispose()
                objODBCCOMMAND = Nothing
            End If
        End Try
        If dtKASSDA.Rows.Count = 0 Then Exit Sub
        Dim objROW As DataRow = dtKASSDA.Rows(0)
        ' NewRow takes the table's columns; copying them one by one carries over FIRMA and every
        ' other setting of the template before NUMMER and BEZ are overwritten.
        Dim objNEWROW As DataRow = dtKASSDA.NewRow
        For Each objCOLUMN As DataColumn In dtKASSDA.Columns
            objNEWROW(objCOLUMN.ColumnName) = objROW(objCOLUMN.ColumnName)
        Next

        Try
            'Neuen Datensatz einfügen
            objNEWROW("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            objNEWROW("BEZ") = "????"
            ' The template row came from Fill and is unchanged, so Update sends only this added
            ' row to the database.
            dtKASSDA.Rows.Add(objNEWROW)

            'Datensatz in der DBase aktualisieren
            Try
                daKASSDA.Update(dtKASSDA)
            Catch ex As Exception
                ' A failed save is reported and leaves before dtSDA and the grid are changed,
                ' so the grid list only gains numbers whose insert went through.
                Dim objSTACK As New StackTrace
                Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
                dtKASSDA.Clear()
                Exit Sub
            End Try

        Catch ex As Exception
            Dim objSTACK As New StackTrace
            Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The values are passed in dtSDA's column order, number first, then the placeholder
        ' description.
        dtSDA.Rows.Add(iBSStr(H_NUMMER.Value).Trim, "????")

        ' Rebinding shows the added number in the grid before L_ANZ loads the new record and marks
        ' its row.
        SAANZ.DataSource = dtSDA
        L_ANZ()

        ' Unlike the pass in L_ANZ, this compares SNR with the untrimmed H_NUMMER value, stops at
        ' the first match and leaves the selection as it is.
        Dim objROWS As Infragistics.Win.UltraWinGrid.RowEnumerator
        objROWS = SAANZ.Rows.GetEnumerator()
        Do While objROWS.MoveNext
            With objROWS.Current
                If iBSStr(.Cells("SNR").Value) = H_NUMMER.Value Then
                    .Activated = True
                    Exit Do
                Else
                    .Activated = False
                End If
            End With
        Loop

        StartMerker = False
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Inserts a minimal record with number "0" for the company; only FIRMA, NUMMER and BEZ are
    ''' set, the other columns stay unset in the new row.
    ''' </summary>
    Public Sub L_ANL_0()
        ' NewRow runs outside the Try and relies on dtKASSDA already having KASSDA's columns,
        ' which the Fill in L_ANL_NEU supplies even when it returns no rows.
        Dim objNEWROW As DataRow = dtKASSDA.NewRow
        Try
            'Neuen Datensatz einfügen
            objNEWROW("FIRMA") = SD_FIRMA
            objNEWROW("NUMMER") = "0"
            objNEWROW("BEZ") = "????"
            dtKASSDA.Rows.Add(objNEWROW)

            'Datensatz in der DBase aktualisieren
            Try
                ' Save errors are reported and the unsaved row is dropped, so the caller finds no
                ' template.
                daKASSDA.Update(dtKASSDA)
            Catch ex As Exception
                Dim objSTACK As New StackTrace
                Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
                dtKASSDA.Clear()
            End Try

        Catch ex As Exception
            Dim objSTACK As New StackTrace
            Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shown number after confirmation; x keeps the number as it was when the dialog
    ''' opened, and the same value is used for the DELETE and for finding the grid row.
    ''' </summary>
    Private Sub L_LOESCHEN()
        Dim x As String = H_NUMMER.Value

        ' The dialog is built as keyed entries in ASKText: T0 to T5 are text lines, B0 to B5
        ' button captions, plus BI; each key is written, including the empty ones.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
        PutItemID(ASKText, "T1", "'" & x & "'")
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
        ' DollarStatus is reset before ASK, and a value of 1 afterwards ends the method without
        ' deleting.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then Exit Sub

        Dim objODBCCOMMAND As New OdbcCommand
        Try
            With objODBCCOMMAND
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                .CommandText = "DELETE FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = x
                .CommandType = CommandType.Text
                If (.ExecuteNonQuery() = 0) Then
                End If
            End With
        Catch ex As Exception
            ' A failed delete shows a one-button message and leaves before the F5 click and the
            ' grid change, so the grid still lists the number.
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
            If Not IsNothing(objODBCCOMMAND) Then
                objODBCCOMMAND.Dispose()
                objODBCCOMMAND = Nothing
            End If
        End Try

        ' Triggers F5, the same action the Up key runs in H_NUMMER_KeyDown, before the deleted
        ' number's grid row is removed.
        F5.PerformClick()

        Dim objROWS As Infragistics.Win.UltraWinGrid.RowEnumerator
        objROWS = SAANZ.Rows.GetEnumerator()
        Do While objROWS.MoveNext
            With objROWS.Current
                If iBSStr(.Cells("SNR").Value).Trim = x Then
                    ' Removes only the first matching row and shows no prompt; the trimmed SNR is
                    ' compared with x as it stands.
                    .Delete(False)
                    Exit Do
                End If
            End With
        Loop

        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Applies ebene: level 1 enables the number field, grid, search, Excel and F1, F5, F6, F11,
    ''' F12 with F8 off; any other level reloads the record through L_ANZ, then disables all of
    ''' these and leaves only F7 (relabelled Abbruch) and F8.
    ''' </summary>
    Private Sub L_SCHALTEN()
        ' Enabled first for both branches; the editing branch disables them only after L_ANZ,
        ' which may set focus to H_NUMMER while it is still enabled.
        H_NUMMER.Enabled = True
        SAANZ.Enabled = True
        If ebene = 1 Then
            F7.Text = "F7: Ende"
            F1.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
            SAANZ.Show()
            SUEIN.Enabled = True
            B_SUCH.Enabled = True
            B_EXCEL.Enabled = True
        Else
            L_ANZ()
            SAANZ.Enabled = False
            SUEIN.Enabled = False
            B_SUCH.Enabled = False
            B_EXCEL.Enabled = False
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

    ''' <summary>
    ''' DollarStatus is reset each time the number field gains focus, not only when a dialog opens.
    ''' </summary>
    Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Escape and F7 click F7 and then fall into the Select, match no case and leave; Up and Down
    ''' step once through F5 and F6, PageUp and PageDown six times (0 To 5), and only Return or Tab
    ''' go on to load the number.
    ''' </summary>
    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
        If (e.KeyValue = Keys.Escape) Or (e.KeyValue = Keys.F7) Then
            F7.PerformClick()
        End If
        If (e.KeyValue = Keys.Return) Or (e.KeyValue = Keys.Tab) Then
            'Da geht es weiter...
        Else
            Select Case e.KeyValue
                Case Keys.Up
                    F5.PerformClick()
                    e.Handled = True
                Case Keys.PageUp
                    For x As Integer = 0 To 5
                        F5.PerformClick()
                    Next
                    e.Handled = True
                Case Keys.Down
                    F6.PerformClick()
                    e.Handled = True
                Case Keys.PageDown
                    For x As Integer = 0 To 5
                        F6.PerformClick()
                    Next
                    e.Handled = True
            End Select
            Exit Sub
        End If

        ' A missing number is created from the template by L_ANL_NEU, an existing one shown by
        ' L_ANZ; focus then moves to BEZ, whose Enter handler switches a level 1 form to editing,
        ' which runs L_ANZ once more through L_SCHALTEN.
        Dim objODBCCOMMAND As New OdbcCommand
        objODBCCOMMAND.Parameters.Clear()
        Try
            With objODBCCOMMAND
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                .CommandType = CommandType.Text
                daKASSDA.SelectCommand = objODBCCOMMAND
                dtKASSDA = New DataTable
                dtKASSDA.Clear()
                daKASSDA.Fill(dtKASSDA)
                If dtKASSDA.Rows.Count = 0 Then
                    L_ANL_NEU()
                Else
                    L_ANZ()
                End If
            End With
        Catch ex As Exception
            Dim objSTACK As New StackTrace
            Dim objFehler As New GL.Fehlermeldung(objSTACK, ex, False, "")
        Finally
            If Not IsNothing(objODBCCOMMAND) Then
                objODBCCOMMAND.Dispose()
                objODBCCOMMAND = Nothing
            End If
        End Try
        ' Runs even after a failed query, so the form still moves into the edit fields.
        BEZ.Focus()
    End Sub
    ''' <summary>
    ''' Restores the same inactive colours that L_ANZ gives the number field.
    ''' </summary>
    Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entering the first edit field at level 1 switches to level 2 and L_SCHALTEN locks
    ''' navigation; AKT_FELD records which field holds focus.
    ''' </summary>
    Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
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
    ''' Up keeps focus on BEZ as the first field, Down and Enter move to DD_KA, F16 acts as F7; the
    ''' other listed keys do nothing.
    ''' </summary>
    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BEZ.Focus()
            Case Keys.Down
                DD_KA.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                DD_KA.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select
    End Sub
    Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("Kostenart")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same level switch as BEZ_Enter, so whichever of the two fields is entered first starts
    ''' editing.
    ''' </summary>
    Private Sub DD_KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_KA"
        DD_KA.Appearance.ForeColor = FARBE_AKT_V
        DD_KA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up returns to BEZ, Down and Enter move on to DD_TAB, and F16 acts as F7; the remaining
    ''' listed keys do nothing.
    ''' </summary>
    Private Sub DD_KA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BEZ.Focus()
            Case Keys.Down
                DD_TAB.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                DD_TAB.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select
    End Sub

End Class
