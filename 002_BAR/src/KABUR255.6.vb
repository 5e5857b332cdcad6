' Fills the EKTAB table with a cost breakdown for one OZ of the current firm and project. Each
' KABTL part becomes a "T" row, followed by "E" rows built from its KABEKT entries. L_AUS_EKT
' reads the parts through daKABTL. For each part it then queries the entries through daKABEKT. It
' resolves each entry's cost type to a row of dtKABKOA_ALLE with KAS210.KAS210_LEKA and checks
' DollarStatus after each lookup. The tsm_* menu checks and the tsb_KA and tsb_EKT texts decide
' which values appear, whether they are bracketed, and whether catalog entries merge into summary
' rows. Amounts are formatted to strings at once, and later steps parse those strings back with
' GLModule.iBSDec, so rounding carries forward.
Imports GL

Partial Public Class KABUR255
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' Builds rows for the OZ given in _oz, which is only read here and never assigned. EKTAB is not
  ''' cleared here, so new rows are appended to whatever it already holds. The method leaves without
  ''' adding rows when the KABTL query fails or finds no rows.
  ''' </summary>
  Private Sub L_AUS_EKT(ByRef _oz As String)
    ' Resets the k0_ein to k9_ein fields. This method does not read them afterwards and resets
    ' them again for each part that has entries.
    k0_ein = 0 : k1_ein = 0 : k2_ein = 0 : k3_ein = 0 : k4_ein = 0
    k5_ein = 0 : k6_ein = 0 : k7_ein = 0 : k8_ein = 0 : k9_ein = 0
    Dim cmdLOCAL As New Odbc.OdbcCommand
    Dim r0_tl_kos, o1_stamm, o2_bez, o3_me, o7_ral_Text, o4_fak, o5_lei, o0_nr, o6_raf, o7_ral, r4_fl_zfak_zeig, r5_fl_zugabe, nt_std As String
    Dim nt_tgk, o8_std As Decimal
    Dim bNOS, bNIP As Boolean
    Dim snr, smatbez As String
    Dim ksumfak, kfak, ktgk, kzus As Decimal
    Dim t_kat_matbez, rS, rS1 As String
    Dim fak_l, fak_k, kof_k, lei_l, lei_k, zfak, bfak As Decimal
    Try
      With cmdLOCAL
        .Parameters.Clear()
        .Connection = cnnPGMKAIBS
        ' ODBC binds ? markers by position, so the parameters below must be added in exactly this
        ' order: firm, project, OZ. ORDER BY NR fixes the order of the T rows in the output.
        .CommandText = "SELECT * FROM KABTL WHERE " & _
                       "FIRMA = ? AND " & _
                       "PROJEKT = ? AND " & _
                       "OZ = ? " & _
                       "ORDER BY NR"
        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
        .CommandType = CommandType.Text
        daKABTL.SelectCommand = cmdLOCAL
        ' A new table on each call means the loop below sees only this OZ's parts.
        dtKABTL = New DataTable
        daKABTL.Fill(dtKABTL)
        ' Exit Sub inside Try still runs Finally, so the command is disposed in the empty case
        ' too.
        If dtKABTL.Rows.Count = 0 Then Exit Sub
      End With
    Catch ex As Exception
      ' A query failure is handed to Fehlermeldung with the current stack trace, and the method
      ' returns without touching EKTAB.
      Dim st As New StackTrace()
      Dim M_fm As New Fehlermeldung(st, ex, False, "")
      Exit Sub
    Finally
      If Not cmdLOCAL Is Nothing Then cmdLOCAL.Dispose()
    End Try
    ' The display buffers are reused across all parts and entries rather than declared per row, so
    ' a value written for one row stays until a later path overwrites it.
    r0_tl_kos = "" : o1_stamm = "" : o2_bez = "" : o3_me = "" : o7_ral_Text = ""
    o4_fak = "" : o5_lei = "" : o0_nr = "" : o6_raf = "" : o7_ral = ""
    r4_fl_zfak_zeig = "" : r5_fl_zugabe = "" : nt_std = ""
    nt_tgk = 0 : o8_std = 0
    bNOS = False : bNIP = True
    snr = "" : smatbez = "" : ksumfak = 0 : kfak = 0 : ktgk = 0 : kzus = 0
    t_kat_matbez = ""
    ' One command object serves every part's KABEKT query. Its parameters are cleared and re-added
    ' per part, and it is disposed once after the outer loop.
    Dim cmdA1 As New Odbc.OdbcCommand
    For i1 = 0 To dtKABTL.Rows.Count - 1
      o1_stamm = GLModule.iBSStr(dtKABTL.Rows(i1).Item("STAMM")).Trim
      ' With tsm_EKTANZ_OTLNR checked the STAMM text is suppressed. For NR 3, STAMM ST12 and BEZ
      ' Wall the label becomes ·3·Wall instead of ·3·ST12·Wall.
      If tsm_EKTANZ_OTLNR.Checked Then o1_stamm = ""
      If o1_stamm = "" Then
        o2_bez = "·" & GLModule.iBSInt(dtKABTL.Rows(i1).Item("NR")) & "·" & GLModule.iBSStr(dtKABTL.Rows(i1).Item("BEZ")).Trim
      Else
        o2_bez = "·" & GLModule.iBSInt(dtKABTL.Rows(i1).Item("NR")) & "·" & GLModule.iBSStr(dtKABTL.Rows(i1).Item("STAMM")).Trim & "·" & GLModule.iBSStr(dtKABTL.Rows(i1).Item("BEZ")).Trim
      End If
      o3_me = GLModule.iBSStr(dtKABTL.Rows(i1).Item("ME")).Trim
      Dim srkte, srk1te As String
      Dim rktl As Decimal
      If tsm_FORMEL.Checked Then
        ' In formula mode FAK and LEI show as numbers with four decimals. A value of exactly 1
        ' formats as "1,0000" in a comma-decimal culture and is then blanked, so only factors
        ' other than 1 appear.
        rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("FAK")) : o4_fak = rktl.ToString("###,###,##0.0000") : If o4_fak = "1,0000" Then o4_fak = ""
        rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("LEI")) : o5_lei = rktl.ToString("###,###,##0.0000") : If o5_lei = "1,0000" Then o5_lei = ""
      Else
        ' Otherwise the column starts from the stored RAF or RAL text, which is passed with the
        ' numeric FAK or LEI to L_RAFRAL. A result of exactly "1" is blanked afterwards.
        o4_fak = GLModule.iBSStr(dtKABTL.Rows(i1).Item("RAF")).Trim
        rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("FAK")) : L_RAFRAL(o4_fak, rktl)
        o5_lei = GLModule.iBSStr(dtKABTL.Rows(i1).Item("RAL")).Trim
        rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("LEI")) : L_RAFRAL(o5_lei, rktl)
        If o4_fak = "1" Then o4_fak = ""
        If o5_lei = "1" Then o5_lei = ""
      End If
      ' A zero STD leaves the hours column empty instead of showing a zero.
      If GLModule.iBSDec(dtKABTL.Rows(i1).Item("STD")) = 0 Then
        nt_std = ""
      Else
        rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("STD")) : nt_std = rktl.ToString("###,###,##0.0000")
      End If
      rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("KOS")) : r0_tl_kos = rktl.ToString("###,###,##0.00")
      rktl = GLModule.iBSDec(dtKABTL.Rows(i1).Item("FOR_01")) : r4_fl_zfak_zeig = rktl.ToString("###,###,##0.00")
      ' The surcharge is derived by parsing the two formatted strings back, so it uses values
      ' already rounded to cents. For example, KOS 120.50 and FOR_01 100.25 give 20.25, shown with
      ' a € suffix.
      rktl = GLModule.iBSDec(r0_tl_kos) - GLModule.iBSDec(r4_fl_zfak_zeig) : r5_fl_zugabe = rktl.ToString("###,###,##0.00")
      ' The part row is added before its entries, so each T row is followed directly by its E
      ' rows. Columns: kind, two blanks, unit, label, two blanks, FAK, LEI, hours, FOR_01 amount,
      ' surcharge, cost, two blanks.
      EKTAB.Rows.Add("T", "", "", o3_me, o2_bez, "", "", o4_fak, o5_lei, nt_std, r4_fl_zfak_zeig, r5_fl_zugabe & " €", r0_tl_kos, "", "")

      ' With tsb_KA empty, all entries of the part are read. Otherwise a fifth marker excludes
      ' entries whose KA equals that text. In both forms the parameter order must match the ?
      ' markers.
      If tsb_KA.Text = "" Then
        cmdA1.Parameters.Clear()
        cmdA1.Connection = cnnPGMKAIBS
        cmdA1.CommandText = "SELECT * FROM KABEKT WHERE " & _
                          "FIRMA = ? AND " & _
                          "PROJEKT = ? AND " & _
                          "OZ = ? AND " & _
                          "TL = ? " & _
                          "ORDER BY NR"
        cmdA1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmdA1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmdA1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
        cmdA1.Parameters.Add("TL", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABTL.Rows(i1).Item("NR"))

      Else
        cmdA1.Parameters.Clear()
        cmdA1.Connection = cnnPGMKAIBS
        cmdA1.CommandText = "SELECT * FROM KABEKT WHERE " & _
                          "FIRMA = ? AND " & _
                          "PROJEKT = ? AND " & _
                          "OZ = ? AND " & _
                          "TL = ? AND " & _
                          "KA <> ? " & _
                          "ORDER BY NR"
        cmdA1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmdA1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmdA1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
        cmdA1.Parameters.Add("TL", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABTL.Rows(i1).Item("NR"))
        cmdA1.Parameters.Add("KA", Odbc.OdbcType.Char).Value = tsb_KA.Text
      End If
      With cmdA1
        .CommandType = CommandType.Text
        daKABEKT.SelectCommand = cmdA1
        dtKABEKT = New DataTable
        ' Only parts that have entries reset the k*_ein fields and the catalog accumulators
        ' ksumfak, kfak and ktgk.
        If daKABEKT.Fill(dtKABEKT) > 0 Then
          k0_ein = 0 : k1_ein = 0 : k2_ein = 0 : k3_ein = 0 : k4_ein = 0
          k5_ein = 0 : k6_ein = 0 : k7_ein = 0 : k8_ein = 0 : k9_ein = 0
          bNOS = False : ksumfak = 0 : kfak = 0 : ktgk = 0
          For i2 = 0 To daKABEKT.Fill(dtKABEKT) - 1
            o1_stamm = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("STAMM")).Trim
            ' With tsm_EKTANZ_OEKNR checked the entry's STAMM is dropped, which also selects the
            ' TL.NR label form below.
            If tsm_EKTANZ_OEKNR.Checked Then o1_stamm = ""
            o2_bez = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
            o3_me = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("ME")).Trim
            ' In a single-line If every colon-separated statement belongs to Then, so tsm_EKTBEZ
            ' blanks both the label text and the unit.
            If tsm_EKTBEZ.Checked Then o2_bez = "" : o3_me = ""
            If tsm_FORMEL.Checked Then
              rktl = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("FAK")) : o4_fak = rktl.ToString("###,###,##0.0000") : If o4_fak = "1,0000" Then o4_fak = ""
              rktl = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("LEI")) : o5_lei = rktl.ToString("###,###,##0.0000") : If o5_lei = "1,0000" Then o5_lei = ""
            Else
              o4_fak = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("RAF")).Trim
              rktl = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("FAK")) : L_RAFRAL(o4_fak, rktl)
              o5_lei = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("RAL")).Trim
              rktl = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("LEI")) : L_RAFRAL(o5_lei, rktl)
              ' Here the texts are compared after parsing with GLModule.iBSDec. A text is blanked
              ' when its parsed value equals 1, not only when it is the literal "1".
              If GLModule.iBSDec(o4_fak) = "1" Then o4_fak = ""
              If GLModule.iBSDec(o5_lei) = "1" Then o5_lei = ""
            End If
            ' Entry labels carry the part and entry numbers. TL 3, NR 7 and BEZ Pipe give
            ' ·3.7·Pipe, or ·3-7·ST12·Pipe when a STAMM is shown.
            If o1_stamm = "" Then
              o2_bez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "." & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("NR")) & "·" & o2_bez
            Else
              o2_bez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "-" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("NR")) & "·" & o1_stamm & "·" & o2_bez
            End If
            ' ek_kof, ek_lei, ek_fak and gs_fak are class fields, so these values remain set after
            ' the loop. A zero LEI counts as 1 so the division cannot fail; FAK 2, KOF 1.5 and LEI
            ' 0 give ek_fak 3.
            ek_kof = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOF"))
            ek_lei = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("LEI"))
            If ek_lei = 0 Then ek_lei = 1
            ek_fak = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("FAK")) * ek_kof / ek_lei, 6, MidpointRounding.AwayFromZero)
            ' gs_fak scales ek_fak by tl_fak, which this method does not set.
            gs_fak = Math.Round(tl_fak * ek_fak, 6, MidpointRounding.AwayFromZero)

            ' A KOF other than 1 is appended to the factor column unless tsm_KOF is checked. A
            ' factor text 2 with KOF 1.5 becomes 2* followed by 1.5 with six decimals, and an
            ' empty text becomes just the KOF.
            If ek_kof = 1 Then
              'nichts
            Else
              If tsm_KOF.Checked Then
                'nichts
              Else
                If o4_fak = "" Then
                  o4_fak = ek_kof.ToString("#0.000000")
                Else
                  o4_fak = o4_fak & "*" & ek_kof.ToString("#0.000000")
                End If
              End If
            End If
            Dim iizEKTLEKA As Integer = 0
            ' The code then uses iizEKTLEKA as a row index into dtKABKOA_ALLE, but only when
            ' DollarStatus is 0 after this call.
            Call KAS210.KAS210_LEKA("A", GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KA")).Trim, iizEKTLEKA)
            If DollarStatus = 0 Then
              rS = "T"
              ' When the cost type's MIT_FAK or MIT_LEI flag is false, the part's FAK or LEI is
              ' replaced by 1 below.
              If Not GLModule.iBSBool(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("MIT_FAK")) Then rS = "F"
              rS1 = "T"
              If Not GLModule.iBSBool(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("MIT_LEI")) Then rS1 = "F"
              kof_k = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOF"))
              ' A zero FAK or LEI at either level counts as 1, which keeps the divisions defined.
              ' KOF is not treated that way, so a KOF of 0 makes zfak 0.
              fak_k = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("FAK")) : If fak_k = 0 Then fak_k = 1
              lei_k = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("LEI")) : If lei_k = 0 Then lei_k = 1
              fak_l = GLModule.iBSDec(dtKABTL.Rows(i1).Item("FAK")) : If fak_l = 0 Then fak_l = 1
              lei_l = GLModule.iBSDec(dtKABTL.Rows(i1).Item("LEI")) : If lei_l = 0 Then lei_l = 1
              If rS = "F" Then fak_l = 1 'ohne FAK
              If rS1 = "F" Then lei_l = 1 'ohne LEI
              ' zfak is the combined quantity factor including KOF, and bfak is the same without
              ' KOF. Part FAK 2 and LEI 4 with entry FAK 3, LEI 1 and KOF 1.5 give zfak 2.25 and
              ' bfak 1.5. With MIT_LEI false, lei_l is 1 and they become 9 and 6.
              zfak = Math.Round(fak_l * fak_k * kof_k / (lei_l * lei_k), 6, MidpointRounding.AwayFromZero)
              bfak = Math.Round(fak_l * fak_k / (lei_l * lei_k), 6, MidpointRounding.AwayFromZero)
              ' Cost type ART S is priced from hours: STD times KFAK gives the hours, ML is the
              ' rate, and BGK*AGK*WUG gives the surcharge factor o6_raf.
              If GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ART")).Trim = "S" Then 'Stunden
                o8_std = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("STD")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 4, MidpointRounding.AwayFromZero)
                o7_ral = o8_std.ToString("###,###,##0.0000") & " h"
                ' ZFAK goes into o6_raf when tsm_ZFAKTOR is checked and into the rate below when
                ' it is not, so the final cost contains ZFAK exactly once in either case.
                If tsm_ZFAKTOR.Checked Then
                  rktl = Math.Round(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("AGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("WUG")), 6, MidpointRounding.AwayFromZero) : o6_raf = rktl.ToString("#0.000000") 'ACHTUNG auch ZFAK
                Else
                  rktl = Math.Round(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("AGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("WUG")), 6, MidpointRounding.AwayFromZero) : o6_raf = rktl.ToString("#0.000000")
                End If

                ' tsm_KECK decides whether derived values appear plain or in square brackets. For
                ' example, 10 h, zfak 1.5, ML 40, ZFAK 1.1 with tsm_ZFAKTOR off give 15,0000 hours
                ' and 660,00.
                If tsm_KECK.Checked Then
                  rktl = Math.Round(o8_std * zfak, 4, MidpointRounding.AwayFromZero) : nt_std = rktl.ToString("###,###,##0.0000")
                  If tsm_ZFAKTOR.Checked Then
                    rktl = Math.Round(o8_std * zfak * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")), 2, MidpointRounding.AwayFromZero) : r4_fl_zfak_zeig = rktl.ToString("###,###,##0.00")
                  Else
                    rktl = Math.Round(o8_std * zfak * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")), 2, MidpointRounding.AwayFromZero) : r4_fl_zfak_zeig = rktl.ToString("###,###,##0.00")
                  End If
                Else
                  nt_std = "[" & Math.Round(o8_std * zfak, 4, MidpointRounding.AwayFromZero).ToString("###,###,##0.0000") & "]"
                  If tsm_ZFAKTOR.Checked Then
                    r4_fl_zfak_zeig = "[" & Math.Round(o8_std * zfak * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                  Else
                    r4_fl_zfak_zeig = "[" & Math.Round(o8_std * zfak * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                  End If
                End If

                ' The cost multiplies hours, rate, the parsed six-decimal o6_raf and zfak.
                ' Continuing the example with BGK 1.1, AGK 1.05 and WUG 1 gives o6_raf 1,155000
                ' and a cost of 762,30.
                If tsm_KECK.Checked Then
                  If tsm_ZFAKTOR.Checked Then
                    rktl = Math.Round(o8_std * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(o6_raf) * zfak, 2, MidpointRounding.AwayFromZero) : r0_tl_kos = rktl.ToString("###,###,##0.00")
                  Else
                    rktl = Math.Round(o8_std * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")) * GLModule.iBSDec(o6_raf) * zfak, 2, MidpointRounding.AwayFromZero) : r0_tl_kos = rktl.ToString("###,###,##0.00")
                  End If
                Else
                  If tsm_ZFAKTOR.Checked Then
                    r0_tl_kos = "[" & Math.Round(o8_std * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(o6_raf) * zfak, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                  Else
                    r0_tl_kos = "[" & Math.Round(o8_std * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")) * GLModule.iBSDec(o6_raf) * zfak, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                  End If
                End If
                ' nt_tgk holds the same cost as an unformatted, unbracketed number, whatever
                ' tsm_KECK says.
                If tsm_ZFAKTOR.Checked Then
                  nt_tgk = Math.Round(o8_std * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(o6_raf) * zfak, 2, MidpointRounding.AwayFromZero)
                Else
                  nt_tgk = Math.Round(o8_std * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")) * GLModule.iBSDec(o6_raf) * zfak, 2, MidpointRounding.AwayFromZero)
                End If

                ' Unless tsm_EKT_ML is checked, the rate is appended to the label as [40,00 €].
                ' When ZFAK is not 1 and tsm_ZFAKTOR is off, the product is shown instead, as
                ' [40,00 x 1,1000 = 44,00 €].
                If tsm_EKT_ML.Checked Then
                  'nix
                Else
                  If GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")) = 1 Or tsm_ZFAKTOR.Checked Then
                    o2_bez = o2_bez & " [" & GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")).ToString("###,###,##0.00") & " €]"
                  Else
                    Dim io1 As String = GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")).ToString("###0.00")
                    Dim io2 As String = GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")).ToString("###0.0000")
                    Dim io3 As String = Math.Round(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    o2_bez = o2_bez & " [" & io1 & " x " & io2 & " = " & io3 & " €]"
                  End If
                End If
              Else
                ' Other cost types are priced from the entry's KOS. The amount shown is KOS (times
                ' KOF when tsm_KOF is checked), o6_raf is BFAK, r4 is KOS*zfak and the cost is
                ' KOS*BFAK*zfak. KOS 100, zfak 2.25 and BFAK 1.2 give 225,00 and 270,00.
                rktl = GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) : o7_ral = rktl.ToString("###,###,##0.00") & " €"
                If tsm_KOF.Checked Then
                  rktl = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * ek_kof, 2, MidpointRounding.AwayFromZero) : o7_ral = rktl.ToString("###,###,##0.00") & " €"
                End If
                rktl = GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BFAK")) : o6_raf = rktl.ToString("#0.000000")
                If tsm_KECK.Checked Then
                  rktl = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * zfak, 2, MidpointRounding.AwayFromZero) : r4_fl_zfak_zeig = rktl.ToString("###,###,##0.00")
                  rktl = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BFAK")) * zfak, 2, MidpointRounding.AwayFromZero) : r0_tl_kos = rktl.ToString("###,###,##0.00")
                Else
                  r4_fl_zfak_zeig = "[" & Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * zfak, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                  r0_tl_kos = "[" & Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BFAK")) * zfak, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                End If
                ' No hours apply to these types, so the hours column is cleared.
                nt_std = ""
                nt_tgk = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BFAK")) * zfak, 2, MidpointRounding.AwayFromZero)
              End If

              ' The cost type column joins the entry's KA and the type's KBEZ with a colon.
              o7_ral_Text = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KA")).Trim & ":" & GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KBEZ")).Trim
              ' With tsm_EKT_ZFA checked, the factor column is replaced by the cost minus r4, for
              ' example 270,00 - 225,00 = 45,00. In bracket mode the brackets are trimmed before
              ' parsing and put back with a € sign.
              If tsm_EKT_ZFA.Checked Then 'nur ZFA
                If tsm_KECK.Checked Then
                  srkte = r0_tl_kos
                  srk1te = r4_fl_zfak_zeig
                  rktl = Math.Round(GLModule.iBSDec(srkte) - GLModule.iBSDec(srk1te), 2, MidpointRounding.AwayFromZero)
                  o6_raf = rktl.ToString("###,###,##0.00")
                Else
                  srkte = r0_tl_kos
                  srkte = srkte.TrimEnd("]"c, ControlChars.NullChar)
                  srkte = srkte.TrimStart("["c, ControlChars.NullChar)
                  srk1te = r4_fl_zfak_zeig
                  srk1te = srk1te.TrimEnd("]"c, ControlChars.NullChar)
                  srk1te = srk1te.TrimStart("["c, ControlChars.NullChar)
                  rktl = Math.Round(GLModule.iBSDec(srkte) - GLModule.iBSDec(srk1te), 2, MidpointRounding.AwayFromZero)
                  o6_raf = "[" & rktl.ToString("###,###,##0.00") & " €]"
                End If
              End If
              ' tsm_UKA merges catalog entries. Consecutive entries of one part that share a
              ' non-empty KATALOG and have no hours collapse into one summary E row; all other
              ' entries are shown singly.
              If tsm_UKA.Checked Then
                If GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim = "" Or GLModule.iBSDec(dtKABEKT.Rows(i2).Item("STD")) <> 0 Then 'enthält keine Katalognr. --> immer reinbringen
                  ' An entry shown singly first closes any open catalog group, which keeps group
                  ' and single rows in input order. The group row uses bfak as computed for the
                  ' current entry. Its row is only added while tsb_EKT reads EKT ausblenden, but
                  ' the group is reset either way.
                  If t_kat_matbez <> "" Then
                    kfak = Math.Round(ksumfak * bfak, 2, MidpointRounding.AwayFromZero)
                    ktgk = Math.Round(kfak * kzus, 2, MidpointRounding.AwayFromZero)
                    If tsb_EKT.Text = "EKT ausblenden" Then
                      EKTAB.Rows.Add("E", "", "", "", smatbez, snr, ksumfak.ToString("###,###,##0.00"), "", "", "", kfak.ToString("###,###,##0.00"), kzus.ToString("#0.000000"), "[" & ktgk.ToString("###,###,##0.00") & "]", "", "")
                    End If
                    t_kat_matbez = ""
                    ksumfak = 0
                  End If
                  ' With tsm_KFAKTOR checked, non-hour types whose KFAK is not 1 show KOS*KFAK,
                  ' and r4 is scaled by KFAK. o6_raf is divided by KFAK, which is skipped when
                  ' KFAK is 0, and the cost column keeps its earlier value. KOS 100 with KFAK 0.8
                  ' shows 80,00 €.
                  If tsm_KFAKTOR.Checked And GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")) <> 1 And GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ART")).Trim <> "S" Then
                    rktl = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 2, MidpointRounding.AwayFromZero) : o7_ral = rktl.ToString("###,###,##0.00") & " €"
                    r4_fl_zfak_zeig = "[" & Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * zfak * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                    If tsm_KECK.Checked Then
                      r4_fl_zfak_zeig = r4_fl_zfak_zeig.Trim("[", "]")
                    End If
                    If GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")) = 0 Then
                    Else
                      rktl = Math.Round(GLModule.iBSDec(o6_raf) / GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 6, MidpointRounding.AwayFromZero) : o6_raf = rktl.ToString("0.000000")
                    End If
                  End If
                  ' Entry rows are only added while the tsb_EKT button text reads EKT ausblenden,
                  ' so that text serves as the show/hide state.
                  If tsb_EKT.Text = "EKT ausblenden" Then
                    ' On this path a non-empty KATALOG means the entry has nonzero STD. Its label
                    ' is rebuilt from BEZ with the catalog number in parentheses, which drops any
                    ' suffix added above and ignores tsm_EKTBEZ.
                    If GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim = "" Then
                    Else
                      If o1_stamm = "" Then
                        o2_bez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "." & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("NR")) & "·(" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim & ")·" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
                      Else
                        o2_bez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "." & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("NR")) & "·(" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim & ")·" & o1_stamm & "·" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
                      End If
                    End If

                    ' For hour types the rate suffix is added again, and IndexOf prevents a second
                    ' copy when the label was not rebuilt. This runs whether or not tsm_EKT_ML is
                    ' checked.
                    If GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ART")).Trim = "S" Then
                      If GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")) = 1 Or tsm_ZFAKTOR.Checked Then
                        If o2_bez.IndexOf(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")).ToString("###,###,##0.00")) < 0 Then o2_bez = o2_bez & " [" & GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")).ToString("###,###,##0.00") & " €]"
                      Else
                        Dim io1 As String = GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")).ToString("###0.00")
                        Dim io2 As String = GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")).ToString("###0.0000")
                        Dim io3 As String = Math.Round(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ML")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ZFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If o2_bez.IndexOf(io2) < 0 Then
                          o2_bez = o2_bez & " [" & io1 & " x " & io2 & " = " & io3 & " €]"
                        End If
                      End If
                    End If
                    ' With tsm_EKT_NULL checked, rows whose cost text is exactly 0,00 or [0,00]
                    ' are left out; the test compares the formatted text.
                    If tsm_EKT_NULL.Checked And (r0_tl_kos = "[0,00]" Or r0_tl_kos = "0,00") Then

                    Else
                      EKTAB.Rows.Add("E", "", "", o3_me, o2_bez, o7_ral_Text, o7_ral, o4_fak, o5_lei, nt_std, r4_fl_zfak_zeig, o6_raf, r0_tl_kos, "", "")
                    End If
                  End If
                Else
                  ' Opening a group records its KATALOG and looks up the type named by KA_SUM to
                  ' build the group's NUMMER:KBEZ text. A failed lookup resets DollarStatus to 0
                  ' and keeps the previous snr.
                  If t_kat_matbez = "" Then
                    t_kat_matbez = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim
                    Dim iizSUM As Integer = 0
                    Call KAS210.KAS210_LEKA("A", GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KA_SUM")).Trim, iizSUM)
                    If DollarStatus = 0 Then
                      snr = GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizSUM).Item("NUMMER")).Trim & ":" & GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizSUM).Item("KBEZ")).Trim
                    Else
                      DollarStatus = 0
                    End If
                  End If
                  If t_kat_matbez = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim Then
                    ' Entries whose BEZ contains diesel, in any case, still add to the sum but do
                    ' not replace the group label smatbez.
                    If GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim.ToLower.IndexOf("diesel") < 0 Then
                      If o1_stamm = "" Then
                        smatbez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "·(" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim & ")·" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
                      Else
                        smatbez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "·(" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim & ")·" & o1_stamm & "·" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
                      End If
                      ' Only the text before the first colon is kept as the label.
                      Dim tstr() As String = smatbez.Split(":")
                      Try
                        smatbez = tstr(0)
                      Catch ex As Exception
                      End Try
                    End If
                    ' kzus comes from this entry's own cost type. Each entry adds KOS*KOF*KFAK
                    ' rounded to cents: 100*1*1 plus 50*2*0.9 gives 190,00. With bfak 1.5 and kzus
                    ' 1.155 that makes kfak 285,00 and ktgk 329,18, since 329.175 rounds away from
                    ' zero.
                    kzus = Math.Round(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("AGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("WUG")), 6, MidpointRounding.AwayFromZero)
                    ksumfak = ksumfak + Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOF")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 2, MidpointRounding.AwayFromZero)
                    kfak = Math.Round(ksumfak * bfak, 2, MidpointRounding.AwayFromZero)
                    ktgk = Math.Round(kfak * kzus, 2, MidpointRounding.AwayFromZero)
                  Else
                    ' A different catalog number closes the open group by adding its row, then
                    ' starts a new group seeded with this entry's amount. Here kzus comes from the
                    ' KA_SUM type, not from the entry's own type.
                    kfak = Math.Round(ksumfak * bfak, 2, MidpointRounding.AwayFromZero)
                    ktgk = Math.Round(kfak * kzus, 2, MidpointRounding.AwayFromZero)
                    If tsb_EKT.Text = "EKT ausblenden" Then
                      EKTAB.Rows.Add("E", "", "", "", smatbez, snr, ksumfak.ToString("###,###,##0.00"), "", "", "", kfak.ToString("###,###,##0.00"), kzus.ToString("#0.000000"), "[" & ktgk.ToString("###,###,##0.00") & "]", "", "")
                    End If
                    t_kat_matbez = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim()
                    If o1_stamm = "" Then
                      smatbez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "·(" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim & ")·" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
                    Else
                      smatbez = "·" & GLModule.iBSInt(dtKABEKT.Rows(i2).Item("TL")) & "·(" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KATALOG")).Trim & ")·" & o1_stamm & "·" & GLModule.iBSStr(dtKABEKT.Rows(i2).Item("BEZ")).Trim
                    End If
                    smatbez = smatbez.Split(":"c)(0)
                    ksumfak = Math.Round((GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOF")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK"))), 2, MidpointRounding.AwayFromZero)
                    ' iizEKTLEKA is overwritten with the KA_SUM row index and is not used again
                    ' for this entry. Errors while reading that row are swallowed, leaving snr and
                    ' kzus unchanged.
                    Call KAS210.KAS210_LEKA("A", GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KA_SUM")).Trim, iizEKTLEKA)
                    If DollarStatus = 0 Then
                      Try
                        snr = GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("NUMMER")).Trim & ":" & GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KBEZ")).Trim
                        kzus = Math.Round(GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("BGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("AGK")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("WUG")), 6, MidpointRounding.AwayFromZero)
                      Catch ex As Exception
                      End Try
                    Else
                      DollarStatus = 0
                    End If
                  End If
                End If
              Else
                ' Without catalog merging, every resolved entry is shown singly after the same
                ' KFAK adjustment as above.
                If tsm_KFAKTOR.Checked And GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")) <> 1 And GLModule.iBSStr(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("ART")).Trim <> "S" Then
                  rktl = Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 2, MidpointRounding.AwayFromZero) : o7_ral = rktl.ToString("###,###,##0.00") & " €" : r4_fl_zfak_zeig = "[" & Math.Round(GLModule.iBSDec(dtKABEKT.Rows(i2).Item("KOS")) * zfak * GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & "]"
                  If tsm_KECK.Checked Then
                    r4_fl_zfak_zeig = r4_fl_zfak_zeig.Trim("[", "]")
                  End If
                  If GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")) = 0 Then
                  Else
                    rktl = Math.Round(GLModule.iBSDec(o6_raf) / GLModule.iBSDec(dtKABKOA_ALLE.Rows(iizEKTLEKA).Item("KFAK")), 6, MidpointRounding.AwayFromZero) : o6_raf = rktl.ToString("0.000000")
                  End If
                End If
                If tsb_EKT.Text = "EKT ausblenden" Then
                  If tsm_EKT_NULL.Checked And (r0_tl_kos = "[0,00]" Or r0_tl_kos = "0,00") Then

                  Else
                    EKTAB.Rows.Add("E", "", "", o3_me, o2_bez, o7_ral_Text, o7_ral, o4_fak, o5_lei, nt_std, r4_fl_zfak_zeig, o6_raf, r0_tl_kos, "", "")
                  End If
                End If
              End If

            Else
              ' An unresolved cost type only sets this text. No row is added for the entry, and
              ' DollarStatus is not reset on this path.
              o7_ral_Text = GLModule.iBSStr(dtKABEKT.Rows(i2).Item("KA")).Trim & ":fehlt"
            End If
          Next
          ' After a part's last entry any open catalog group is flushed, so a group never spans
          ' two parts.
          If t_kat_matbez <> "" Then
            kfak = Math.Round(ksumfak * bfak, 2, MidpointRounding.AwayFromZero)
            ktgk = Math.Round(kfak * kzus, 2, MidpointRounding.AwayFromZero)
            If tsb_EKT.Text = "EKT ausblenden" Then
              EKTAB.Rows.Add("E", "", "", "", smatbez, snr, ksumfak.ToString("###,###,##0.00"), "", "", "", kfak.ToString("###,###,##0.00"), kzus.ToString("#0.000000"), "[" & ktgk.ToString("###,###,##0.00") & "]", "", "")
            End If
            t_kat_matbez = ""
            ksumfak = 0
          End If
        End If
      End With
    Next
    ' The shared KABEKT command is disposed once all parts are processed.
    If cmdA1 IsNot Nothing Then cmdA1.Dispose()
  End Sub

End Class
