' Loads every KABKOA row for the current firm and project into the shared BAR_Global.dtKABKOA_ALLE
' table. It then asks KAS210.KAS210_LEKA to find entries "1" to "9" and copies each one's KBEZ
' text and factor into the k1 to k9 fields. L_RAFRAL hands a rate formula to L_FOVAR, which
' normalises the text and lets KAS210.FOVAR resolve variables. L_FOVAR then evaluates the result
' with rechnen and has L_ANZ_YY rewrite the input as "expression=result". BAR_Global.DollarStatus
' carries success or failure between these calls, and results come back through ByRef parameters.
Imports System.Data.Odbc
Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_KA()
        Using cmd_Edit = New OdbcCommand
            cmd_Edit.Parameters.Clear()

            Try

                '-------- MENGE - Spalte 1 --> ML
                '-------- BFAK   - Spalte 2 --> S_EPREIS (EPREIS)
                cmd_Edit.Connection = cnnPGMKAIBS
                cmd_Edit.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"

                cmd_Edit.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmd_Edit.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmd_Edit.CommandType = CommandType.Text

                BAR_Global.daKABKOA_ALLE.SelectCommand = cmd_Edit
                BAR_Global.dtKABKOA_ALLE = New DataTable

                BAR_Global.daKABKOA_ALLE.Fill(BAR_Global.dtKABKOA_ALLE)
                ' KABKOA_I is set to the index of the last row, so an empty result gives -1.
                BAR_Global.KABKOA_I = BAR_Global.dtKABKOA_ALLE.Rows.Count - 1

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim dump As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        End Using

        Dim FL1M As Decimal = 0
        Dim FL1E As Decimal = 0

        Dim OBDS_I As Integer = 0

        ' 1 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "1", OBDS_I)
        ' OBDS_I is read as a row index only when DollarStatus is 0 after the lookup; otherwise
        ' k1_bez and k1_zuf keep their previous values.
        If BAR_Global.DollarStatus = 0 Then
            FL1M = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("ML"))
            FL1E = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
            k1_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            ' ML 3 and BFAK 12.345 give 37.035, which rounds away from zero to 37.04.
            k1_zuf = Math.Round(FL1M * FL1E, 2, MidpointRounding.AwayFromZero)
        End If

        ' 2 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "2", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k2_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            ' Unlike entry 1, entries 2 to 9 take BFAK directly without multiplying it by ML.
            k2_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

        ' 3 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "3", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k3_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k3_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

        ' 4 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "4", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k4_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k4_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If


        ' 5 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "5", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k5_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k5_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

        ' 6 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "6", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k6_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k6_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

        ' 7 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "7", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k7_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k7_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

        ' 8 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "8", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k8_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k8_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

        ' 9 Laden mit 'Haupt-Array-Element'
        Call KAS210.KAS210_LEKA("A", "9", OBDS_I)
        If BAR_Global.DollarStatus = 0 Then
            k9_bez = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("KBEZ")).Trim
            k9_zuf = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(OBDS_I)("BFAK"))
        End If

    End Sub

    ''' <summary>
    ''' Evaluates the rate formula _raf against LEPO and leaves the result in _fak, then resets
    ''' DollarStatus to 0 whatever L_FOVAR reported.
    ''' </summary>
    Private Sub L_RAFRAL(ByRef _raf As String, ByRef _fak As Decimal)
        ' RATEN-FAKTOREN ZUR DIREKTEN AUFRECHNUNG IN x.ABBUCHUNGS-CHARGE EINTRAGEN

        If _raf = "" Then
            ' For an empty formula _fak is left untouched.
            Exit Sub
        End If

        '  V1=VARIABLEN AUFLÖSEN + ÜBERPRÜFEN
        L_FOVAR(LEPO, _raf, _fak)

        '* FEHLERHANDLING RECHENPROGRAMM
        BAR_Global.DollarStatus = 0

    End Sub

    ''' <summary>
    ''' _ein is rewritten for display and _erg receives the evaluated value. On an empty input or a
    ''' FOVAR status of -2 or -9, _erg is not changed.
    ''' </summary>
    Private Sub L_FOVAR(ByRef _oz As String, ByRef _ein As String, ByRef _erg As Decimal)

        ' FORMATVARIABLEN ERKENNEN UND AUFLÖSEN
        ' _OZ = !!!  A)BELEGZEILE-OZ  ODER  B)SATZ ODER XR *** Leer übergeben
        ' _EIN = blanksverdichteter Eingabestring + VARIABLEN
        ' _ERG = Rechenergebnis zur Eigabe eines zulässigen Wertes

        If _ein = "" Then
            Exit Sub
        End If

        Dim stgAZA() As String
        Dim stgVPZA() As String
        Dim _eing As String

        If _ein <> "" Then

            If _ein.Substring(0, 1) = "," Then
                ' ",5" becomes "0,5", so a leading decimal comma still reads as a number.
                _ein = "0" & _ein
            End If


            Dim strb As New System.Text.StringBuilder

            strb.Append(_ein)
            ' "2*,5" becomes "2*0,5"; each operator or parenthesis followed by a bare comma gets a
            ' zero inserted.
            strb.Replace("+,", "+0,")
            strb.Replace("-,", "-0,")
            strb.Replace("*,", "*0,")
            strb.Replace("/,", "/0,")
            strb.Replace(":,", ":0,")
            strb.Replace("(,", "(0,")
            strb.Replace("),", ")0,")
            _ein = strb.ToString

        End If

        ' Element 0 is the expression; element 1, the text after the first blank, is appended back
        ' after evaluation.
        stgAZA = _ein.Split(New Char() {" "c})

        '  VP OHNE TEXTVARIABLE
        stgVPZA = _ein.Split(New Char() {"="c})
        ' Without "=", the split yields the whole string, so it is cut back to the part before the
        ' first blank instead.
        If _ein.IndexOf("=") < 0 Then stgVPZA(0) = stgAZA(0)

        _ein = stgVPZA(0)
        ' _eing keeps the expression as typed before variable resolution; it is what gets
        ' displayed when tsm_VAWE is unchecked.
        _eing = _ein

        KAS210.FOVAR(_oz, "", _ein, "")

        ' Status -2 builds a message with one text and an OK button in ASKText through item IDs,
        ' and clears the status before ASK shows it.
        If BAR_Global.DollarStatus = -2 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            Exit Sub
        Else
            If BAR_Global.DollarStatus = -9 Then
                Exit Sub
            End If
        End If

        ' A fresh evaluator is created on every call.
        rechner1 = New rechnen

        If _ein = "" Then
            ' An expression that is empty after resolution yields a factor of 1.
            _erg = 1
        Else
            Dim VARI() As String
            VARI = _ein.Split(New Char() {" "c})
            Try

                ' Only an "=" after position 0 splits the expression; the part before it is
                ' evaluated.
                Dim _T_POS As Integer = VARI(0).IndexOf("=")
                If _T_POS > 0 Then
                    Dim _ST_STG() As String
                    _ST_STG = VARI(0).Split(New Char() {"="c})
                    VARI(0) = _ST_STG(0)
                End If


                ' The result is rounded to four places, matching the four decimals L_ANZ_YY
                ' prints.
                _erg = System.Math.Round(rechner1.Eval(VARI(0), BAR_Global.GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                If tsm_VAWE.Checked = False Then
                    VARI(0) = _eing
                End If

                ' _ein is replaced by the display string built from VARI(0) and the result.
                L_ANZ_YY(VARI(0), _erg, _ein)
                Try
                    ' When the input had no blank, stgAZA(1) does not exist and the exception is
                    ' swallowed, leaving _ein as built.
                    _ein = _ein & " " & stgAZA(1)
                Catch ex As Exception
                End Try

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim dump As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Appends "=result" to the input only if it contains an arithmetic operator; _ya is cleared
    ''' first, so empty input yields empty output.
    ''' </summary>
    Private Sub L_ANZ_YY(ByVal _ye As String, ByVal _erg As Double, ByRef _ya As String)

        ' NORMALE ANAYSE EINGABE UND AUSGABE

        ' _ye = variable übergebende User-EINGABE
        ' _erg = Rechen-Ergebnis auf anzuzeigende Anzahl x-Stellen gerundet
        ' _ya = ANZEIGE   Normal-Eingabe mit Ergebnis suffix  --> 'K'
        '                                                    --> ' '
        ' --> nur eine Rechenart ?

        Dim _Stelle As Integer = 0
        ' Operator positions are summed, but only whether the sum is non-zero matters.
        Dim _Summ_Me As Integer = 0

        _ya = ""

        If _ye = "" Then
            _ya = ""
        Else
            ' Only positions above 0 count, so a leading sign as in "-5" is not taken as an
            ' operator.
            _Stelle = _ye.IndexOf("+")
            If _Stelle > 0 Then _Summ_Me = _Summ_Me + _Stelle

            ' LastIndexOf finds a later minus, so "-5-2" still counts as a calculation.
            _Stelle = _ye.LastIndexOf("-")
            If _Stelle > 0 Then _Summ_Me = _Summ_Me + _Stelle

            _Stelle = _ye.IndexOf("*")
            If _Stelle > 0 Then _Summ_Me = _Summ_Me + _Stelle

            _Stelle = _ye.IndexOf("/")
            If _Stelle > 0 Then _Summ_Me = _Summ_Me + _Stelle

            _Stelle = _ye.IndexOf("^")
            If _Stelle > 0 Then _Summ_Me = _Summ_Me + _Stelle

            ' "12" is shown unchanged, while "2*3" with result 6 becomes "2*3=6" followed by four
            ' decimals, using the current culture's separators.
            If _Summ_Me = 0 Then
                _ya = _ye
            Else

                ' wenn schon = erkannt wurde, nicht noch mal
                _ya = _ye & "=" & _erg.ToString("###,###,###,##0.0000")
            End If
        End If

    End Sub

End Class
