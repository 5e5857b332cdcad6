' Evaluates and saves one calculation entry (Ansatz) for an address in KABMED. L_ME_REB can first
' warn when the address already has an entry, then gets the expression AW1 from L_REB and lets
' L_ME_AW resolve address references in it. It evaluates AW1 with rechner1, scales the result by
' the factor and rounds it, deletes the old KABMED row for the same company, project and address,
' and inserts a new row through daKABMED. It then may neutralise rows flagged S for the current
' OZ, reloads the grid, reselects a row and clears the inputs. DollarStatus and ASKText carry
' dialog and error results between ASK, L_REB and L_ME_AW.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_ME_REB()

        ' Result of the evaluation; it is written to ERG only after rounding to nako decimals.
        Dim ME1 As Decimal
        ME1 = 0

        ' Keeps the address as it was on entry, before F11 below can change ADRESSE; it is used to
        ' find and reselect the saved row in MEANZ after reloading.
        Dim AKTADRESSE As String = ADRESSE.Value

        Dim transAktion As New Odbc.OdbcCommand

        'neuer Adressvorschlag
        If AdressePlus1 = "" Then
            ' With an empty AdressePlus1 the duplicate check is skipped and dtKABMED is not
            ' refilled here, so the new row later uses whatever table dtKABMED already holds.
            GoTo SpeichernRechnung
        End If

        Try
            ' Clearing first stops parameters from an earlier use of the command from piling up,
            ' because the ODBC ? placeholders bind by position.
            transAktion.Parameters.Clear()

            transAktion.Connection = cnnPGMKAIBS
            transAktion.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            transAktion.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            transAktion.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            transAktion.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADRESSE.Value
            transAktion.CommandType = CommandType.Text

            daKABMED.SelectCommand = transAktion
            dtKABMED = New DataTable
            dtKABMED.Clear()
            ' The fill keeps the table's schema for NewRow later; the filled rows stay Unchanged,
            ' so the Update at the end sends only the added row.
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then
                PutItemID(ASKText, "T0", "Ein Ansatz mit der Adresse '" & ADRESSE.Value & "' ist bereits vorhanden!")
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
                PutItemID(ASKText, "BI", "W")
                ' DollarStatus is reset before ASK so that an old value is not read as the
                ' dialog's answer.
                DollarStatus = 0
                ASK()
                ' Only a DollarStatus above 1 after the dialog ends the save. Any lower value goes
                ' on, and the existing entry is deleted and replaced below.
                If DollarStatus > 1 Then
                    Exit Sub
                End If
            End If


        Catch ex As Exception
        Finally
            ' Any error in the check is swallowed, so a failed query just lets the save go ahead.
            If transAktion IsNot Nothing Then transAktion.Dispose()
        End Try

