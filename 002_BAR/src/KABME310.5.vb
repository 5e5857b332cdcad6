' Builds formula strings for a measurement line, resolves one address reference inside such a
' formula to its stored value, and deletes KABMED rows. L_REB writes the formula for formula
' number _fnr into _term. L_ME_AW looks up the first reference in a term and splices its value
' into the text. L_ME_PRU deletes either the current ADRESSE row or the addresses in atab. All
' three report through the shared DollarStatus (0 success, -1 failed, -2 unknown formula) and key
' their queries on PR_FIRMA and PROJEKT_NR over cnnPGMKAIBS.
Imports System.Data.Odbc
Imports System.Math
Imports GL


Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills _term from up to five operands _e1.._e5 and, for formulas 0, 30 and 20, the operators
    ''' _r1.._r4. Callers should check DollarStatus afterwards, because on failure _term keeps
    ''' whatever value it came in with.
    ''' </summary>
    Public Sub L_REB(ByRef _fnr As Integer, ByVal _e1 As String, ByVal _e2 As String, _
                     ByVal _e3 As String, ByVal _e4 As String, ByVal _e5 As String, ByVal _r1 As String, _
                     ByVal _r2 As String, ByVal _r3 As String, ByVal _r4 As String, ByVal _r5 As String, ByRef _term As String)
        Dim hh As Decimal

        ' Cleared first so that only the formula-2 operand check and an unknown _fnr can leave a
        ' non-zero status.
        DollarStatus = 0

        ' Operands use a decimal comma, and a leading comma gets a zero in front: ",5" becomes
        ' "0,5" and "-,5" becomes "-0,5". Only the prefixing case stores the trimmed text, and
        ' empty operands are left alone so the emptiness tests below still work.
        If iBSStr(_e1).Trim <> "" Then
            If iBSStr(_e1).Trim.Substring(0, 1) = "," Then _e1 = "0" & iBSStr(_e1).Trim
            _e1 = _e1.Replace("-,", "-0,") : _e1 = _e1.Replace("+,", "+0,")
        End If
        If iBSStr(_e2).Trim <> "" Then
            If iBSStr(_e2).Trim.Substring(0, 1) = "," Then _e2 = "0" & iBSStr(_e2).Trim
            _e2 = _e2.Replace("-,", "-0,") : _e2 = _e2.Replace("+,", "+0,")
        End If
        If iBSStr(_e3).Trim <> "" Then
            If iBSStr(_e3).Trim.Substring(0, 1) = "," Then _e3 = "0" & iBSStr(_e3).Trim
            _e3 = _e3.Replace("-,", "-0,") : _e3 = _e3.Replace("+,", "+0,")
        End If
        If iBSStr(_e4).Trim <> "" Then
            If iBSStr(_e4).Trim.Substring(0, 1) = "," Then _e4 = "0" & iBSStr(_e4).Trim
            _e4 = _e4.Replace("-,", "-0,") : _e4 = _e4.Replace("+,", "+0,")
        End If
        If iBSStr(_e5).Trim <> "" Then
            If iBSStr(_e5).Trim.Substring(0, 1) = "," Then _e5 = "0" & iBSStr(_e5).Trim
            _e5 = _e5.Replace("-,", "-0,") : _e5 = _e5.Replace("+,", "+0,")
        End If

        ' Formulas 0 and 30 chain the operands with the user's operators and stop at the first
        ' empty one. For example, e1=2, r1="*", e2=3 and an empty e3 give "2*3". Formula 30 then
        ' wraps the chain as a square root.
        If _fnr = 0 Or _fnr = 30 Then
            If _e2 = "" Then
                _term = _e1
            ElseIf _e3 = "" Then
                _term = _e1 & _r1 & _e2
            ElseIf _e4 = "" Then
                _term = _e1 & _r1 & _e2 & _r2 & _e3
            ElseIf _e5 = "" Then
                _term = _e1 & _r1 & _e2 & _r2 & _e3 & _r3 & _e4
            Else
                _term = _e1 & _r1 & _e2 & _r2 & _e3 & _r3 & _e4 & _r4 & _e5
            End If
            If _fnr = 30 Then _term = "(" & _term & ")^0.5"
        ElseIf _fnr = 1 Then
            If _e3 = "" Then _term = _e1 & "*" & _e2 & "/2" Else _term = _e1 & "*" & _e2 & "*" & _e3 & "/2"
        ElseIf _fnr = 2 Then
            ' Formula 2 cannot be built without two factors and an angle, so a missing one sets -1
            ' and leaves _term unchanged.
            If _e1 = "" Or _e2 = "" Or _e3 = "" Then
                DollarStatus = -1
            ElseIf _e4 = "" Then
                _term = _e1 & "*" & _e2 & "*sin(" & _e3 & ")/2"
            Else
                _term = _e1 & "*" & _e2 & "*sin(" & _e3 & ")*" & _e4 & "/2"
            End If
        ElseIf _fnr = 3 Then
            ' Formula 3 puts the half-sum of the first three operands into the term as a number,
            ' rounded to nako decimals and written with three decimals. For sides 3, 4 and 5 that
            ' half-sum is 6, the term becomes the square root of 6*(6-3)*(6-4)*(6-5), and it
            ' evaluates to 6. An optional e4 multiplies the result.
            hh = Round((iBSDec(_e1) + iBSDec(_e2) + iBSDec(_e3)) / 2, nako, MidpointRounding.AwayFromZero) : Dim sh As String = hh.ToString("####0.000")
            If _e4 = "" Then
                _term = "(" & sh & "*(" & sh & "-" & _e1 & ")*(" & sh & "-" & _e2 & ")*(" & sh & "-" & _e3 & "))^0.5"
            Else
                _term = "(" & sh & "*(" & sh & "-" & _e1 & ")*(" & sh & "-" & _e2 & ")*(" & sh & "-" & _e3 & "))^0.5*" & _e4
            End If
        ElseIf _fnr = 4 Then
            If _e3 = "" Then _term = _e1 & "*" & _e2 Else _term = _e1 & "*" & _e2 & "*" & _e3
        ElseIf _fnr = 5 Then
            If _e4 = "" Then _term = "(" & _e1 & "+" & _e2 & ")/2*" & _e3 Else _term = "(" & _e1 & "+" & _e2 & ")/2*" & _e3 & "*" & _e4
        ElseIf _fnr = 6 Then
            ' Formulas 6 to 8 divide by 200 or 400 inside the term, and an extra operand, if
            ' present, only adds one more factor.
            If _e3 = "" Then _term = "(" & _e1 & "*" & _e2 & "*pi)/200" Else _term = "(" & _e1 & "*" & _e2 & "*" & _e3 & "*pi)/200"
        ElseIf _fnr = 7 Then
            If _e3 = "" Then _term = "(" & _e1 & "^2*" & _e2 & "*pi)/400" Else _term = "(" & _e1 & "^2*" & _e2 & "*" & _e3 & "*pi)/400"
        ElseIf _fnr = 8 Then
            If _e4 = "" Then _term = "((" & _e1 & "^2-" & _e2 & "^2)*" & _e3 & "*pi)/400" Else _term = "((" & _e1 & "^2-" & _e2 & "^2)*" & _e3 & "*" & _e4 & "*pi)/400"
        ElseIf _fnr = 9 Then
            If _e3 = "" Then _term = _e1 & "*" & _e2 & "*2/3" Else _term = _e1 & "*" & _e2 & "*" & _e3 & "*2/3"
        ElseIf _fnr = 15 Then
            ' Formula 15 needs all five operands and does not check for empty ones. It gives
            ' (2*e1*e2 + 2*e4*e5 + e1*e5 + e4*e2)*e3/6.
            _term = "(2*" & _e1 & "*" & _e2 & "+2*" & _e4 & "*" & _e5 & "+" & _e1 & "*" & _e5 & "+" & _e4 & "*" & _e2 & ")*" & _e3 & "/6"
        ElseIf _fnr = 20 Then                        ' Pythagoras
            ' Any operator other than "+", including an empty one, takes the difference branch.
            If _r1 = "+" Then _term = "(" & _e1 & "^2+" & _e2 & "^2)^0.5" Else _term = "(" & _e1 & "^2-" & _e2 & "^2)^0.5"
        Else
            ' An unrecognised formula number sets -2 and leaves _term untouched.
            DollarStatus = -2
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Finds the first uppercase letter in _term and reads it as an address reference: up to four
    ''' digits before the letter, then one character after it. The address is looked up in KABMED,
    ''' and that whole span of text is replaced by the stored value. Each call resolves only one
    ''' reference.
    ''' </summary>
    Private Sub L_ME_AW(ByRef _term As String)
        Dim hs As String = ""
        Dim ht As String = ""
        Dim zg As Integer = 0

        Dim te As Integer = 0
        Dim tz As Integer = 0
        Dim st As Integer = 0
        Dim sz As Integer = 0
        Dim sh As Integer = 0
        Dim i As Integer = 0

        Dim lang As Integer = _term.Length
        Do While i < lang
            If _term.Substring(i, 1) >= "A" And _term.Substring(i, 1) <= "Z" Then
                ht = _term.Substring(i, 1)
                ' The character after the letter is converted to an integer. If the letter is the
                ' last character, or the conversion fails, 0 is used.
                Try : zg = _term.Substring(i + 1, 1) : Catch ex As Exception : zg = 0 : End Try
                Exit Do
            End If
            i = i + 1
        Loop

        ' anf and ende mark the span that will be replaced. It runs from the first digit of the
        ' address through the character after the letter.
        Dim anf As Integer = i
        Dim ende As Integer = i + 1
        If i > 0 Then
            te = _term.Substring(i - 1, 1)
            anf = i - 1
        End If
        ' Walks backwards one position at a time while digits continue. Either a non-digit or
        ' running off the start of the string ends the address and jumps to Tablock with anf on
        ' its first digit.
        Try
            If _term.Substring(i - 2, 1) >= "0" And _term.Substring(i - 2, 1) <= "9" Then
                st = _term.Substring(i - 2, 1) : anf = i - 2
            Else
                hs = te & ht & zg
                anf = i - 1 : anf = i - 1
                GoTo Tablock
            End If
        Catch ex As Exception
            hs = te & ht & zg
            GoTo Tablock
        End Try
        Try
            If _term.Substring(i - 3, 1) >= "0" And _term.Substring(i - 3, 1) <= "9" Then
                sz = _term.Substring(i - 3, 1) : anf = i - 3
            Else
                hs = st & te & ht & zg : anf = i - 2
                GoTo Tablock
            End If
        Catch ex As Exception
            hs = st & te & ht & zg : anf = i - 2
            GoTo Tablock
        End Try
        ' The fourth digit back is the last one taken, so any digits further left stay in the
        ' term.
        Try
            If _term.Substring(i - 4, 1) >= "0" And _term.Substring(i - 4, 1) <= "9" Then
                sh = _term.Substring(i - 4, 1) : anf = i - 4
                hs = sh & sz & st & te & ht & zg
            Else
                hs = sz & st & te & ht & zg : anf = i - 3
            End If
        Catch ex As Exception
            hs = sz & st & te & ht & zg : anf = i - 3
        End Try
Tablock:
        ' Stores the unpadded address in the first free slot of adr1..adr5. Once all five are
        ' filled, further addresses are looked up but not recorded.
        If adr1 = "" Then
            adr1 = hs
        ElseIf adr2 = "" Then
            adr2 = hs
        ElseIf adr3 = "" Then
            adr3 = hs
        ElseIf adr4 = "" Then
            adr4 = hs
        ElseIf adr5 = "" Then
            adr5 = hs
        End If
        ' Pads the address with zeros to six characters, the form used for the lookup. For
        ' example, "12A3" becomes "0012A3".
        Dim ll As Integer = hs.Length
        If ll = 3 Then hs = "000" & hs
        If ll = 4 Then hs = "00" & hs
        If ll = 5 Then hs = "0" & hs

        Dim cmmd As New OdbcCommand
        cmmd.Parameters.Clear()

        ' The parameter order must match the three placeholders, because ODBC binds "?" markers by
        ' position, not by name.
        Try
            cmmd.Connection = cnnPGMKAIBS
            cmmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            cmmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = hs
            cmmd.CommandType = CommandType.Text
            daKABME1.SelectCommand = cmmd
            dtKABME1 = New DataTable
            daKABME1.Fill(dtKABME1)
            ' A missing address shows a message and sets DollarStatus to -1 after ASK returns, so
            ' the caller sees the failure. A database exception instead leaves DollarStatus
            ' unchanged.
            If dtKABME1.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Adresse '" & hs & "' ist nicht vorhanden!")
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
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Dim FBS As New StackTrace
            Dim FM As New Fehlermeldung(FBS, ex, False, "")
            Exit Sub
        Finally
            If Not cmmd Is Nothing Then cmmd.Dispose()
        End Try

        Dim _er As Decimal = 0.0
        ' A KZ of "*" blocks the row from being used, and _term is left unchanged in that case.
        If iBSStr(dtKABME1.Rows(0).Item("KZ")).Trim = "*" Then
            'Wert kann nicht übernommen werden
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Adresswert '" & hs & "' kann nicht übernommen werden [-->Kommentarzeile]!")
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
            DollarStatus = -1
        Else
            ' A non-zero ZSU takes precedence over ERG.
            If iBSDec(dtKABME1.Rows(0).Item("ZSU")) = 0 Then
                _er = iBSDec(dtKABME1.Rows(0).Item("ERG"))
            Else
                _er = iBSDec(dtKABME1.Rows(0).Item("ZSU"))
            End If

            Try
                ' Keeps the text before anf, inserts the value with three decimals, and keeps
                ' everything after the character following the letter. For "2*12A3+1" the letter
                ' is at index 4, anf is 2 and ende is 5, so lang becomes 8-5-1=2. The tail "+1" is
                ' kept, and the result is "2*" followed by the value and "+1".
                lang = lang - ende - 1
                _term = _term.Substring(0, anf) & _
                        _er.ToString("########0.000") & _
                        _term.Substring(ende + 1, lang)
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
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Handles the row for the current ADRESSE field. If neither ADRNAE nor ADRVOR is filled, only
    ''' that row is deleted. Otherwise L_ME_CHECK runs first, and then each address in atab is
    ''' deleted.
    ''' </summary>
    Public Sub L_ME_PRU()
        Dim cmmd As New OdbcCommand
        cmmd.Parameters.Clear()

        Try
            cmmd.Connection = cnnPGMKAIBS
            cmmd.CommandText = "SELECT * FROM KABMED " & _
                                "WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            cmmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(ADRESSE.Value).Trim
            cmmd.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmmd
            dtKABMED = New DataTable
            dtKABMED.Clear()
            daKABMED.Fill(dtKABMED)
            ' If no row exists, the method returns with DollarStatus unchanged and Rett_Grafik not
            ' updated.
            If dtKABMED.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim FBS As New StackTrace
            Dim FM As New Fehlermeldung(FBS, ex, False, "")
            Exit Sub
        Finally
            If Not cmmd Is Nothing Then cmmd.Dispose()
        End Try

        ' The GRAFIK value is kept in Rett_Grafik before the row is deleted.
        Rett_Grafik = iBSStr(dtKABMED.Rows(0).Item("GRAFIK")).Trim
        DollarStatus = 0
        If iBSStr(dtKABMED.Rows(0).Item("ADRNAE")).Trim = "" And
           iBSStr(dtKABMED.Rows(0).Item("ADRVOR")).Trim = "" Then
            Try
                cmmd.Connection = cnnPGMKAIBS
                cmmd.Parameters.Clear()
                cmmd.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                cmmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(ADRESSE.Value).Trim
                cmmd.CommandType = CommandType.Text
                cmmd.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen der Zeile '" & iBSStr(ADRESSE.Value).Trim & "' fehlgeschlagen!")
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
                DollarStatus = -1
                Exit Sub
            Finally
                If Not cmmd Is Nothing Then cmmd.Dispose()
            End Try

        Else
            L_ME_CHECK()

            Dim i As Integer = 0
            Do
                ' atab is read as a list ended by its first empty entry and holding at most six
                ' addresses (indexes 0 to 5).
                If atab(i) = "" Then Exit Sub
                Try
                    cmmd.Connection = cnnPGMKAIBS
                    cmmd.Parameters.Clear()
                    cmmd.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                    cmmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = atab(i)
                    cmmd.CommandType = CommandType.Text
                    cmmd.ExecuteNonQuery()

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Löschen der Zeile '" & atab(i) & "' fehlgeschlagen!")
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
                    DollarStatus = -1
                Finally
                    If Not cmmd Is Nothing Then cmmd.Dispose()
                End Try
                i = i + 1
            Loop While i < 6
        End If
    End Sub

End Class
