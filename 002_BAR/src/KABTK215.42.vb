' Looks up a device by number in the KASGER table and, depending on the form's mode, either only
' loads its cost values or also highlights it in TLANZ and writes its costs into a calculation
' grid. The L_HOLE_GE_* helpers are called one after another, and their results are read from
' shared form fields: the amounts ge_std, ge_afa, ge_rep, ge_zin, ge_vsi, ge_rei, ge_ste and
' ge_bst, and the cost types gk_std, gk_ger and gk_bst. In mode "E", each non-zero component
' becomes its own EKTTL row, placed in the first empty row and priced with the BFAK factor from
' dtKABKOA_ALLE. In the other modes the components are summed into the KA1 to KA9 columns of the
' first open TLEIN row, and L_RECHNEN runs afterwards. Failures are reported through ASK or
' Fehlermeldung, and a device that is not found sets DollarStatus to -1.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABTK215
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' SNR is the device number. It is compared, trimmed, against grid cells and is sent unchanged as
  ''' the NUMMER query parameter. It is passed ByRef but never assigned here.
  ''' </summary>
  Private Sub L_HOLE_GE(ByRef SNR As String)

    ' An empty number returns before the cost fields are reset, so the ge_* values from an earlier
    ' call stay as they were.
    If SNR = "" Then Return

    Dim mySQL As String = ""
    Dim GEBEZ As String = ""
    Dim myME As String = ""

    ' All amounts are zeroed first because each block below writes a row only when its amount is
    ' non-zero after the matching L_HOLE_GE_* call. A value left over from the previous device
    ' would otherwise produce a row for this one.
    ge_std = 0 : ge_afa = 0 : ge_rep = 0 : ge_zin = 0 : ge_rei = 0 : ge_vsi = 0 : ge_ste = 0 : ge_bst = 0

    Dim cmdKASGER As New Odbc.OdbcCommand

    Try

      cmdKASGER.Connection = cnnPGMKAIBS
      ' ODBC binds the ? placeholders by position, not by name, so the three Parameters.Add calls
      ' below must stay in the order FIRMA, KATALOG, NUMMER.
      cmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
      ' GE_FIRMA and uk_ge are form-level values that narrow the lookup to one firm and catalogue.
      cmdKASGER.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
      cmdKASGER.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ge
      cmdKASGER.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
      cmdKASGER.CommandType = CommandType.Text

      ' The shared adapter daKASGER is pointed at this command and fills a fresh dtKASGER,
      ' replacing whatever table the field held before.
      daKASGER.SelectCommand = cmdKASGER
      dtKASGER = New DataTable
      dtKASGER.Clear()
      daKASGER.Fill(dtKASGER)

      ' When no device matches, ASKText is rebuilt from empty with the message in T0, "OK" in B0
      ' and every other slot blank, and is then shown through ASK.
      If dtKASGER.Rows.Count = 0 Then
        ASKText = "" : PutItemID(ASKText, "T0", "Das Gerät '" & SNR & "' existiert nicht!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

        ' DollarStatus is 0 while the dialog runs and -1 afterwards, so the caller can see the
        ' failure once the message is closed. No grid or cost field is touched on this path.
        DollarStatus = 0 : ASK()
        DollarStatus = -1
        Exit Sub
      End If

      ' Only the first result row is used. Its description and unit feed the BEZ and ME_ cells of
      ' every row written below.
      GEBEZ = iBSStr(dtKASGER.Rows(0)("BEZ")).Trim
      myME = iBSStr(dtKASGER.Rows(0)("ME")).Trim
    Catch ex As Exception
      ' A database error is passed with the current stack trace to Fehlermeldung, and the method
      ' ends before any grid is changed. DollarStatus is left as it was.
      Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
      Exit Sub
    Finally
      ' The Finally block also runs on the Exit Sub paths above, so the command is disposed in
      ' every case.
      If Not cmdKASGER Is Nothing Then cmdKASGER.Dispose()
    End Try

    ' With StammTLAktiv set, only the eight cost lookups run, in this order. No grid is selected
    ' or written, and L_RECHNEN is not called.
    If StammTLAktiv = True Then
      L_HOLE_GE_LO()
      L_HOLE_GE_AFA()
      L_HOLE_GE_REP()
      L_HOLE_GE_REI()
      L_HOLE_GE_STE()
      L_HOLE_GE_VER()
      L_HOLE_GE_ZIN()
      L_HOLE_GE_BS()
    Else
      Try
        ' Marks the device in TLANZ. Rows with child bands are matched on the child cell TNR, and
        ' rows without children on their own OZ cell. Each row checked before the match is
        ' deactivated and deselected.
        For Each TNRRow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows

          If TNRRow.HasChild Then
            For Each GEBand As Infragistics.Win.UltraWinGrid.UltraGridChildBand In TNRRow.ChildBands
              'Es gibt nur eine Gruppe, aber nachdem es immer so ist, können wir gleich eine
              'Schleife bauen

              For Each Gerat As Infragistics.Win.UltraWinGrid.UltraGridRow In GEBand.Rows

                If iBSStr(Gerat.Cells("TNR").Value).Trim = iBSStr(SNR).Trim Then
                  Gerat.Activated = True : Gerat.Selected = True
                  ' Exit Try leaves all three loops at once, so rows after a child match are not
                  ' visited and keep their previous activation and selection.
                  Exit Try
                Else
                  Gerat.Activated = False : Gerat.Selected = False
                End If

              Next Gerat
            Next GEBand

          Else

            ' A match on a parent row does not stop the scan, so later rows are still visited and
            ' deselected unless they match too.
            If iBSStr(TNRRow.Cells("OZ").Value).Trim = iBSStr(SNR).Trim Then
              TNRRow.Activated = True : TNRRow.Selected = True
            Else
              TNRRow.Activated = False : TNRRow.Selected = False
            End If

          End If

        Next TNRRow
      Catch ex As Exception
        ' An error while selecting is dropped, and processing continues with the cost entry below.
        Exit Try
      End Try

      ' scKOAINDEX is handed to KAS210_LEKA in each block and is then used as the row index into
      ' dtKABKOA_ALLE for that block's pricing.
      Dim scKOAINDEX As Integer = 0
      ' Eintragen der Geräteart-Kosten in die Kalkulation

      If ErfassungsArt = "E" Then

        ' Mode "E": each component is fetched and, if both its cost type and amount are set,
        ' written as a separate EKTTL row. The wage block uses gk_std, the next six share gk_ger,
        ' and the last uses gk_bst.
        L_HOLE_GE_LO()

        ' A component is skipped when its cost type is empty or its amount is exactly zero;
        ' negative amounts are still written.
        If gk_std <> "" And ge_std <> 0 Then

          ' The wage text is the device description, followed by ": " and gb_std only when gb_std
          ' is not empty.
          Dim LOText As String

          If gb_std = "" Then : LOText = GEBEZ
          Else : LOText = GEBEZ & ": " & gb_std
          End If

          ' Looks up gk_std within AktuelleGruppe. The row at scKOAINDEX then supplies ML and BFAK
          ' for the price.
          KAS210.KAS210_LEKA(AktuelleGruppe, gk_std, scKOAINDEX)

          ' A negative DollarStatus is treated as an unknown cost type: the message is shown,
          ' DollarStatus is reset to 0 and the method ends. The later components and the grid
          ' switch at the end of this branch are then skipped.
          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die Kostenart '" & gk_std & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim ML11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("ML"))
          Dim ZFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("ZFAK"))
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          ' Both values are scaled by BFAK and rounded to two places, with halves away from zero.
          ' For example, ML 12.5 × BFAK 1.15 = 14.375 gives 14.38, and ge_std 3.2 × 1.15 gives
          ' 3.68.
          Dim ML1 As Decimal = System.Math.Round(ML11 * BFAK11, 2, MidpointRounding.AwayFromZero)
          Dim EIN1 As Decimal = System.Math.Round(ge_std * BFAK11, 2, MidpointRounding.AwayFromZero)
          Try
            Dim EKTRowCounter As Integer = 0

            ' The row goes into the first EKTTL row whose BEZ and KA_ are both blank. If every row
            ' is filled, nothing is written and EKT_i keeps its old value.
            For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
              If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
                ' In this wage row SNR holds ge_gru while KAT holds the device number. The other
                ' component rows put the device number into both cells.
                orow.Cells("SNR").Value = ge_gru
                orow.Cells("KAT").Value = SNR
                orow.Cells("BEZ").Value = LOText
                orow.Cells("ME_").Value = myME
                orow.Cells("KA_").Value = gk_std
                orow.Cells("ART").Value = "S"
                ' Hours keep four decimals, while the later amounts use two. ToString formats with
                ' the current culture, so 1234.5 shows as 1,234.5000 where the comma is the group
                ' separator.
                orow.Cells("EIN").Value = ge_std.ToString("###,###,##0.0000")
                ' BFA shows the scaled ML here, whereas the other component rows show the raw BFAK
                ' factor.
                orow.Cells("BFA").Value = ML1.ToString("##0.00")
                orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
                ' EKT_i receives the zero-based position of the filled row; for example, it is 2
                ' when the first two rows were already used.
                EKT_i = EKTRowCounter
                Exit For
              End If
              EKTRowCounter += 1
            Next orow

          Catch ex As Exception
            ' A grid error is reported, and the method ends before the remaining components are
            ' entered.
            Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
          Finally

          End Try

        End If

        ' AfA, REP, ZINS, VS., Reifen and Steuern all go to the cost type gk_ger. They differ only
        ' in the text suffix, the amount field and, for REP onwards, the wording of the
        ' missing-type message.
        L_HOLE_GE_AFA()

        If gk_ger <> "" And ge_afa <> 0 Then
          Dim GerText As String = GEBEZ & ": AfA"

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_ger, scKOAINDEX)

          ' A missing cost type is handled as in the wage block: message, DollarStatus reset to 0,
          ' method ends.
          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die Kostenart '" & gk_ger & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          ' For example, ge_afa 250 × BFAK 1.1 gives EP_ "275.000000" and BFA "1.100000".
          Dim EIN1 As Decimal = System.Math.Round(ge_afa * BFAK11, 2, MidpointRounding.AwayFromZero)
          Try
            Dim EKTRowCounter As Integer = 0

            For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
              If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
                ' From this block on, SNR and KAT both receive the device number.
                orow.Cells("SNR").Value = SNR
                orow.Cells("KAT").Value = SNR
                orow.Cells("BEZ").Value = GerText
                orow.Cells("ME_").Value = myME
                orow.Cells("KA_").Value = gk_ger
                orow.Cells("ART").Value = "B"
                orow.Cells("EIN").Value = ge_afa.ToString("###,###,##0.00")
                orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
                orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
                EKT_i = EKTRowCounter
                Exit For
              End If
              EKTRowCounter += 1
            Next orow

          Catch ex As Exception
            Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
          Finally

          End Try

        End If

        ' Repair amount, written with the same layout as the AfA row under the suffix "REP".
        L_HOLE_GE_REP()

        If gk_ger <> "" And ge_rep <> 0 Then
          Dim GerText As String = GEBEZ & ": REP"

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_ger, scKOAINDEX)

          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die (Geräte)Kostenart '" & gk_ger & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          Dim EIN1 As Decimal = System.Math.Round(ge_rep * BFAK11, 2, MidpointRounding.AwayFromZero)
          Try
            Dim EKTRowCounter As Integer = 0

            For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
              If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
                orow.Cells("SNR").Value = SNR
                orow.Cells("KAT").Value = SNR
                orow.Cells("BEZ").Value = GerText
                orow.Cells("ME_").Value = myME
                orow.Cells("KA_").Value = gk_ger
                orow.Cells("ART").Value = "B"
                orow.Cells("EIN").Value = ge_rep.ToString("###,###,##0.00")
                orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
                orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
                EKT_i = EKTRowCounter
                Exit For
              End If
              EKTRowCounter += 1
            Next orow

          Catch ex As Exception
            Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
          Finally

          End Try

        End If

        ' Same layout again, using ge_zin and the suffix "ZINS".
        L_HOLE_GE_ZIN()

        If gk_ger <> "" And ge_zin <> 0 Then
          Dim GerText As String = GEBEZ & ": ZINS"

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_ger, scKOAINDEX)

          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die (Geräte)Kostenart '" & gk_ger & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          Dim EIN1 As Decimal = System.Math.Round(ge_zin * BFAK11, 2, MidpointRounding.AwayFromZero)
          Try
            Dim EKTRowCounter As Integer = 0

            For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
              If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
                orow.Cells("SNR").Value = SNR
                orow.Cells("KAT").Value = SNR
                orow.Cells("BEZ").Value = GerText
                orow.Cells("ME_").Value = myME
                orow.Cells("KA_").Value = gk_ger
                orow.Cells("ART").Value = "B"
                orow.Cells("EIN").Value = ge_zin.ToString("###,###,##0.00")
                orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
                orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
                EKT_i = EKTRowCounter
                Exit For
              End If
              EKTRowCounter += 1
            Next orow

          Catch ex As Exception
            Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
          Finally

          End Try

        End If

        ' Same layout, using ge_vsi and the suffix "VS.".
        L_HOLE_GE_VER()

        If gk_ger <> "" And ge_vsi <> 0 Then
          Dim GerText As String = GEBEZ & ": VS."

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_ger, scKOAINDEX)

          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die (Geräte)Kostenart '" & gk_ger & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          Dim EIN1 As Decimal = System.Math.Round(ge_vsi * BFAK11, 2, MidpointRounding.AwayFromZero)
          Try
            Dim EKTRowCounter As Integer = 0

            For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
              If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
                orow.Cells("SNR").Value = SNR
                orow.Cells("KAT").Value = SNR
                orow.Cells("BEZ").Value = GerText
                orow.Cells("ME_").Value = myME
                orow.Cells("KA_").Value = gk_ger
                orow.Cells("ART").Value = "B"
                orow.Cells("EIN").Value = ge_vsi.ToString("###,###,##0.00")
                orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
                orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
                EKT_i = EKTRowCounter
                Exit For
              End If
              EKTRowCounter += 1
            Next orow

          Catch ex As Exception
            Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
          Finally

          End Try

        End If

        ' The grid loops of this block and the next two are not wrapped in Try, so a grid error
        ' here goes up to the caller instead of to Fehlermeldung.
        L_HOLE_GE_REI()

        If gk_ger <> "" And ge_rei <> 0 Then
          Dim GerText As String = GEBEZ & ": Reifen"

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_ger, scKOAINDEX)

          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die (Geräte)Kostenart '" & gk_ger & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          Dim EIN1 As Decimal = System.Math.Round(ge_rei * BFAK11, 2, MidpointRounding.AwayFromZero)
          Dim EKTRowCounter As Integer = 0

          For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
            If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
              orow.Cells("SNR").Value = SNR
              orow.Cells("KAT").Value = SNR
              orow.Cells("BEZ").Value = GerText
              orow.Cells("ME_").Value = myME
              orow.Cells("KA_").Value = gk_ger
              orow.Cells("ART").Value = "B"
              orow.Cells("EIN").Value = ge_rei.ToString("###,###,##0.00")
              orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
              orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
              EKT_i = EKTRowCounter
              Exit For
            End If
            EKTRowCounter += 1
          Next orow

        End If

        ' Same layout, using ge_ste and the suffix "Steuern".
        L_HOLE_GE_STE()

        If gk_ger <> "" And ge_ste <> 0 Then
          Dim GerText As String = GEBEZ & ": Steuern"

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_ger, scKOAINDEX)

          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die (Geräte)Kostenart '" & gk_ger & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          Dim EIN1 As Decimal = System.Math.Round(ge_ste * BFAK11, 2, MidpointRounding.AwayFromZero)
          Dim EKTRowCounter As Integer = 0

          For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
            If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
              orow.Cells("SNR").Value = SNR
              orow.Cells("KAT").Value = SNR
              orow.Cells("BEZ").Value = GerText
              orow.Cells("ME_").Value = myME
              orow.Cells("KA_").Value = gk_ger
              orow.Cells("ART").Value = "B"
              orow.Cells("EIN").Value = ge_ste.ToString("###,###,##0.00")
              orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
              orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
              EKT_i = EKTRowCounter
              Exit For
            End If
            EKTRowCounter += 1
          Next orow

        End If

        ' Bst uses its own cost type gk_bst, so its row can carry a different KA_ than the other
        ' device costs.
        L_HOLE_GE_BS()

        If gk_bst <> "" And ge_bst <> 0 Then
          Dim GerText As String = GEBEZ & ": Bst"

          KAS210.KAS210_LEKA(AktuelleGruppe, gk_bst, scKOAINDEX)

          If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die (Geräte)Kostenart '" & gk_bst & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

            DollarStatus = 0 : ASK() : Exit Sub
          End If

          ' Zeile in der Kostenkalkulation lokalisieren
          Dim KART11 As String = iBSStr(dtKABKOA_ALLE.Rows(scKOAINDEX)("ART")).Trim
          Dim BFAK11 As Decimal = iBSDec(dtKABKOA_ALLE.Rows(scKOAINDEX)("BFAK"))
          Dim EIN1 As Decimal = System.Math.Round(ge_bst * BFAK11, 2, MidpointRounding.AwayFromZero)
          Dim EKTRowCounter As Integer = 0

          For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In EKTTL.Rows
            If iBSStr(orow.Cells("BEZ").Value).Trim = "" And iBSStr(orow.Cells("KA_").Value).Trim = "" Then
              orow.Cells("SNR").Value = SNR
              orow.Cells("KAT").Value = SNR
              orow.Cells("BEZ").Value = GerText
              orow.Cells("ME_").Value = myME
              orow.Cells("KA_").Value = gk_bst
              orow.Cells("ART").Value = "B"
              orow.Cells("EIN").Value = ge_bst.ToString("###,###,##0.00")
              orow.Cells("BFA").Value = BFAK11.ToString("##0.000000")
              orow.Cells("EP_").Value = EIN1.ToString("##0.000000")
              EKT_i = EKTRowCounter
              Exit For
            End If
            EKTRowCounter += 1
          Next orow

        End If

        ' After entry, TLEKT is disabled and EKTTL enabled. This is reached only if no block above
        ' ended the method early.
        TLEKT.Enabled = False : EKTTL.Enabled = True

      Else
        ' Other modes: all amounts go into the first TLEIN row whose EP_ is blank. Each loop below
        ' searches again, and since none of them writes EP_, they find the same row.
        Dim Summe As Decimal = 0
        Try
          For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEIN.Rows
            If iBSStr(orow.Cells("EP_").Value).Trim = "" Then
              ' Only SNR, BEZ and ME_ are set here. If no row has a blank EP_, nothing is written,
              ' and the later loops find no row either.
              orow.Cells("SNR").Value = SNR
              orow.Cells("BEZ").Value = GEBEZ
              orow.Cells("ME_").Value = myME
              Exit For
            End If
          Next orow
        Catch ex As Exception
          Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
          Exit Sub
        Finally

        End Try

        L_HOLE_GE_LO()
        Try
          For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEIN.Rows
            If iBSStr(orow.Cells("EP_").Value).Trim = "" Then
              ' The hours always go to KA1, whatever gk_std holds.
              orow.Cells("KA1").Value = ge_std.ToString("###,###,##0.0000")
              Exit For
            End If
          Next orow
        Catch ex As Exception
          Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
          Exit Sub
        Finally

        End Try

        ' All remaining lookups run before summing, in a different order from the "E" branch.
        L_HOLE_GE_AFA()
        L_HOLE_GE_REP()
        L_HOLE_GE_ZIN()
        L_HOLE_GE_VER()
        L_HOLE_GE_REI()
        L_HOLE_GE_STE()
        L_HOLE_GE_BS()

        ' When both cost types are equal, Bst joins the total. For example, with gk_ger = gk_bst =
        ' "3", AfA 10, REP 5 and Bst 2 give KA3 = 17.00. With gk_bst = "4", KA3 gets 15.00 and the
        ' block further down writes 2.00 to KA4.
        If gk_ger = gk_bst Then
          Summe = ge_afa + ge_rep + ge_zin + ge_ste + ge_vsi + ge_rei + ge_bst
        Else
          Summe = ge_afa + ge_rep + ge_zin + ge_ste + ge_vsi + ge_rei
        End If

        Try
          For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEIN.Rows
            If iBSStr(orow.Cells("EP_").Value).Trim = "" Then
              ' The digit in gk_ger picks the column KA1 to KA9. With "1", the sum overwrites the
              ' hours written to KA1 above.
              If gk_ger = "1" Then
                orow.Cells("KA1").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "2" Then
                orow.Cells("KA2").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "3" Then
                orow.Cells("KA3").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "4" Then
                orow.Cells("KA4").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "5" Then
                orow.Cells("KA5").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "6" Then
                orow.Cells("KA6").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "7" Then
                orow.Cells("KA7").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "8" Then
                orow.Cells("KA8").Value = Summe.ToString("###,###,##0.00")
              ElseIf gk_ger = "9" Then
                orow.Cells("KA9").Value = Summe.ToString("###,###,##0.00")
              Else
                ' Any other value, including an empty gk_ger, shows a message but does not end the
                ' method. The row gets no sum, and the Bst step and L_RECHNEN still run.
                ASKText = "" : PutItemID(ASKText, "T0", "Unbekannte Gerätekostenart [=" & gk_ger & "] gefunden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

                DollarStatus = 0 : ASK()
              End If

              ' The loop stops after the first open row, whether or not a column was found.
              Exit For
            End If
          Next orow
        Catch ex As Exception
          Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
          Exit Sub
        Finally

        End Try

        ' Runs only when Bst was not already added into Summe.
        If gk_ger <> gk_bst Then
          Try
            For Each orow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEIN.Rows
              If iBSStr(orow.Cells("EP_").Value).Trim = "" Then
                ' An empty gk_bst writes nothing and shows no message, unlike an empty gk_ger
                ' above.
                If gk_bst = "" Then
                  ' nichts wegen dem "leer"
                ElseIf gk_bst = "1" Then
                  orow.Cells("KA1").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "2" Then
                  orow.Cells("KA2").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "3" Then
                  orow.Cells("KA3").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "4" Then
                  orow.Cells("KA4").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "5" Then
                  orow.Cells("KA5").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "6" Then
                  orow.Cells("KA6").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "7" Then
                  orow.Cells("KA7").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "8" Then
                  orow.Cells("KA8").Value = ge_bst.ToString("###,###,##0.00")
                ElseIf gk_bst = "9" Then
                  orow.Cells("KA9").Value = ge_bst.ToString("###,###,##0.00")
                Else
                  ASKText = "" : PutItemID(ASKText, "T0", "Unbekannte Betriebsstoffkostenart [=" & gk_bst & "] gefunden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                  PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
                  PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")

                  DollarStatus = 0 : ASK()
                End If
                Exit For
              End If
            Next orow
          Catch ex As Exception
            Dim MsgFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
          Finally

          End Try

        End If

        ' Collapses all GEANZ rows, but only when tsm_MAZU is checked and getre is True.
        If tsm_MAZU.Checked = True And getre = True Then GEANZ.Rows.CollapseAll(True)

        ' L_RECHNEN is called only in this branch, and only when no step above ended the method
        ' early.
        L_RECHNEN()

      End If

    End If

  End Sub

End Class
