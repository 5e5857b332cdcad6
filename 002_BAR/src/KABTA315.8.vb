' Handles the header fields of a sheet on this form: sheet number, sheet text, start address, step
' width and number of preset records. Focus moves from field to field. Return moves forward and Up
' moves back, and each Enter handler highlights its field, sets the status text and enables the
' fields that follow. Leave handlers restore the colours and, for the start address and step
' width, validate the entry and send focus back on error. The sheet number is looked up in KABMEK
' by FIRMA, PROJEKT and BLATT, and the start address is checked against the KABMED addresses of
' the project. StartMerker suppresses several handlers, and the row count of dtMED decides whether
' input continues in the MEEIN grid or goes through L_MEINI.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '----------------------------------------------------------------------------------------
    ' Name    : KAB. Blatt - DEFINITION:
    '----------------------------------------------------------------------------------------

    '### SQL-DEFINITIONEN START ############

    '### SQL-DEFINITIONEN ENDE ###########

    Private Sub L_LESE_BL()

        Dim cmdKABMEK As OdbcCommand

        ' Clears activation and selection on every row first, so that after the next loop at most
        ' one row of BLANZ is marked.
        For Each Sp As UltraWinGrid.UltraGridRow In BLANZ.Rows
            Sp.Activated = False
            Sp.Selected = False
        Next

        ' Marks only the first row whose BNR text equals the entered sheet number; Exit For leaves
        ' any later duplicates unmarked, and if nothing matches no row is marked at all.
        For Each Sp As UltraWinGrid.UltraGridRow In BLANZ.Rows
            If iBSStr(Sp.Cells("BNR").Value) = BLATT.Value Then
                Sp.Activated = True
                Sp.Selected = True

                Exit For
            End If
        Next

        cmdKABMEK = New OdbcCommand
        cmdKABMEK.Parameters.Clear()

        Try

            cmdKABMEK.Connection = cnnPGMKAIBS
            ' The ? placeholders are bound by position, so the order of the Parameters.Add calls
            ' below must stay FIRMA, PROJEKT, BLATT to match the WHERE clause.
            cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABMEK.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT.Value
            cmdKABMEK.CommandType = CommandType.Text
            ' The shared adapter takes this command as its select command on every call, and the
            ' command itself is disposed in Finally once Fill has run.
            daKABMEK.SelectCommand = cmdKABMEK

            ' A new DataTable replaces the previous result, so the row count tested below reflects
            ' only this query.
            dtKABMEK = New DataTable
            dtKABMEK.Clear()
            daKABMEK.Fill(dtKABMEK)

            ' No sheet found: the dialog offers create or cancel. The PutItemID keys T0..T5 carry
            ' text lines, B0..B5 button captions and BI the icon, and DollarStatus is reset to 0
            ' before ASK so an older result cannot be read back.
            If dtKABMEK.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das eingegebene Blatt '" & BLATT.Value & "' ist (noch) nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Anlegen")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()

                ' Only a DollarStatus of 1 after ASK shows and focuses the sheet text; any other
                ' value, including the untouched 0, returns focus to the sheet number.
                If DollarStatus = 1 Then
                    BLATT_T01.Visible = True
                    BLATT_T01.Focus()
                Else
                    BLATT.Focus()
                End If

                Exit Sub

            Else
                ' Sheet already exists: only an OK button is offered and focus always goes back to
                ' the sheet number, so this path never continues to the text field.
                ASKText = ""
                PutItemID(ASKText, "T0", "Das eingegebene Blatt '" & BLATT.Value & "' ist bereits vorhanden!")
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

                BLATT.Focus()

                Exit Sub

            End If

        Catch ex As Exception

            ' Errors are handed to Fehlermeldung together with the current stack trace; nothing
            ' else happens, so focus stays where it was.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")

        Finally
            If cmdKABMEK IsNot Nothing Then
                cmdKABMEK.Dispose()
            End If
        End Try

    End Sub

    Private Sub BLATT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BLATT.Enter

        ' While StartMerker is set the field is neither highlighted nor are other fields enabled;
        ' BLATT_Leave skips the same way, so the colours stay consistent.
        If StartMerker Then Exit Sub

        BLATT.ForeColor = FARBE_AKT_V
        BLATT.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Nummer des Aufmaßblattes (Beispiel: '001', '002'...'4711' oder '08/15' usw.) eingeben, dann mit 'Enter' weiter.")
        Refresh()

        ' The text field is locked while the sheet number is being edited and is enabled again
        ' only by Return in BLATT_KeyDown.
        BLATT_T01.Enabled = False

        START_ADR.Enabled = True
        SCHRITT.Enabled = True
        VORGABE.Enabled = True

        F8.Enabled = True

    End Sub

    Private Sub BLATT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BLATT.KeyDown

        Dim cmdKABMEK As OdbcCommand

        ' The navigation keys have empty cases and do nothing; only Return carries out an action
        ' here.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
            Case Windows.Forms.Keys.Down
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Return
                ' An empty sheet number skips the lookup but still falls through to enable and
                ' focus the text field below.
                If BLATT.Value <> "" Then

                    cmdKABMEK = New OdbcCommand
                    cmdKABMEK.Parameters.Clear()

                    Try

                        cmdKABMEK.Connection = cnnPGMKAIBS
                        cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdKABMEK.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT.Value
                        cmdKABMEK.CommandType = CommandType.Text
                        daKABMEK.SelectCommand = cmdKABMEK

                        dtKABMEK = New DataTable
                        dtKABMEK.Clear()
                        daKABMEK.Fill(dtKABMEK)

                        ' For an existing sheet the trimmed TEXT_01 of the first row is copied
                        ' into the text field and L_MEINI_BLATT is called with the sheet number.
                        ' If no row is found, the field keeps its previous value and no message is
                        ' shown, unlike in L_LESE_BL.
                        If dtKABMEK.Rows.Count > 0 Then
                            BLATT_T01.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_01")).Trim
                            L_MEINI_BLATT(CStr(BLATT.Value))

                        End If

                    Catch ex As Exception

                        Dim ST As New StackTrace
                        Dim FM As New Fehlermeldung(ST, ex, False, "")

                    Finally
                        If cmdKABMEK IsNot Nothing Then
                            cmdKABMEK.Dispose()
                        End If
                    End Try

                End If

                ' Reached whether or not a sheet was found, so Return always moves on to the sheet
                ' text.
                BLATT_T01.Enabled = True
                BLATT_T01.Focus()

            Case Windows.Forms.Keys.End
        End Select

    End Sub

    Private Sub BLATT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BLATT.Leave

        If StartMerker Then Exit Sub

        ' Leaving restores the WIF colours and clears the status line that BLATT_Enter set.
        BLATT.ForeColor = FARBE_WIF_V
        BLATT.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")

        Refresh()

    End Sub

    ''' <summary>
    ''' Unlike the other Enter handlers this one has no StartMerker check and colours the field
    ''' through Appearance rather than directly.
    ''' </summary>
    Private Sub BLATT_T01_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLATT_T01.Enter

        BLATT_T01.Appearance.ForeColor = FARBE_AKT_V
        BLATT_T01.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Text des Aufmaßblattes eingeben, dann mit 'Enter' weiter.")

        START_ADR.Enabled = True
        SCHRITT.Enabled = True
        VORGABE.Enabled = True

    End Sub

    Private Sub BLATT_T01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BLATT_T01.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                BLATT.Focus()

            Case Windows.Forms.Keys.Down

            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End

            Case Windows.Forms.Keys.Return

                START_ADR.Enabled = True

                ' With no rows in dtMED, input continues at the start address. Otherwise the EIN
                ' cell of the first MEEIN row is activated and put into edit mode.
                If dtMED.Rows.Count = 0 Then
                    START_ADR.Enabled = True
                    START_ADR.Focus()
                Else
                    F8.Enabled = True
                    MEEIN.Rows(0).Cells("EIN").Activated = True
                    MEEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If

            Case Windows.Forms.Keys.Delete
                ' Delete acts as a click on F7, running whatever that button does.
                F7.PerformClick()

        End Select

    End Sub

    Private Sub BLATT_T01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BLATT_T01.Leave

        ' The text field returns to the ANZ display colours, not the WIF colours used by the sheet
        ' number.
        BLATT_T01.Appearance.ForeColor = FARBE_ANZ_V
        BLATT_T01.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub START_ADR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles START_ADR.Enter

        If StartMerker Then Exit Sub

        START_ADR.ForeColor = FARBE_AKT_V
        START_ADR.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Eventuell eigene Startadresse (0001A0...) festlegen. Hinweis: Diese Adresse muß größer als die bisher größte vorhandene Adresse sein!")

        Refresh()

        SCHRITT.Enabled = True
        VORGABE.Enabled = True

        ' F8 is enabled here, as in the other Enter handlers, so it is available from any field
        ' once one has been entered.
        F8.Enabled = True

    End Sub

    Private Sub START_ADR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles START_ADR.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                BLATT_T01.Focus()

            Case Windows.Forms.Keys.Down

            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End

            Case Windows.Forms.Keys.Return
                SCHRITT.Enabled = True
                SCHRITT.Focus()

        End Select

    End Sub

    Private Sub START_ADR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles START_ADR.Leave

        ' cmdKABMED is declared before the checks so the Finally block can dispose it after the
        ' query.
        Dim cmdKABMED As OdbcCommand
        Dim Adresse As String
        Dim ADRlen As Integer
        Dim AktStr As String

        If StartMerker Then Exit Sub

        ' An empty address shows a warning and forces focus back. The method exits before the
        ' colour reset, so the field keeps its active colours.
        If START_ADR.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Adresse eingegeben!")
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
            START_ADR.Focus()

            Exit Sub

        Else
            Adresse = CType(START_ADR.Value, String)
            ADRlen = Adresse.Length

            ' Only the last character is tested. A trailing non-digit gets a "0" appended, e.g.
            ' "12A" becomes "12A0", while a trailing digit is kept as typed.
            AktStr = Adresse.Substring(ADRlen - 1, 1)
            If AktStr >= "0" And AktStr <= "9" Then
                'OK

            Else
                START_ADR.Value = START_ADR.Value & "0"

            End If

            ' Left-pads to six characters. Example: "A" becomes "A0" above, length 2, then
            ' "0001A0"; "12A" becomes "12A0", length 4, then "0012A0". A single digit such as "5"
            ' stays unpadded, and six or more characters are left unchanged. The branches rely on
            ' TextLength already reflecting the value set above.
            If START_ADR.TextLength = 5 Then
                START_ADR.Value = "0" & START_ADR.Value

            ElseIf START_ADR.TextLength = 4 Then
                START_ADR.Value = "00" & START_ADR.Value

            ElseIf START_ADR.TextLength = 3 Then
                START_ADR.Value = "000" & START_ADR.Value

            ElseIf START_ADR.TextLength = 2 Then
                START_ADR.Value = "0001" & START_ADR.Value

            End If

            cmdKABMED = New OdbcCommand
            cmdKABMED.Parameters.Clear()

            Try

                cmdKABMED.Connection = cnnPGMKAIBS
                ' Fetches every address of the project at or above the entered one, in ascending
                ' order; the fixed-width padding above is what lets this comparison line up with
                ' stored addresses.
                cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ? ORDER BY ADRESSE ASC"
                cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABMED.Parameters.Add("ADRESSE", OdbcType.Char).Value = START_ADR.Value
                cmdKABMED.CommandType = CommandType.Text
                daKABMED.SelectCommand = cmdKABMED

                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)

                ' Any row means the entry is not above all existing addresses; an equal address
                ' also counts because of >=. Since the rows are ascending, the last row holds the
                ' current highest address shown in the message.
                If dtKABMED.Rows.Count > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben keine gültige 'höchste' Adresse eingegeben!")
                    PutItemID(ASKText, "T1", "Es existieren noch '" & CStr(dtKABMED.Rows.Count) & "' größere Adressen!")
                    PutItemID(ASKText, "T2", "Die momentan höchste Adresse ist: " & dtKABMED.Rows(dtKABMED.Rows.Count - 1).Item("ADRESSE") & "!")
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
                    START_ADR.Focus()

                    Exit Sub

                End If

            Catch ex As Exception

                ' On a database error the method reports it and exits, again skipping the colour
                ' reset below.
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False, "")

                Exit Sub

            Finally
                If cmdKABMED IsNot Nothing Then
                    cmdKABMED.Dispose()
                End If
            End Try

        End If

        ' Reached only for a non-empty address with no equal or higher address in KABMED.
        START_ADR.ForeColor = FARBE_WIF_V
        START_ADR.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")

        Refresh()

    End Sub

    Private Sub SCHRITT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SCHRITT.Enter

        ' An empty step width is defaulted to "0" each time the field is entered.
        If SCHRITT.Value = "" Then
            SCHRITT.Value = "0"
        End If

        SCHRITT.ForeColor = FARBE_AKT_V
        SCHRITT.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Schrittweite (0,1,...5) für den Index der Adresse eingeben, dann mit 'Enter' weiter.")

        VORGABE.Enabled = True

        F8.Enabled = True

    End Sub

    Private Sub SCHRITT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCHRITT.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                START_ADR.Focus()

            Case Windows.Forms.Keys.Down

            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End

            Case Windows.Forms.Keys.Return
                VORGABE.Enabled = True
                VORGABE.Focus()

            Case Windows.Forms.Keys.Delete
                F7.PerformClick()

        End Select

    End Sub

    Private Sub SCHRITT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SCHRITT.Leave

        ' Values above 5 are rejected and focus is forced back with the active colours kept. The
        ' lower end of the 0..5 range is not checked here.
        If iBSInt(SCHRITT.Value) > 5 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Index kann nur in den Bereichen 0,1,...,5 erhöht werden!")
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
            SCHRITT.Focus()

        Else
            ' A valid step width leaves with the ANZ display colours.
            SCHRITT.ForeColor = FARBE_ANZ_V
            SCHRITT.BackColor = FARBE_ANZ_H

        End If

    End Sub

    Private Sub VORGABE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VORGABE.Enter

        ' Any value that iBSInt reads as below 10 is replaced by "100" each time the field is
        ' entered, so a small count cannot be kept.
        If iBSInt(VORGABE.Value) < 10 Then
            VORGABE.Value = "100"
        End If

        VORGABE.ForeColor = FARBE_AKT_V
        VORGABE.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Anzahl Vorgabesätze für dieses Aufmaßblatt (100, 200...)  eingeben, dann mit 'Enter' weiter.")

        F8.Enabled = True

    End Sub

    Private Sub VORGABE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VORGABE.KeyDown

        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                SCHRITT.Focus()

            Case Windows.Forms.Keys.Down

            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.End

            Case Windows.Forms.Keys.Return
                ' Return ends header entry. With an empty dtMED, L_MEINI is called; otherwise
                ' editing starts in the EIN cell of the first MEEIN row, as in BLATT_T01_KeyDown.
                If dtMED.Rows.Count = 0 Then
                    L_MEINI()
                Else
                    F8.Enabled = True
                    MEEIN.Rows(0).Cells("EIN").Activated = True
                    MEEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If

            Case Windows.Forms.Keys.Delete
                ' As in the other fields, Delete is passed on as a click on F7.
                F7.PerformClick()

        End Select

    End Sub

    Private Sub VORGABE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VORGABE.Leave

        VORGABE.ForeColor = FARBE_ANZ_V
        VORGABE.BackColor = FARBE_ANZ_H

    End Sub

End Class
