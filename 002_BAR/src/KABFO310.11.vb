' Works with addresses made of four digits, a letter and a class digit, such as 0023A2, which are
' stored in the KABMED table for each firm and project. L_ME_AW finds such an address inside a
' formula term and records it in the first free slot of adr1 to adr5. It then looks the address up
' in KABMED and splices the row's ZSU into the term in its place, or ERG when ZSU is zero. F11
' computes the address after the highest stored one: L_ADR_HOCH loads that address into ADRESSE,
' then L_ADR_PLUS normalises it through L_ADR_NORM and steps the class or the letter. Query
' results stay in the shared daKABMED/dtKABMED and daKABMED1/dtKABMED1 fields, and messages go
' through ASKText and BAR_Subs.ASK.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS
Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Takes the first address reference in _term and rewrites _term in place (ByRef) with that
    ''' row's value when KABMED holds the address without the '*' mark; a rejected lookup leaves
    ''' _term unchanged. Example: "23A2*3" yields address 0023A2 and, with a value of 12.5, becomes
    ''' "12.500*3".
    ''' </summary>
    Private Sub L_ME_AW(ByRef _term As String)

        Dim WortA, WorTn, WorTX As String
        WortA = ""
        WorTn = ""
        Dim Nr1, Nr2, Nr3, Nr4, Nr5 As Integer
        Nr1 = 0 : Nr2 = 0 : Nr3 = 0 : Nr4 = 0 : Nr5 = 0
        Dim i, i1, i2, j, k As Integer
        j = 0
        i = _term.Length
        ' Stops at the first character between A and Z; k then indexes the letter, and the
        ' character after it becomes the class Nr1.
        For k = 0 To i - 1
            'Suche nach Buchstaben im Term!
            If _term.Substring(k, 1) >= "A" And _term.Substring(k, 1) <= "Z" Then
                WorTn = _term.Substring(k, 1)
                ' Substring throws when the letter is the last character, and CInt throws on a
                ' non-digit; both cases give class 0.
                Try
                    Nr1 = CInt(_term.Substring(k + 1, 1))
                Catch ex As Exception
                    Nr1 = 0
                End Try
                j = k
                Exit For
            End If
        Next
        ' i1 will hold the start of the address text and i2 the index of the class digit, so the
        ' later splice replaces _term from i1 through i2.
        i1 = k
        i2 = k + 1
        ' Up to four digits are read leftwards from the letter: Nr2 at k-1, Nr3 at k-2, Nr4 at k-3
        ' and Nr5 at k-4. Each Try ends the scan when the character is not a digit, or when the
        ' index falls before the start of the string, which Substring reports by throwing.
        Nr2 = _term.Substring(k - 1, 1)
        i1 = k - 1
        Try
            If _term.Substring(k - 2, 1) >= "0" And _term.Substring(k - 2, 1) <= "9" Then
                Nr3 = _term.Substring(k - 2, 1)
                i1 = k - 2
            Else
                'MER 7 ist ja 0007A25!
                WortA = CStr(Nr2) & WorTn & CStr(Nr1)
                i1 = k - 1
                j = k - 1
                GoTo weiter
            End If
        Catch ex As Exception
            WortA = CStr(Nr2) & WorTn & CStr(Nr1)
            j = k - 1
            GoTo weiter
        End Try

        Try
            If _term.Substring(k - 3, 1) >= "0" And _term.Substring(k - 3, 1) <= "9" Then
                Nr4 = _term.Substring(k - 3, 1)
                i1 = k - 3
            Else
                WortA = CStr(Nr3) & CStr(Nr2) & WorTn & CStr(Nr1)
                i1 = k - 2
                GoTo weiter
            End If
        Catch ex As Exception
            'MER 23 ist ja 0023A25!
            WortA = CStr(Nr3) & CStr(Nr2) & WorTn & CStr(Nr1)
            i1 = k - 2
            GoTo weiter
        End Try
        Try
            If _term.Substring(k - 4, 1) >= "0" And _term.Substring(k - 4, 1) <= "9" Then
                Nr5 = _term.Substring(k - 4, 1)
                i1 = k - 4
                ' Four digits give a complete number, e.g. 0023 before the letter gives 0023A2; a
                ' digit at k-5 is not examined, so only the last four digits before the letter
                ' form the number.
                WortA = CStr(Nr5) & CStr(Nr4) & CStr(Nr3) & CStr(Nr2) & WorTn & CStr(Nr1)
            Else
                'MER 31 ist ja 0031A25!
                WortA = CStr(Nr4) & CStr(Nr3) & CStr(Nr2) & WorTn & CStr(Nr1)
                i1 = k - 3
            End If
        Catch ex As Exception
            WortA = CStr(Nr4) & CStr(Nr3) & CStr(Nr2) & WorTn & CStr(Nr1)
            i1 = k - 3
        End Try
