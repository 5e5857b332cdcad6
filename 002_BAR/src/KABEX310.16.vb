' Event handlers for the KABEX310 form cover the PRANZ/OZANZ display toggles, focus routing, and
' validating or creating a sheet (BLATT) in table KABMEK over ODBC. They also validate, normalize
' and step an address of the form four digits, letter, digit, mark grid rows in MEANZ, and
' highlight the F-key labels on hover. Messages go through one pattern: ASKText is cleared, filled
' with text slots T0–T5, button slots B0–B5 and BI, DollarStatus is zeroed, then ASK is called.
' The address routines use the text of ADRESSE_NEU as their working value. L_ADR_PLUS always runs
' L_ADR_NORM first and reads the DollarStatus it leaves behind.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Clicking PRANZ while it is unchecked checks it. Clicking it while it is checked clears OZANZ
    ''' and reopens the tsm_AUF menu so the choice stays visible. F3_GotFocus reads this checked
    ''' state.
    ''' </summary>
    Private Sub tsm_AUF_PRANZ_Click(sender As Object, e As EventArgs) Handles tsm_AUF_PRANZ.Click
        If tsm_AUF_PRANZ.Checked = False Then
            tsm_AUF_PRANZ.Checked = True
        Else
            tsm_AUF_OZANZ.Checked = False
            tsm_AUF.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of tsm_AUF_PRANZ_Click with the roles of OZANZ and PRANZ swapped.
    ''' </summary>
    Private Sub tsm_AUF_OZANZ_Click(sender As Object, e As EventArgs) Handles tsm_AUF_OZANZ.Click
        If tsm_AUF_OZANZ.Checked = False Then
            tsm_AUF_OZANZ.Checked = True
        Else
            tsm_AUF_PRANZ.Checked = False
            tsm_AUF.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' F3 never keeps focus. It passes focus to PRANZ when that menu item is checked, and to OZANZ
    ''' in every other case, including when neither is checked.
    ''' </summary>
    Private Sub F3_GotFocus(sender As Object, e As EventArgs) Handles F3.GotFocus
        If tsm_AUF_PRANZ.Checked = True Then
            PRANZ.Focus()
        Else
            OZANZ.Focus()
        End If
    End Sub

    Private Sub tsm_SUEIN_Click(sender As Object, e As EventArgs) Handles tsm_SUEIN.Click
        SUEIN.Focus()
    End Sub

    ''' <summary>
    ''' P_TRE is set to the opposite of the menu item's checked state, and L_RL_TREE is then called
    ''' so it runs with the new value. The options menu is reopened afterwards.
    ''' </summary>
    Private Sub tsm_POLI_Click(sender As Object, e As EventArgs) Handles tsm_POLI.Click
        If tsm_POLI.Checked = True Then
            P_TRE = False
        Else
            P_TRE = True
        End If
        L_RL_TREE()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' On leaving the sheet box, an empty entry is ignored. A one-character entry is refused and
    ''' focus goes back to the box. An entry that already exists for PR_FIRMA and PROJEKT_NR is
    ''' accepted, or reported if it is inactive. An unknown entry is inserted into KABMEK as a new
    ''' active sheet.
    ''' </summary>
    Private Sub BLATT_NEU_Leave(sender As Object, e As EventArgs) Handles BLATT_NEU.Leave
        Dim dtKABMEK_ROW As DataRow
        If BLATT_NEU.Text = "" Then Exit Sub
        ' The minimum is two characters, so "1" is refused and must be typed as "01".
        If BLATT_NEU.TextLength < 2 Then
            ASKText = ""
            ' Only T0 and B0 carry content, so the dialog shows one line and a single OK button;
            ' the blank slots are set explicitly.
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Blattnummer muß mindestens '2' [01,02...] sein!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            BLATT_NEU.Focus()
            Exit Sub

        Else
            Dim cmdDB As New OdbcCommand
            cmdDB.Parameters.Clear()
            Try
                cmdDB.Connection = cnnPGMKAIBS
                cmdDB.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The value is trimmed both here and in the insert below, so the lookup and the
                ' stored key use the same form.
                cmdDB.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLATT_NEU.Text).Trim
                cmdDB.CommandType = CommandType.Text
                daKABMEK.SelectCommand = cmdDB
                ' A fresh table is used on each leave. Fill takes the column layout from SELECT *
                ' even when no row comes back, so NewRow further down has the KABMEK columns.
                dtKABMEK = New DataTable
                dtKABMEK.Clear()
                daKABMEK.Fill(dtKABMEK)
                ' A sheet that is found is never inserted again. If it is inactive the user is
                ' told and sent back to the box; if it is active the method simply ends.
                If dtKABMEK.Rows.Count > 0 Then
                    If iBSBool(dtKABMEK.Rows(0).Item("AKTIV_KZ")) = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das eingegebene Blatt '" & BLATT_NEU.Text & "' ist deaktiviert!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        BLATT_NEU.Focus()
                    End If
                    Exit Sub
                End If
            Catch ex As Exception
                ' A failed lookup is reported through Fehlermeldung and the method ends, so no
                ' insert is tried without knowing whether the sheet exists.
                Dim MyStackTrace As New StackTrace
                Dim MeinFehler As New Fehlermeldung(MyStackTrace, ex, False)
                Exit Sub
            Finally
                If (Not cmdDB Is Nothing) Then
                    cmdDB.Dispose()
                End If
            End Try

            ' Control reaches this point only when the lookup succeeded and found no row, so
            ' dtKABMEK is empty and the new row is the only one passed to Update.
            dtKABMEK_ROW = dtKABMEK.NewRow
            Try
                dtKABMEK_ROW.Item("FIRMA") = PR_FIRMA
                dtKABMEK_ROW.Item("PROJEKT") = PROJEKT_NR
                dtKABMEK_ROW.Item("BLATT") = iBSStr(BLATT_NEU.Text).Trim
                ' New sheets get BLATT_ART "M", the active flag, an empty TEXT_01 and today's
                ' date. Of the six quantity flags only FA_MENGE is set.
                dtKABMEK_ROW.Item("BLATT_ART") = "M"
                dtKABMEK_ROW.Item("AKTIV_KZ") = iBSDBBool(True)
                dtKABMEK_ROW.Item("TEXT_01") = ""
                dtKABMEK_ROW.Item("DATUM_ERF") = Today
                dtKABMEK_ROW.Item("FA_MENGE") = iBSDBBool(True)
                dtKABMEK_ROW.Item("LV_MENGE") = iBSDBBool(False)
                dtKABMEK_ROW.Item("GS_MENGE") = iBSDBBool(False)
                dtKABMEK_ROW.Item("VA_MENGE") = iBSDBBool(False)
                dtKABMEK_ROW.Item("GL_MENGE") = iBSDBBool(False)
                dtKABMEK_ROW.Item("AU_MENGE") = iBSDBBool(False)
                dtKABMEK.Rows.Add(dtKABMEK_ROW)
                Try
                    ' Update sends the added row through daKABMEK, whose SelectCommand was just
                    ' pointed at this sheet. A database failure is reported and ends the method.
                    daKABMEK.Update(dtKABMEK)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim MeinFehler As New Fehlermeldung(MyStackTrace, ex, False)
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                Dim MeinFehler As New Fehlermeldung(MyStackTrace, ex, False)
            Finally
            End Try
        End If

    End Sub
    Private Sub tsm_BLATT_Click(sender As Object, e As EventArgs) Handles tsm_BLATT.Click
        BLATT_NEU.Focus()
    End Sub
    Private Sub tsm_ADRESSE_Click(sender As Object, e As EventArgs) Handles tsm_ADRESSE.Click
        ADRESSE_NEU.Focus()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter all move focus to the MEANZ grid. The other listed keys, and every
    ''' unlisted key, do nothing here.
    ''' </summary>
    Private Sub ADRESSE_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles ADRESSE_NEU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                MEANZ.Focus()
            Case Keys.Down
                MEANZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                MEANZ.Focus()
            Case Keys.F16
        End Select
    End Sub

    ''' <summary>
    ''' The status text is cleared on every leave. The address is normalized only when it matches
    ''' one of the accepted shapes; any other entry gets a warning.
    ''' </summary>
    Private Sub ADRESSE_NEU_Leave(sender As Object, e As EventArgs) Handles ADRESSE_NEU.Leave
        ASKText = ""
        iBS_SetStatusText("")
        ' Each pattern is one to four digits, one letter A–Z and one trailing digit. For example
        ' "7C2" and "0012B3" match, while "12B" (no trailing digit) and "12345B1" do not.
        If ADRESSE_NEU.Text Like "#[A-Z]#" Or ADRESSE_NEU.Text Like "##[A-Z]#" Or ADRESSE_NEU.Text Like "###[A-Z]#" Or ADRESSE_NEU.Text Like "####[A-Z]#" Then
            ' A matching entry is padded to six characters, e.g. "12B3" becomes "0012B3".
            L_ADR_NORM()
            ' Only 0000A0 is rejected after padding, as in KABME310 ("0A0" gives "0000A0"). The text
            ' stays in the box and only a warning is shown.
            If ADRESSE_NEU.Text = "0000A0" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & ADRESSE_NEU.Text & "' ist nicht plausibel!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            Else
            End If
        Else
            ' A rejected entry stays in the box unchanged, and focus is not forced back.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & ADRESSE_NEU.Text & "' ist nicht plausibel!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If
    End Sub
    ''' <summary>
    ''' Moves ADRESSE_NEU to the next address. It first tries raising the last digit by the step
    ''' IndUeb (1–5). If that does not fit or no step is set, it moves to the next letter that
    ''' appears in AdrBer, resets the digit to 0 and carries into the number after Z.
    ''' </summary>
    Sub L_ADR_PLUS()
        Dim zADR As String
        Dim zNUM As Int32
        Dim zBUC As String
        Dim zDEZ As Int32

        L_ADR_NORM()
        ' L_ADR_NORM sets -1 only for an empty box. The status is put back to 0 so later ASK calls
        ' start clean, and nothing is stepped.
        If DollarStatus < 0 Then DollarStatus = 0 : Exit Sub
        zADR = ADRESSE_NEU.Text
        ' After normalization a value can still be shorter than six characters, such as a lone
        ' digit "5". Such values are left unchanged.
        If zADR.Length < 6 Then Exit Sub
        ' Layout after normalization: characters 0–3 are the number, character 4 is the letter,
        ' and character 5 is the digit.
        zNUM = iBSInt(zADR.Substring(0, 4))
        zBUC = iBSStr(zADR.Substring(4, 1)).Trim
        zDEZ = iBSInt(zADR.Substring(5, 1))
        ' The digit step applies only while the result stays at most 9. With IndUeb 2, "0012B3"
        ' becomes "0012B5", but "0012B8" falls through to the letter step.
        If IndUeb > 0 And IndUeb < 6 Then
            If IndUeb = 1 Then
                If zDEZ < 9 Then
                    zDEZ = zDEZ + 1
                    ADRESSE_NEU.Text = zADR.Substring(0, 5) & zDEZ : Exit Sub
                End If
            ElseIf IndUeb = 2 Then
                If zDEZ < 8 Then
                    zDEZ = zDEZ + 2
                    ADRESSE_NEU.Text = zADR.Substring(0, 5) & zDEZ : Exit Sub
                End If
            ElseIf IndUeb = 3 Then
                If zDEZ < 7 Then
                    zDEZ = zDEZ + 3
                    ADRESSE_NEU.Text = zADR.Substring(0, 5) & zDEZ : Exit Sub
                End If
            ElseIf IndUeb = 4 Then
                If zDEZ < 6 Then
                    zDEZ = zDEZ + 4
                    ADRESSE_NEU.Text = zADR.Substring(0, 5) & zDEZ : Exit Sub
                End If
            ElseIf IndUeb = 5 Then
                If zDEZ < 5 Then
                    zDEZ = zDEZ + 5
                    ADRESSE_NEU.Text = zADR.Substring(0, 5) & zDEZ : Exit Sub
                End If
            End If
        End If
' The letter step starts here. Whenever the new letter is not contained in AdrBer, control returns
' to this point and advances again, so letters missing from AdrBer are skipped. Passing Z on the
' way adds one to the number.
L0:
        ' Z wraps to A and raises the number, e.g. "0012Z4" becomes "0013A0" when AdrBer contains
        ' A.
        If zBUC = "Z" Then
            zNUM = zNUM + 1
            zBUC = "A"
        Else
            If zBUC = "A" Then
                zBUC = "B"
            Else
                If zBUC = "B" Then
                    zBUC = "C"
                Else
                    If zBUC = "C" Then
                        zBUC = "D"
                    Else
                        If zBUC = "D" Then
                            zBUC = "E"
                        Else
                            If zBUC = "E" Then
                                zBUC = "F"
                            Else
                                If zBUC = "F" Then
                                    zBUC = "G"
                                Else
                                    If zBUC = "G" Then
                                        zBUC = "H"
                                    Else
                                        If zBUC = "H" Then
                                            zBUC = "I"
                                        Else
                                            If zBUC = "I" Then
                                                zBUC = "J"
                                            Else
                                                If zBUC = "I" Then
                                                    zBUC = "J"
                                                Else
                                                    If zBUC = "J" Then
                                                        zBUC = "K"
                                                    Else
                                                        If zBUC = "K" Then
                                                            zBUC = "L"
                                                        Else
                                                            If zBUC = "L" Then
                                                                zBUC = "M"
                                                            Else
                                                                If zBUC = "M" Then
                                                                    zBUC = "N"
                                                                Else
                                                                    If zBUC = "N" Then
                                                                        zBUC = "O"
                                                                    Else
                                                                        If zBUC = "O" Then
                                                                            zBUC = "P"
                                                                        Else
                                                                            If zBUC = "P" Then
                                                                                zBUC = "Q"
                                                                            Else
                                                                                If zBUC = "Q" Then
                                                                                    zBUC = "R"
                                                                                Else
                                                                                    If zBUC = "R" Then
                                                                                        zBUC = "S"
                                                                                    Else
                                                                                        If zBUC = "S" Then
                                                                                            zBUC = "T"
                                                                                        Else
                                                                                            If zBUC = "T" Then
                                                                                                zBUC = "U"
                                                                                            Else
                                                                                                If zBUC = "U" Then
                                                                                                    zBUC = "V"
                                                                                                Else
                                                                                                    If zBUC = "V" Then
                                                                                                        zBUC = "W"
                                                                                                    Else
                                                                                                        If zBUC = "W" Then
                                                                                                            zBUC = "X"
                                                                                                        Else
                                                                                                            If zBUC = "X" Then
                                                                                                                zBUC = "Y"
                                                                                                            Else
                                                                                                                If zBUC = "Y" Then
                                                                                                                    zBUC = "Z"
                                                                                                                Else
                                                                                                                    ' A letter outside A–Z, for example a lowercase one,
                                                                                                                    ' stops stepping with a warning and leaves the text
                                                                                                                    ' unchanged.
                                                                                                                    ASKText = ""
                                                                                                                    PutItemID(ASKText, "T0", "Keine gültige Adresse '" & ADRESSE_NEU.Text & "' gefunden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                                                                                                                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                                                                                                                    PutItemID(ASKText, "BI", "W")
                                                                                                                    DollarStatus = 0
                                                                                                                    ASK()
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        'Adressbereiche ueberspringen
        If AdrBer.IndexOf(zBUC) < 0 Then GoTo L0

        ' The number is zero-padded back to four digits, so 13 becomes "0013". A number of five
        ' digits, such as 10000, keeps its length and gives a seven-character address.
        Dim zzz As String = CStr(zNUM)
        If zzz.Length = 4 Then
        ElseIf zzz.Length = 3 Then
            zzz = "0" & zzz
        ElseIf zzz.Length = 2 Then
            zzz = "00" & zzz
        ElseIf zzz.Length = 1 Then
            zzz = "000" & zzz
        End If
        ' A letter step always restarts the digit at 0.
        ADRESSE_NEU.Text = zzz & zBUC & "0"
    End Sub

    ''' <summary>
    ''' Pads ADRESSE_NEU to six characters. A missing trailing digit becomes 0, and short numbers
    ''' get leading zeros. Empty text is flagged with DollarStatus -1 for the caller, and the text
    ''' is left as it is.
    ''' </summary>
    Sub L_ADR_NORM()
        ' In Visual Basic, comparing a string with Nothing also matches the empty string, so an
        ' empty box takes this branch as well.
        If ADRESSE_NEU.Text = Nothing Then DollarStatus = -1 : Exit Sub

        Dim zADR As String = ADRESSE_NEU.Text
        Dim iii As Int32 = zADR.Length
        ' Only the last character is checked. "12B" becomes "12B0", while "12B3" is left as it is.
        If zADR.Substring(iii - 1, 1) >= "0" And zADR.Substring(iii - 1, 1) <= "9" Then
        Else
            ADRESSE_NEU.Text = ADRESSE_NEU.Text & "0"
        End If

        ' Padding depends on the length after the digit was added: "12B3" becomes "0012B3" and
        ' "B0" becomes "0001B0". Lengths 1 and 6 or more are not changed.
        If ADRESSE_NEU.TextLength = 5 Then
            ADRESSE_NEU.Text = "0" & ADRESSE_NEU.Text
        ElseIf ADRESSE_NEU.TextLength = 4 Then
            ADRESSE_NEU.Text = "00" & ADRESSE_NEU.Text
        ElseIf ADRESSE_NEU.TextLength = 3 Then
            ADRESSE_NEU.Text = "000" & ADRESSE_NEU.Text
        ElseIf ADRESSE_NEU.TextLength = 2 Then
            ' With only a letter and a digit there is no number at all, so the number 0001 is put
            ' in front rather than 0000.
            ADRESSE_NEU.Text = "0001" & ADRESSE_NEU.Text
        End If

    End Sub

    ''' <summary>
    ''' While StartMerker is True, changes to the checked state are ignored, so setting the item
    ''' from code at that time does not run L_SCHRIST or open the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Besides the StartMerker guard, a change here only reopens the options menu; the checked
    ''' state is read elsewhere.
    ''' </summary>
    Private Sub tsm_KOBLA_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_KOBLA.CheckedChanged
        If StartMerker Then Exit Sub
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Turns the current cell selection in MEANZ into the MAR flag of each row. Every row is
    ''' visited, so MAR ends up True only on rows that had a selected cell and False on all the
    ''' others.
    ''' </summary>
    Private Sub cms_MARK_Click(sender As Object, e As EventArgs) Handles cms_MARK.Click

        Dim UMKR01 As RowEnumerator = MEANZ.Rows.GetEnumerator
        Dim row As UltraGridRow
        Do While UMKR01.MoveNext
            row = UMKR01.Current
            ' Nine cells are tested. A selection in any other column, including MAR itself, does
            ' not count.
            If row.Cells("ADR").Selected = True Or row.Cells("TEK").Selected = True Or row.Cells("ERG").Selected = True Or row.Cells("BNR").Selected = True _
            Or row.Cells("KZ_").Selected = True Or row.Cells("KOM").Selected = True Or row.Cells("FNR").Selected = True Or row.Cells("HEG").Selected = True Or row.Cells("ZSU").Selected = True Then
                ' The nine selections are cleared after marking, so the grid shows the MAR flag
                ' instead of the highlighted cells.
                row.Cells("MAR").Value = True
                row.Cells("ADR").Selected = False
                row.Cells("TEK").Selected = False
                row.Cells("ERG").Selected = False
                row.Cells("BNR").Selected = False
                row.Cells("KZ_").Selected = False
                row.Cells("KOM").Selected = False
                row.Cells("FNR").Selected = False
                row.Cells("HEG").Selected = False
                row.Cells("ZSU").Selected = False
            Else
                ' Rows without a selected cell are unmarked, even if they were marked before.
                row.Cells("MAR").Value = False
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Only sets the text. The existence check and insert in BLATT_NEU_Leave run only when focus
    ''' later leaves the box.
    ''' </summary>
    Friend Sub BLATT_UEB(ue_Blatt As String)

        BLATT_NEU.Text = ue_Blatt

    End Sub

    ''' <summary>
    ''' Hovering highlights the label with colour FTAbs and a new bold 8-point FTAfx font, and gives
    ''' it focus; leaving restores FTAbi and FTAf0. The other F-labels below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    ''' <summary>
    ''' The focus call here also fires F3_GotFocus, which moves focus straight on to PRANZ or OZANZ,
    ''' so hovering over F3 puts the cursor into one of those fields.
    ''' </summary>
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Entering the source project field shows a hint in the status bar; nothing clears it in this
    ''' handler.
    ''' </summary>
    Private Sub QPNR_Enter(sender As Object, e As EventArgs) Handles QPNR.Enter
        iBS_SetStatusText("Aus diesem Projekt (Quelle) wird kopiert. Projektnummer eingeben-->Enter.")
    End Sub

End Class
