' Fills the position grid OZANZ for the trade selected in DD_GW. It shows one row per base
' position (SUB 0) with its text, quantity, unit price and total, and then adds one column per
' bidder (SUB above 0) holding that bidder's entry for every row. L_LESE_OZ drives the sequence:
' it rebuilds dtOZ with its fixed columns and two trailer rows, then calls L_LESE_BI, which uses
' L_ANZ_BI to collect the distinct bidder numbers into anz_tab before adding and filling their
' columns, and finally runs L_RECHNE_PR and L_RECHNE_GS. The methods pass results through form
' state rather than return values: dtOZ, anz_tab/anz_bez, the reused dtKABGOZ table and adapter,
' and DollarStatus, whose negative value means "no bidders" and stops the chain. Unit prices come
' either from the stored position prices or from L_EP, which sums cost entries according to the
' selected price mode.
Imports GL

Partial Public Class KABPS115
  Inherits CYLARIA.ENTW.iBS.iBSForm

  '###############################################################################################
  '###############################################################################################
  Private Sub L_LESE_BI()

    ' Reads the bidder columns into dtOZ, which must already hold the rows built by L_LESE_OZ
    ' because each bidder cell is looked up per existing row. DollarStatus is cleared first so
    ' only L_ANZ_BI's result decides the early exit below.
    DollarStatus = 0

    iBS_SetStatusText("Einlesen der Bieterpositionen...")

    L_ANZ_BI()

    ' L_ANZ_BI sets a negative status when the trade has no rows with SUB above 0. After the
    ' message, DollarStatus is set to -1 again so the caller sees -1 whatever ASK leaves in it,
    ' and L_LESE_OZ skips the calculations.
    If DollarStatus < 0 Then

      ASKText = ""
      PutItemID(ASKText, "T0", "Keine Bieterpositionen für dieses Gewerk im Projekt vorhanden!")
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

      ' Without bidders the panel is set to the screen width less 20 instead of being widened per
      ' bidder column.
      Panel1.Width = SCREEN_HOR - 20
      DollarStatus = -1
      Exit Sub

    End If

    '---------------------------------------------------------------------------------------------
    'Bieterspalten festlegen
    '---------------------------------------------------------------------------------------------
    Dim _bezt As String
    _bezt = ""

    '----------------------------------------------------------------
    For _ind As Integer = 0 To 100
      If anz_tab(_ind) = 0 Then Exit For
      '---------------------------------------------------------------------------------------------------
      'Test auf Mengenbieter/Einheitspreisbieter
      '---------------------------------------------------------------------------------------------------
      If tsm_BIEANZ.Checked = True Then
        Dim _si As Integer = anz_tab(_ind)
        L_LESE_AD(_si, _bezt, "", "")
      Else
        _bezt = "[" & anz_tab(_ind) & "] Bieter"
      End If
      '---------------------------------------------------------------------------------------------------
      anz_bez(_ind) = _bezt
      ' The column is named after the bidder number. If that name already exists, Add throws, the
      ' exception is swallowed and the panel is not widened again, so a bidder column is never
      ' added twice.
      Try
        dtOZ.Columns.Add(anz_tab(_ind), System.Type.GetType("System.String"))
        ' Only bidders beyond the count in tsm_BIANZ widen the panel, by 70 each: with tsm_BIANZ
        ' "3" and bidders at indices 0 to 5, indices 4 and 5 add 140.
        If _ind > iBSInt(tsm_BIANZ.Text) Then Panel1.Width += 70
      Catch ex As Exception
      End Try
    Next
    '---------------------------------------------------------------------------------------------------
    OZANZ.DataSource = Nothing
    ' The grid was unbound first so it rebinds to dtOZ including the newly added columns.
    OZANZ.DataSource = dtOZ
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------
    Using cmKABGOZ As New Odbc.OdbcCommand

      Try
        cmKABGOZ.Connection = cnnPGMKAIBS
        ' Same selection as L_ANZ_BI: every bidder row of the trade, ordered by bidder number.
        ' dtKABGOZ is replaced here, so the base rows read by L_LESE_OZ are no longer held in it.
        cmKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE " &
        "FIRMA = ? AND " &
        "PROJEKT = ? AND " &
        "GEWERK = ? AND " &
        "SUB > ? " &
        "ORDER BY SUB"
        cmKABGOZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmKABGOZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmKABGOZ.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = DD_GW.Value
        cmKABGOZ.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = 0
        '---------------------------------------------------------------------------------------------
        cmKABGOZ.CommandType = CommandType.Text
        daKABGOZ.SelectCommand = cmKABGOZ
        dtKABGOZ = New DataTable
        daKABGOZ.Fill(dtKABGOZ)
        If dtKABGOZ.Rows.Count = 0 Then
        End If
        '---------------------------------------------------------------------------------------------
        L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

        Dim _subF As String = ""
        Dim _len As Integer = 0
        Dim _uak As String = ""
        Dim _uoz As String = ""
        Dim _txt As String = ""

        Dim _lvn As Decimal = 0

        Dim _quote As Char = Chr(34)
        ' The outer loop runs per KABGOZ row rather than per distinct bidder, so a bidder with
        ' several rows has its column filled once for each of them.
        For i_loz = 0 To dtKABGOZ.Rows.Count - 1

          UPB.PerformStep()

          ' Wrapping the number in quotes and then taking Substring(1, length - 2) removes them
          ' again, leaving the bidder number as text for the column name: SUB 12 becomes a quoted
          ' string of length 4, and Substring(1, 2) returns 12 as text.
          _subF = _quote & iBSInt(dtKABGOZ.Rows(i_loz).Item("SUB")) & _quote
          _len = _subF.Length

          _subF = _subF.Substring(1, _len - 2)
          '-------------------------------------------------------------------------------------
          'Bieter einlesen
          '-------------------------------------------------------------------------------------
          For Each Row As DataRow In dtOZ.Rows
            _lvn = iBSDec(Row.Item("LVN"))
            Call L_LESE_KABGOZ(Row.Item("OZ_"), _subF, DD_GW.Value, _uak, _uoz, _txt, _lvn)
            ' The bidder cell holds three lines separated by CR LF: the values _uak, _uoz and _txt
            ' as left by L_LESE_KABGOZ.
            Row.Item(_subF) = _uak & vbCrLf & _uoz & vbCrLf & _txt
          Next
          '-------------------------------------------------------------------------------------
        Next
        '---------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------
      Catch ex As Exception
        ' A failure while reading or filling is passed to Fehlermeldung. The method then closes
        ' the progress bar with DollarStatus still 0.
        Dim st As New StackTrace()
        Dim _Fehler As New Fehlermeldung(st, ex, False)
      End Try
      '---------------------------------------------------------------------------------------------
    End Using
    '---------------------------------------------------------------------------------------------

    L_PB_ANZ("AUS", 0)


  End Sub
  '###############################################################################################
  '###############################################################################################
  Private Sub L_ANZ_BI()

    ' Collects the distinct bidder numbers of the selected trade into anz_tab in ascending order,
    ' and their count into anz_bie. DollarStatus -1 means the trade has no bidder rows at all.
    DollarStatus = 0

    '---------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------
    Using cmKABGOZ As New Odbc.OdbcCommand

      Try
        cmKABGOZ.Connection = cnnPGMKAIBS
        cmKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE " &
        "FIRMA = ? AND " &
        "PROJEKT = ? AND " &
        "GEWERK = ? AND " &
        "SUB > ? " &
        "ORDER BY SUB ASC"
        cmKABGOZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmKABGOZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmKABGOZ.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = DD_GW.Value
        cmKABGOZ.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = 0
        '---------------------------------------------------------------------------------------------
        cmKABGOZ.CommandType = CommandType.Text
        daKABGOZ.SelectCommand = cmKABGOZ
        dtKABGOZ = New DataTable
        daKABGOZ.Fill(dtKABGOZ)
        ' Leaves before anz_tab is touched; L_LESE_BI checks the status and does not read the
        ' table in this case.
        If dtKABGOZ.Rows.Count = 0 Then
          DollarStatus = -1
          Exit Sub
        End If
        '---------------------------------------------------------------------------------------------

        anz_bie = 0

        ' Every slot is cleared so the 0 after the last bidder marks the end of the list for
        ' L_LESE_BI.
        For _ind As Integer = 0 To 100
          anz_tab(_ind) = 0
          anz_bez(_ind) = ""
        Next

        Dim _subF As Integer = 0
        Dim _loa As Integer = 0

        ' Rows arrive sorted by SUB, so equal numbers are adjacent and comparing with the previous
        ' value is enough to skip duplicates. _subF starts at 0, which the query excludes, so the
        ' first row is always taken. Example: SUB values 1, 1, 2, 5, 5 give anz_tab 1, 2, 5, 0 and
        ' anz_bie 3.
        For i_loz = 0 To dtKABGOZ.Rows.Count - 1
          If _subF = iBSInt(dtKABGOZ.Rows(i_loz).Item("SUB")) Then Continue For
          _subF = iBSInt(dtKABGOZ.Rows(i_loz).Item("SUB"))
          anz_tab(_loa) = _subF
          anz_bie += 1
          _loa += 1
        Next
        '---------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------
      Catch ex As Exception
        ' On a failure DollarStatus stays 0, so L_LESE_BI goes on with whatever anz_tab holds at
        ' that point.
        Dim st As New StackTrace()
        Dim _Fehler As New Fehlermeldung(st, ex, False)
      End Try
      '---------------------------------------------------------------------------------------------
    End Using
    '---------------------------------------------------------------------------------------------
  End Sub
  '###############################################################################################
  '###############################################################################################
  Private Sub L_LESE_OZ()

    ' Builds the position grid for the selected trade, then triggers the bidder columns and
    ' calculations; nothing happens while no trade is selected.
    If DD_GW.Value = Nothing Then
      Exit Sub
    End If

    iBS_SetStatusText("Einlesen der Gewerkepositionen...")

    Cursor.Current = Cursors.WaitCursor

    ' The grid stays unbound while dtOZ is rebuilt and is bound again only after both trailer rows
    ' are added.
    OZANZ.DataSource = Nothing
    '---------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------
    Using cmKABGOZ As New Odbc.OdbcCommand
      '---------------------------------------------------------------------------------------------

        Try
          cmKABGOZ.Connection = cnnPGMKAIBS
          ' The base positions of the trade are the KABGOZ rows with SUB 0, ordered by OZ; they
          ' decide the grid's rows and their order.
          cmKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE " &
          "FIRMA = ? AND " &
          "PROJEKT = ? AND " &
          "GEWERK = ? AND " &
          "SUB = ? " &
          "ORDER BY OZ"
          cmKABGOZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
          cmKABGOZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
          cmKABGOZ.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = DD_GW.Value
          cmKABGOZ.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = 0
          '-----------------------------------------------------------------------------------------
          cmKABGOZ.CommandType = CommandType.Text
          daKABGOZ.SelectCommand = cmKABGOZ
          dtKABGOZ = New DataTable
          daKABGOZ.Fill(dtKABGOZ)
          ' With no base positions the message is shown, the cursor is restored and the method
          ' returns with the grid unbound, so no bidder columns or sums are produced.
          If dtKABGOZ.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Gewerkepositionen im Projekt vorhanden bzw. die Basisausschreibung fehlt!")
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
            Cursor.Current = Cursors.Arrow
            Exit Sub
          End If
          '-----------------------------------------------------------------------------------------
          L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

          ' Columns are cleared as well as rows because L_LESE_BI adds one column per bidder;
          ' rebuilding removes the previous trade's bidder columns.
          dtOZ.Clear()
          dtOZ.Columns.Clear()

          ' Fixed columns: position key, display key, text, quantity with unit, quantity passed to
          ' the bidder lookup, price with total, and a column left empty here.
          dtOZ.Columns.Add("OZ_", System.Type.GetType("System.String"))
          dtOZ.Columns.Add("DOZ", System.Type.GetType("System.String"))
          dtOZ.Columns.Add("TEX", System.Type.GetType("System.String"))
          dtOZ.Columns.Add("LVM", System.Type.GetType("System.String"))
          dtOZ.Columns.Add("LVN", System.Type.GetType("System.String"))
          dtOZ.Columns.Add("EP_", System.Type.GetType("System.String"))
          dtOZ.Columns.Add("MIT", System.Type.GetType("System.String"))

          ' One command is reused for all positions; its parameters are cleared on each pass
          ' because Add would otherwise append a second set.
          Using cmKABPOS As New Odbc.OdbcCommand
          Dim _oz As String = ""
          Dim _doz As String = ""
          Dim _lvm As String = ""
          Dim _lvmf As Decimal = 0.00
          Dim _lvd As String = ""
          Dim _dim As String = ""
          Dim _tex As String = ""
          Dim _ep_f As Decimal = 0.00
          Dim _ep_d As String = ""
          Dim _gb_f As Decimal = 0.00
          Dim _gb_d As String = ""
          Dim _au As String = ""

          For i_loz = 0 To dtKABGOZ.Rows.Count - 1

            UPB.PerformStep()

            '-------------------------------------------------------------------------------------
            'Positionen einlesen
            '-------------------------------------------------------------------------------------
            cmKABPOS.Parameters.Clear()

            cmKABPOS.Connection = cnnPGMKAIBS
            cmKABPOS.CommandText = "SELECT * FROM KABPOS WHERE " &
            "FIRMA = ? AND " &
            "PROJEKT = ? AND " &
            "OZ = ?"
            cmKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABGOZ.Rows(i_loz).Item("OZ")
            '-------------------------------------------------------------------------------------
            cmKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmKABPOS
            dtKABPOS = New DataTable
            ' Only the first matching KABPOS row is used below.
            daKABPOS.Fill(dtKABPOS)
            '-------------------------------------------------------------------------------------
            _oz = dtKABGOZ.Rows(i_loz).Item("OZ")
            ' KAS113_LSHIFT derives the display key _doz from _oz using the G_ values.
            Call KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                               G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)
            _lvm = ""
            _dim = ""
            _tex = ""
            ' A base position without a position record still gets a row, with a note text and
            ' blank quantity and prices, so the grid keeps one row per KABGOZ entry.
            If dtKABPOS.Rows.Count = 0 Then
              _tex = "Die Position ist nicht (mehr) vorhanden"
              _lvd = ""
              _ep_d = ""
              _gb_d = ""
            Else
              ' L_LESE_PA fills _au from the position type; a non-empty result marks the position
              ' as NEP further down.
              Call L_LESE_PA(iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim, _au)
              ' The quantity comes from LV_MENGE or VA_MENGE depending on the checked menu item.
              ' It is formatted with three decimals and the current culture's group separators,
              ' while _lvmf keeps the number for the total.
              If tsm_MH_LV.Checked = True Then
                _lvm = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")
                _lvmf = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
              ElseIf tsm_MH_VA.Checked = True Then
                _lvm = iBSDec(dtKABPOS.Rows(0).Item("VA_MENGE")).ToString("###,###,##0.000")
                _lvmf = iBSDec(dtKABPOS.Rows(0).Item("VA_MENGE"))
              End If
              _lvd = _lvm
              _dim = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
              _tex = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
              '-----------------------------------------------------------------------------------
              If tsm_EP_EP.Checked = True Then
                If iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) = 0 Then
                  _ep_f = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL"))
                Else
                  _ep_f = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))
                End If
              ElseIf tsm_EP_LO.Checked = True Then
                Call L_EP(_oz, _ep_f)
              ElseIf tsm_EP_MA.Checked = True Then
                Call L_EP(_oz, _ep_f)
              ElseIf tsm_EP_KO.Checked = True Then
                Call L_EP(_oz, _ep_f)
              End If
              _ep_d = _ep_f.ToString("###,###,##0.00")
              ' The total is rounded to 2 decimals away from zero, using the unrounded price:
              ' price 12.345678 and quantity 10 give 123.46, while the price itself shows as
              ' 12.35.
              _gb_f = Math.Round(_ep_f * _lvmf, 2, MidpointRounding.AwayFromZero)
              ' For NEP positions (non-empty _au) the price stays visible, but the total and the
              ' LVN quantity become 0 and the text is prefixed.
              If _au = "" Then
              Else
                _gb_f = 0
                _lvd = "0"
                _tex = "NEP Position!" & vbCrLf & _tex
              End If
              _gb_d = _gb_f.ToString("###,###,##0.00")
            End If
            ' EP_ holds price and total on two lines plus an empty third line. LVN holds only the
            ' quantity, which L_LESE_BI passes on to the bidder lookup.
            dtOZ.Rows.Add(_oz,
                          _doz,
                          _tex,
                          _lvm & " " & _dim,
                          _lvd,
                          _ep_d & vbCrLf & _gb_d & vbCrLf & "",
                          "")
            '---------------------------------------------------------------------------------------------
          Next
          '---------------------------------------------------------------------------------------------
          End Using
          ' Two trailer rows keyed XXXXX and YYYYY carry the labels for sums and rank. They get
          ' bidder cells from L_LESE_BI like every other row.
          dtOZ.Rows.Add("XXXXX",
                        "",
                        "Abgabesummen: " & DD_GW.Text & vbCrLf &
                        "Summe Fehlpreise:" & vbCrLf &
                        "Gesamtsummen:",
                        "",
                        "",
                        "",
                        "")
          dtOZ.Rows.Add("YYYYY",
                        "",
                        "Rang: " & vbCrLf & vbCrLf,
                        "",
                        "",
                        "",
                        "")
          '-----------------------------------------------------------------------------------------
        Catch ex As Exception
          ' Errors are reported through Fehlermeldung and execution continues: the grid is still
          ' bound, and the bidder and calculation steps still run.
          Dim st As New StackTrace()
          Dim _Fehler As New Fehlermeldung(st, ex, False)
        End Try
      '---------------------------------------------------------------------------------------------
    End Using
    '---------------------------------------------------------------------------------------------
    OZANZ.DataSource = dtOZ
    '---------------------------------------------------------------------------------------------
    L_PB_ANZ("AUS", 0)
    '---------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------
    For _ind As Integer = 0 To 100
      anz_tab(_ind) = 0
      anz_bez(_ind) = ""
    Next
    Call L_LESE_BI()
    ' A negative status means no bidders, so the price and sum calculations are skipped.
    If DollarStatus < 0 Then Exit Sub
    '---------------------------------------------------------------------------------------------
    L_RECHNE_PR()
    L_RECHNE_GS()

    iBS_SetStatusText("Bereit...")

    Cursor.Current = Cursors.Arrow

  End Sub
  '###############################################################################################
  '###############################################################################################
  Private Sub L_EP(_oz As String, ByRef _ep As Decimal)

    ' Sums a unit price for position _oz from its KABTL lines and their KABEKT cost entries. The
    ' result starts at 0 and stays 0 when the position has no lines.
    _ep = 0
    '-----------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------
    Dim _pflmod As String = "" : If tsm_EP_LO.Checked = True Then _pflmod = "L"
    If tsm_EP_MA.Checked = True Then _pflmod = "M"
    If tsm_EP_KO.Checked = True Then _pflmod = "K"
    Dim _m1 As Decimal, _m2 As Decimal, _m3 As Decimal, _m4 As Decimal, _m5 As Decimal, _m6 As Decimal, _m7 As Decimal
    Dim _m8 As Decimal
    '-----------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------
    Using cmKABTL As New Odbc.OdbcCommand
      '---------------------------------------------------------------------------------------------
      Using cmKABEKT As New Odbc.OdbcCommand
        Try
          '---------------------------------------------------------------------------------------------
          cmKABTL.Connection = cnnPGMKAIBS
          cmKABTL.CommandText = "SELECT * FROM KABTL WHERE " &
          "FIRMA = ? AND " &
          "PROJEKT = ? AND " &
          "OZ = ? " &
          "ORDER BY NR"
          cmKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
          cmKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
          cmKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
          '-----------------------------------------------------------------------------------
          cmKABTL.CommandType = CommandType.Text
          daKABTL.SelectCommand = cmKABTL
          dtKABTL = New DataTable
          daKABTL.Fill(dtKABTL)
          ' Exit Try leaves with _ep at 0 when the position has no KABTL lines.
          If dtKABTL.Rows.Count = 0 Then
            Exit Try
          End If
          For _TL As Integer = 0 To dtKABTL.Rows.Count - 1
            ' FAK and LEI of the KABTL line default to 1 when 0. LEI is a divisor in every
            ' formula, so this also keeps the division defined.
            _m1 = iBSDec(dtKABTL.Rows(_TL).Item("FAK")) : If _m1 = 0 Then _m1 = 1
            _m2 = iBSDec(dtKABTL.Rows(_TL).Item("LEI")) : If _m2 = 0 Then _m2 = 1
            '---------------------------------------------------------------------------------------------
            cmKABEKT.Parameters.Clear()
            cmKABEKT.Connection = cnnPGMKAIBS
            cmKABEKT.CommandText = "SELECT * FROM KABEKT WHERE " &
            "FIRMA = ? AND " &
            "PROJEKT = ? AND " &
            "OZ = ? AND " &
            "TL = ? " &
            "ORDER BY NR"
            cmKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            ' KABEKT rows are linked to their KABTL line through its NR.
            cmKABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(_TL).Item("NR"))
            '-----------------------------------------------------------------------------------
            cmKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then
            Else
              For _EKT As Integer = 0 To dtKABEKT.Rows.Count - 1
                ' Mode K takes factor _m3 from L_LESE_KA for cost type KA, and the base amount is
                ' KOS, or STD when KOS is 0. Each entry adds m4 × m3 × TL FAK × FAK × KOF ÷ (TL
                ' LEI × LEI), rounded to 8 decimals.
                If _pflmod = "K" Then
                  Dim _s As String = iBSStr(dtKABEKT.Rows(_EKT).Item("KA")).Trim
                  Call L_LESE_KA(_s, _m3)
                  If iBSDec(dtKABEKT.Rows(_EKT).Item("KOS")) = 0 Then
                    _m4 = iBSDec(dtKABEKT.Rows(_EKT).Item("STD"))
                  Else
                    _m4 = iBSDec(dtKABEKT.Rows(_EKT).Item("KOS"))
                  End If
                  _m5 = iBSDec(dtKABEKT.Rows(_EKT).Item("FAK")) : If _m5 = 0 Then _m5 = 1
                  _m6 = iBSDec(dtKABEKT.Rows(_EKT).Item("LEI")) : If _m6 = 0 Then _m6 = 1
                  _m7 = iBSDec(dtKABEKT.Rows(_EKT).Item("KOF")) : If _m7 = 0 Then _m7 = 1
                  _ep += Math.Round(_m4 * _m3 * _m1 * _m5 * _m7 / (_m2 * _m6), 8, MidpointRounding.AwayFromZero)
                Else
                  ' Modes L and M look up the cost type in BAR_Global.dtKABKOA by NUMMER and use
                  ' the first row whose KAART equals the mode letter; entries without such a row
                  ' add nothing.
                  For _ka As Integer = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                    If iBSStr(BAR_Global.dtKABKOA.Rows(_ka).Item("NUMMER")).Trim = iBSStr(dtKABEKT.Rows(_EKT).Item("KA")).Trim Then
                      If _pflmod = iBSStr(BAR_Global.dtKABKOA.Rows(_ka).Item("KAART")).Trim Then
                        ' Unlike BFAK, ML has no default of 1, so an ML of 0 makes a labour entry
                        ' contribute 0.
                        _m3 = iBSDec(BAR_Global.dtKABKOA.Rows(_ka).Item("BFAK")) : If _m3 = 0 Then _m3 = 1
                        _m8 = iBSDec(BAR_Global.dtKABKOA.Rows(_ka).Item("ML"))
                        _m5 = iBSDec(dtKABEKT.Rows(_EKT).Item("FAK")) : If _m5 = 0 Then _m5 = 1
                        _m6 = iBSDec(dtKABEKT.Rows(_EKT).Item("LEI")) : If _m6 = 0 Then _m6 = 1
                        _m7 = iBSDec(dtKABEKT.Rows(_EKT).Item("KOF")) : If _m7 = 0 Then _m7 = 1
                        ' Example for L: STD 2, BFAK 0 (so 1), ML 30, TL FAK and LEI 0 (so 1),
                        ' entry FAK 1.5, LEI and KOF 0 (so 1) gives 2 × 1 × 30 × 1 × 1.5 × 1 ÷ (1
                        ' × 1) = 90. Mode M uses KOS instead and leaves ML out.
                        If _pflmod = "L" Then
                          _m4 = iBSDec(dtKABEKT.Rows(_EKT).Item("STD"))
                          _ep += Math.Round(_m4 * _m3 * _m8 * _m1 * _m5 * _m7 / (_m2 * _m6), 8, MidpointRounding.AwayFromZero)
                        ElseIf _pflmod = "M" Then
                          _m4 = iBSDec(dtKABEKT.Rows(_EKT).Item("KOS"))
                          _ep += Math.Round(_m4 * _m3 * _m1 * _m5 * _m7 / (_m2 * _m6), 8, MidpointRounding.AwayFromZero)
                        End If
                        ' Stops the search at the first matching cost type row.
                        Exit For
                      End If
                    End If
                  Next
                End If
              Next
            End If
          Next
          '-----------------------------------------------------------------------------------------
        Catch ex As Exception
          ' On failure the price summed so far remains in _ep.
          Dim st As New StackTrace()
          Dim _Fehler As New Fehlermeldung(st, ex, False)
        End Try
      End Using
      '---------------------------------------------------------------------------------------------
    End Using
    '---------------------------------------------------------------------------------------------


  End Sub

End Class