SpeichernRechnung:

        'Neuer Ansatz
        If ADRESSE.Value = "" Then
            ' An empty address runs the F11 button's click handler before the address is read
            ' again below.
            F11.PerformClick()
        End If

        Dim AW1 As String = ""
        Dim FAK As Decimal = 0

        ' L_REB builds the expression text in AW1 from the formula number, the five inputs and the
        ' five operator fields; a DollarStatus of -1 means required inputs were missing.
        L_REB(iBSInt(FNR.Value), E01.Value, E02.Value, E03.Value, E04.Value, E05.Value, R01.Value, R02.Value, R03.Value, R04.Value, R05.Value, AW1)

        If DollarStatus = -1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben nicht alle benötigten Werte eingegeben.")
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
            ' Focus goes back to the first input so the user can complete the entry; nothing has
            ' been written yet.
            E01.Focus()
            Exit Sub
        End If

        ' Matches one or more digits, an uppercase letter and a digit anywhere in AW1, for example
        ' "12B3*2". The loop ends only when AW1 no longer matches, so each call of L_ME_AW must
        ' either replace such a reference in AW1 or set DollarStatus below 0.
        Do While AW1 Like "*#[A-Z]#*" Or AW1 Like "*##[A-Z]#*" Or AW1 Like "*###[A-Z]#*" Or AW1 Like "*####[A-Z]#*"
            L_ME_AW(AW1)
            If DollarStatus < 0 Then
                E01.Focus()
                Exit Sub
            End If
        Loop

        Try
            ' Lowercases the names PI, SIN and TAN for the evaluator; if AW1 is Nothing, Replace
            ' throws and the method quits without a message.
            AW1 = AW1.Replace("PI", "pi")
            AW1 = AW1.Replace("SIN", "sin")
            AW1 = AW1.Replace("TAN", "tan")
        Catch ex As Exception
            Exit Sub
        End Try

        ' Turns "**" into "^", so "3**2" reaches Eval as "3^2".
        AW1 = AW1.Replace("**", "^")

        'Ansatz auswerten
        rechner1 = New rechnen

        Try

            ' FAK is read again from the field here, so a factor changed after L_REB still
            ' applies.
            FAK = iBSDec(FAKTOR.Value)

            'neu seit 11.04.23
            If FAK = 0 Or FAK = 1 Then
                ' A factor of 0 is treated like 1, so an empty or zero factor leaves the value
                ' unscaled instead of zeroing it.
                ME1 = Math.Round(rechner1.Eval(AW1, GRADEINGABEN), 6, MidpointRounding.AwayFromZero)
            Else
                ' For example, Eval giving 2.5 and FAK 3 yields 7.5; a negative factor keeps its
                ' sign in the result.
                ME1 = Math.Round(FAK * (rechner1.Eval(AW1, GRADEINGABEN)), 6, MidpointRounding.AwayFromZero)
            End If

            ' The value is rounded twice, first to 6 places and then to nako places: 1.23456789
            ' becomes 1.234568 and, with nako 3, 1.235.
            ME1 = Math.Round(ME1, nako, MidpointRounding.AwayFromZero)
        Catch ex As Exception
            ASKText = ""
            ' An empty expression gets its own message; any other failure shows the expression
            ' text that could not be evaluated.
            If AW1 = "" Then
                PutItemID(ASKText, "T0", "Sie haben nichts eingegeben!?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Geben Sie bitte einen Rechenansatz oder einen Kommentar ein!")
            Else
                PutItemID(ASKText, "T0", "Fehler bei der Auswertung von:")
                PutItemID(ASKText, "T1", AW1)
                PutItemID(ASKText, "T2", "Bitte überprüfen!")
            End If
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
            E01.Focus()
            Exit Sub
        End Try

        Try
            transAktion.Connection = cnnPGMKAIBS
            transAktion.Parameters.Clear()
            ' The old entry for this address is removed first, so the insert below replaces it
            ' instead of adding a second row; a failed delete is swallowed.
            transAktion.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            transAktion.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            transAktion.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            transAktion.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADRESSE.Value
            transAktion.CommandType = CommandType.Text
            transAktion.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            If transAktion IsNot Nothing Then transAktion.Dispose()
        End Try

        ' The new row takes its columns from dtKABMED, so that table must already hold the KABMED
        ' schema.
        Dim row As DataRow = dtKABMED.NewRow()

        Try

            row("FIRMA") = PR_FIRMA
            row("PROJEKT") = PROJEKT_NR
            row("BLATT") = BLATT.Value
            row("ADRESSE") = iBSStr(ADRESSE.Value).Trim
            row("FORMEL") = iBSInt(FNR.Value)

            row("OZ") = OZAktuell 'von 116 auf 21

            ' MKZ comes from the BLANZ row whose BNR equals the current sheet: LV gives 1, VA 2,
            ' GS 9 and any other code 3. With no matching sheet row, MKZ is not set at all.
            For Each RID As UltraGridRow In BLANZ.Rows
                If iBSStr(RID.Cells("BNR").Value).Trim = iBSStr(BLATT.Value).Trim Then
                    If iBSStr(RID.Cells("BKZ").Value).Trim = "LV" Then
                        row("MKZ") = 1
                        Exit For
                    ElseIf iBSStr(RID.Cells("BKZ").Value).Trim = "VA" Then
                        row("MKZ") = 2
                        Exit For
                    ElseIf iBSStr(RID.Cells("BKZ").Value).Trim = "GS" Then
                        row("MKZ") = 9
                        Exit For
                    Else
                        row("MKZ") = 3
                        Exit For
                    End If
                End If
            Next

            row("KZ") = KZ.Value
            row("KOMMENTAR") = KOM_9.Value

            ' An input that looks like an address reference is kept as text in ADR1 with WERT1
            ' null; an empty input stores null and any other input is stored as a decimal. The
            ' same rule is repeated for inputs 2 to 5.
            If E01.Value Like "*#[A-Z]#*" = True Or E01.Value Like "*##[A-Z]#*" = True Or E01.Value Like "*###[A-Z]#*" = True Or E01.Value Like "*####[A-Z]#*" = True Then
                row("ADR1") = E01.Value
                row("WERT1") = DBNull.Value
            Else
                If E01.Value = "" Then
                    row("WERT1") = DBNull.Value
                Else
                    row("WERT1") = iBSDec(E01.Value)
                End If
            End If

            If E02.Value Like "*#[A-Z]#*" = True Or E02.Value Like "*##[A-Z]#*" = True Or E02.Value Like "*###[A-Z]#*" = True Or E02.Value Like "*####[A-Z]#*" = True Then
                row("ADR2") = E02.Value
                row("WERT2") = DBNull.Value
            Else
                If E02.Value = "" Then
                    row("WERT2") = DBNull.Value
                Else
                    row("WERT2") = iBSDec(E02.Value)
                End If
            End If

            If E03.Value Like "*#[A-Z]#*" = True Or E03.Value Like "*##[A-Z]#*" = True Or E03.Value Like "*###[A-Z]#*" = True Or E03.Value Like "*####[A-Z]#*" = True Then
                row("ADR3") = E03.Value
                row("WERT3") = DBNull.Value
            Else
                If E03.Value = "" Then
                    row("WERT3") = DBNull.Value
                Else
                    row("WERT3") = iBSDec(E03.Value)
                End If
            End If


            If E04.Value Like "*#[A-Z]#*" = True Or E04.Value Like "*##[A-Z]#*" = True Or E04.Value Like "*###[A-Z]#*" = True Or E04.Value Like "*####[A-Z]#*" = True Then
                row("ADR4") = E04.Value
                row("WERT4") = DBNull.Value
            Else
                If E04.Value = "" Then
                    row("WERT4") = DBNull.Value
                Else
                    row("WERT4") = iBSDec(E04.Value)
                End If
            End If

            If E05.Value Like "*#[A-Z]#*" = True Or E05.Value Like "*##[A-Z]#*" = True Or E05.Value Like "*###[A-Z]#*" = True Or E05.Value Like "*####[A-Z]#*" = True Then
                row("ADR5") = E05.Value
                row("WERT5") = DBNull.Value
            Else
                If E05.Value = "" Then
                    row("WERT5") = DBNull.Value
                Else
                    row("WERT5") = iBSDec(E05.Value)
                End If

            End If

            'neu: 14.06.2024
            If iBSInt(row("FORMEL")) = 0 Then
                ' With formula 0, "=" goes into the operator after the last filled input. For
                ' example, with inputs 1 to 3 filled and E04 empty, R03 becomes "=". This changes
                ' the form field itself before RZ1 to RZ5 are copied.
                If E02.Value = "" Then
                    R01.Value = "="
                ElseIf E03.Value = "" Then
                    R02.Value = "="
                ElseIf E04.Value = "" Then
                    R03.Value = "="
                ElseIf E05.Value = "" Then
                    R04.Value = "="
                Else
                    R05.Value = "="
                End If
            End If
            'bis hier hin


            row("RZ1") = R01.Value
            row("RZ2") = R02.Value
            row("RZ3") = R03.Value
            row("RZ4") = R04.Value
            row("RZ5") = R05.Value

            ' ERG holds the rounded result including the factor's sign, while FAKTOR below is
            ' stored without its sign.
            row("ERG") = ME1

            ' ZSU is always stored as 0 for a new row.
            row("ZSU") = 0

            If iBSDec(FAKTOR.Value) < 0 Then
                ' A factor of -2.5 is stored as FAKTOR 2.5 with VZ "-"; for other factors VZ is
                ' left at the row's default.
                row("FAKTOR") = iBSDec(FAKTOR.Value) * -1
                row("VZ") = "-"
            Else
                row("FAKTOR") = iBSDec(FAKTOR.Value)
            End If

            row("DATUM") = Date.Today

            'neu in KARBA 21.02.2024
            row("ERFASSER") = BENUTZER

            'neu seit 27.02.2024
            If tsm_KTR.Checked And DD_KTR.Visible Then
                ' The cost unit is the text before the first "·", trimmed, so "100 · X" stores
                ' "100"; it is set only when the menu item is checked and the drop-down is shown.
                Dim ABT() As String = DD_KTR.Text.Split("·")
                row("KTR") = iBSStr(ABT(0)).Trim
            End If

            'sh. BEProto C
            dtKABMED.Rows.Add(row)

            Try
                ' A failed insert is reported through Fehlermeldung and the method stops, so the
                ' old row is already gone while no new row exists.
                daKABMED.Update(dtKABMED)
            Catch ex As Exception
                Dim updateMeldung = New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

        Catch ex As Exception
            Dim zeileMeldung = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally

        End Try

        ' Once the entry is saved, rows of the current OZ flagged S are neutralised when the new
        ' flag is empty, Z, E or P: their flag becomes '*', TERM moves into KOM and ERG becomes 0.
        If SchmeOK Then
            If KZ.Value = "" Or KZ.Value = "Z" Or KZ.Value = "E" Or KZ.Value = "P" Then
                Try

                    transAktion.Connection = cnnPGMKAIBS
                    transAktion.Parameters.Clear()
                    transAktion.CommandText = "UPDATE KABMED SET KZ = '*', KOM = TERM, TERM = '', ERG = 0 WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ = ?"
                    transAktion.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    transAktion.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    transAktion.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                    transAktion.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = "S"
                    transAktion.CommandType = CommandType.Text

                    ' The count of changed rows decides whether the information dialog is shown at
                    ' all.
                    Dim INUM = transAktion.ExecuteNonQuery
                    If INUM > 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es wurden '" & INUM & "' Schätzmengen neutralisiert!")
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
                    End If

                Catch ex As Exception
                Finally
                    If transAktion IsNot Nothing Then transAktion.Dispose()
                End Try
            End If
        End If

        ' Reloading the grid after the insert makes MEANZ show the saved row before one is
        ' reselected.
        L_EIN_INI()
        L_ME_ANZ()

        If AktuellerIndex > 0 Then
            ' A stored index past the end is clamped to the last row; with an empty grid it
            ' becomes -1, and the error from Rows(-1) is swallowed.
            If AktuellerIndex > MEANZ.Rows.Count - 1 Then
                AktuellerIndex = MEANZ.Rows.Count - 1
            End If
            Try
                MEANZ.Rows(AktuellerIndex).Activated = True
                MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
            Catch ex As Exception
            End Try
        Else
            ' With no stored index, the row whose ADR equals the address captured on entry is
            ' activated, selected and scrolled into view.
            For Each RID As UltraGridRow In MEANZ.Rows
                If iBSStr(RID.Cells("ADR").Value) = AKTADRESSE Then
                    RID.Activated = True
                    RID.Selected = True
                    MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
                    Exit For
                End If
            Next
        End If

        ' The index is cleared so the next save does not reuse this position.
        AktuellerIndex = 0

        ' After the save, the F11 handler runs again and the input fields are cleared for the next
        ' entry.
        F11.PerformClick()
        TERM.Value = ""
        KZ.Value = ""
        KOM_9.Value = ""
        FAKTOR.Value = ""
        F7.Text = "F7:Ende"
        L_AUF_MIT()
        FNR.Value = ""

    End Sub

End Class
