' Menu and button handlers for the catalog form. One action blanks the validity and change date
' columns of every KASKAT row. Another renames a catalog inside a single ODBC transaction: the
' detail table chosen by the catalog type is updated first and the KASKAT row last. Both actions
' confirm through the shared ASKText/ASK dialog, report errors through Fehlermeldung, and reload
' the form with L_HOLE_KT. The function buttons F1 to F12 share one lazily created bold font for
' their hover effect.
Imports BAR.BAR_Global
Imports System.Data.Odbc
Imports GL

Partial Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menü"

    ''' <summary>
    ''' Sets GILT_AB, GILT_BIS and AEN_VON to NULL in every KASKAT row after confirmation, then
    ''' refreshes the list and shows how many rows the update reported.
    ''' </summary>
    Private Sub tsm_NODAT_Click(sender As Object, e As EventArgs) Handles tsm_NODAT.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Alle Datumsfelder innerhalb aller Katalog normieren?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset to 0 before ASK and checked after it. A value above 1 leaves the
        ' method before any database work.
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then
            Exit Sub
        End If

        Dim intRows As Int32 = 0

        Using sqlITMCommand As New OdbcCommand

            Try

                With sqlITMCommand
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' The statement has no WHERE clause, so it affects the whole table. All three
                    ' parameters are bound to DBNull.Value.
                    .CommandText = "UPDATE KASKAT SET GILT_AB = ?, GILT_BIS = ? , AEN_VON = ?"
                    .Parameters.Add("GILT_AB", OdbcType.DateTime).Value = DBNull.Value
                    .Parameters.Add("GILT_BIS", OdbcType.DateTime).Value = DBNull.Value
                    .Parameters.Add("AEN_VON", OdbcType.DateTime).Value = DBNull.Value
                    .CommandType = CommandType.Text
                    intRows = .ExecuteNonQuery()
                End With

            Catch ex As Exception
                ' On failure the error is reported and intRows stays 0. Execution still continues
                ' to the reload and to the result message, which then shows a count of 0.
                Dim myST As New StackTrace(True)
                Dim myFM As New Fehlermeldung(myST, ex, False, "")
            End Try

        End Using

        ' Reloads after the update, whether or not it succeeded, so the form shows the current
        ' table contents.
        L_HOLE_KT()

        ASKText = ""
        ' intRows holds the row count from ExecuteNonQuery. For example, a table with 40 catalogs
        ' gives the message with '40'.
        PutItemID(ASKText, "T0", "Es wurden '" & intRows & "' Datensätze normiert.")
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

    End Sub

    ' Bold hover font, created once and shared by all function buttons.
    Private mHoverFont As Font

    ''' <summary>
    ''' Creates the font on first use and returns the same instance on later calls. This keeps the
    ''' hover handlers from allocating a new Font on every mouse enter.
    ''' </summary>
    Private Function HoverFont() As Font
        If mHoverFont Is Nothing Then mHoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        Return mHoverFont
    End Function

    ''' <summary>
    ''' Each F-button repeats the same pattern. On enter it gets the FTAbs colour, the shared bold
    ''' font and keyboard focus; on leave it gets FTAbi and FTAf0 back.
    ''' </summary>
    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter

        F1.ForeColor = FTAbs
        F1.Font = HoverFont()
        ' Focus is not moved on mouse leave, so the last hovered button keeps it.
        F1.Focus()

    End Sub

    ''' <summary>
    ''' Restores FTAf0 rather than disposing anything, because the bold font is shared by all
    ''' buttons.
    ''' </summary>
    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave

        F1.ForeColor = FTAbi
        F1.Font = FTAf0

    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter

        F5.ForeColor = FTAbs
        F5.Font = HoverFont()
        F5.Focus()

    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave

        F5.ForeColor = FTAbi
        F5.Font = FTAf0

    End Sub

    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter

        F6.ForeColor = FTAbs
        F6.Font = HoverFont()
        F6.Focus()

    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave

        F6.ForeColor = FTAbi
        F6.Font = FTAf0

    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = HoverFont()
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = HoverFont()
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter

        F11.ForeColor = FTAbs
        F11.Font = HoverFont()
        F11.Focus()

    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave

        F11.ForeColor = FTAbi
        F11.Font = FTAf0

    End Sub

    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter

        F12.ForeColor = FTAbs
        F12.Font = HoverFont()
        F12.Focus()

    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave

        F12.ForeColor = FTAbi
        F12.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Renames catalog tsm_UM_ALT to tsm_UM_NEU. It validates the input, checks the catalog type,
    ''' asks for confirmation, and then updates the detail and master rows in one transaction.
    ''' </summary>
    Private Sub tsm_UM_Click(sender As Object, e As EventArgs) Handles tsm_UM.Click

        ' Or evaluates both sides. Either field being empty is enough to reject the input.
        If tsm_UM_ALT.Text = "" Or tsm_UM_NEU.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müßen die Werte für den '" & "alten" & "' und den '" & "neuen" & "'" & " Katalog eingeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Beispiel: Materialkatalog '" & "M" & "' nach '" & "M_ALT" & "'.")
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
            ' Reopens the Funktionen menu and the rename submenu and focuses the field in
            ' question, so the user can correct the input without navigating again.
            tsm_FUNKTIONEN.ShowDropDown()
            tsm_UM.ShowDropDown()
            tsm_UM_ALT.Focus()

            Exit Sub
        End If
        ' The comparison is exact and case-sensitive on the raw text. For example, 'M' and 'm'
        ' pass this check.
        If tsm_UM_ALT.Text = tsm_UM_NEU.Text Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Werte für '" & "alter" & "'" & " und '" & "neuer" & "' Katalog dürfen nicht gleich sein!")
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
            tsm_FUNKTIONEN.ShowDropDown()
            tsm_UM.ShowDropDown()
            tsm_UM_NEU.Focus()

            Exit Sub
        End If
        ' Selects the old catalog and runs L_ANZ. The DD_TYP checks below then refer to the type
        ' shown for that catalog.
        H_NUMMER.Value = tsm_UM_ALT.Text
        L_ANZ()
        ' Type "H" is rejected before any database change is made.
        If DD_TYP.Value = "H" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Hauptkataloge können nicht umbenannt werden!")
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
            tsm_FUNKTIONEN.ShowDropDown()
            tsm_UM.ShowDropDown()
            tsm_UM_NEU.Focus()

            Exit Sub
        End If

        ASKText = ""
        ' The confirmation shows both names. Only a DollarStatus of 0 or 1 continues to the
        ' updates.
        PutItemID(ASKText, "T0", "Der Katalog '" & tsm_UM_ALT.Text & "' wird umbenannt in '" & tsm_UM_NEU.Text & "'!?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then
            Exit Sub
        End If

        ' One transaction covers every following statement. Each command sets .Transaction to
        ' trnUM, and the Commit at the end makes all the renames visible together.
        Dim trnUM As OdbcTransaction = cnnPGMKAIBS.BeginTransaction()

        Using sqlITMCommand As New OdbcCommand

            Try

                With sqlITMCommand
                    .Connection = cnnPGMKAIBS
                    .Transaction = trnUM
                    .Parameters.Clear()
                    ' The catalog type picks the detail table: M uses KASMAT, G uses KASGER, L
                    ' uses KASLON and T uses KASTL.
                    If DD_TYP.Value = "M" Then
                        .CommandText = "UPDATE KASMAT SET KATALOG = ? WHERE KATALOG = ?"
                    ElseIf DD_TYP.Value = "G" Then
                        .CommandText = "UPDATE KASGER SET KATALOG = ? WHERE KATALOG = ?"
                    ElseIf DD_TYP.Value = "L" Then
                        .CommandText = "UPDATE KASLON SET KATALOG = ? WHERE KATALOG = ?"
                    ElseIf DD_TYP.Value = "T" Then
                        .CommandText = "UPDATE KASTL SET KATALOG = ? WHERE KATALOG = ?"
                    End If
                    ' The ODBC "?" markers are bound by position, so the identical parameter names
                    ' do not matter. The first parameter is the new value for SET and the second
                    ' is the old value for WHERE. For example, renaming 'M' to 'M_ALT' turns every
                    ' KASMAT row with KATALOG 'M' into 'M_ALT'.
                    .Parameters.Add("KATALOG", OdbcType.Char).Value = tsm_UM_NEU.Text
                    .Parameters.Add("KATALOG", OdbcType.Char).Value = tsm_UM_ALT.Text
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With

            Catch ex As Exception
                Dim myST As New StackTrace(True)
                Dim myFM As New Fehlermeldung(myST, ex, False, "")
                ' Each step exits on failure, so KASKAT.NUMMER changes only after the detail rows
                ' were renamed. The statements share one transaction, so a failure in any step
                ' rolls back the earlier updates.
                trnUM.Rollback()
                Exit Sub
            End Try

        End Using

        ' Catalogs of type T also carry their number in KASEKT, so that table is renamed in the
        ' same transaction.
        If DD_TYP.Value = "T" Then
            Using sqlITMCommand As New OdbcCommand

                Try

                    With sqlITMCommand
                        .Connection = cnnPGMKAIBS
                        .Transaction = trnUM
                        .Parameters.Clear()
                        .CommandText = "UPDATE KASEKT SET KATALOG = ? WHERE KATALOG = ?"
                        .Parameters.Add("KATALOG", OdbcType.Char).Value = tsm_UM_NEU.Text
                        .Parameters.Add("KATALOG", OdbcType.Char).Value = tsm_UM_ALT.Text
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    End With

                Catch ex As Exception
                    Dim myST As New StackTrace(True)
                    Dim myFM As New Fehlermeldung(myST, ex, False, "")
                    trnUM.Rollback()
                    Exit Sub
                End Try

            End Using
        End If

        Using sqlITMCommand As New OdbcCommand

            Try

                With sqlITMCommand
                    .Connection = cnnPGMKAIBS
                    .Transaction = trnUM
                    .Parameters.Clear()
                    ' The master row is renamed last, after all dependent rows already use the new
                    ' number.
                    .CommandText = "UPDATE KASKAT SET NUMMER = ? WHERE NUMMER = ?"
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = tsm_UM_NEU.Text
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = tsm_UM_ALT.Text
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With

            Catch ex As Exception
                Dim myST As New StackTrace(True)
                Dim myFM As New Fehlermeldung(myST, ex, False, "")
                trnUM.Rollback()
                Exit Sub
            End Try

        End Using

        ' The commit is reached only if no step hit its Catch, because each Catch rolls back and
        ' exits.
        trnUM.Commit()

        ' Reloads the catalog list and selects the renamed catalog. L_ANZ then runs for the new
        ' number, just as it ran for the old one before the checks.
        L_HOLE_KT()
        H_NUMMER.Value = tsm_UM_NEU.Text
        L_ANZ()
    End Sub

#End Region

End Class
