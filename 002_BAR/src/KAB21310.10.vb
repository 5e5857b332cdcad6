' Resolves an address reference inside a formula string, and deletes address rows from the KABMED
' table for the current firm and project. L_ME_AW reads an address around the first capital letter
' of the term and records it in the first empty slot of adr1 to adr5. It then looks the address up
' in KABMED, using daKABMED1 to fill dtKABMED1, and splices the row's value back into the term.
' Failures are shown through the ASK dialog and leave DollarStatus at -1. L_ME_LOE deletes an
' inclusive range of addresses; both methods use cnnPGMKAIBS, PR_FIRMA and PROJEKT_NR.
Imports System.Data.Odbc
Imports GL
Partial Class KAB21310

    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Subs"

    ''' <summary>
    ''' _term is ByRef, so on success the caller's string holds the term with the address replaced
    ''' by a number. For example, "2*12A3+1" yields the address "12A3", which is looked up as
    ''' "0012A3", and the term becomes "2*" plus the formatted value plus "+1".
    ''' </summary>
    Private Sub L_ME_AW(ByRef _term As String)

        Dim adres, _let As String
        Dim _loc, _scha, _ste, _hund, _lauf, _einf, _inc As Integer
        Dim _ard, _dummy As Integer

        adres = ""
        _let = ""
        _loc = 0
        _ste = 0
        _scha = 0
        _lauf = 0
        _einf = 0
        _hund = 0
        _ard = 0
        _dummy = 0
        ' _dummy holds the original length and is later reused as the length of the tail after the
        ' address.
        _dummy = _term.Length

        ' Stops at the first character from A to Z. The digit right after it becomes _loc, or 0
        ' when that digit is missing or not a digit.
        While _lauf < _dummy

            If (_term.Substring(_lauf, 1) >= "A") And (_term.Substring(_lauf, 1) <= "Z") Then
                _let = _term.Substring(_lauf, 1)
                Try
                    _loc = CInt(_term.Substring(_lauf + 1, 1))
                Catch ex As Exception
                    _loc = 0
                End Try

                Exit While

            End If

            _lauf += 1

        End While

        ' _einf tracks where the address starts and moves left with each digit found; _inc is the
        ' index of the digit after the letter.
        _einf = _lauf

        _inc = _lauf + 1

        ' A digit directly before the letter is required. A letter at index 0, or a non-digit
        ' there, ends the sub with DollarStatus -1.
        Try
            _scha = CInt(_term.Substring(_lauf - 1, 1))
        Catch ex As Exception
            Dim S As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(S, ex, False, "")
            DollarStatus = -1
            Exit Sub
        End Try
        _einf = _lauf - 1

        ' Each further digit to the left is optional. The catch covers stepping past the start of
        ' the string, where Substring throws for a negative index, and builds the address from the
        ' digits found so far.
        Try
            If (_term.Substring(_lauf - 2, 1) >= "0") And (_term.Substring(_lauf - 2, 1) <= "9") Then
                _ste = CInt(_term.Substring(_lauf - 2, 1))
                _einf = _lauf - 2

            Else
                adres = _scha & _let & _loc
                _einf = _lauf - 1
                _einf = _lauf - 1
                GoTo AW_2
            End If
        Catch ex As Exception
            adres = _scha & _let & _loc
            GoTo AW_2
        End Try

        Try
            If (_term.Substring(_lauf - 3, 1) >= "0") And (_term.Substring(_lauf - 3, 1) <= "9") Then
                _hund = CInt(_term.Substring(_lauf - 3, 1))
                _einf = _lauf - 3

            Else
                adres = _ste & _scha & _let & _loc
                _einf = _lauf - 2
                GoTo AW_2
            End If

        Catch ex As Exception
            adres = _ste & _scha & _let & _loc
            _einf = _lauf - 2
            GoTo AW_2
        End Try

        ' At most four digits are taken before the letter, so the address never exceeds six
        ' characters.
        Try
            If (_term.Substring(_lauf - 4, 1) >= "0") And (_term.Substring(_lauf - 4, 1) <= "9") Then
                _ard = CInt(_term.Substring(_lauf - 4, 1))
                _einf = _lauf - 4
                adres = _ard & _hund & _ste & _scha & _let & _loc


            Else
                adres = _hund & _ste & _scha & _let & _loc
                _einf = _lauf - 3

            End If

        Catch ex As Exception
            adres = _hund & _ste & _scha & _let & _loc
            _einf = _lauf - 3


        End Try

AW_2:

        ' The address is stored unpadded; once all five slots are filled, later addresses are not
        ' recorded.
        If adr1 = "" Then
            adr1 = adres
        ElseIf adr2 = "" Then
            adr2 = adres
        ElseIf adr3 = "" Then
            adr3 = adres
        ElseIf adr4 = "" Then
            adr4 = adres
        ElseIf adr5 = "" Then
            adr5 = adres
        End If

        ' Left-pads with zeros to the six-character ADRESSE form, so "2A1" becomes "0002A1"; a
        ' six-character address is left unchanged.
        Select Case adres.Length

            Case 3
                adres = "000" & adres
            Case 4
                adres = "00" & adres
            Case 5
                adres = "0" & adres
        End Select


        Dim OdbcCommand As New OdbcCommand()
        OdbcCommand.Parameters.Clear()

        Try
            OdbcCommand.Connection = cnnPGMKAIBS
            OdbcCommand.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            OdbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            OdbcCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            OdbcCommand.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = adres

            OdbcCommand.CommandType = CommandType.Text
            daKABMED1.SelectCommand = OdbcCommand

            dtKABMED1 = New DataTable
            daKABMED1.Fill(dtKABMED1)

            ' An unknown address shows a message with a single OK button and leaves DollarStatus
            ' at -1.
            If dtKABMED1.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Adresse '" & adres & "' ist nicht vorhanden!")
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
                Call ASK()
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim S As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(S, ex, False, "")
            Exit Sub
        Finally
            OdbcCommand.Dispose()
        End Try

        Dim _kz As String
        Dim erg As Decimal = 0


        ' Only the first matching row is used. A KZ of "*" marks a row whose value cannot be taken
        ' over.
        _kz = iBSStr(dtKABMED1.Rows(0)("KZ")).Trim
        If _kz = "*" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Adresswert '" & adres & "' kann nicht übernommen werden [-->Kommentarzeile]!")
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
            Call ASK()
            DollarStatus = -1
            Exit Sub
        End If

        ' ZSU takes precedence; ERG is used only when ZSU is zero.
        If iBSDec(dtKABMED1.Rows(0)("ZSU")) = 0 Then
            erg = iBSDec(dtKABMED1.Rows(0)("ERG"))
        Else
            erg = iBSDec(dtKABMED1.Rows(0)("ZSU"))
        End If


        Try
            ' The tail length is the original length minus the index past the trailing digit. For
            ' "2*12A3+1" this gives 8 - 5 - 1 = 2, so the tail is "+1". The format writes three
            ' decimals using the current culture's separator. If the term ends at the letter,
            ' Substring throws and the error dialog is shown.
            _dummy = _dummy - _inc - 1
            _term = _term.Substring(0, _einf) + erg.ToString("########0.000") + _term.Substring(_inc + 1, _dummy)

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
            Call ASK()
            DollarStatus = -1
        End Try

    End Sub
    ''' <summary>
    ''' ADRESSE is a character comparison, so both bounds need the same zero-padded six-character
    ''' form as the stored rows. The two ADRESSE parameters bind to the placeholders by position, so
    ''' the lower bound must be added first.
    ''' </summary>
    Public Sub L_ME_LOE(_aadr As String, _eadr As String)

        Dim OdbcCommand As New OdbcCommand()

        Try
            OdbcCommand.Connection = cnnPGMKAIBS
            OdbcCommand.Parameters.Clear()
            OdbcCommand.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ? AND ADRESSE <= ?"
            OdbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            OdbcCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            OdbcCommand.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = _aadr
            OdbcCommand.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = _eadr
            OdbcCommand.CommandType = CommandType.Text
            ' Exceptions are reported with a message. The caller gets no result or row count.
            OdbcCommand.ExecuteNonQuery()
        Catch ex As Exception
            Dim S As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(S, ex, False, "")
        Finally
            OdbcCommand.Dispose()

        End Try


    End Sub

#End Region

End Class
