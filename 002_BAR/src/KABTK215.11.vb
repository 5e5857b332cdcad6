' Loads one position or stage record from KABPOS for the current firm and project via ODBC and
' shows it on the form. Before loading, it can save pending partial items. A stage row clears the
' value fields and can show a stage sum. A position row shows quantity, unit prices and totals,
' reloads cost-type factors when its group changes, colours by position type and updates the
' active OZANZ grid row. It then loads related notes and partial items and may align EP_FAK with
' EP_KAL. State is shared through form fields: dtKABPOS, LEPO, AktuelleGruppe, the G_ position
' parts, and DollarStatus, which is set to 0 before each ASK and read back afterwards.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABTK215
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " >>>>>>>>>>>>>>>>>>>>>>>   Arbeitsbereich <<<<<<<<<<<<<<<<<<<<<<<<< "
  ''' <summary>
  ''' _oz is passed ByRef and is written back after the optional save, so the position loaded
  ''' afterwards is always the one the caller requested.
  ''' </summary>
  Public Sub L_ANZ_OZ(ByRef _oz)

    ' These controls are enabled before any early exit, so they stay enabled even when the
    ' position is not found.
    TLEIN.Enabled = True : GB_OZ.Enabled = True

    ' An empty NochNichtGespeichert means nothing is pending; otherwise it holds the position
    ' whose partial items are unsaved. It is cleared whichever button is chosen, so declining
    ' drops the pending marker.
    If NochNichtGespeichert = "" Then
    Else
      ASKText = "" : PutItemID(ASKText, "T0", "Die Teilleistungen von '" & G_DROZ & "' wurden noch nicht vollständig gespeichert!")
      PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "Jetzt speichern") : PutItemID(ASKText, "B1", "Nicht speichern") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "?") : DollarStatus = 0
      ASK()
      If DollarStatus = 1 Then
        Dim tmp As String = _oz
        ' LEPO is pointed at the pending position for the save; it is set to the new position only
        ' after the record has loaded.
        LEPO = NochNichtGespeichert
        L_SPEICHERN_TL()
        _oz = tmp
      End If
      NochNichtGespeichert = ""
    End If

    Cursor.Current = Cursors.WaitCursor

    ' ODBC placeholders are positional, so the three Parameters.Add calls must stay in the same
    ' order as the ? marks in the SQL.
    Dim myCMD As New Odbc.OdbcCommand : myCMD.Parameters.Clear()
    Try
      With myCMD
        .Connection = cnnPGMKAIBS
        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
        .CommandType = CommandType.Text
      End With
      ' The adapter and the fresh table are kept in form fields; later in this method they are
      ' reused to write EP_FAK back with daKABPOS.Update.
      daKABPOS.SelectCommand = myCMD
      dtKABPOS = New DataTable
      daKABPOS.Fill(dtKABPOS)
      ' With no matching row, the method stops before LEPO or any display field changes, so the
      ' previously shown position stays on screen.
      If dtKABPOS.Rows.Count = 0 Then
        ASKText = "" : PutItemID(ASKText, "T0", "Position/Stufe " & _oz & " nicht gefunden [Fehlstufe oder Neunummerierung?]!" & Chr(13) & Chr(10) & "Wählen Sie bitte eine neue Position")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I") : DollarStatus = 0
        ASK()
        Exit Sub
      End If
    Catch ex As Exception
      ' Any exception from the query gets the same not-found message as an empty result, and the
      ' method exits.
      ASKText = "" : PutItemID(ASKText, "T0", "Position/Stufe " & _oz & " nicht gefunden [Fehlstufe oder Neunummerierung?]!" & Chr(13) & Chr(10) & "Wählen Sie bitte eine neue Position")
      PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "I") : DollarStatus = 0
      ASK()
      Exit Sub
    Finally
      If myCMD IsNot Nothing Then myCMD.Dispose()
    End Try

    ' After this call, G_DROZ is used as the displayed position label and in messages; the
    ' G_ST5…G_IND parts are reused by the stage-sum branch.
    KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                  G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

    OZ_DROZ.Value = G_DROZ

    ' Line breaks become spaces so that multi-line TEXT fits a one-line field, for example
    ' "Aushub" CR LF "Boden" becomes "Aushub Boden".
    OZ_BEZ.Value = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(Chr(13) + Chr(10), " ")

    ' A non-empty DRUCK_OZ is put in front in brackets; DRUCK_OZ "1.2a" with text "Aushub" shows
    ' "[1.2a] Aushub".
    If iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim = "" Then
    Else
      OZ_BEZ.Value = "[" & iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim & "] " & OZ_BEZ.Value
    End If

    LANG.Value = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim

    If RTF_AKTIV = True Then
      LANG.Hide()
      Try
        ' If RTF_LANG is empty, or reading or assigning it throws (RichTextBox.Rtf rejects text
        ' that is not valid RTF), the plain LANG text is shown instead.
        If dtKABPOS.Rows(0).Item("RTF_LANG") = Nothing Then

          RTF_LANG.Text = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim

        Else
          RTF_LANG.Rtf = dtKABPOS.Rows(0).Item("RTF_LANG")
        End If
      Catch ex As Exception
        RTF_LANG.Text = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
      End Try
    Else
      LANG.Value = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
    End If

    ' The optional side view is refreshed only when its menu item is checked; any error there is
    ' swallowed, so loading continues.
    If tsm_ANZ_LT.Checked = True Then
      Try
        X_KABAL220.KABAL220_ANZ()
      Catch ex As Exception
      End Try
    End If

    ' LEPO becomes the current position for L_ANZ_NO, L_ANZ_TL and later saves.
    LEPO = _oz

    If iBSBool(dtKABPOS.Rows(0).Item("KZ_STUFE")) = True Then

      B_GRUEN.Visible = False
      B_ROT.Visible = False

      OZ_LVM.Value = ""
      EIN_H.Value = ""
      EIN_B.Value = ""
      GES_H.Value = ""
      GES_B.Value = ""

      ' Stops at the first grid row for which L_HOLE_OZ returns True.
      For Each Dr1 As UltraGridRow In OZANZ.Rows
        If L_HOLE_OZ(Dr1) = True Then
          Exit For
        End If
      Next

      If tsm_STUSU.Checked = True Then
        Dim _st5 As String = ""
        Dim _st4 As String = ""
        Dim _ind As String = ""

        ' The first call builds _st5 from the stage's own parts. Then the first empty level below
        ' the deepest filled one is set to nines, and the second call builds _st4 from the
        ' modified parts. A stage with ST2 set and ST1 empty therefore gets a second key with ST1
        ' "999". Empty strings count as Nothing in VB string comparison.
        KAS113_RSHIFT(_st5, _ind, _
                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)

        If G_ST1 <> Nothing Then
          G_POS = "99999999"
        ElseIf G_ST2 <> Nothing Then
          G_ST1 = "999"
        ElseIf G_ST3 <> Nothing Then
          G_ST2 = "999"
        ElseIf G_ST4 <> Nothing Then
          G_ST3 = "999"
        ElseIf G_ST5 <> Nothing Then
          G_ST4 = "999"
        End If

        ' _ind is cleared so the second call does not start from the value left by the first.
        _ind = ""
        KAS113_RSHIFT(_st4, _ind, _
                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)

        ' KeineEvents is set before L_ANZ_ST and is not reset in this method.
        KeineEvents = True

        L_ANZ_ST(_st5, _st4)


      Else

        ' Without stage sums, a stage shows no entry or total fields at all.
        TLEIN.Visible = False
        OZ_LVM.Visible = False
        EIN_H.Visible = False
        EIN_B.Visible = False
        GES_H.Visible = False
        GES_B.Visible = False

      End If

    Else

      KAANZ.Hide()

      TLEIN.Visible = True
      OZ_LVM.Visible = True
      EIN_H.Visible = True
      EIN_B.Visible = True
      GES_H.Visible = True
      GES_B.Visible = True

      ' The original EP values are kept; ep_ziel_alt later decides the colour of GES_B.
      ep_ziel_alt = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL"))   ' Sichern ursp. EP
      ep_kalk_alt = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))

      Dim tmp_gruppe As String
      Dim err As Integer

      ' Number formats use the current culture's separators, so 1234.5 with DIM "m3" shows as
      ' "1.234,500 m3" under German settings.
      OZ_LVM.Value = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim

      OZ_EIN_B = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))
      OZ_EIN_H = iBSDec(dtKABPOS.Rows(0).Item("STD_VOR"))
      EP_ZIEL.Value = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00")

      ' Cost factors are reloaded only when GRUPPE differs from the last one loaded. An empty
      ' group is looked up as "A", and AktuelleGruppe then holds "A".
      If iBSStr(dtKABPOS.Rows(0).Item("GRUPPE")) <> AktuelleGruppe Then

        AktuelleGruppe = iBSStr(dtKABPOS.Rows(0).Item("GRUPPE"))
        If AktuelleGruppe = "" Then
          AktuelleGruppe = "A"
        End If

        err = 0
        ' KAS210_LEKA returns a row index of dtKABKOA_ALLE in err. The factors are taken only when
        ' DollarStatus is 0 afterwards; otherwise the previous k values stay. With ML 50.00, ZFAK
        ' 1.15 and BFAK 1.20, k1_mln is 57.50 and k1_mlb is 60.00.
        KAS210_LEKA(AktuelleGruppe, "1", err)

        If DollarStatus = 0 Then
          k1_mln = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(err).Item("ML")) * iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK")), 2, MidpointRounding.AwayFromZero)
          k1_mlb = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(err).Item("ML")) * iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK")), 2, MidpointRounding.AwayFromZero)
        End If

        err = 0
        ' Cost types 2 to 9 follow the same pattern, each storing BFAK and ZFAK unrounded.
        KAS210_LEKA(AktuelleGruppe, "2", err)

        If DollarStatus = 0 Then
          k2_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k2_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "3", err)

        If DollarStatus = 0 Then
          k3_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k3_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "4", err)

        If DollarStatus = 0 Then
          k4_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k4_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "5", err)

        If DollarStatus = 0 Then
          k5_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k5_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "6", err)

        If DollarStatus = 0 Then
          k6_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k6_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "7", err)

        If DollarStatus = 0 Then
          k7_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k7_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "8", err)

        If DollarStatus = 0 Then
          k8_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k8_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If

        err = 0
        KAS210_LEKA(AktuelleGruppe, "9", err)

        If DollarStatus = 0 Then
          k9_zuf = iBSDec(dtKABKOA_ALLE.Rows(err).Item("BFAK"))
          k9_zfa = iBSDec(dtKABKOA_ALLE.Rows(err).Item("ZFAK"))
        End If


      End If

      ' Setting PART.Value is relied on to make the matching row PART.ActiveRow. If there is none,
      ' the ActiveRow access below throws, the outer handler sets P_NEP_ALT to "1" and warns.
      PART.Value = iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim

      tmp_gruppe = ""
      OZ_GES_B = 0.0
      OZ_GES_H = 0.0

      Try
        P_NEP_ALT = PART.ActiveRow.Cells.Item("NEP").Value
        Try
          ' NURTEXT is checked before NEP. Text-only and NEP positions keep totals of 0; only
          ' normal positions compute them.
          If iBSBool(PART.ActiveRow.Cells.Item("NURTEXT").Value) = True Then
            PART.Appearance.ForeColor = FARBE_HIR_V
            PART.Appearance.BackColor = FARBE_HIR_H
            B_ROT.Visible = True
            B_GRUEN.Visible = False
            tmp_gruppe = "[Text]"
          ElseIf iBSBool(PART.ActiveRow.Cells.Item("NEP").Value) = True Then
            PART.Appearance.ForeColor = FARBE_HIS_V
            PART.Appearance.BackColor = FARBE_HIS_H
            OZ_GES_B = 0.0
            OZ_GES_H = 0.0
            B_ROT.Visible = True
            B_GRUEN.Visible = False
            tmp_gruppe = "[NEP]"
          Else
            PART.Appearance.ForeColor = FARBE_ANZ_V
            PART.Appearance.BackColor = FARBE_ANZ_H
            If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) = 0.0 Then
              ' With no EP_ZIEL, the total uses EP_KAL, for example 12.50 × 8 = 100.00. Otherwise
              ' the EP_ZIEL control filled above is used, for example 15.00 × 8 = 120.00. Hours
              ' follow the same pattern: 0.75 × 8 = 6.00.
              OZ_GES_B = Math.Round(OZ_EIN_B * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
            Else
              OZ_GES_B = Math.Round(iBSDec(EP_ZIEL.Value) * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
            End If

            OZ_GES_H = Math.Round(OZ_EIN_H * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
            B_ROT.Visible = False
            B_GRUEN.Visible = True
          End If
        Catch ex As Exception
          ' This inner handler catches failures after the active row was found, such as a missing
          ' NURTEXT or NEP cell.
          ASKText = "" : PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
          PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
          PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
          PutItemID(ASKText, "BI", "W") : DollarStatus = 0
          ASK()
        End Try
      Catch ex As Exception
        P_NEP_ALT = "1"
        ASKText = "" : PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Projektpositionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "W") : DollarStatus = 0
        ASK()
      End Try

      EIN_H.Value = OZ_EIN_H.ToString("###,###,###,##0.00") & " h"
      EIN_B.Value = OZ_EIN_B.ToString("###,###,###,##0.00") & " €"
      GES_H.Value = OZ_GES_H.ToString("###,###,###,##0.00") & " h"
      GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") & " €"

      ' The total is coloured dark red when the position had no target EP and fuchsia when one
      ' exists.
      If ep_ziel_alt = 0.0 Then
        GES_B.Appearance.ForeColor = Color.DarkRed
        GES_B.Appearance.BackColor = FARBE_WIF_H
      Else
        GES_B.Appearance.ForeColor = Color.Fuchsia
        GES_B.Appearance.BackColor = FARBE_WIF_H
      End If

      iBS_SetStatusText(G_DROZ & " " & OZ_LVM.Value & " " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(Chr(13) + Chr(10), " "))

      UMPR.Value = 0
      ' UMPR is the position's share of the project total in percent; 2,500.00 of 100,000.00 gives
      ' 2.50. The zero checks also prevent division by zero.
      If OZ_GES_B = 0.0 Or PR_GES_B = 0.0 Then
      Else
        UMPR.Value = Math.Round((OZ_GES_B * 100) / PR_GES_B, 2, MidpointRounding.AwayFromZero)
      End If

      L_ANZ_NO(LEPO)

      EPZI_Label.Show()
      OZ_LVM.Show()
      EP_ZIEL.Show()
      EIN_B.Show()
      EIN_H.Show()
      GES_B.Show()
      GES_H.Show()

      PART.Show()

      If RTF_AKTIV = True Then
        RTF_LANG.Show()
      Else
        LANG.Show()
      End If

      NOTIZ.Show()

      For Each Dr1 As UltraGridRow In OZANZ.Rows
        If L_HOLE_OZ(Dr1) = True Then
          Exit For
        End If
      Next


      ' In tree mode, the active row's text is rebuilt from label, quantity with type tag, price
      ' and text joined by " · ", for example "01.02.0010 · [8,000 m3] · [15,00 €] · Aushub".
      ' EP_ZIEL is preferred over EP_KAL. A type tag still shows when the quantity is 0, as
      ' "[NEP]".
      If P_TREE = True Then
        Try

          Dim _med As String = ""
          Dim _bez As String = ""
          Dim _prz As String = ""

          If iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")) = 0 Then
            _bez = ""
          Else
            _bez = "[" & iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim & "]"
          End If

          If tmp_gruppe <> "" Then
            _bez = _bez & tmp_gruppe
          End If

          If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) <> 0 Then
            _prz = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
          ElseIf iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) <> 0 Then
            _prz = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
          Else
            _prz = ""
          End If

          If _prz <> "" And _bez <> "" Then
            _med = G_DROZ & " · " & _bez & " · " & _prz & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(Chr(13) + Chr(10), " ")
          ElseIf _prz <> "" Then
            _med = G_DROZ & " · " & _prz & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(Chr(13) + Chr(10), " ")
          ElseIf _bez <> "" Then
            _med = G_DROZ & " · " & _bez & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(Chr(13) + Chr(10), " ")
          Else
            _med = G_DROZ & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(Chr(13) + Chr(10), " ")
          End If

          ' Failures such as a missing active row are ignored, so the display still completes.
          OZANZ.ActiveRow.Cells.Item("TX").Value = _med

        Catch ex As Exception
        End Try
      Else

        Try
          ' Outside tree mode, only the calculated EP and GP columns of the active row are
          ' refreshed; errors are ignored.
          OZANZ.ActiveRow.Cells.Item("EP__").Value = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00")
          OZANZ.ActiveRow.Cells.Item("GP__").Value = iBSDec(dtKABPOS.Rows(0).Item("GP_KAL")).ToString("###,###,##0.00")
        Catch ex As Exception
        End Try

      End If


      ' A negative DollarStatus after loading partial items is reset to 0 and ends the method,
      ' skipping the cursor reset, the EP_FAK check and L_AUF_MIT.
      L_ANZ_TL(LEPO)

      If DollarStatus < 0 Then
        DollarStatus = 0
        Exit Sub
      Else
        Try

          ' The prompt appears only for category "A", a NACH_NR above 0, and an EP_FAK that is
          ' non-zero and differs from EP_KAL. EP_KAL 12.50 with EP_FAK 12.00 asks; EP_FAK 0.00
          ' never does.
          If dtKASPST.Rows.Count > 0 Then
            If iBSStr(dtKASPST.Rows(0).Item("KATEGORIE")).Trim = "A" Then  'Nach Projektoptionen (Lohn- und Materialkalk. / Neukalkulation)
              If iBSInt(dtKABPOS.Rows(0).Item("NACH_NR")) > 0 Then
                If iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) <> iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")) And iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")) <> 0.0 Then
                  ' Eine Position wurde nachkalkuliert
                  ASKText = "" : PutItemID(ASKText, "T0", "Der kalkulierte EP '" & iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & "' ist ungleich dem EP Faktura '" & iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")).ToString("###,###,##0.00") & "'!")
                  PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                  PutItemID(ASKText, "B0", "EP Faktura mit kalk.EP überschreiben") : PutItemID(ASKText, "B1", "Nichts machen") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                  PutItemID(ASKText, "BI", "?") : DollarStatus = 0
                  ASK()
                  If DollarStatus = 1 Then
                    Try
                      ' On confirmation, EP_FAK takes the EP_KAL value and is written back through
                      ' the same adapter that filled dtKABPOS; a failure only shows a message.
                      dtKABPOS.Rows(0).Item("EP_FAK") = dtKABPOS.Rows(0).Item("EP_KAL")
                      daKABPOS.Update(dtKABPOS)
                    Catch ex As Exception
                      ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Zurückschreiben der Position!")
                      PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                      PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                      PutItemID(ASKText, "BI", "F") : DollarStatus = 0
                      ASK()
                    End Try
                  End If
                End If
              End If
            End If
          End If
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Arrow

        ' "%" must match exactly, while "pro" and "proz" are compared case-insensitively.
        If iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim = "%" Or _
           iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim.ToLower = "pro" Or _
           iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim.ToLower = "proz" Then

          ' For percent units, the total is shown divided by 100 and without the € suffix;
          ' OZ_GES_B 350.00 shows "3,50" under German settings.
          GES_B.Value = (OZ_GES_B / 100).ToString("###,###,###,##0.00")

        End If

        ' L_AUF_MIT is the last step and runs only for positions that completed loading.
        L_AUF_MIT()

      End If


    End If

  End Sub
#End Region

End Class
