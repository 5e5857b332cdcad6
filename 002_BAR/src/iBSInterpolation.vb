''' <summary>
''' Rounds amounts to banded step sizes and derives monthly AFA and REP amounts from a data row's
''' percentage columns. Runden_nach_BGL_Jahr holds the band table, and the three BGLRunden overloads
''' only choose its 1991 flag. IP_AFA_REP and Rechne_AFA_REP round every percentage-derived amount
''' through BGLRunden without that flag. IP_AFA_REP first fixes the MNW value, either from an
''' absolute column or as a percentage of a passed base, and then takes AFA and REP as percentages
''' of that value. Rechne_AFA_REP repeats only the second step, for an MNW the caller already has.
''' </summary>
Public Class iBSInterpolation


    ''' <summary>
    ''' Rounds the magnitude by band and then restores the sign, so -0.67 becomes -0.65. Values
    ''' below 0.5 keep two decimals, values below 10 one decimal, 100 to 500 whole units, 1000 to
    ''' 5000 tens, 10000 to 100000 hundreds, and from one million upward thousands. The bands in
    ''' between snap to half steps. With ue_BGL1991 set, every value from 1000 upward is rounded to
    ''' tens, and the later bands are never reached.
    ''' </summary>
    Private Function Runden_nach_BGL_Jahr(ByVal ue_ein As Double, ByVal ue_BGL1991 As Boolean) As Double

        Dim vorKomma As String
        Dim nachKomma As String
        Dim runde_aus As Double = 0.0
        Dim negativ As Boolean = False

        ' Behandlung negativer Werte
        If ue_ein < 0 Then
            negativ = True
            ue_ein = ue_ein * -1
        End If

        ' Only zero can land here after the sign flip, and it is returned as is.
        If ue_ein <= 0 Then
            runde_aus = ue_ein

        ElseIf ue_ein < 0.5 Then
            runde_aus = Math.Round(ue_ein, 2, MidpointRounding.AwayFromZero)

        ElseIf ue_ein < 1 Then

            ' Works on whole cents as a zero-padded ten-digit string: the last digit is the
            ' hundredths and the nine before it the tenths. Example 0.67: 67 splits into 6 and 7,
            ' and 7 is below 8, so the result is 0.65. 0.68 goes up to (6+1)/10 = 0.7, and 0.62
            ' goes down to 0.60.
            ue_ein = Math.Round(ue_ein, 2, MidpointRounding.AwayFromZero) * 100
            vorKomma = Mid(Format(ue_ein, "0000000000"), 1, 9)
            nachKomma = Mid(Format(ue_ein, "0000000000"), 10, 1)

            If CInt(nachKomma) < 3 Then
                runde_aus = Math.Round(CDbl(vorKomma & "0") / 100, 2, MidpointRounding.AwayFromZero)
            ElseIf CInt(nachKomma) < 8 Then
                runde_aus = Math.Round(CDbl(vorKomma & "5") / 100, 2, MidpointRounding.AwayFromZero)
            Else
                runde_aus = Math.Round((CDbl(vorKomma) + 1) / 10, 2, MidpointRounding.AwayFromZero)
            End If

        ElseIf ue_ein < 10 Then

            runde_aus = Math.Round(ue_ein, 1, MidpointRounding.AwayFromZero)

        ElseIf ue_ein < 100 Then
            ' Same scheme with the last two digits as cents: below 25 drops to the whole unit,
            ' below 75 gives .50, and anything else gives the next unit. Example 12.80: 1280
            ' splits into 12 and 80, giving (12*10+10)/10 = 13. 12.30 gives 12.50.
            ue_ein = Math.Round(ue_ein, 2, MidpointRounding.AwayFromZero) * 100
            vorKomma = Mid(Format(ue_ein, "0000000000"), 1, 8)
            nachKomma = Mid(Format(ue_ein, "0000000000"), 9, 2)
            If CInt(nachKomma) < 25 Then
                runde_aus = Math.Round(CDbl(vorKomma & "00") / 100, 2, MidpointRounding.AwayFromZero)
            ElseIf CInt(nachKomma) < 75 Then
                runde_aus = Math.Round(CDbl(vorKomma & "50") / 100, 2, MidpointRounding.AwayFromZero)
            Else
                runde_aus = Math.Round((CDbl(vorKomma) * 10 + 10) / 10, 2, MidpointRounding.AwayFromZero)
            End If


        ElseIf ue_ein < 500 Then

            ' Dividing by 10, keeping one decimal and multiplying back rounds to whole units, e.g.
            ' 123.4 to 123. The later plain bands use the same trick with larger divisors.
            runde_aus = Math.Round((ue_ein / 10), 1, MidpointRounding.AwayFromZero) * 10

        ElseIf ue_ein < 1000 Then

            ' The seven leading digits are the tens, and the last three hold units and cents:
            ' below 250 rounds down to the ten, below 750 to the five, and anything else rounds
            ' up. Example 637.20: 0000063 and 720 give 635, while 638.00 gives (63*100+100)/10 =
            ' 640.
            ue_ein = Math.Round(ue_ein, 2, MidpointRounding.AwayFromZero) * 100
            vorKomma = Mid(Format(ue_ein, "0000000000"), 1, 7)
            nachKomma = Mid(Format(ue_ein, "0000000000"), 8, 3)
            If CInt(nachKomma) < 250 Then
                runde_aus = Math.Round(CDbl(vorKomma & "000") / 100, 2, MidpointRounding.AwayFromZero)
            ElseIf CInt(nachKomma) < 750 Then
                runde_aus = Math.Round(CDbl(vorKomma & "500") / 100, 2, MidpointRounding.AwayFromZero)
            Else
                runde_aus = Math.Round((CDbl(vorKomma) * 100 + 100) / 10, 2, MidpointRounding.AwayFromZero)
            End If


        ElseIf ue_BGL1991 OrElse ue_ein < 5000 Then

            ' Rounds to tens, e.g. 1234 to 1230. The OrElse makes this the final band for every
            ' value of at least 1000 when ue_BGL1991 is set.
            runde_aus = Math.Round((ue_ein / 100), 1, MidpointRounding.AwayFromZero) * 100

        ElseIf ue_ein < 10000 Then
            ' The six leading digits are the hundreds, and the last four choose between that
            ' hundred, the fifty and the next hundred. Example 5380: 000053 and 8000 give
            ' (53*1000+1000)/10 = 5400, while 5320 gives 5300.
            ue_ein = Math.Round(ue_ein, 2, MidpointRounding.AwayFromZero) * 100
            vorKomma = Mid(Format(ue_ein, "0000000000"), 1, 6)
            nachKomma = Mid(Format(ue_ein, "0000000000"), 7, 4)
            If CInt(nachKomma) < 2500 Then
                runde_aus = Math.Round(CDbl(vorKomma & "0000") / 100, 2, MidpointRounding.AwayFromZero)
            ElseIf CInt(nachKomma) < 7500 Then
                runde_aus = Math.Round(CDbl(vorKomma & "5000") / 100, 2, MidpointRounding.AwayFromZero)
            Else
                runde_aus = Math.Round((CDbl(vorKomma) * 1000 + 1000) / 10, 2, MidpointRounding.AwayFromZero)
            End If

        ElseIf ue_ein < 100000 Then

            ' Rounds to hundreds, e.g. 23456 becomes 23.456, then 23.5, then 23500.
            runde_aus = Math.Round((ue_ein / 1000), 1, MidpointRounding.AwayFromZero) * 1000

        ElseIf ue_ein < 1000000 Then

            ' The five leading digits are the thousands, and the remainder picks the thousand, the
            ' 500 or the next thousand. Example 123400: 00123 and 40000 give 123500. The ten-digit
            ' format still holds every cent value below one million.
            ue_ein = Math.Round(ue_ein, 2, MidpointRounding.AwayFromZero) * 100
            vorKomma = Mid(Format(ue_ein, "0000000000"), 1, 5)
            nachKomma = Mid(Format(ue_ein, "0000000000"), 6, 5)
            If CInt(nachKomma) < 25000 Then
                runde_aus = Math.Round(CDbl(vorKomma & "00000") / 100, 2, MidpointRounding.AwayFromZero)
            ElseIf CInt(nachKomma) < 75000 Then
                runde_aus = Math.Round(CDbl(vorKomma & "50000") / 100, 2, MidpointRounding.AwayFromZero)
            Else
                runde_aus = Math.Round((CDbl(vorKomma) * 10000 + 10000) / 10, 2, MidpointRounding.AwayFromZero)
            End If

        Else

            ' From one million upward the result is a multiple of 1000.
            runde_aus = Math.Round((ue_ein / 10000), 1, MidpointRounding.AwayFromZero) * 10000

        End If

        ' Behandlung negativer Werte
        If negativ Then
            Return runde_aus * -1
        End If

        Return runde_aus

    End Function

    ''' <summary>
    ''' Function Runden nach BGL_Jahr(double Betrag, bool BGL_1991)
    ''' </summary>
    ''' <param name="ue_EIN">Betrag</param>
    ''' <returns>gerundeter Betrag</returns>
    Public Function BGLRunden(ue_EIN As Double) As Double

        ' Uses the standard bands without the 1991 rule, which is the variant the AFA and REP
        ' calculations below call.
        Return Runden_nach_BGL_Jahr(ue_EIN, False)

    End Function

    ''' <summary>
    ''' Function Runden nach BGL_Jahr(double Betrag, bool BGL_1991)
    ''' </summary>
    ''' <param name="ue_EIN">Betrag</param>
    ''' <param name="ue_BGL1991">Rundung nach BGL 1991</param>
    ''' <returns>gerundeter Betrag</returns>
    Public Function BGLRunden(ue_EIN As Double, ByVal ue_BGL1991 As Boolean) As Double

        ' A Boolean argument selects this overload rather than the year overload.
        Return Runden_nach_BGL_Jahr(ue_EIN, ue_BGL1991)

    End Function

    ''' <summary>
    ''' Function Runden nach BGL_Jahr(double Betrag, int -Jahr)
    ''' </summary>
    ''' <param name="ue_EIN">Betrag</param>
    ''' <param name="ue_BGL_Jahr">BGL-Jahr</param>
    ''' <returns>gerundeter Betrag</returns>
    Public Function BGLRunden(ue_EIN As Double, ByVal ue_BGL_Jahr As Integer) As Double

        ' Only the exact year 1991 switches on the 1991 rule; any other year, including 0, uses
        ' the standard bands.
        If ue_BGL_Jahr = 1991 Then
            Return Runden_nach_BGL_Jahr(ue_EIN, True)
        Else
            Return Runden_nach_BGL_Jahr(ue_EIN, False)
        End If

    End Function

    ''' <summary>
    ''' Fills the five ByRef results from one row. MNW comes from the absolute MNW column when
    ''' MNW_PROZ is empty or zero, and otherwise from that percentage of ue_MNW_GNR. GEWICHT is
    ''' chosen the same way from GEWICHT and GEWICHT_PROZ against ue_GEWICHT_GNR. KENNUNG_ART "-"
    ''' makes the results negative. Example: base 20000 with MNW_PROZ 12.5 gives 2500, and
    ''' AFA_PROZ_U 2 then gives 50.
    ''' </summary>
    Public Sub IP_AFA_REP(ByVal ue_drGEBGL As DataRow,
                                ByVal ue_MNW_GNR As Double,
                                ByVal ue_GEWICHT_GNR As Double,
                                ByRef ue_MNW As Double,
                                ByRef ue_GEWICHT As Double,
                                ByRef ue_MON_AFA_VON As Double,
                                ByRef ue_MON_AFA_BIS As Double,
                                ByRef ue_MON_REP As Double)

        ' Resetting first means that the early exit and every empty column leave 0 in the caller's
        ' variables.
        ue_MNW = 0
        ue_GEWICHT = 0
        ue_MON_AFA_VON = 0
        ue_MON_AFA_BIS = 0
        ue_MON_REP = 0

        ' A zero base skips everything, including the weight, so the caller sees five zeros.
        If ue_MNW_GNR = 0 OrElse ue_MNW_GNR = 0 Then
            Exit Sub
        End If


        ' rechnen MNW
        If ue_drGEBGL("MNW_PROZ").ToString = "" OrElse CDbl(ue_drGEBGL("MNW_PROZ")) = 0 Then
            If Not ue_drGEBGL("MNW").ToString = "" Then
                ue_MNW = CDbl(ue_drGEBGL("MNW"))
            End If

            If Not ue_drGEBGL("AFA_PROZ_U").ToString = "" Then
                ' AFA and REP are percentages of the unsigned MNW here; the sign is applied to all
                ' four results afterwards.
                ue_MON_AFA_VON = Math.Round(ue_MNW * CDbl(ue_drGEBGL("AFA_PROZ_U")) / 100, 2, MidpointRounding.AwayFromZero)
                ue_MON_AFA_VON = BGLRunden(ue_MON_AFA_VON)
            End If

            If Not ue_drGEBGL("AFA_PROZ_O").ToString = "" Then
                ue_MON_AFA_BIS = Math.Round(ue_MNW * CDbl(ue_drGEBGL("AFA_PROZ_O")) / 100, 2, MidpointRounding.AwayFromZero)
                ue_MON_AFA_BIS = BGLRunden(ue_MON_AFA_BIS)
            End If

            If Not ue_drGEBGL("REP_PROZ").ToString = "" Then
                ue_MON_REP = Math.Round(ue_MNW * CDbl(ue_drGEBGL("REP_PROZ")) / 100, 2, MidpointRounding.AwayFromZero)
                ue_MON_REP = BGLRunden(ue_MON_REP)
            End If

            If ue_drGEBGL("KENNUNG_ART").ToString = "-" Then
                ue_MNW = ue_MNW * -1
                ue_MON_AFA_VON = ue_MON_AFA_VON * -1
                ue_MON_AFA_BIS = ue_MON_AFA_BIS * -1
                ue_MON_REP = ue_MON_REP * -1
            End If
        Else

            ' In this branch the sign is applied to MNW before AFA and REP are derived, so those
            ' come out negative through the sign handling in the rounding.
            ue_MNW = Math.Round(ue_MNW_GNR * CDbl(ue_drGEBGL("MNW_PROZ")) / 100, 2, MidpointRounding.AwayFromZero)
            ue_MNW = BGLRunden(ue_MNW)
            If ue_drGEBGL("KENNUNG_ART").ToString = "-" Then
                ue_MNW = ue_MNW * -1
            End If

            If Not ue_drGEBGL("AFA_PROZ_U").ToString = "" Then
                ue_MON_AFA_VON = Math.Round(ue_MNW * CDbl(ue_drGEBGL("AFA_PROZ_U")) / 100, 2, MidpointRounding.AwayFromZero)
                ue_MON_AFA_VON = BGLRunden(ue_MON_AFA_VON)
            End If

            If Not ue_drGEBGL("AFA_PROZ_O").ToString = "" Then
                ue_MON_AFA_BIS = Math.Round(ue_MNW * CDbl(ue_drGEBGL("AFA_PROZ_O")) / 100, 2, MidpointRounding.AwayFromZero)
                ue_MON_AFA_BIS = BGLRunden(ue_MON_AFA_BIS)
            End If

            If Not ue_drGEBGL("REP_PROZ").ToString = "" Then
                ue_MON_REP = Math.Round(ue_MNW * CDbl(ue_drGEBGL("REP_PROZ")) / 100, 2, MidpointRounding.AwayFromZero)
                ue_MON_REP = BGLRunden(ue_MON_REP)
            End If
        End If

        ' Weight follows the same choice. An absolute GEWICHT is taken unrounded, and only a
        ' percentage result goes through BGLRunden.
        If ue_drGEBGL("GEWICHT_PROZ").ToString = "" OrElse CDbl(ue_drGEBGL("GEWICHT_PROZ")) = 0 Then
            If Not ue_drGEBGL("GEWICHT").ToString = "" Then
                ue_GEWICHT = CDbl(ue_drGEBGL("GEWICHT"))
            End If
            If ue_drGEBGL("KENNUNG_ART").ToString = "-" Then
                ue_GEWICHT = ue_GEWICHT * -1
            End If
        Else
            ue_GEWICHT = Math.Round(ue_GEWICHT_GNR * CDbl(ue_drGEBGL("GEWICHT_PROZ")) / 100, 2, MidpointRounding.AwayFromZero)
            ue_GEWICHT = BGLRunden(ue_GEWICHT)
            If ue_drGEBGL("KENNUNG_ART").ToString = "-" Then
                ue_GEWICHT = ue_GEWICHT * -1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes only the AFA and REP amounts for a supplied MNW and writes 0 for each empty
    ''' percentage column. No sign is applied, so a negative ue_MNW gives negative results.
    ''' </summary>
    Public Sub Rechne_AFA_REP(ByVal ue_drGEBGL As DataRow, ByVal ue_MNW As Double, ByRef ue_MON_AFA_VON As Double, ByRef ue_MON_AFA_BIS As Double, ByRef ue_MON_REP As Double)

        If Not ue_drGEBGL("AFA_PROZ_U").ToString = "" Then
            ue_MON_AFA_VON = Math.Round(ue_MNW * CDbl(ue_drGEBGL("AFA_PROZ_U")) / 100, 2, MidpointRounding.AwayFromZero)
            ue_MON_AFA_VON = BGLRunden(ue_MON_AFA_VON)
        Else
            ue_MON_AFA_VON = 0
        End If

        If Not ue_drGEBGL("AFA_PROZ_O").ToString = "" Then
            ue_MON_AFA_BIS = Math.Round(ue_MNW * CDbl(ue_drGEBGL("AFA_PROZ_O")) / 100, 2, MidpointRounding.AwayFromZero)
            ue_MON_AFA_BIS = BGLRunden(ue_MON_AFA_BIS)
        Else
            ue_MON_AFA_BIS = 0
        End If

        If Not ue_drGEBGL("REP_PROZ").ToString = "" Then
            ue_MON_REP = Math.Round(ue_MNW * CDbl(ue_drGEBGL("REP_PROZ")) / 100, 2, MidpointRounding.AwayFromZero)
            ue_MON_REP = BGLRunden(ue_MON_REP)
        Else
            ue_MON_REP = 0
        End If


    End Sub

End Class