weiter:
        Dim laen As Integer
        ' laen is taken once, before padding, so at most one branch applies and a three- to
        ' five-character WortA reaches six characters, e.g. 23A2 (length 4) becomes 0023A2.
        laen = WortA.Length
        If laen = 3 Then
            WortA = "000" & WortA
        End If
        If laen = 4 Then
            WortA = "00" & WortA
        End If
        If laen = 5 Then
            WortA = "0" & WortA
        End If
        ' Records the address in the first empty slot of adr1 to adr5; once all five hold a value,
        ' the address is still looked up and spliced but not recorded.
        If adr1 = "" Then
            adr1 = WortA
        ElseIf adr2 = "" Then
            adr2 = WortA
        ElseIf adr3 = "" Then
            adr3 = WortA
        ElseIf adr4 = "" Then
            adr4 = WortA
        ElseIf adr5 = "" Then
            adr5 = WortA
        End If
        '--- prüfen ob die zu übernehmende Adresse existiert ---
        Dim MYCMD_KABMED12 As New OdbcCommand
        MYCMD_KABMED12.Parameters.Clear()
        Try
            MYCMD_KABMED12.Connection = cnnPGMKAIBS
            MYCMD_KABMED12.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            MYCMD_KABMED12.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            MYCMD_KABMED12.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MYCMD_KABMED12.Parameters.Add("ADRESSE", OdbcType.Char).Value = WortA
            MYCMD_KABMED12.CommandType = CommandType.Text
            daKABMED1.SelectCommand = MYCMD_KABMED12
            dtKABMED1 = New DataTable
            daKABMED1.Fill(dtKABMED1)
            If dtKABMED1.Rows.Count = 0 Then
                ' ASKText is rebuilt from scratch with T0 as the message and B0 as the only
                ' button; DollarStatus is 0 while the dialog runs and -1 afterwards.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Adresse '" & WortA & "' ist nicht vorhanden!")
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
                DollarStatus = 0 : BAR_Subs.ASK() : DollarStatus = -1
                Return
            End If
        Catch ex As Exception
            Dim st1 As New System.Diagnostics.StackTrace
            ' Database errors are handed to GL.Fehlermeldung together with the current stack
            ' trace, and the sub returns without touching _term.
            Dim Fehler As New GL.Fehlermeldung(st1, ex, False)
            Return
        Finally
            ' Finally disposes the command on every path, including the early Returns inside the
            ' Try.
            If Not MYCMD_KABMED12 Is Nothing Then
                MYCMD_KABMED12.Dispose()
            End If
        End Try
        '--- prüfen ob Reste vorliegen ---
        Dim RESTART As Decimal
        RESTART = Decimal.Zero
        ' Only the first matching row is read; a KZ of '*' rejects the address and _term stays as
        ' it was.
        If iBSStr(dtKABMED1.Rows(0)("KZ")).Trim = "*" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Adresswert '" & WortA & "' kann nicht übernommen werden [-->Kommentarzeile]!")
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
            DollarStatus = 0 : BAR_Subs.ASK() : DollarStatus = -1
        Else
            ' ZSU takes precedence; ERG is used only when ZSU is exactly zero.
            If iBSDec(dtKABMED1.Rows(0)("ZSU")) = Decimal.Zero Then
                RESTART = iBSDec(dtKABMED1.Rows(0)("ERG"))
            Else
                RESTART = iBSDec(dtKABMED1.Rows(0)("ZSU"))
            End If
            Try
                ' i becomes the number of characters after the class digit, so the new term is the
                ' text before i1, then the value, then the remainder. Example: "23A2*3" gives i =
                ' 6 - 3 - 1 = 2 and keeps "*3".
                i = i - i2 - 1
                ' The format gives at least one integer digit and exactly three decimals, e.g. 0.5
                ' becomes "0.500", using the current culture's decimal separator.
                _term = _term.Substring(0, i1) & RESTART.ToString("########0.000") & _term.Substring(i2 + 1, i)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Zusammensetzen des Neuen Ansatzes!")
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
                DollarStatus = 0 : BAR_Subs.ASK() : DollarStatus = -1
            End Try
        End If
    End Sub
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' The caption doubles as the mode: 'F7: Abbruch' means an entry is in progress, so F7
        ' resets the input via L_EIN_INI, restores the 'F7: Ende' caption and returns focus to FNR
        ' instead of closing.
        If F7.Text = "F7: Abbruch" Then
            F7.Text = "F7: Ende"
            Call L_EIN_INI()
            FOR_AUF.Text = ""
            FNR.Focus()
            Exit Sub
        Else
            ' Refresh paints F7Farbe before the 100 ms sleep blocks the UI thread; the colour is
            ' then restored to F7_FARBE_H and the form closes.
            F7.BackColor = BAR_Global.F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H
            Me.Close()
        End If
    End Sub
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        ' Order matters: L_ADR_HOCH must load the highest address into ADRESSE before L_ADR_PLUS
        ' steps from it.
        Call L_ADR_HOCH()
        Call L_ADR_PLUS()
    End Sub
    ''' <summary>
    ''' Reads KABMED for the firm and project ordered by ADRESSE descending, so the first row holds
    ''' the highest address in the database's sort order. With no rows ADRESSE starts at 0001A0; on
    ''' a database error ADRESSE keeps its current value.
    ''' </summary>
    Sub L_ADR_HOCH()
        '--- Funktion:  Liefert die höchste Adressnummer
        '---            zurück
        Dim MYCMD_KABMED As New OdbcCommand
        MYCMD_KABMED.Parameters.Clear()
        Try
            MYCMD_KABMED.Connection = cnnPGMKAIBS
            MYCMD_KABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
            MYCMD_KABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            MYCMD_KABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MYCMD_KABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = MYCMD_KABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                ADRESSE.Value = "0001A0"
                Exit Sub
            End If
        Catch ex As Exception
            Dim st1 As New System.Diagnostics.StackTrace
            Dim Fehler As New GL.Fehlermeldung(st1, ex, False)
            Exit Sub
        Finally
            If Not MYCMD_KABMED Is Nothing Then
                MYCMD_KABMED.Dispose()
            End If
        End Try
        ADRESSE.Value = iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim

    End Sub
    ''' <summary>
    ''' Brings ADRESSE to six characters (number, letter, class): a missing class digit becomes 0
    ''' and the number is left-padded, e.g. 23A becomes 23A0 and then 0023A0, and a bare A becomes
    ''' A0 and then 0001A0.
    ''' </summary>
    Sub L_ADR_NORM()
        '--- Funktion:   wenn keine Klasse vorhanden ist,
        '---            so soll 0 ergänzt werden
        Dim WORT As String = ADRESSE.Value
        Dim laen As Integer = WORT.Length
        If WORT.Substring(laen - 1, 1) >= "0" And WORT.Substring(laen - 1, 1) <= "9" Then
        Else
            ADRESSE.Value = ADRESSE.Value & "0"
        End If
        '--- Anpassen der Adressnummer:  
        '--- 0 vorne und hinten anpassen! => 0001A1
        If ADRESSE.TextLength = 5 Then
            ADRESSE.Value = "0" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 4 Then
            ADRESSE.Value = "00" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 3 Then
            ADRESSE.Value = "000" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 2 Then
            ADRESSE.Value = "0001" & ADRESSE.Value
        End If
        '--- prüfen ob am Anfang der Adresse 0´en stehen ---
        If iBSInt(ADRESSE.Value.substring(0, 4)) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & ADRESSE.Value & "' ist nicht plausibel!")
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
            DollarStatus = 0 : BAR_Subs.ASK()
            ADRESSE.Value = AdresseOrg
        End If
    End Sub

    Sub L_ADR_PLUS()
        '--- Funktion:  erhöhen der Adresse um 1!
        L_ADR_NORM()

        Dim WortA, WortN, WortK As String
        Dim KLASSE As Integer
        Dim ADRNR As Integer
        WortA = ADRESSE.Value
        ADRNR = iBSInt(WortA.Substring(0, 4))
        WortK = iBSStr(WortA.Substring(4, 1)).Trim
        KLASSE = iBSInt(WortA.Substring(5, 1))
        '--- prüfen ob Klasse erhöht werden kann ---
        If iBSInt(KABME310_IX) > 0 And iBSInt(KABME310_IX) < 6 Then
            If iBSInt(KABME310_IX) = 1 Then
                If KLASSE < 9 Then
                    KLASSE = KLASSE + 1
                    ADRESSE.Value = WortA.Substring(0, 5) & CStr(KLASSE)
                    Exit Sub
                End If
            ElseIf iBSInt(KABME310_IX) = 2 Then
                If KLASSE < 8 Then
                    KLASSE = KLASSE + 2
                    ADRESSE.Value = WortA.Substring(0, 5) & CStr(KLASSE)
                    Exit Sub
                End If
            ElseIf iBSInt(KABME310_IX) = 3 Then
                If KLASSE < 7 Then
                    KLASSE = KLASSE + 3
                    ADRESSE.Value = WortA.Substring(0, 5) & CStr(KLASSE)
                    Exit Sub
                End If
            ElseIf iBSInt(KABME310_IX) = 4 Then
                If KLASSE < 6 Then
                    KLASSE = KLASSE + 4
                    ADRESSE.Value = WortA.Substring(0, 5) & CStr(KLASSE)
                    Exit Sub
                End If
            ElseIf iBSInt(KABME310_IX) = 5 Then
                If KLASSE < 5 Then
                    KLASSE = KLASSE + 5
                    ADRESSE.Value = WortA.Substring(0, 5) & CStr(KLASSE)
                    Exit Sub
                End If
            End If
        End If

