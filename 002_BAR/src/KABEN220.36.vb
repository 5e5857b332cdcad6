' Adds a derived cost line to the EKEIN entry grid from the first row of dtKASGER, with one
' near-identical routine for each of the column sets ZINS, VERSI and REIFEN. Each routine scales
' its quantity by a factor and may divide it by a period divisor. It then looks up the cost type
' through KAS210_LEKA and prices the quantity from the matched dtKABKOA_ALLE row. The result,
' together with the passed RAF, RAL, FAK and LEI values, goes into the first grid row that still
' lacks KA_ or EP_. The routines share form state such as DollarStatus, Korrekturfaktor,
' SDARechenart, art_g, ge_nr and the first TLEIN row, and report an unknown cost type through
' ASKText and BAR_Subs.ASK.
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABEN220
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"
#End Region
#Region "L_HOLE_GE_ZIN"
  ''' <summary>
  ''' Needs at least one row in dtKASGER; only Rows(0) is read. _raf and _ral are written to RAF and
  ''' RAL as they are, while _fak and _lei pass through iBSDec before going into FAK and LEI.
  ''' </summary>
  Private Sub L_HOLE_GE_ZIN(ByVal _raf As String,
                            ByVal _ral As String,
                            ByVal _fak As String,
                            ByVal _lei As String
                            )
    Dim sNR As String
    Dim sBEZ As String
    Dim [ME] As String

    Dim sKA As String = iBSStr(dtKASGER.Rows(0)("KA_ZINS")).Trim
    Dim MENG As Decimal = iBSDec(dtKASGER.Rows(0)("ZINS"))

    ' Without a cost type or with a zero quantity, nothing is added and no message is shown.
    If sKA = "" Or MENG = 0 Then
      Exit Sub
    End If

    Dim STD_MON As Decimal = iBSDec(dtKASGER.Rows(0)("STD_MON"))
    Dim FAK As Decimal = iBSDec(dtKASGER.Rows(0)("FAKTOR_ZINS"))

    ' When SDARechenart is "V" the divisor is ignored, so the quantity is only multiplied by the
    ' factor.
    If SDARechenart = "V" Then STD_MON = 0
    ' A missing or zero factor counts as 1, so the quantity keeps its value instead of becoming
    ' zero.
    If FAK = 0 Then FAK = 1

    ' Example: ZINS 1200, FAKTOR_ZINS 0 (taken as 1) and STD_MON 160 give 1200 * 1 = 1200.00, then
    ' 1200 / 160 = 7.50. Each step rounds to two places, with halves away from zero.
    MENG = Math.Round(MENG * FAK, 2, MidpointRounding.AwayFromZero)
    If STD_MON > 0 Then
      MENG = Math.Round(MENG / STD_MON, 2, MidpointRounding.AwayFromZero)
    End If

    sNR = iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    sBEZ = iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Zinsen"
    [ME] = iBSStr(dtKASGER.Rows(0)("ME")).Trim

    'LEKA laden
    Dim iLRI As Integer = 0
    ' After this lookup, iLRI is used as the row index into dtKABKOA_ALLE. A DollarStatus below
    ' zero is taken to mean the cost type was not found.
    KAS210.KAS210_LEKA(ka_gruppe, sKA, iLRI)
    If DollarStatus < 0 Then
      ' Builds a message with one text line and a single OK button, clearing text slots T1 to T5
      ' and button slots B1 to B5. DollarStatus is reset to 0 before the message is shown.
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Kostenart '" & sKA & "' ist nicht vorhanden!")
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
      BAR_Subs.ASK()
    Else
      Dim LARTKAS As String = iBSStr(dtKABKOA_ALLE.Rows(iLRI)("ART")).Trim
      Dim LMLKAS As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("ML"))
      Dim LZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("ZFAK"))
      Dim LBFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("BFAK"))
      Dim WEP As Decimal = Math.Round(LMLKAS * LBFAK, 2, MidpointRounding.AwayFromZero)
      ' Continuing the example with ZFAK 0.8 and BFAK 1.2: WMAT = 7.50 * 0.8 = 6.00 and EP = 7.50
      ' * 1.2 = 9.00.
      Dim WMAT As Decimal = Math.Round(MENG * LZFAK, 2, MidpointRounding.AwayFromZero)
      Dim EP As Decimal = Math.Round(MENG * LBFAK, 2, MidpointRounding.AwayFromZero)

      ' A zero Korrekturfaktor still adds the line but prices it at zero. The row also gets KOF
      ' "0" and MAR False further down.
      If Korrekturfaktor = 0 Then
        WMAT = 0
        EP = 0
      End If

      Try

        For Each Akrow As UltraGridRow In EKEIN.Rows
          ' Only the first row with an empty KA_ or EP_ is filled, and then the loop exits. If
          ' every row already has both, nothing is written and no message appears.
          If Akrow.Cells("KA_").Value = "" Or Akrow.Cells("EP_").Value = "" Then

            Akrow.Cells("ART").Value = art_g
            Akrow.Cells("SNR").Value = sNR
            Akrow.Cells("BEZ").Value = sBEZ.Trim
            Akrow.Cells("ME_").Value = [ME].Trim
            Akrow.Cells("KA_").Value = sKA.Trim
            ' ZFA shows the BFAK factor with six decimals, so 1.2 becomes "1.200000". KOS, KOX and
            ' EP_ hold grouped two-decimal text such as "1,234.50", with separators from the
            ' current culture.
            Akrow.Cells("ZFA").Value = LBFAK.ToString("##0.000000")
            Akrow.Cells("KOF").Value = ""
            Akrow.Cells("KOS").Value = MENG.ToString("###,###,##0.00")
            Akrow.Cells("KOX").Value = WMAT.ToString("###,###,##0.00")
            Akrow.Cells("EP_").Value = EP.ToString("###,###,##0.00")
            Akrow.Cells("KAT").Value = ge_nr

            'Rabatte beachten
            Akrow.Cells("RAF").Value = _raf
            Akrow.Cells("RAL").Value = _ral
            Akrow.Cells("FAK").Value = iBSDec(_fak)
            Akrow.Cells("LEI").Value = iBSDec(_lei)

            If Korrekturfaktor = 0 Then
              Akrow.Cells("KOF").Value = "0"
              Akrow.Cells("MAR").Value = False
            End If

            ' Runs only once the row has been filled.
            L_SCHALTEN("EIN")

            'TL_NR vergeben
            If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
              ' A number is fetched from KAS210_TL_HNR only while NR_ in the first TLEIN row is
              ' still 0. Later additions keep the number already stored there.
              KAS210.KAS210_TL_HNR(OZAktuell, TLAktuell)
              TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
            End If

            EKEIN.Focus()
            Exit For
          End If
        Next

      Catch ex As Exception
        ' An exception while writing the row goes to Fehlermeldung with the current stack trace
        ' and is not rethrown. Cells set before the failure keep their new values.
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
      Finally
      End Try
    End If
  End Sub
