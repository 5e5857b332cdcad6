' Copies or renumbers a KASTL entry, together with its KASEKT rows, under a new number within the
' current FIRMA and KATALOG, and keeps the TLANZ grid in step. The form also refuses minimising
' while shown modally, reacts to the tsm_SCHRIST option, and highlights the F-key labels on hover.
' L_COPY reads H_NUMMER as the source number and H_COPY as the target number. It shares dtKASTL,
' dtKASEKT, their adapters and the connection cnnPGMKAIBS with the rest of the class. After either
' path it makes the target the current number and calls L_ANZ.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Sub L_COPY()

        ' Refuses a copy onto itself. ASKText gets a message in T0, the button label OK in B0,
        ' blank text and button slots, and a BI value. ASK then shows it, focus returns to H_COPY,
        ' and nothing is written.
        If H_NUMMER.Value = H_COPY.Value Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Nummern dürfen nicht identisch sein!")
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
            H_COPY.Focus()
            Exit Sub
        Else

            Dim CommandUP1 As OdbcCommand = New OdbcCommand
            Dim CommandUP2 As OdbcCommand = New OdbcCommand

            CommandUP1.Parameters.Clear()

            ' Looks the target number up in KASTL for the same FIRMA and KATALOG. Any existing row
            ' stops the copy with a message. If the lookup itself throws, the error is shown
            ' through Fehlermeldung and the method goes on.
            Try
                CommandUP1.Connection = cnnPGMKAIBS
                CommandUP1.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                CommandUP1.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
                CommandUP1.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                CommandUP1.Parameters.Add("NUMMER", OdbcType.Char).Value = H_COPY.Value
                CommandUP1.CommandType = CommandType.Text

                daKASTL.SelectCommand = CommandUP1

                dtKASTL = New DataTable
                dtKASTL.Clear()
                daKASTL.Fill(dtKASTL)

                If dtKASTL.Rows.Count > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Eine Stammteilleistung mit der Nummer '" & H_COPY.Value & "' existiert bereits!")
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
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    H_COPY.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                Dim ST As New StackTrace(True)
                Dim FM As New Fehlermeldung(ST, ex)
            Finally
            End Try

            ' With CB_LOE checked the entry is renamed in place rather than copied, and the method
            ' ends after the rename.
            If CB_LOE.Checked = True Then

                ' Both updates run in one transaction: when either fails, the error is shown, both
                ' are rolled back, and the grid and fields keep the old number.
                Dim trans As OdbcTransaction = cnnPGMKAIBS.BeginTransaction()
                Try
                    CommandUP2.Connection = cnnPGMKAIBS
                    CommandUP2.Transaction = trans
                    CommandUP2.Parameters.Clear()
                    ' ODBC binds the ? markers by position, not by name. The parameters must
                    ' therefore be added in placeholder order (new NUMMER, FIRMA, KATALOG, old
                    ' NUMMER), and adding the name NUMMER twice does not clash.
                    CommandUP2.CommandText = "UPDATE KASEKT SET NUMMER = ? WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    CommandUP2.Parameters.Add("NUMMER", OdbcType.Char).Value = H_COPY.Value
                    CommandUP2.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
                    CommandUP2.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                    CommandUP2.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
                    CommandUP2.CommandType = CommandType.Text
                    ' When no KASEKT row matches, Exit Try leaves through Finally without rolling
                    ' back. The KASTL rename below still runs, so an entry without KASEKT rows is
                    ' renamed as well.
                    If CommandUP2.ExecuteNonQuery() = 0 Then Exit Try
                Catch ex As Exception
                    trans.Rollback()
                    Dim FM As New Fehlermeldung(New StackTrace(True), ex)
                    Exit Sub
                Finally
                    ' CommandUP2 is disposed here. That is harmless for the copy code further
                    ' down, because this branch always exits before reaching it.
                    If CommandUP2 IsNot Nothing Then CommandUP2.Dispose()
                End Try

                Try
                    CommandUP1.Connection = cnnPGMKAIBS
                    CommandUP1.Transaction = trans
                    CommandUP1.Parameters.Clear()
                    CommandUP1.CommandText = "UPDATE KASTL SET NUMMER = ? WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    CommandUP1.Parameters.Add("NUMMER", OdbcType.Char).Value = H_COPY.Value
                    CommandUP1.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
                    CommandUP1.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                    CommandUP1.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
                    CommandUP1.CommandType = CommandType.Text
                    If CommandUP1.ExecuteNonQuery() = 0 Then Exit Try
                Catch ex As Exception
                    trans.Rollback()
                    Dim FM As New Fehlermeldung(New StackTrace(True), ex)
                    Exit Sub
                Finally
                    If CommandUP1 IsNot Nothing Then CommandUP1.Dispose()
                End Try
                ' Commit is reached only when neither update threw. Each failure path rolls back
                ' and exits first.
                trans.Commit()

                ' Renames only the first grid row whose trimmed TNR equals the old number. No
                ' other rows in the grid change.
                For Each wZeile In TLANZ.Rows
                    If iBSStr(wZeile.Cells("TNR").Value).Trim = H_NUMMER.Value Then wZeile.Cells("TNR").Value = H_COPY.Value : Exit For
                Next

                ' The new number becomes the current one, the target field is cleared, and L_ANZ
                ' is called, so the form continues on the renamed entry.
                H_NUMMER.Value = H_COPY.Value
                H_COPY.Value = ""
                L_ANZ()
                H_NUMMER.Focus()
                Exit Sub
            End If

            ' Copy path: reloads the source entry into dtKASTL so its row can serve as a template.
            CommandUP1.Parameters.Clear()

            CommandUP1.Connection = cnnPGMKAIBS
            CommandUP1.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            CommandUP1.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            CommandUP1.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            CommandUP1.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            CommandUP1.CommandType = CommandType.Text

            daKASTL.SelectCommand = CommandUP1

            dtKASTL = New DataTable
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)

            ' Keeps the source values for the grid row added at the end. The source number must
            ' exist in KASTL, since Rows(0) is read without a check.
            Dim n1 As String = H_COPY.Value
            Dim n2 As String = dtKASTL.Rows(0)("BEZ")
            Dim n3 As String = dtKASTL.Rows(0)("ME")
            Dim n4 As String = dtKASTL.Rows(0)("STD")
            Dim n5 As String = dtKASTL.Rows(0)("KOS")

            ' Copies every column of the source row into a new row, then only NUMMER is replaced.
            ' Fill leaves the loaded row Unchanged, so daKASTL.Update sends just the added row.
            Dim drv As DataRow = dtKASTL.Rows(0)
            Dim nZ As DataRow = dtKASTL.NewRow
            For Each DC As DataColumn In dtKASTL.Columns
                nZ.Item(DC.ColumnName) = drv.Item(DC.ColumnName)
            Next

            Try
                nZ.Item("NUMMER") = H_COPY.Value
                dtKASTL.Rows.Add(nZ)
                Try
                    ' If this insert fails, the method leaves silently, before any KASEKT rows or
                    ' grid rows are created.
                    daKASTL.Update(dtKASTL)
                Catch ex As Exception
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim ST As New StackTrace(True)
                Dim FM As New Fehlermeldung(ST, ex)
                Exit Sub
            Finally
            End Try

            CommandUP2.Parameters.Clear()
            CommandUP2.Connection = cnnPGMKAIBS
            ' Loads the source's KASEKT rows in EKT order, so the copies are added in that same
            ' order.
            CommandUP2.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY EKT"
            CommandUP2.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            CommandUP2.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            CommandUP2.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            CommandUP2.CommandType = CommandType.Text

            daKASEKT.SelectCommand = CommandUP2

            dtKASEKT = New DataTable
            dtKASEKT.Clear()
            daKASEKT.Fill(dtKASEKT)

            Try
                ' The upper bound is evaluated once, before the loop starts, so the copies
                ' appended during the loop are not copied again. Example: with 3 loaded rows, i
                ' runs 0 to 2 and the copies become rows 3 to 5. Each Update call inserts only the
                ' latest added row, because earlier rows were already accepted.
                For i As Integer = 0 To dtKASEKT.Rows.Count - 1
                    drv = dtKASEKT.Rows(i)
                    nZ = dtKASEKT.NewRow
                    For Each DC As DataColumn In dtKASEKT.Columns
                        nZ.Item(DC.ColumnName) = drv.Item(DC.ColumnName)
                    Next
                    Try
                        nZ.Item("NUMMER") = H_COPY.Value
                        dtKASEKT.Rows.Add(nZ)
                        ' A failed insert for one KASEKT row is reported through Fehlermeldung,
                        ' and the loop carries on with the next row.
                        Try
                            daKASEKT.Update(dtKASEKT)
                        Catch ex As Exception
                            Dim ST As New StackTrace(True)
                            Dim FM As New Fehlermeldung(ST, ex)
                        End Try
                    Catch ex As Exception
                        Dim ST As New StackTrace(True)
                        Dim FM As New Fehlermeldung(ST, ex)
                        Exit Sub
                    Finally
                    End Try
                Next
            Catch ex As Exception
                Dim ST As New StackTrace(True)
                Dim FM As New Fehlermeldung(ST, ex)
                Exit Sub
            Finally
            End Try

            Try
                Dim nrw As DataRow
                ' Adds the new entry to dtTL under its column names, with ME written into ME_. The
                ' grid is then rebound to dvKASTL with its filter cleared. Any exception in this
                ' block is ignored, and the database copy stays in place.
                nrw = dtTL.NewRow
                nrw.Item("TNR") = n1
                nrw.Item("BEZ") = n2
                nrw.Item("ME_") = n3
                nrw.Item("STD") = n4
                nrw.Item("KOS") = n5
                dtTL.Rows.Add(nrw)
                dvKASTL.RowFilter = ""
                TLANZ.DataSource = dvKASTL
            Catch ex As Exception
            End Try

            ' Same finish as the rename path: the copy becomes the current number and the target
            ' field is emptied.
            H_NUMMER.Value = H_COPY.Value
            H_COPY.Value = ""
            L_ANZ()
            H_NUMMER.Focus()
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' Acts only while the form is shown modally. A minimise is answered with a message and the
    ''' window is put back to Normal.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Me.Modal = False Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
            Me.WindowState = FormWindowState.Normal
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' StartMerker suppresses the handler while it is set. After L_SCHRIST, the options drop-down
    ''' is reopened so the menu stays visible after the click.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Refreshes the list by calling L_HOLE_TL.
    ''' </summary>
    Private Sub tsm_TLAKT_Click(sender As Object, e As EventArgs) Handles tsm_TLAKT.Click
        L_HOLE_TL()
    End Sub

    ''' <summary>
    ''' Hovering highlights the label: colour FTAbs, bold size 8 in the FTAfx font, and the label
    ''' takes focus. MouseLeave restores FTAbi and FTAf0. The same pairing repeats for F2, F5, F6,
    ''' F7, F8, F11 and F12.
    ''' </summary>
    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F1.Focus()
    End Sub
    ''' <summary>
    ''' Restores the resting colour and font set before the hover.
    ''' </summary>
    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Same hover highlight as F1, applied to F5.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F6.Focus()
    End Sub
    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Same hover highlight as F1, applied to F11.
    ''' </summary>
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub
    ''' <summary>
    ''' Restores F12 to FTAbi and FTAf0 when the pointer leaves it.
    ''' </summary>
    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

End Class