10:
        '--- bestimmen der neuen Adresse ---
        If WortK = "Z" Then
            ' Z wraps to A of the next number, e.g. 0023Z7 moves to number 24 with letter A.
            ADRNR = ADRNR + 1
            WortK = "A"
        Else
            If WortK = "A" Then
                WortK = "B"
            ElseIf WortK = "B" Then
                WortK = "C"
            ElseIf WortK = "C" Then
                WortK = "D"
            ElseIf WortK = "D" Then
                WortK = "E"
            ElseIf WortK = "E" Then
                WortK = "F"
            ElseIf WortK = "F" Then
                WortK = "G"
            ElseIf WortK = "G" Then
                WortK = "H"
            ElseIf WortK = "H" Then
                WortK = "J"
            ElseIf WortK = "I" Then
                WortK = "J"
            ElseIf WortK = "J" Then
                WortK = "K"
            ElseIf WortK = "K" Then
                WortK = "L"
            ElseIf WortK = "L" Then
                WortK = "M"
            ElseIf WortK = "M" Then
                WortK = "N"
            ElseIf WortK = "N" Then
                WortK = "P"
            ElseIf WortK = "O" Then
                WortK = "P"
            ElseIf WortK = "P" Then
                WortK = "Q"
            ElseIf WortK = "Q" Then
                WortK = "R"
            ElseIf WortK = "R" Then
                WortK = "S"
            ElseIf WortK = "S" Then
                WortK = "T"
            ElseIf WortK = "T" Then
                WortK = "U"
            ElseIf WortK = "U" Then
                WortK = "V"
            ElseIf WortK = "V" Then
                WortK = "W"
            ElseIf WortK = "W" Then
                WortK = "X"
            ElseIf WortK = "X" Then
                WortK = "Y"
            ElseIf WortK = "Y" Then
                WortK = "Z"
            End If
        End If
        ' Letters not contained in KABME310_ADRBER are skipped by jumping back to label 10 and
        ' advancing again, possibly past Z into the next number; the class-step check is not
        ' repeated on these passes.
        If KABME310_ADRBER.IndexOf(WortK) < 0 Then
            GoTo 10
        End If
        ' The number is zero-padded to four digits; a five-digit number, reached after 9999, is
        ' kept as it is.
        WortN = CStr(ADRNR)
        If WortN.Length = 4 Then

        ElseIf WortN.Length = 3 Then
            WortN = "0" & WortN
        ElseIf WortN.Length = 2 Then
            WortN = "00" & WortN
        ElseIf WortN.Length = 1 Then
            WortN = "000" & WortN
        End If

        ' A letter step always restarts the class at 0, e.g. 0023Z7 becomes 0024A0 when A is
        ' allowed in KABME310_ADRBER.
        ADRESSE.Value = WortN & WortK & "0"

    End Sub
End Class
