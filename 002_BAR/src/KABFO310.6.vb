' Fills the form's formula entry area for a formula number. With CB_REB checked, a fixed set of
' built-in formulas (0–9 and 15) labels the V/E field pairs, a picture may be shown, and FNR takes
' the active RBANZ row's RNR. Otherwise the formula is read from table KASFOR over ODBC: up to
' eight V/E pairs are labelled from VAR01–VAR08, FOR_AUF shows its HFOR text, and FNR is set to
' "91". Unknown or unreadable formulas show a message through ASK and leave early, and a KASFOR
' formula whose P01 is "K" hands its BEZ to the KABME310 fields and clicks F8.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _fnr is a formula number held as text. The CB_REB branch converts it with iBSInt, so "03"
    ''' and "3" pick the same case. The database branch pads a single character instead, so "3" is
    ''' looked up as "03".
    ''' </summary>
    Private Sub L_FO_ANZ(ByVal _fnr As String)

        If CB_REB.Checked = True Then

            ' An empty REB_BILDER hides the picture. Otherwise the path is the folder, "\F", the
            ' active RBANZ row's RNR and ".png": folder P with RNR 12 gives P\F12.png. The picture
            ' follows RNR, not _fnr.
            If REB_BILDER = "" Then

                PB_FOR.Hide()

            Else

                PB_FOR.Show()

                PB_FOR.ImageLocation = REB_BILDER & "\F" & iBSStr(RBANZ.ActiveRow.Cells("RNR").Value).Trim & ".png"

            End If

            ' L_EIN_INI runs before any field is set. FOR_AUF is cleared because the built-in
            ' formulas carry no formula text.
            L_EIN_INI()

            FOR_AUF.Text = ""

            ' Formula 0 is the only case that also shows and clears R01–R05. Every other case uses
            ' just V/E pairs, with the label in V and E emptied for input.
            If iBSInt(_fnr) = 0 Then

                V01.Visible = True : V01.Value = "W1" : E01.Visible = True : E01.Value = "" : R01.Visible = True : R01.Value = ""
                V02.Visible = True : V02.Value = "W2" : E02.Visible = True : E02.Value = "" : R02.Visible = True : R02.Value = ""
                V03.Visible = True : V03.Value = "W3" : E03.Visible = True : E03.Value = "" : R03.Visible = True : R03.Value = ""
                V04.Visible = True : V04.Value = "W4" : E04.Visible = True : E04.Value = "" : R04.Visible = True : R04.Value = ""
                V05.Visible = True : V05.Value = "W5" : E05.Visible = True : E05.Value = "" : R05.Visible = True : R05.Value = ""

            ElseIf iBSInt(_fnr) = 1 Then

                V01.Visible = True : V01.Value = "a" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "h" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "H" : E03.Visible = True : E03.Value = ""

            ElseIf iBSInt(_fnr) = 2 Then

                V01.Visible = True : V01.Value = "a" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "b" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "α" : E03.Visible = True : E03.Value = ""
                V04.Visible = True : V04.Value = "H" : E04.Visible = True : E04.Value = ""

            ElseIf iBSInt(_fnr) = 3 Then

                V01.Visible = True : V01.Value = "a" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "b" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "c" : E03.Visible = True : E03.Value = ""
                V04.Visible = True : V04.Value = "H" : E04.Visible = True : E04.Value = ""

            ElseIf iBSInt(_fnr) = 4 Then

                V01.Visible = True : V01.Value = "a" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "b" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "H" : E03.Visible = True : E03.Value = ""

            ElseIf iBSInt(_fnr) = 5 Then

                ' Formula 5 is the only case whose labels carry a bracketed suffix, "[F1]" and
                ' "[F2]".
                V01.Visible = True : V01.Value = "a [F1]" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "b [F2]" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "h" : E03.Visible = True : E03.Value = ""
                V04.Visible = True : V04.Value = "H" : E04.Visible = True : E04.Value = ""

            ElseIf iBSInt(_fnr) = 6 Then

                ' Cases 6 and 7 set identical labels.
                V01.Visible = True : V01.Value = "r" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "α" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "H" : E03.Visible = True : E03.Value = ""

            ElseIf iBSInt(_fnr) = 7 Then

                V01.Visible = True : V01.Value = "r" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "α" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "H" : E03.Visible = True : E03.Value = ""

            ElseIf iBSInt(_fnr) = 8 Then

                V01.Visible = True : V01.Value = "R" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "r" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "α" : E03.Visible = True : E03.Value = ""
                V04.Visible = True : V04.Value = "H" : E04.Visible = True : E04.Value = ""

            ElseIf iBSInt(_fnr) = 9 Then

                V01.Visible = True : V01.Value = "s" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "h" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "H" : E03.Visible = True : E03.Value = ""

            ElseIf iBSInt(_fnr) = 15 Then

                ' Formula 15 uses five pairs, with upper-case labels first and lower-case ones
                ' after H.
                V01.Visible = True : V01.Value = "A" : E01.Visible = True : E01.Value = ""
                V02.Visible = True : V02.Value = "B" : E02.Visible = True : E02.Value = ""
                V03.Visible = True : V03.Value = "H" : E03.Visible = True : E03.Value = ""
                V04.Visible = True : V04.Value = "a" : E04.Visible = True : E04.Value = ""
                V05.Visible = True : V05.Value = "b" : E05.Visible = True : E05.Value = ""

            Else

                ' Any number outside 0–9 and 15 builds a warning with T0 text, an OK button in B0
                ' and BI "W", resets DollarStatus and calls ASK. It then returns, so FNR keeps its
                ' old value and the final F8/focus step is skipped.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Formel '" & iBSInt(_fnr) & "' existiert (als REB Formel) nicht!")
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
                Exit Sub

            End If
            ' FNR receives the active RBANZ row's RNR, converted with iBSInt, not _fnr itself.
            FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("RNR").Value)

        Else

            PB_FOR.Hide()

            ' Pads to two characters to match NUMMER, e.g. "7" becomes "07". Longer values and an
            ' empty string are passed through unchanged.
            If _fnr.Length = 1 Then _fnr = "0" & _fnr

            ' **************************************************************
            Using cmdTmp As New OdbcCommand()
                ' The command is disposed at End Using. The ODBC query uses a positional ?
                ' placeholder, bound as Char to the padded number.
                cmdTmp.Parameters.Clear()
                Try
                    cmdTmp.Connection = cnnPGMKAIBS

                    cmdTmp.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
                    cmdTmp.Parameters.Add("NUMMER", OdbcType.Char).Value = _fnr
                    cmdTmp.CommandType = CommandType.Text

                    daKASFOR.SelectCommand = cmdTmp

                    ' A fresh DataTable on each call keeps rows from an earlier lookup out of this
                    ' result.
                    dtKASFOR = New DataTable
                    dtKASFOR.Clear()

                    ' Daten lesen
                    daKASFOR.Fill(dtKASFOR)

                    ' **************************************************************
                    If dtKASFOR.Rows.Count = 0 Then

                        ' When no row matches, the message names the FNR cell of the active FOANZ
                        ' row rather than _fnr, with BI "F". The method returns before L_EIN_INI,
                        ' so the fields stay as they were.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Kann die Formel '" & iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim & "' nicht lesen!")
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

                    ' Only the first returned row is used. If its P01 is "K", BEZ goes to
                    ' KABME310_TERM, KABME310_KZ becomes "*", and the other two fields are
                    ' cleared. F8 is then enabled and clicked, and the method returns at once,
                    ' skipping the field setup and the final F8 disable.
                    If iBSStr(dtKASFOR.Rows(0).Item("P01")).Trim = "K" Then
                        KABME310_TERM = iBSStr(dtKASFOR.Rows(0).Item("BEZ")).Trim : KABME310_KZ = "*" : KABME310_KOM_9 = "" : KABME310_FAKTOR = "" : F8.Enabled = True : F8.PerformClick() : Exit Sub
                    End If
                    L_EIN_INI()

                    FOR_AUF.Text = iBSStr(dtKASFOR.Rows(0).Item("HFOR")).Trim

                    ' Each non-empty VARnn column shows its V/E pair with the trimmed name and
                    ' adds one to AnzahlVariable. Gaps are allowed: VAR01 and VAR03 set with VAR02
                    ' blank shows pairs 1 and 3 and adds 2. AnzahlVariable is only added to here,
                    ' never reset.
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR01")).Trim <> "" Then
                        V01.Visible = True : V01.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR01")).Trim : E01.Visible = True : E01.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR02")).Trim <> "" Then
                        V02.Visible = True : V02.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR02")).Trim : E02.Visible = True : E02.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR03")).Trim <> "" Then
                        V03.Visible = True : V03.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR03")).Trim : E03.Visible = True : E03.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR04")).Trim <> "" Then
                        V04.Visible = True : V04.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR04")).Trim : E04.Visible = True : E04.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR05")).Trim <> "" Then
                        V05.Visible = True : V05.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR05")).Trim : E05.Visible = True : E05.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR06")).Trim <> "" Then
                        V06.Visible = True : V06.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR06")).Trim : E06.Visible = True : E06.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR07")).Trim <> "" Then
                        V07.Visible = True : V07.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR07")).Trim : E07.Visible = True : E07.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    If iBSStr(dtKASFOR.Rows(0).Item("VAR08")).Trim <> "" Then
                        V08.Visible = True : V08.Value = iBSStr(dtKASFOR.Rows(0).Item("VAR08")).Trim : E08.Visible = True : E08.Value = "" : AnzahlVariable = AnzahlVariable + 1
                    End If
                    ' Every formula read from KASFOR gets the fixed FNR "91", regardless of _fnr.
                    FNR.Value = "91"
                    FOR_AUF.Show()
                Catch ex As Exception
                    ' Fehlermeldung zusammenstellen und anzeigen
                    Dim myTrace As New StackTrace
                    ' Any exception is passed to Fehlermeldung with the current stack trace. The
                    ' method then returns, so the closing F8/focus step is not reached.
                    Dim FM As New Fehlermeldung(myTrace, ex, False, "")
                    Return
                Finally
                End Try
            End Using
            ' **************************************************************
        End If

        ' Only the successful paths of both branches reach this step, which disables F8 and puts
        ' the cursor into E01, the first entry field.
        F8.Enabled = False : E01.Focus()

    End Sub

End Class