#End Region
#Region "L_HOLE_GE_VER"
  ''' <summary>
  ''' Follows the same flow as L_HOLE_GE_ZIN, but reads KA_VERSI, VERSI and FAKTOR_VERSI and appends
  ''' " : Versicherung" to the description.
  ''' </summary>
  Private Sub L_HOLE_GE_VER(ByVal _raf As String,
                            ByVal _ral As String,
                            ByVal _fak As String,
                            ByVal _lei As String
                            )
    Dim sNR As String
    Dim sBEZ As String
    Dim [ME] As String

    Dim sKA As String = iBSStr(dtKASGER.Rows(0)("KA_VERSI")).Trim
    Dim MENG As Decimal = iBSDec(dtKASGER.Rows(0)("VERSI"))

    If sKA = "" Or MENG = 0 Then
      Exit Sub
    End If

    Dim STD_MON As Decimal = iBSDec(dtKASGER.Rows(0)("STD_MON"))
    Dim FAK As Decimal = iBSDec(dtKASGER.Rows(0)("FAKTOR_VERSI"))

    ' Both this routine and L_HOLE_GE_ZIN divide by STD_MON from the same dtKASGER row, so both
    ' lines share one divisor.
    If SDARechenart = "V" Then STD_MON = 0
    If FAK = 0 Then FAK = 1

    MENG = Math.Round(MENG * FAK, 2, MidpointRounding.AwayFromZero)
    If STD_MON > 0 Then
      MENG = Math.Round(MENG / STD_MON, 2, MidpointRounding.AwayFromZero)
    End If

    sNR = iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    sBEZ = iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Versicherung"
    [ME] = iBSStr(dtKASGER.Rows(0)("ME")).Trim

    'LEKA laden
    Dim iLRI As Integer = 0
    KAS210.KAS210_LEKA(ka_gruppe, sKA, iLRI)
    ' When the lookup fails, only the message is shown and no grid row is changed.
    If DollarStatus < 0 Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Kostenart '" & sKA & "' ist nicht vorhanden!")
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
      BAR_Subs.ASK()
    Else
      Dim LARTKAS As String = iBSStr(dtKABKOA_ALLE.Rows(iLRI)("ART")).Trim
      Dim LMLKAS As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("ML"))
      Dim LZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("ZFAK"))
      Dim LBFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("BFAK"))
      Dim WEP As Decimal = Math.Round(LMLKAS * LBFAK, 2, MidpointRounding.AwayFromZero)
      Dim WMAT As Decimal = Math.Round(MENG * LZFAK, 2, MidpointRounding.AwayFromZero)
      Dim EP As Decimal = Math.Round(MENG * LBFAK, 2, MidpointRounding.AwayFromZero)

      If Korrekturfaktor = 0 Then
        WMAT = 0
        EP = 0
      End If

      Try

        For Each Akrow As UltraGridRow In EKEIN.Rows
          ' Each call fills the next free row, so calling L_HOLE_GE_ZIN and then this routine
          ' places the second line in the first empty row left after the first.
          If Akrow.Cells("KA_").Value = "" Or Akrow.Cells("EP_").Value = "" Then

            Akrow.Cells("ART").Value = art_g
            Akrow.Cells("SNR").Value = sNR
            Akrow.Cells("BEZ").Value = sBEZ.Trim
            Akrow.Cells("ME_").Value = [ME].Trim
            Akrow.Cells("KA_").Value = sKA.Trim
            Akrow.Cells("ZFA").Value = LBFAK.ToString("##0.000000")
            Akrow.Cells("KOF").Value = ""
            Akrow.Cells("KOS").Value = MENG.ToString("###,###,##0.00")
            Akrow.Cells("KOX").Value = WMAT.ToString("###,###,##0.00")
            Akrow.Cells("EP_").Value = EP.ToString("###,###,##0.00")
            Akrow.Cells("KAT").Value = ge_nr

            'Rabatte beachten
            Akrow.Cells("RAF").Value = _raf
            Akrow.Cells("RAL").Value = _ral
            Akrow.Cells("FAK").Value = iBSDec(_fak)
            Akrow.Cells("LEI").Value = iBSDec(_lei)

            ' Zeroing here matches the zeroed WMAT and EP above, so the row shows no amount and
            ' MAR unset.
            If Korrekturfaktor = 0 Then
              Akrow.Cells("KOF").Value = "0"
              Akrow.Cells("MAR").Value = False
            End If

            L_SCHALTEN("EIN")

            'TL_NR vergeben
            If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
              KAS210.KAS210_TL_HNR(OZAktuell, TLAktuell)
              TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
            End If

            EKEIN.Focus()
            Exit For
          End If
        Next

      Catch ex As Exception
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
      Finally
      End Try
    End If
  End Sub
