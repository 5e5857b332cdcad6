' Commits the entry line of the form. Unless KZ marks it as a comment ('*'), the term in TERM is
' checked, normalised and evaluated by a rechnen instance, scaled by FAKTOR and rounded to nako
' decimals. The result is written as new KABMED rows through dtKABMED and daKABMED: either a
' single comment row, or one row per piece that L_ME_SPLIT leaves in ttab, with consecutive pieces
' linked by next and previous addresses. Depending on KZ and SchmeOK, existing 'S' rows of the
' current OZ are turned into comment rows by a direct ODBC UPDATE. The grid is then rebuilt by
' L_ME_ANZ, the cursor row is restored, the following address is checked for existing rows and the
' inputs are cleared. Dialogs are built in ASKText and shown by ASK, and DollarStatus carries the
' answer back.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Each input check that fails shows a dialog and leaves with Exit Sub before any row is
    ''' written. TERM, KZ, KOM_9 and FAKTOR therefore keep their contents for correction. They are
    ''' cleared only when the method runs to its end.
    ''' </summary>
    Public Sub L_ME_OK() 'neu wegen Cursor                     »abgeleitet«
        Dim ERG As Decimal = 0
        Dim FaktorWert As Decimal = 0
        Dim KomText As String = ""
        ' The address is saved here because the split loop below overwrites ADRESSE piece by piece
        ' and ends with it empty. The grid row to reselect is later found by this saved value.
        Dim MerkAdresse As String = CType(ADRESSE.Value, String)

        ' A '*' line skips the term check, the address check and the evaluation, so ERG stays 0
        ' for it.
        If Me.KZ.Value = "*" Then
        Else
            KomText = iBSStr(Me.KOM_9.Value).Trim

            ' An empty term aborts without a message and puts the focus back on TERM.
            If Me.TERM.Value = "" Then
                Me.TERM.Focus()
                Exit Sub
            End If

            ' The address is padded to six characters with leading zeros, and its first four must
            ' not all be zero. For example "12" becomes "000012" and is rejected, while "1234A0"
            ' passes with "1234".
            If iBSStr(Me.ADRESSE.Value).PadLeft(6, "0"c).Substring(0, 4) = "0000" Then
                ' Dialog pattern used throughout: ASKText is rebuilt from empty, and the text
                ' lines T0–T5 and buttons B0–B5 are set with unused slots blank. BI picks the
                ' dialog kind ("W", "F" or "I").
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine gültige Adresse eingeben!")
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
                ' DollarStatus is reset before every ASK, so whatever is read from it afterwards
                ' comes from this dialog.
                DollarStatus = 0
                ASK()
                Me.ADRESSE.Focus()
                Exit Sub
            End If

            ' KeineTrigger is held True while the code itself rewrites TERM and is set back to
            ' False once the rewrite is done. The same bracket is used around the later rewrites.
            KeineTrigger = True
            Dim Ansatz As String = CType(Me.TERM.Value, String)
            ' IndexOf returns -1 for each missing operator, so a term without any of + - * / gives
            ' 10 - 4 = 6. Any operator found at index i adds i + 1 ≥ 1, so 6 means "no operator".
            ' Example: "3*4" gives 10 - 1 - 1 + 1 - 1 = 8.
            Dim OpZahl As Integer = 10 + Ansatz.IndexOf("+") + Ansatz.IndexOf("-") + Ansatz.IndexOf("*") + Ansatz.IndexOf("/")
            ' A plain non-zero number without operators is reformatted with digit grouping and the
            ' project's decimal places. Only such a plain number keeps this formatted TERM below.
            If OpZahl = 6 And iBSDec(Ansatz) <> 0 Then
                ' nako 0, 1 and 2 give that many decimals; any other value, including 3 and above
                ' or a negative one, falls through to three decimals.
                If nako = 0 Then
                    Me.TERM.Value = iBSDec(Ansatz).ToString("###,###,##0")
                ElseIf nako = 1 Then
                    Me.TERM.Value = iBSDec(Ansatz).ToString("###,###,##0.0")
                ElseIf nako = 2 Then
                    Me.TERM.Value = iBSDec(Ansatz).ToString("###,###,##0.00")
                Else
                    Me.TERM.Value = iBSDec(Ansatz).ToString("###,###,##0.000")
                End If
            End If

            ' The length limit applies only when an "=" exists after the first character and TERM
            ' has 39 or more characters. Only then is the text after "=" (the comment part)
            ' checked.
            If Ansatz.IndexOf("=") > 0 And Me.TERM.TextLength > 38 Then
                Dim KomTeile(2) As String
                ' The split replaces the preallocated array. KomTeile(1) is the text between the
                ' first and second "=", and a non-empty comment there makes the combined entry too
                ' long.
                KomTeile = Me.TERM.Text.Split("=")
                If KomTeile(1) <> "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Ansatz:")
                    PutItemID(ASKText, "T1", CType(Me.TERM.Value, String))
                    PutItemID(ASKText, "T2", "wird mit dem Kommentar:")
                    PutItemID(ASKText, "T3", KomTeile(1))
                    PutItemID(ASKText, "T4", "zu lang!")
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
                    Me.TERM.Focus()
                    Exit Sub
                End If
            End If

            ' An "=" is appended to the visible TERM only. Ansatz still holds the original text,
            ' which matters for the split below.
            If Ansatz.IndexOf("=") < 0 Then Me.TERM.Value = Me.TERM.Value & "="
            KeineTrigger = False

            Dim Teile(2) As String
            ' Because Ansatz is the original text, a term typed without "=" splits into just one
            ' element. Teile(0) is the formula part and Teile(1), when present, the comment part.
            Teile = Ansatz.Split("=")
            DollarStatus = 0
            ' The loop runs while the formula has a lowercase letter framed by digits, such as
            ' "12a3". It uppercases the whole formula part, which also turns names like "sin" into
            ' "SIN"; those are lowered again before evaluation.
            Do While Teile(0) Like "*#[a-z]#*" Or Teile(0) Like "*##[a-z]#*" Or Teile(0) Like "*###[a-z]#*" Or Teile(0) Like "*####[a-z]#*"
                Teile(0) = Teile(0).ToUpper
            Loop

            KeineTrigger = True
            Try
                ' If() evaluates only the chosen branch. A plain number keeps its formatted TERM,
                ' and anything else is shown as formula with "^" written as "**", then "=", then
                ' the comment. Without an "=" in Ansatz, Teile(1) does not exist and the access
                ' throws.
                Me.TERM.Value = If(OpZahl = 6 And iBSDec(Ansatz) <> 0, Me.TERM.Value, Teile(0).Replace("^", "**") & "=" & Teile(1))
            Catch ex As Exception
                ' Reached when Teile has no second element: TERM then shows the formula followed
                ' by a bare "=".
                Me.TERM.Value = Teile(0).Replace("^", "**") & "="
            End Try
            KeineTrigger = False

            ' The loop repeats while an uppercase letter sits between digits, the shape of an
            ' address such as "1234A5". It stops only when L_ME_AW has changed Teile(0) so the
            ' pattern no longer matches, or has set DollarStatus below zero, which aborts the
            ' whole commit.
            Do While Teile(0) Like "*#[A-Z]#*" Or Teile(0) Like "*##[A-Z]#*" Or Teile(0) Like "*###[A-Z]#*" Or Teile(0) Like "*####[A-Z]#*"
                L_ME_AW(Teile(0))
                If DollarStatus < 0 Then
                    Me.TERM.Focus()
                    Exit Sub
                End If
            Loop

            ' These names may have been uppercased by the loop above and are lowered again for the
            ' evaluator.
            Teile(0) = Teile(0).Replace("PI", "pi")
            Teile(0) = Teile(0).Replace("SIN", "sin")
            Teile(0) = Teile(0).Replace("TAN", "tan")
            ' Every "." is removed, so "1.250" reaches the evaluator as "1250".
            Teile(0) = Teile(0).Replace(".", "")
            ' "**" is only the display form; the evaluator receives "^" again.
            Teile(0) = Teile(0).Replace("**", "^")

            ' A fresh evaluator is created on each commit, and its result depends on GRADEINGABEN
            ' as well as on the formula text.
            rechner1 = New rechnen 'instanzieren
            Try
                FaktorWert = iBSDec(Me.FAKTOR.Value)
                ' A factor of 0 is treated like 1, so an empty or zero FAKTOR yields the plain
                ' evaluation instead of 0.
                If FaktorWert = 0 Or FaktorWert = 1 Then
                    ERG = Math.Round(rechner1.Eval(Teile(0), GRADEINGABEN), 6, MidpointRounding.AwayFromZero)
                Else
                    ERG = Math.Round(FaktorWert * rechner1.Eval(Teile(0), GRADEINGABEN), 6, MidpointRounding.AwayFromZero)
                End If
                ' Rounding happens twice: first to six places, then to nako places, both with
                ' midpoints away from zero. Example: FAKTOR 2.5 and Eval 4.13 give 10.325, which
                ' becomes 10.33 with nako 2.
                ERG = Math.Round(ERG, nako, MidpointRounding.AwayFromZero)

                ' With the REB2009 option a negative result is accepted only when the factor
                ' itself is negative. "3-5" with factor 0 gives -2 and is rejected, while "2" with
                ' factor -1 gives -2 and passes.
                If ERG < 0 And REB2009 And FaktorWert >= 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Ergebnis wird negativ und Sie haben im Projekt die 'REB2009' Option gesetzt.")
                    PutItemID(ASKText, "T1", "siehe: Projektverwaltung-->Optionen-->Mengenermittlung")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "Laut REB ist aber ein negatives Ergebnis nur mit dem Faktor '-1' zu erreichen!")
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
                    Me.TERM.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ASKText = ""
                ' Any exception from the evaluation, the factor handling or the REB block lands
                ' here. The message depends only on whether TERM is empty.
                If Me.TERM.Value = "" Then
                    PutItemID(ASKText, "T0", "Sie haben nichts eingegeben!?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Geben Sie bitte einen Rechenansatz oder einen Kommentar ein!")
                Else
                    PutItemID(ASKText, "T0", "Fehler bei der Auswertung von:")
                    PutItemID(ASKText, "T1", CType(Me.TERM.Value, String))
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
                ' This dialog uses kind "F", where the input checks above use "W".
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Me.TERM.Focus()
                Exit Sub
            End Try
        End If

        ' This runs after the input checks, so only an 'S' line that passed them turns this OZ's
        ' earlier estimate rows into comments. Those rows keep their text in KOM, with TERM cleared
        ' and ERG 0. The new line is written later, so only it stays an estimate. Errors here are
        ' ignored.
        If Me.KZ.Value = "S" Then
            If SchmeOK = True Then
                Dim OdbcCom As New System.Data.Odbc.OdbcCommand
                Try
                    OdbcCom.Connection = cnnPGMKAIBS
                    OdbcCom.Parameters.Clear()
                    OdbcCom.CommandText = "UPDATE KABMED SET " & _
                    "KZ = '*', " & _
                    "KOM = TERM, " & _
                    "TERM = '', " & _
                    "ERG = 0 " & _
                    " WHERE" & _
                    " FIRMA = ? AND" & _
                    " PROJEKT = ? AND" & _
                    " OZ = ? AND" & _
                    " KZ = ?"

                    ' ODBC binds "?" placeholders by position, not by name, so these Add calls
                    ' must stay in the order of FIRMA, PROJEKT, OZ, KZ in the WHERE clause.
                    OdbcCom.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    OdbcCom.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    OdbcCom.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                    OdbcCom.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = "S"

                    OdbcCom.CommandType = CommandType.Text
                    OdbcCom.ExecuteNonQuery()
                Catch ex As Exception

                Finally
                    If OdbcCom IsNot Nothing Then OdbcCom.Dispose()
                End Try
            End If

        End If

        ' Both helpers run for comment and formula lines alike, after any 'S' neutralisation and
        ' before the new rows are built.
        L_ME_PRU()
        L_ADR_NORM()


        'Begin*****JUNI 2019: KOMMENTARE IM COMBO HINZUFÜGEN*****
        If Me.KZ.Value = "*" Then 'keine Prüfung --> Kommentar soll immer im Combo hinzugefügt werden
            ' Despite its name, addKomment True means the text is already in dtKOM, so it is not
            ' added a second time.
            Dim addKomment As Boolean = False
            'Prüfen ob der Kommentar vorhanden ist.
            For Each row As DataRow In dtKOM.Rows
                ' The comparison uses the trimmed TERM text, which is the same form that is added
                ' below.
                If row("KOM") = iBSStr(Me.TERM.Value).Trim Then
                    addKomment = True
                    Exit For
                End If
            Next

            'Kommentar hinzufügen, wenn nicht vorhanden
            If addKomment = False Then
                dtKOM.Rows.Add(iBSStr(Me.TERM.Value).Trim)
            End If
            ' The dropdown is rebuilt from dtKOM on every comment commit, so a newly added comment
            ' appears at once.
            Me.TSDD_KOM.DropDownItems.Clear()
            If Me.tsm_DD_KOM.Checked Then
                ' When the menu option is checked the list is sorted alphabetically through the
                ' DefaultView. Otherwise the table order is used in reverse, so the most recently
                ' added comment comes first.
                dtKOM.DefaultView.Sort = "KOM ASC"
                For i As Integer = 0 To dtKOM.DefaultView.Count - 1
                    Me.TSDD_KOM.DropDownItems.Add(dtKOM.DefaultView(i)("KOM"))
                Next
            Else
                For i As Integer = dtKOM.Rows.Count - 1 To 0 Step -1
                    Me.TSDD_KOM.DropDownItems.Add(dtKOM.Rows(i)("KOM"))
                Next
            End If

            '//-------------- Daten in die Tabelle kopieren f. d. Laborbetrieb ------
            Dim dRowKABMED As DataRow = Me.dtKABMED.NewRow
            Try


                ' A comment row stores the entered text in KOM, with KOMMENTAR empty and ERG, ZSU
                ' and FAKTOR all 0. It gets no ADRNAE or ADRVOR link.
                dRowKABMED("FIRMA") = PR_FIRMA
                dRowKABMED("PROJEKT") = PROJEKT_NR
                dRowKABMED("BLATT") = Me.BLATT.Value
                dRowKABMED("ADRESSE") = iBSStr(Me.ADRESSE.Value).Trim
                dRowKABMED("OZ") = OZAktuell

                ' MKZ comes from the BLANZ row whose BNR equals the current sheet: BKZ "LV" gives
                ' 1, "VA" 2, "GS" 9, and any other value 3. If no row matches, MKZ is left unset.
                For Each bRow As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.BLANZ.Rows
                    If iBSStr(bRow.Cells("BNR").Value).Trim = iBSStr(Me.BLATT.Value).Trim Then
                        If iBSStr(bRow.Cells("BKZ").Value).Trim = "LV" Then
                            dRowKABMED("MKZ") = 1
                        ElseIf iBSStr(bRow.Cells("BKZ").Value).Trim = "VA" Then
                            dRowKABMED("MKZ") = 2
                        ElseIf iBSStr(bRow.Cells("BKZ").Value).Trim = "GS" Then
                            dRowKABMED("MKZ") = 9
                        Else
                            dRowKABMED("MKZ") = 3
                        End If
                        Exit For
                    End If
                Next


                dRowKABMED("KZ") = "*"

                dRowKABMED("KOM") = Me.TERM.Value

                dRowKABMED("KOMMENTAR") = ""

                dRowKABMED("ERG") = 0

                dRowKABMED("ZSU") = 0

                dRowKABMED("FAKTOR") = 0

                dRowKABMED("DATUM") = Date.Today

                dRowKABMED("ERFASSER") = AppVar.BENUTZER


                ' KTR is set only when the option is checked and the dropdown is visible. It takes
                ' the text before the first "·" of the selection.
                If Me.tsm_KTR.Checked = True And Me.DD_KTR.Visible = True Then
                    Dim Keystr() As String = Me.DD_KTR.Text.Split("·")
                    dRowKABMED("KTR") = iBSStr(Keystr(0)).Trim
                End If

                dRowKABMED("GRAFIK") = Rett_Grafik

                Me.dtKABMED.Rows.Add(dRowKABMED)

                Try
                    ' A failed save is reported through Fehlermeldung and ends the method. The
                    ' grid refresh and the clearing of the fields are then skipped.
                    Me.daKABMED.Update(Me.dtKABMED)
                Catch ex As Exception
                    Dim neueFehlerMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try

            Catch ex As Exception
                Dim neueFehlerMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        Else
            ' L_ME_SPLIT fills ttab with the pieces of the line. Each non-empty piece becomes its
            ' own KABMED row below.
            Call L_ME_SPLIT()
            Dim aktind As Integer = 0
            Dim aktind1 As Integer = 0
            Dim TagAdresse As String = ""
            Dim aa As String = ""

            ' aktind is the highest of slots 1–5 that is non-empty, or 0 when at most slot 0 is
            ' used. It marks the last piece, the only one that receives ERG and KZ.
            If ttab(5) <> "" Then
                aktind = 5
            ElseIf ttab(4) <> "" Then
                aktind = 4
            ElseIf ttab(3) <> "" Then
                aktind = 3
            ElseIf ttab(2) <> "" Then
                aktind = 2
            ElseIf ttab(1) <> "" Then
                aktind = 1
            Else
                aktind = 0
            End If

            ' Pieces are written in order and the loop stops at the first empty slot. Example with
            ' ADRESSE "1234A8" and three pieces: rows go to 1234A8, 1234A9 and 1234B0. The first
            ' is linked forward to 1234A9, the middle one to 1234B0 and back to 1234A8, and the
            ' last back to 1234A9.
            For iii = 0 To 5
                If ttab(iii) = "" Then Exit For
                ' A single piece gets neither a next nor a previous address.
                If aktind = 0 Then
                    TagAdresse = ""
                    aa = ""
                Else
                    ' The first of several pieces only links forward. aa is the current address
                    ' with its last digit raised by one.
                    If iii = 0 Then
                        TagAdresse = ""
                        aa = CType(Me.ADRESSE.Value, String)
                        ' The last character must be a digit and the fifth a letter, for example
                        ' "1234A3" becomes "1234A4". A 9 rolls over to 0 of the next letter.
                        aktind1 = CInt(aa.Substring(5, 1))
                        aktind1 = aktind1 + 1
                        If aktind1 = 10 Then
                            If aa.Substring(4, 1) = "A" Then
                                aa = aa.Substring(0, 4) & "B0"
                            ElseIf aa.Substring(4, 1) = "B" Then
                                aa = aa.Substring(0, 4) & "C0"
                            ElseIf aa.Substring(4, 1) = "C" Then
                                aa = aa.Substring(0, 4) & "D0"
                            ElseIf aa.Substring(4, 1) = "D" Then
                                aa = aa.Substring(0, 4) & "E0"
                            ElseIf aa.Substring(4, 1) = "E" Then
                                aa = aa.Substring(0, 4) & "F0"
                            ElseIf aa.Substring(4, 1) = "F" Then
                                aa = aa.Substring(0, 4) & "G0"
                            ElseIf aa.Substring(4, 1) = "G" Then
                                aa = aa.Substring(0, 4) & "H0"
                            ElseIf aa.Substring(4, 1) = "H" Then
                                aa = aa.Substring(0, 4) & "J0"
                            ElseIf aa.Substring(4, 1) = "J" Then
                                aa = aa.Substring(0, 4) & "K0"
                            ElseIf aa.Substring(4, 1) = "K" Then
                                aa = aa.Substring(0, 4) & "L0"
                            ElseIf aa.Substring(4, 1) = "L" Then
                                aa = aa.Substring(0, 4) & "M0"
                            ElseIf aa.Substring(4, 1) = "M" Then
                                aa = aa.Substring(0, 4) & "N0"
                            ElseIf aa.Substring(4, 1) = "N" Then
                                aa = aa.Substring(0, 4) & "P0"
                            ElseIf aa.Substring(4, 1) = "P" Then
                                aa = aa.Substring(0, 4) & "Q0"
                            ElseIf aa.Substring(4, 1) = "Q" Then
                                aa = aa.Substring(0, 4) & "R0"
                            ElseIf aa.Substring(4, 1) = "Q" Then
                                aa = aa.Substring(0, 4) & "R0"
                            ElseIf aa.Substring(4, 1) = "R" Then
                                aa = aa.Substring(0, 4) & "S0"
                            ElseIf aa.Substring(4, 1) = "S" Then
                                aa = aa.Substring(0, 4) & "T0"
                            ElseIf aa.Substring(4, 1) = "T" Then
                                aa = aa.Substring(0, 4) & "U0"
                            ElseIf aa.Substring(4, 1) = "U" Then
                                aa = aa.Substring(0, 4) & "V0"
                            ElseIf aa.Substring(4, 1) = "V" Then
                                aa = aa.Substring(0, 4) & "W0"
                            ElseIf aa.Substring(4, 1) = "W" Then
                                aa = aa.Substring(0, 4) & "X0"
                            ElseIf aa.Substring(4, 1) = "X" Then
                                aa = aa.Substring(0, 4) & "Y0"
                            ElseIf aa.Substring(4, 1) = "Y" Then
                                aa = aa.Substring(0, 4) & "Z0"

                            Else
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Adressüberlauf [=Z] bei Adresse: " & aa)
                                PutItemID(ASKText, "T1", "Geben Sie bitte eine neue Adresse ein!")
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
                        Else
                            ' Without rollover only the digit changes, so "1234C5" becomes
                            ' "1234C6".
                            aa = aa.Substring(0, 5) & CType(aktind1, String)
                        End If
                    ElseIf iii < aktind Then
                        KomText = ""
                        FaktorWert = 0
                        aa = CType(Me.ADRESSE.Value, String)
                        aktind1 = CInt(aa.Substring(5, 1))
                        aktind1 = aktind1 + 1
                        If aktind1 = 10 Then
                            If aa.Substring(4, 1) = "A" Then
                                aa = aa.Substring(0, 4) & "B0"
                            ElseIf aa.Substring(4, 1) = "B" Then
                                aa = aa.Substring(0, 4) & "C0"
                            ElseIf aa.Substring(4, 1) = "C" Then
                                aa = aa.Substring(0, 4) & "D0"
                            ElseIf aa.Substring(4, 1) = "D" Then
                                aa = aa.Substring(0, 4) & "E0"
                            ElseIf aa.Substring(4, 1) = "E" Then
                                aa = aa.Substring(0, 4) & "F0"
                            ElseIf aa.Substring(4, 1) = "F" Then
                                aa = aa.Substring(0, 4) & "G0"
                            ElseIf aa.Substring(4, 1) = "G" Then
                                aa = aa.Substring(0, 4) & "H0"
                            ElseIf aa.Substring(4, 1) = "H" Then
                                aa = aa.Substring(0, 4) & "J0"
                            ElseIf aa.Substring(4, 1) = "J" Then
                                aa = aa.Substring(0, 4) & "K0"
                            ElseIf aa.Substring(4, 1) = "K" Then
                                aa = aa.Substring(0, 4) & "L0"
                            ElseIf aa.Substring(4, 1) = "L" Then
                                aa = aa.Substring(0, 4) & "M0"
                            ElseIf aa.Substring(4, 1) = "M" Then
                                aa = aa.Substring(0, 4) & "N0"
                            ElseIf aa.Substring(4, 1) = "N" Then
                                aa = aa.Substring(0, 4) & "P0"
                            ElseIf aa.Substring(4, 1) = "P" Then
                                aa = aa.Substring(0, 4) & "Q0"
                            ElseIf aa.Substring(4, 1) = "Q" Then
                                aa = aa.Substring(0, 4) & "R0"
                            ElseIf aa.Substring(4, 1) = "Q" Then
                                aa = aa.Substring(0, 4) & "R0"
                            ElseIf aa.Substring(4, 1) = "R" Then
                                aa = aa.Substring(0, 4) & "S0"
                            ElseIf aa.Substring(4, 1) = "S" Then
                                aa = aa.Substring(0, 4) & "T0"
                            ElseIf aa.Substring(4, 1) = "T" Then
                                aa = aa.Substring(0, 4) & "U0"
                            ElseIf aa.Substring(4, 1) = "U" Then
                                aa = aa.Substring(0, 4) & "V0"
                            ElseIf aa.Substring(4, 1) = "V" Then
                                aa = aa.Substring(0, 4) & "W0"
                            ElseIf aa.Substring(4, 1) = "W" Then
                                aa = aa.Substring(0, 4) & "X0"
                            ElseIf aa.Substring(4, 1) = "X" Then
                                aa = aa.Substring(0, 4) & "Y0"
                            ElseIf aa.Substring(4, 1) = "Y" Then
                                aa = aa.Substring(0, 4) & "Z0"

                            Else
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Adressüberlauf [=Z] beim Ermitteln der nächsten Adresse: " & aa & "!")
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
                        Else
                            aa = aa.Substring(0, 5) & CType(aktind1, String)
                        End If
                        ' The previous address lowers the last digit. From 0 it borrows from the
                        ' letter, so "1234J0" becomes "1234H9".
                        TagAdresse = CType(Me.ADRESSE.Value, String)
                        aktind1 = CInt(TagAdresse.Substring(5, 1))
                        aktind1 = aktind1 - 1
                        If aktind1 < 0 Then
                            Dim Buchstaben As String = "ABCDEFGHJKLMNPQRSTUVWXYZ"
                            TagAdresse = TagAdresse.Substring(0, 4) & Buchstaben.Substring(Buchstaben.IndexOf(TagAdresse.Substring(4, 1)) - 1, 1) & "9"
                        Else
                            TagAdresse = TagAdresse.Substring(0, 5) & CType(aktind1, String)
                        End If
                    Else
                        aa = ""
                        TagAdresse = CType(Me.ADRESSE.Value, String)
                        aktind1 = CInt(TagAdresse.Substring(5, 1))
                        ' A digit of 0 steps back to the previous letter with 9, for example
                        ' "1234B0" becomes "1234A9". "A" has no predecessor and ends in the
                        ' overflow dialog.
                        If aktind1 = 0 Then
                            If TagAdresse.Substring(4, 1) = "Z" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "Y9"
                            ElseIf TagAdresse.Substring(4, 1) = "Y" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "X9"
                            ElseIf TagAdresse.Substring(4, 1) = "X" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "W9"
                            ElseIf TagAdresse.Substring(4, 1) = "W" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "V9"
                            ElseIf TagAdresse.Substring(4, 1) = "V" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "U9"
                            ElseIf TagAdresse.Substring(4, 1) = "U" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "T9"
                            ElseIf TagAdresse.Substring(4, 1) = "T" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "S9"
                            ElseIf TagAdresse.Substring(4, 1) = "S" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "R9"
                            ElseIf TagAdresse.Substring(4, 1) = "R" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "Q9"
                            ElseIf TagAdresse.Substring(4, 1) = "Q" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "P9"
                            ElseIf TagAdresse.Substring(4, 1) = "P" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "N9"
                            ElseIf TagAdresse.Substring(4, 1) = "N" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "M9"
                            ElseIf TagAdresse.Substring(4, 1) = "M" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "L9"
                            ElseIf TagAdresse.Substring(4, 1) = "L" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "K9"
                            ElseIf TagAdresse.Substring(4, 1) = "K" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "J9"
                            ElseIf TagAdresse.Substring(4, 1) = "J" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "H9"
                            ElseIf TagAdresse.Substring(4, 1) = "H" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "G9"
                            ElseIf TagAdresse.Substring(4, 1) = "G" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "F9"
                            ElseIf TagAdresse.Substring(4, 1) = "F" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "E9"
                            ElseIf TagAdresse.Substring(4, 1) = "E" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "D9"
                            ElseIf TagAdresse.Substring(4, 1) = "D" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "C9"
                            ElseIf TagAdresse.Substring(4, 1) = "C" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "B9"
                            ElseIf TagAdresse.Substring(4, 1) = "B" Then
                                TagAdresse = TagAdresse.Substring(0, 4) & "A9"
                            Else
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Adressüberlauf [=Z] beim Ermitteln der vorigen Adresse: " & TagAdresse & "!")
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
                        Else
                            ' Without a borrow only the digit drops, so "1234C5" becomes "1234C4".
                            aktind1 = aktind1 - 1
                            TagAdresse = TagAdresse.Substring(0, 5) & CType(aktind1, String)
                        End If

                        KomText = ""
                        FaktorWert = 0
                    End If
                End If


                Dim dRowKABMED As DataRow = Me.dtKABMED.NewRow
                Try
                    dRowKABMED("FIRMA") = PR_FIRMA
                    dRowKABMED("PROJEKT") = PROJEKT_NR
                    dRowKABMED("BLATT") = Me.BLATT.Value
                    dRowKABMED("ADRESSE") = iBSStr(Me.ADRESSE.Value).Trim
                    ' ADRNAE holds the address of the following piece and ADRVOR the address of
                    ' the preceding one. The row itself is stored at the current ADRESSE.
                    dRowKABMED("ADRNAE") = aa
                    dRowKABMED("ADRVOR") = TagAdresse

                    ' Only the row without a previous address carries the line comment and the
                    ' factor, which is the first piece or the only one.
                    If TagAdresse = "" Then
                        dRowKABMED("KOMMENTAR") = iBSStr(Me.KOM_9.Value).Trim
                        iBSDec(Me.FAKTOR.Value)
                        ' A negative factor is stored as its absolute value with VZ set to "-".
                        ' Example: FAKTOR -2 is saved as FAKTOR 2 and VZ "-".
                        If iBSDec(Me.FAKTOR.Value) < 0 Then
                            dRowKABMED("FAKTOR") = iBSDec(Me.FAKTOR.Value) * (-1)
                            dRowKABMED("VZ") = "-"
                        Else
                            dRowKABMED("FAKTOR") = iBSDec(Me.FAKTOR.Value)
                        End If
                    End If

                    dRowKABMED("OZ") = OZAktuell

                    For Each bRow As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.BLANZ.Rows
                        If iBSStr(bRow.Cells("BNR").Value).Trim = iBSStr(Me.BLATT.Value).Trim Then
                            If iBSStr(bRow.Cells("BKZ").Value).Trim = "LV" Then
                                dRowKABMED("MKZ") = 1
                            ElseIf iBSStr(bRow.Cells("BKZ").Value).Trim = "VA" Then
                                dRowKABMED("MKZ") = 2
                            ElseIf iBSStr(bRow.Cells("BKZ").Value).Trim = "GS" Then
                                dRowKABMED("MKZ") = 9
                            Else
                                dRowKABMED("MKZ") = 3
                            End If
                            Exit For
                        End If
                    Next


                    dRowKABMED("FORMEL") = 91
                    dRowKABMED("TERM") = ttab(iii)
                    ' The evaluated result and the line code KZ go only to the last piece. Every
                    ' earlier piece is saved with ERG 0.
                    If iii = aktind Then
                        dRowKABMED("ERG") = ERG
                        dRowKABMED("KZ") = Me.KZ.Value
                    Else
                        dRowKABMED("ERG") = 0
                    End If

                    dRowKABMED("DATUM") = Date.Today
                    dRowKABMED("ERFASSER") = AppVar.BENUTZER
                    If Me.tsm_KTR.Checked = True And Me.DD_KTR.Visible = True Then
                        Dim Keystr() As String = Me.DD_KTR.Text.Split("·")
                        dRowKABMED("KTR") = iBSStr(Keystr(0)).Trim
                    End If
                    dRowKABMED("GRAFIK") = Rett_Grafik

                    Me.dtKABMED.Rows.Add(dRowKABMED)

                    Try
                        ' A failed save on this path is reported as an address that already holds
                        ' an entry. The remaining pieces are not written.
                        Me.daKABMED.Update(Me.dtKABMED)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "An dieser 'neuen' Adresse '" & iBSStr(Me.ADRESSE.Value).Trim & "' befindet sich bereits ein Ansatz!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Neue Adresse eingeben")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        ' When the dialog returns 2, the address state and TERM are cleared so a
                        ' new address can be entered.
                        If DollarStatus = 2 Then
                            Me.ADRESSE.Value = ""
                            AktuelleAdresse = ""
                            AdressePlus1 = ""
                            Me.TERM.Value = ""
                        End If
                        Exit Sub
                    End Try


                Catch ex As Exception
                    Dim neueFehlerMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                Finally

                End Try
                ' The next piece is computed from the address just linked as next. After the last
                ' piece aa is empty, so ADRESSE ends empty.
                Me.ADRESSE.Value = aa
            Next
        End If
        'ENDE ******KOMMENTARE IM COMBO HINZUFÜGEN******


        If SchmeOK = True Then
            ' For the codes "", "Z", "E" and "P", all 'S' rows of this OZ are turned into comment
            ' rows after the new rows exist. Other codes skip this step, including "S", which was
            ' handled before the save.
            If Me.KZ.Value = "" Or Me.KZ.Value = "Z" Or Me.KZ.Value = "E" Or Me.KZ.Value = "P" Then
                '14.8.2003 mit sql Kommando
                Dim OdbcCom As New System.Data.Odbc.OdbcCommand
                Try
                    OdbcCom.Connection = cnnPGMKAIBS
                    OdbcCom.Parameters.Clear()
                    OdbcCom.CommandText = "UPDATE KABMED SET " & _
                    "KZ = '*', " & _
                    "KOM = TERM, " & _
                    "TERM = '', " & _
                    "ERG = 0 " & _
                    " WHERE" & _
                    " FIRMA = ? AND" & _
                    " PROJEKT = ? AND" & _
                    " OZ = ? AND" & _
                    " KZ = ?"

                    OdbcCom.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    OdbcCom.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    OdbcCom.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                    OdbcCom.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = "S"

                    OdbcCom.CommandType = CommandType.Text
                    ' ExecuteNonQuery returns the number of rows changed. The info dialog appears
                    ' only when at least one estimate was turned into a comment, and any error is
                    ' ignored.
                    Dim n As Integer = OdbcCom.ExecuteNonQuery()
                    If n > 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es wurden '" & CType(n, String) & "' Schätzmengen neutralisiert!")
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
                    If OdbcCom IsNot Nothing Then OdbcCom.Dispose()
                End Try
            End If

        End If

        '/******************************************************************
        '/* L_ME_ANZ: Von KABMED in MEANZ verschieben
        '/******************************************************************
        L_ME_ANZ()
        L_HOLE_BP()
        ' A positive AktuellerIndex selects the grid row by position, limited to the last row.
        ' Otherwise the row whose ADR equals the saved address is selected.
        If Me.AktuellerIndex > 0 Then
            If Me.AktuellerIndex > Me.MEANZ.Rows.Count - 1 Then
                Me.AktuellerIndex = Me.MEANZ.Rows.Count - 1
            End If

            Try
                Me.MEANZ.Rows(AktuellerIndex).Activated = True
                Me.MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(Me.MEANZ.ActiveRow)

                ' After scrolling the row into view, grid action 1 is repeated as often as the
                ' number in tst_MEVOR says. Errors in this positioning are ignored.
                If iBSInt(Me.tst_MEVOR.Text) > 0 Then
                    'ScrollRegion scrollen
                    For i As Integer = 0 To iBSInt(Me.tst_MEVOR.Text) - 1
                        Me.MEANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                    Next i

                End If
            Catch ex As Exception

            End Try

        Else
            ' Only the first row with the saved address is activated, selected and scrolled to.
            For Each urw As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.MEANZ.Rows
                If iBSStr(urw.Cells("ADR").Value) = MerkAdresse Then
                    urw.Activated = True
                    urw.Selected = True

                    Me.MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(Me.MEANZ.ActiveRow)

                    If iBSInt(Me.tst_MEVOR.Text) > 0 Then
                        'ScrollRegion scrollen
                        For i As Integer = 0 To iBSInt(Me.tst_MEVOR.Text) - 1
                            Me.MEANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                        Next i
                    End If


                    Exit For
                End If
            Next
        End If
        ' AktuellerIndex applies to this one refresh only and is reset to 0.
        AktuellerIndex = 0

        ' Without a stored next address, F11 is clicked. Otherwise ADRESSE and AdressePlus1 take
        ' the stored value, and AktuelleAdresse is emptied so it is used only once.
        If AktuelleAdresse = "" Then
            Me.F11.PerformClick()
        Else
            Me.ADRESSE.Value = AktuelleAdresse
            AdressePlus1 = Me.ADRESSE.Value
            AktuelleAdresse = ""
        End If

        ' The check runs only when B_ADRESSE differs from LB_Adresse, and it looks for any KABMED
        ' row at the address now in ADRESSE.
        If B_ADRESSE.Text <> LB_Adresse Then 'Prüfung ob neue Adresse existiert
            Dim OdbcCom1 As New System.Data.Odbc.OdbcCommand
            OdbcCom1.Parameters.Clear()
            Try
                OdbcCom1.Connection = cnnPGMKAIBS
                OdbcCom1.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND " _
                & "ADRESSE = ?"


                OdbcCom1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                OdbcCom1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                OdbcCom1.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = Me.ADRESSE.Value

                OdbcCom1.CommandType = CommandType.Text

                ' This replaces the adapter's SelectCommand and the shared dtKABMED with a table
                ' holding only the rows at this address. Later saves through daKABMED.Update work
                ' on this table.
                Me.daKABMED.SelectCommand = OdbcCom1

                Me.dtKABMED = New DataTable
                Me.dtKABMED.Clear()

                Me.daKABMED.Fill(Me.dtKABMED)

                If Me.dtKABMED.Rows.Count > 0 Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "An dieser 'neuen' Adresse '" & Me.ADRESSE.Value & "' befindet sich bereits ein Ansatz!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Neue Adresse eingeben")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()

                    ' Answer 1 hands the address to L_ME_AE91 with KeineTrigger held True and
                    ' leaves at once. TERM, KZ, KOM_9 and FAKTOR keep their values, and L_AUF_MIT
                    ' is not called.
                    If DollarStatus = 1 Then
                        KeineTrigger = True
                        L_ME_AE91(CType(ADRESSE.Value, String))
                        KeineTrigger = False
                        Exit Sub
                    ElseIf DollarStatus = 2 Then
                        Me.ADRESSE.Value = ""
                        AktuelleAdresse = ""
                        AdressePlus1 = ""
                        Me.TERM.Value = ""
                    End If

                End If

            Catch ex As Exception

            Finally
                If OdbcCom1 IsNot Nothing Then OdbcCom1.Dispose()
            End Try
        End If '/*5.10.05*/


        ' Reached only when every earlier step passed: the inputs are reset for the next line.
        Me.TERM.Value = ""
        Me.KZ.Value = ""
        Me.KOM_9.Value = ""
        Me.FAKTOR.Value = ""
        Me.F7.Text = "F7:Ende"

        ' L_AUF_MIT is the last step of every commit that reaches the end.
        L_AUF_MIT()


    End Sub
End Class
