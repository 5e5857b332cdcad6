' Helpers for finance bookings. They decide whether a booking row counts as a credit note,
' translate C/D/RC/RD codes into S/H, and build Infragistics value lists of account types. The
' functions share no state. Errors in the first two are passed to Fehlermeldung and yield False or
' an empty string.
Option Explicit On
Option Strict On

Imports Infragistics.Win

Public Module FibuModule

    Public Function telleRioIstGutschrift(ByRef _drFIBUCH As DataRow, ByRef _dtGLBELA As DataTable) As Boolean

        Try
            ' The amount is signed by the debit/credit flag. For example, BETRAG_EU 100 with
            ' KZ_S_H "H" becomes -100.
            Dim ldeBetrag As Decimal = iBSDec(_drFIBUCH("BETRAG_EU"))
            If iBSStr(_drFIBUCH("KZ_S_H")).Trim = "H" Then ldeBetrag = ldeBetrag * -1
            Dim lsKennzeichnung As String

            ' With SA "D", a negative signed amount is a credit note; with "K", a positive one.
            ' Any other SA returns False.
            Select Case iBSStr(_drFIBUCH("SA")).Trim
                Case "D"
                    If ldeBetrag < 0 Then Return True
                Case "K"
                    If ldeBetrag > 0 Then Return True
                Case "G"
                    ' For a mixed account, the row in _dtGLBELA with the same BELA supplies
                    ' KZ_GKK. The BELA value is inserted unquoted into the filter. If no row
                    ' matches, indexing (0) throws and the catch returns False.
                    lsKennzeichnung = _dtGLBELA.Select("BELA = " & _drFIBUCH("BELA").ToString)(0)("KZ_GKK").ToString.Trim
                    If lsKennzeichnung = "D" And ldeBetrag < 0 Then Return True
                    If lsKennzeichnung = "K" And ldeBetrag > 0 Then Return True
            End Select

            Return False

        Catch ex As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Maps C to H, D to S, RC to S and RD to H after trimming, so " RC" gives "S". Any other code,
    ''' or an exception such as a Nothing input failing at Trim, gives "".
    ''' </summary>
    Public Function telleRioKonv_F61_KZ_SH(ByVal pF61_KZ_SH As String) As String

        Try
            pF61_KZ_SH = pF61_KZ_SH.Trim

            Select Case pF61_KZ_SH
                Case "C"
                    Return "H"
                Case "D"
                    Return "S"
                Case "RC"
                    Return "S"
                Case "RD"
                    Return "H"
            End Select
        Catch ex As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Keys are two characters, with single-letter codes padded by a trailing space. The Sachkonto
    ''' entry "S " is added only on request.
    ''' </summary>
    Public Function iBSVL_Kontenart(ByVal ue_2Stellen As Boolean, ByVal ue_MitSachkonto As Boolean) As ValueList
        Dim vl As New Infragistics.Win.ValueList
        vl.ValueListItems.Add("D ", "Debitor")
        vl.ValueListItems.Add("DA", "Debitor Anzanzahlung")
        vl.ValueListItems.Add("K ", "Kreditor")
        vl.ValueListItems.Add("KA", "Kreditor Anzanzahlung")
        vl.ValueListItems.Add("G ", "gemischtes Kontokorrent")
        If ue_MitSachkonto Then
            vl.ValueListItems.Add("S ", "Sachkonto")
        End If

        ' Without the two-character form, trailing spaces are stripped. "D " becomes "D", while
        ' "DA" and "KA" stay unchanged.
        If ue_2Stellen = False Then
            With vl.ValueListItems.GetEnumerator
                Do While .MoveNext
                    With CType(.Current, ValueListItem)
                        .DataValue = RTrim(.DataValue.ToString)
                    End With
                Loop
            End With
        End If

        Return vl
    End Function

    ''' <summary>
    ''' Same keys and trimming rule as iBSVL_Kontenart, but with abbreviated texts and D and K
    ''' listed before DA and KA.
    ''' </summary>
    Public Function iBSVL_KontenartKurz(ByVal ue_2Stellen As Boolean, ByVal ue_MitSachkonto As Boolean) As ValueList
        Dim vl As New Infragistics.Win.ValueList
        vl.ValueListItems.Add("D ", "Deb.")
        vl.ValueListItems.Add("K ", "Kred.")
        vl.ValueListItems.Add("DA", "Deb.An.")
        vl.ValueListItems.Add("KA", "Kred.An.")
        vl.ValueListItems.Add("G ", "gem.Kk.")

        If ue_MitSachkonto Then
            vl.ValueListItems.Add("S ", "Skto.")
        End If

        If ue_2Stellen = False Then
            With vl.ValueListItems.GetEnumerator
                Do While .MoveNext
                    With CType(.Current, ValueListItem)
                        .DataValue = RTrim(.DataValue.ToString)
                    End With
                Loop
            End With
        End If

        Return vl
    End Function

End Module