#End Region
#Region "L_HOLE_GE_REI"
  ''' <summary>
  ''' Follows the same flow as the other two routines, reading KA_REIFEN, REIFEN and FAKTOR_REIFEN,
  ''' but divides by STD_REIFEN rather than STD_MON.
  ''' </summary>
  Private Sub L_HOLE_GE_REI(ByVal _raf As String,
                            ByVal _ral As String,
                            ByVal _fak As String,
                            ByVal _lei As String
                            )
    Dim sNR As String
    Dim sBEZ As String
    Dim [ME] As String

    Dim sKA As String = iBSStr(dtKASGER.Rows(0)("KA_REIFEN")).Trim
    Dim MENG As Decimal = iBSDec(dtKASGER.Rows(0)("REIFEN"))

    If sKA = "" Or MENG = 0 Then
      Exit Sub
    End If

    Dim STD_MON As Decimal = iBSDec(dtKASGER.Rows(0)("STD_REIFEN"))
    Dim FAK As Decimal = iBSDec(dtKASGER.Rows(0)("FAKTOR_REIFEN"))

    ' The "V" setting overrides STD_REIFEN in the same way it overrides STD_MON elsewhere.
    If SDARechenart = "V" Then STD_MON = 0
    If FAK = 0 Then FAK = 1

    ' Example: REIFEN 600 with FAKTOR_REIFEN 1.5 and STD_REIFEN 48 gives 900.00, then 900 / 48 =
    ' 18.75.
    MENG = Math.Round(MENG * FAK, 2, MidpointRounding.AwayFromZero)
    If STD_MON > 0 Then
      MENG = Math.Round(MENG / STD_MON, 2, MidpointRounding.AwayFromZero)
    End If

    sNR = iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    sBEZ = iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Reifen"
    [ME] = iBSStr(dtKASGER.Rows(0)("ME")).Trim

    'LEKA laden
    Dim iLRI As Integer = 0
    KAS210.KAS210_LEKA(ka_gruppe, sKA, iLRI)
    If DollarStatus < 0 Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Kostenart '" & sKA & "' ist nicht vorhanden!")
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
      BAR_Subs.ASK()
    Else
      Dim LARTKAS As String = iBSStr(dtKABKOA_ALLE.Rows(iLRI)("ART")).Trim
      Dim LMLKAS As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("ML"))
      Dim LZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("ZFAK"))
      Dim LBFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(iLRI)("BFAK"))
      Dim WEP As Decimal = Math.Round(LMLKAS * LBFAK, 2, MidpointRounding.AwayFromZero)
      Dim WMAT As Decimal = Math.Round(MENG * LZFAK, 2, MidpointRounding.AwayFromZero)
      ' EP uses BFAK and WMAT uses ZFAK. Both start from the already rounded quantity and are
      ' rounded again to two places.
      Dim EP As Decimal = Math.Round(MENG * LBFAK, 2, MidpointRounding.AwayFromZero)

      If Korrekturfaktor = 0 Then
        WMAT = 0
        EP = 0
      End If

      Try

        For Each Akrow As UltraGridRow In EKEIN.Rows
          ' The KA_ and EP_ cells are compared with an empty string, so a row counts as free when
          ' either cell is still blank.
          If Akrow.Cells("KA_").Value = "" Or Akrow.Cells("EP_").Value = "" Then

            Akrow.Cells("ART").Value = art_g
            Akrow.Cells("SNR").Value = sNR
            Akrow.Cells("BEZ").Value = sBEZ.Trim
            Akrow.Cells("ME_").Value = [ME].Trim
            Akrow.Cells("KA_").Value = sKA.Trim
            Akrow.Cells("ZFA").Value = LBFAK.ToString("##0.000000")
            Akrow.Cells("KOF").Value = ""
            Akrow.Cells("KOS").Value = MENG.ToString("###,###,##0.00")
            Akrow.Cells("KOX").Value = WMAT.ToString("###,###,##0.00")
            Akrow.Cells("EP_").Value = EP.ToString("###,###,##0.00")
            Akrow.Cells("KAT").Value = ge_nr

            'Rabatte beachten
            Akrow.Cells("RAF").Value = _raf
            Akrow.Cells("RAL").Value = _ral
            Akrow.Cells("FAK").Value = iBSDec(_fak)
            Akrow.Cells("LEI").Value = iBSDec(_lei)

            If Korrekturfaktor = 0 Then
              Akrow.Cells("KOF").Value = "0"
              Akrow.Cells("MAR").Value = False
            End If

            L_SCHALTEN("EIN")

            'TL_NR vergeben
            If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
              ' Shares the first TLEIN row with the other two routines, so whichever of them runs
              ' first assigns the number.
              KAS210.KAS210_TL_HNR(OZAktuell, TLAktuell)
              TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
            End If

            EKEIN.Focus()
            Exit For
          End If
        Next

      Catch ex As Exception
        ' Errors are reported the same way as in the other routines, and the method returns
        ' normally afterwards.
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
      Finally
      End Try
    End If
  End Sub
#End Region
End Class
