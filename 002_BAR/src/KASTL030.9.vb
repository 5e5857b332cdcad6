' Computes the ZINS, VERSI, REIFEN and STEUER cost components of one device record and adds each
' rounded result to a running total passed in by reference. Each of the four methods reads its
' key, base amount, optional factor and divisor from row 0 of dtKASGER, then looks up the cost
' type with L_LESE_KASKOA. After that lookup, a negative BAR_Global.DollarStatus shows a
' one-button message through BAR_Subs.ASK, and nothing is added. Otherwise the method combines
' BFAK, MIT_FAK and MIT_LEI from row 0 of dtKASKOA with FAK, LEI and KOF from row _i of dtKASEKT.
' The methods share one shape and differ only in column names, message text and, for REIFEN, the
' divisor column.
Partial Class KASTL030
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' _i picks the dtKASEKT row whose KOF, FAK and LEI apply. _gsu is the caller's running total and
  ''' grows by this component's rounded amount. It stays unchanged when the method exits early or
  ''' the cost type lookup fails.
  ''' </summary>
  Private Sub L_ANZ_KASGER_ZIN(ByVal _i As Int32, ByRef _gsu As Decimal)

    Dim KA_ZINS As String
    Dim ZINS As Decimal

    Dim KOA_ART As String
    Dim KOA_NUMMER As String
    Dim KOA_NTEXT As String
    Dim KOA_ME As String
    Dim KOA_STD_MON As Decimal
    Dim KOA_FAKTOR_ZINS As Decimal

    Dim EKA_KOF As Decimal
    Dim EKA_LEI As Decimal

    Dim KOA_ART_Z As String
    Dim KOA_MIT_FAK_Z As String
    Dim KOA_MIT_LEI_Z As String
    Dim FAK_Z As Decimal
    Dim EKA_FAK_Z As Decimal
    Dim EKA_LEI_Z As Decimal

    Dim GSU As Decimal

    KA_ZINS = GL.GLModule.iBSStr(dtKASGER.Rows(0)("KA_ZINS")).Trim
    ZINS = GL.GLModule.iBSDec(dtKASGER.Rows(0)("ZINS"))
    ' Exits only when the key is blank and the amount is zero together. A nonzero amount with a
    ' blank key still goes on to the lookup, called with an empty key.
    If KA_ZINS = "" And ZINS = 0 Then Exit Sub
    KOA_NUMMER = GL.GLModule.iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    KOA_NTEXT = GL.GLModule.iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Zins"
    KOA_ME = GL.GLModule.iBSStr(dtKASGER.Rows(0)("ME")).Trim
    KOA_STD_MON = GL.GLModule.iBSDec(dtKASGER.Rows(0)("STD_MON"))
    ' A FAKTOR_ZINS of zero means the amount is not scaled at all, rather than multiplied to zero.
    ' A nonzero factor scales and rounds to cents, e.g. 1000 * 1.05 = 1050.00.
    If GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_ZINS")) = 0 Then
    Else
      ZINS = Math.Round(ZINS * GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_ZINS")), 2, MidpointRounding.AwayFromZero)
    End If

    ' The lookup must run before the dtKASKOA row 0 reads in the Else branch, because those values
    ' come from the cost type looked up here. Success or failure is judged only by
    ' BAR_Global.DollarStatus afterwards.
    L_LESE_KASKOA(KA_ZINS)
    If BAR_Global.DollarStatus < 0 Then
      ' ASKText is rebuilt from empty so no item from an earlier message carries over. Only T0
      ' (the text naming the key and device number) and B0 ("OK") get values; the other text and
      ' button slots are set blank.
      BAR_Global.ASKText = ""
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & KA_ZINS & "' im Gerät [Zinsen] '" & KOA_NUMMER & "' ist nicht vorhanden!")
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
      ' The status is reset before the message is shown, so the negative value from the failed
      ' lookup is not left for later code. No amount is added to _gsu on this path.
      BAR_Global.DollarStatus = 0

      BAR_Subs.ASK()
    Else
      ' dtKASEKT must hold a row at index _i. KOF enters the product below as a plain multiplier,
      ' so a KOF of 0 makes this component 0.
      EKA_KOF = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("KOF"))

      KOA_ART_Z = GL.GLModule.iBSStr(dtKASKOA.Rows(0)("ART")).Trim
      KOA_MIT_FAK_Z = "T"
      ' When MIT_FAK is false, the row's FAK is replaced by 1 below, so only BFAK scales the
      ' amount. When MIT_FAK is true, both factors multiply.
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) Then KOA_MIT_FAK_Z = "F"
      KOA_MIT_LEI_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) Then KOA_MIT_LEI_Z = "F"
      FAK_Z = GL.GLModule.iBSDec(dtKASKOA.Rows(0)("BFAK"))
      EKA_FAK_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("FAK"))
      If KOA_MIT_FAK_Z = "F" Then EKA_FAK_Z = 1
      EKA_LEI_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("LEI"))
      If KOA_MIT_LEI_Z = "F" Then EKA_LEI_Z = 1
      ' LEI becomes 1 when MIT_LEI is false or the row holds 0. The 0 case matters because Decimal
      ' division by zero throws DivideByZeroException in the formula below.
      If EKA_LEI_Z = 0 Then EKA_LEI_Z = 1

      ' Only a positive STD_MON divides the amount; zero or negative leaves it whole. The quotient
      ' is rounded to cents here, before the final formula rounds again.
      If KOA_STD_MON > 0 Then
        ZINS = Math.Round(ZINS / KOA_STD_MON, 2, MidpointRounding.AwayFromZero)
      End If

      ' Worked case: ZINS 1200, FAKTOR_ZINS 0 (unchanged), STD_MON 160 gives 7.50. Then BFAK 1,
      ' FAK 1.2 with MIT_FAK true, KOF 2, and LEI 0 forced to 1 give 7.50 * 1 * 1.2 * 2 / 1 =
      ' 18.00.
      GSU = Math.Round(ZINS * FAK_Z * EKA_FAK_Z * EKA_KOF / EKA_LEI_Z, 2, MidpointRounding.AwayFromZero)
      ' Adds to whatever _gsu already holds, so repeated calls accumulate into one total.
      _gsu = _gsu + GSU
    End If

  End Sub

  ''' <summary>
  ''' Same steps as L_ANZ_KASGER_ZIN, driven by KA_VERSI, VERSI and FAKTOR_VERSI. The divisor is
  ''' still STD_MON.
  ''' </summary>
  Private Sub L_ANZ_KASGER_VER(ByVal _i As Int32, ByRef _gsu As Decimal)

    Dim KA_VERSI As String
    Dim VERSI As Decimal

    Dim KOA_ART As String
    Dim KOA_NUMMER As String
    Dim KOA_NTEXT As String
    Dim KOA_ME As String
    Dim KOA_STD_MON As Decimal
    Dim KOA_FAKTOR_VERSI As Decimal

    Dim EKA_KOF As Decimal
    Dim EKA_LEI As Decimal

    Dim KOA_ART_Z As String
    Dim KOA_MIT_FAK_Z As String
    Dim KOA_MIT_LEI_Z As String
    Dim FAK_Z As Decimal
    Dim EKA_FAK_Z As Decimal
    Dim EKA_LEI_Z As Decimal

    Dim GSU As Decimal

    KA_VERSI = GL.GLModule.iBSStr(dtKASGER.Rows(0)("KA_VERSI")).Trim
    VERSI = GL.GLModule.iBSDec(dtKASGER.Rows(0)("VERSI"))
    ' Same early exit rule: only a blank KA_VERSI together with a zero VERSI skips the component.
    If KA_VERSI = "" And VERSI = 0 Then Exit Sub
    KOA_NUMMER = GL.GLModule.iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    KOA_NTEXT = GL.GLModule.iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Versicherung"
    KOA_ME = GL.GLModule.iBSStr(dtKASGER.Rows(0)("ME")).Trim
    KOA_STD_MON = GL.GLModule.iBSDec(dtKASGER.Rows(0)("STD_MON"))
    If GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_VERSI")) = 0 Then
    Else
      VERSI = Math.Round(VERSI * GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_VERSI")), 2, MidpointRounding.AwayFromZero)
    End If

    L_LESE_KASKOA(KA_VERSI)
    If BAR_Global.DollarStatus < 0 Then
      BAR_Global.ASKText = ""
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & KA_VERSI & "' im Gerät [Versicherung] '" & KOA_NUMMER & "' ist nicht vorhanden!")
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
      ' As in the ZIN method, the status is cleared and the message is shown without adding
      ' anything.
      BAR_Global.DollarStatus = 0

      BAR_Subs.ASK()
    Else
      EKA_KOF = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("KOF"))

      KOA_ART_Z = GL.GLModule.iBSStr(dtKASKOA.Rows(0)("ART")).Trim
      KOA_MIT_FAK_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) Then KOA_MIT_FAK_Z = "F"
      KOA_MIT_LEI_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) Then KOA_MIT_LEI_Z = "F"
      FAK_Z = GL.GLModule.iBSDec(dtKASKOA.Rows(0)("BFAK"))
      EKA_FAK_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("FAK"))
      If KOA_MIT_FAK_Z = "F" Then EKA_FAK_Z = 1
      EKA_LEI_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("LEI"))
      If KOA_MIT_LEI_Z = "F" Then EKA_LEI_Z = 1
      If EKA_LEI_Z = 0 Then EKA_LEI_Z = 1

      If KOA_STD_MON > 0 Then
        ' Because this quotient is rounded before the multiplication, results can differ from one
        ' rounding at the end. For example, VERSI 100 with STD_MON 3 becomes 33.33, and a KOF of 3
        ' then gives 99.99, not 100.00.
        VERSI = Math.Round(VERSI / KOA_STD_MON, 2, MidpointRounding.AwayFromZero)
      End If

      GSU = Math.Round(VERSI * FAK_Z * EKA_FAK_Z * EKA_KOF / EKA_LEI_Z, 2, MidpointRounding.AwayFromZero)
      _gsu = _gsu + GSU
    End If

  End Sub

  ''' <summary>
  ''' Same steps as the other methods, driven by KA_REIFEN, REIFEN and FAKTOR_REIFEN. The only
  ''' difference in the calculation is that its divisor comes from STD_REIFEN.
  ''' </summary>
  Private Sub L_ANZ_KASGER_REI(ByVal _i As Int32, ByRef _gsu As Decimal)

    Dim KA_REIFEN As String
    Dim REIFEN As Decimal

    Dim KOA_ART As String
    Dim KOA_NUMMER As String
    Dim KOA_NTEXT As String
    Dim KOA_ME As String
    Dim KOA_STD_MON As Decimal
    Dim KOA_FAKTOR_REIFEN As Decimal

    Dim EKA_KOF As Decimal
    Dim EKA_LEI As Decimal

    Dim KOA_ART_Z As String
    Dim KOA_MIT_FAK_Z As String
    Dim KOA_MIT_LEI_Z As String
    Dim FAK_Z As Decimal
    Dim EKA_FAK_Z As Decimal
    Dim EKA_LEI_Z As Decimal

    Dim GSU As Decimal

    'Reifen
    KA_REIFEN = GL.GLModule.iBSStr(dtKASGER.Rows(0)("KA_REIFEN")).Trim
    REIFEN = GL.GLModule.iBSDec(dtKASGER.Rows(0)("REIFEN"))
    If KA_REIFEN = "" And REIFEN = 0 Then Exit Sub
    KOA_NUMMER = GL.GLModule.iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    KOA_NTEXT = GL.GLModule.iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Reifen"
    KOA_ME = GL.GLModule.iBSStr(dtKASGER.Rows(0)("ME")).Trim
    ' STD_REIFEN is used here where the other three methods read STD_MON. Changing the divisor
    ' column for one component does not affect the others.
    KOA_STD_MON = GL.GLModule.iBSDec(dtKASGER.Rows(0)("STD_REIFEN"))
    If GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_REIFEN")) = 0 Then
    Else
      REIFEN = Math.Round(REIFEN * GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_REIFEN")), 2, MidpointRounding.AwayFromZero)
    End If
    L_LESE_KASKOA(KA_REIFEN)
    If BAR_Global.DollarStatus < 0 Then
      BAR_Global.ASKText = ""
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & KA_REIFEN & "' im Gerät [Reifen] '" & KOA_NUMMER & "' ist nicht vorhanden!")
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
    Else
      EKA_KOF = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("KOF"))

      KOA_ART_Z = GL.GLModule.iBSStr(dtKASKOA.Rows(0)("ART")).Trim
      KOA_MIT_FAK_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) Then KOA_MIT_FAK_Z = "F"
      KOA_MIT_LEI_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) Then KOA_MIT_LEI_Z = "F"
      FAK_Z = GL.GLModule.iBSDec(dtKASKOA.Rows(0)("BFAK"))
      EKA_FAK_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("FAK"))
      If KOA_MIT_FAK_Z = "F" Then EKA_FAK_Z = 1
      EKA_LEI_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("LEI"))
      If KOA_MIT_LEI_Z = "F" Then EKA_LEI_Z = 1
      ' Same zero guard as the other methods, keeping the division below from throwing.
      If EKA_LEI_Z = 0 Then EKA_LEI_Z = 1

      If KOA_STD_MON > 0 Then
        REIFEN = Math.Round(REIFEN / KOA_STD_MON, 2, MidpointRounding.AwayFromZero)
      End If

      GSU = Math.Round(REIFEN * FAK_Z * EKA_FAK_Z * EKA_KOF / EKA_LEI_Z, 2, MidpointRounding.AwayFromZero)
      _gsu = _gsu + GSU
    End If

  End Sub

  ''' <summary>
  ''' Same steps as the other methods, driven by KA_STEUER, STEUER and FAKTOR_STEUER, with STD_MON
  ''' as divisor.
  ''' </summary>
  Private Sub L_ANZ_KASGER_STE(ByVal _i As Int32, ByRef _gsu As Decimal)

    Dim KA_STEUER As String
    Dim STEUER As Decimal

    Dim KOA_ART As String
    Dim KOA_NUMMER As String
    Dim KOA_NTEXT As String
    Dim KOA_ME As String
    Dim KOA_STD_MON As Decimal
    Dim KOA_FAKTOR_STEUER As Decimal

    Dim EKA_KOF As Decimal
    Dim EKA_LEI As Decimal

    Dim KOA_ART_Z As String
    Dim KOA_MIT_FAK_Z As String
    Dim KOA_MIT_LEI_Z As String
    Dim FAK_Z As Decimal
    Dim EKA_FAK_Z As Decimal
    Dim EKA_LEI_Z As Decimal

    Dim GSU As Decimal

    KA_STEUER = GL.GLModule.iBSStr(dtKASGER.Rows(0)("KA_STEUER")).Trim
    STEUER = GL.GLModule.iBSDec(dtKASGER.Rows(0)("STEUER"))
    If KA_STEUER = "" And STEUER = 0 Then Exit Sub
    KOA_NUMMER = GL.GLModule.iBSStr(dtKASGER.Rows(0)("NUMMER")).Trim
    KOA_NTEXT = GL.GLModule.iBSStr(dtKASGER.Rows(0)("BEZ")).Trim & " : Steuer"
    KOA_ME = GL.GLModule.iBSStr(dtKASGER.Rows(0)("ME")).Trim
    KOA_STD_MON = GL.GLModule.iBSDec(dtKASGER.Rows(0)("STD_MON"))
    ' A zero FAKTOR_STEUER leaves STEUER as read. For example, 480 with factor 0.5 becomes 240.00
    ' before any division.
    If GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_STEUER")) = 0 Then
    Else
      STEUER = Math.Round(STEUER * GL.GLModule.iBSDec(dtKASGER.Rows(0)("FAKTOR_STEUER")), 2, MidpointRounding.AwayFromZero)
    End If

    L_LESE_KASKOA(KA_STEUER)
    If BAR_Global.DollarStatus < 0 Then
      BAR_Global.ASKText = ""
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & KA_STEUER & "' im Gerät [Steuer] '" & KOA_NUMMER & "' ist nicht vorhanden!")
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
    Else
      EKA_KOF = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("KOF"))

      KOA_ART_Z = GL.GLModule.iBSStr(dtKASKOA.Rows(0)("ART")).Trim
      KOA_MIT_FAK_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) Then KOA_MIT_FAK_Z = "F"
      KOA_MIT_LEI_Z = "T"
      If Not GL.GLModule.iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) Then KOA_MIT_LEI_Z = "F"
      FAK_Z = GL.GLModule.iBSDec(dtKASKOA.Rows(0)("BFAK"))
      EKA_FAK_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("FAK"))
      If KOA_MIT_FAK_Z = "F" Then EKA_FAK_Z = 1
      EKA_LEI_Z = GL.GLModule.iBSDec(dtKASEKT.Rows(_i)("LEI"))
      If KOA_MIT_LEI_Z = "F" Then EKA_LEI_Z = 1
      If EKA_LEI_Z = 0 Then EKA_LEI_Z = 1

      If KOA_STD_MON > 0 Then
        STEUER = Math.Round(STEUER / KOA_STD_MON, 2, MidpointRounding.AwayFromZero)
      End If

      ' Rounded to cents away from zero, so a midpoint such as 2.345 becomes 2.35. That rounded
      ' value is what gets added to _gsu.
      GSU = Math.Round(STEUER * FAK_Z * EKA_FAK_Z * EKA_KOF / EKA_LEI_Z, 2, MidpointRounding.AwayFromZero)
      _gsu = _gsu + GSU
    End If

  End Sub

End Class
