' Builds the rows of the POSITION table in the report dataset LLDRUCK, one routine per kind of
' row, and tags each row with a GRUPPE code and the current Verbindung value. A bill position is
' read from KABPOS by company, project and OZ and spread over rows 300 to 395, and its rounded
' price is added to the running sums gp1, gpn and ggw. Each level header for levels 1 to 4 clears
' the level sums and may first call L_GR999. It then builds the level number with KAS113_RSHIFT
' from the G_ST parts, fetches the texts with L_OZEIN, and keeps number and short text in start_sN
' and start_tN. The matching subtotal routines read those fields, write a subtotal row plus a
' dtSTUSU row, and clear the sums and poanz_merker, so a header must run before its subtotal, with
' the level's positions in between. All routines are Subs that work through form-level fields and
' controls.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports GL
Imports CL = combit.ListLabel27
Imports ibs = CYLARIA.ENTW.iBS
Imports iBSc = iBSWindowsControls.GridControl
Imports iBSe = iBSWindowsControls.EditControl
Imports iBSg = iBSWindowsControls.SqlGridControl
Partial Public Class KAL280 ' aus katalog 
    Inherits ibs.iBSForm


    ''' <summary>
    ''' Writes one bill position as several POSITION rows and adds its rounded price to the running
    ''' totals.
    ''' </summary>
    Private Sub L_GR300(ByVal _oz As String, ByVal _ep As Decimal, ByVal _kom As String)
        '************************************************************
        Dim cmd As New OdbcCommand
        '************************************************************
        Try
            ' The command is built fresh for each call and handed to daKABPOS, whose Fill opens
            ' and closes cnnPGMKAIBS itself when the connection is closed.
            With cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, not by name, so the three parameters
                ' must be added in the order FIRMA, PROJEKT, OZ to match the WHERE clause.
                .CommandText = "SELECT * FROM KABPOS" & _
                              " WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                ' FIRMA and PROJEKT come from BAR_Global, so every lookup is limited to the
                ' current company and project, and only the OZ changes from call to call.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
                ' The adapter's select command is replaced on each call, so daKABPOS holds the
                ' query for the latest OZ.
                daKABPOS.SelectCommand = cmd
                ' A new table for each call, so only this OZ's row is read at Rows(0).
                dtKABPOS = New DataTable
                dtKABPOS.Clear()
                daKABPOS.Fill(dtKABPOS)
                ' No KABPOS row for this OZ means no output and no counting.
                If dtKABPOS.Rows.Count = 0 Then Exit Sub
                ' With SB_NRVON above 0, only positions whose NACH_NR equals it are printed.
                ' Others leave before any counter changes. All header and subtotal routines skip
                ' in this mode too.
                If SB_NRVON.Value > 0 Then
                    ' GL.iBSInt turns the NACH_NR value into an integer for the compare. Example:
                    ' with SB_NRVON at 3, NACH_NR 2 leaves here and NACH_NR 3 goes on to be
                    ' printed.
                    If GL.iBSInt(dtKABPOS.Rows(0).Item("NACH_NR")) <> SB_NRVON.Value Then Exit Sub
                End If
            End With
        Catch ex As Exception
            ' A failed query creates a Fehlermeldung with the current stack trace and the
            ' exception, then leaves before any counter is raised or any row is written.
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on the early Exit Sub paths, so the command is disposed on every
            ' way out of the Try block.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        '**********************************
        'variabls
        '**********************************
        Dim menge As Integer = 0 'Int
        ' lv_menge holds the LV quantity. It drives the zero and negative checks, the printed
        ' quantity and the GP product.
        Dim lv_menge As Decimal = 0.0  'Decimal
        Dim dim_menge As Decimal = 0.0  'Decimal
        Dim [dim] As String
        Dim posart As String = ""
        Dim rtf_lang As String

        Dim Startrow As DataRow

        Dim pos_text As String
        Dim pos_langtext As String = ""
        '***************************************************************************************************
        '**********************************
        poanz_merker += 1
        '**********************************
        anzpo = anzpo + 1 'Anzahl Positionen  
        '++++++++++++++++++++++++++++++++++++++++++++++
        '-- hier Dimension lesen
        '++++++++++++++++++++++++++++++++++++++++++++++
        Call L_LESE_PA(GL.iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim, posart)
        '+++++++++++++++++++++++++++++++++++++++++++++++++
        If DollarStatus = -1 Then
            '+++++++++++++++++++++++++++++++++++++++++++++++++
            KAS113.KAS113_LSHIFT( _
                            _oz, _
                            G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                            G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            '**********************************
            ASKText = ""
            ' G_DROZ in the message comes from the KAS113_LSHIFT call just above, so the dialog
            ' shows the printable OZ rather than the raw one.
            PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & GL.iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht vorhanden!")
            ' Only T0 carries text and only B0 a caption. The other text lines and buttons are set
            ' empty explicitly.
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")    'Vor
            PutItemID(ASKText, "B2", "")    'Nach
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ASK()
            ' The routine leaves with DollarStatus still at -1.
            DollarStatus = -1
            ' poanz_merker and anzpo were already raised above. A position whose POSART is missing
            ' therefore still counts, but it writes no POSITION rows and adds nothing to the sums.
            Exit Sub
        End If
        '+++++++++++++++++++++++++++++++++++++++++++++++++
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        KAS113.KAS113_LSHIFT( _
                                _oz, _
                                G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        pos_text = GL.iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
        '************************************************
        If RTF_AKTIV = True Then
            ' With RTF_AKTIV set, the stored RTF long text is preferred over the plain LANG
            ' column.
            rtf_lang = GL.iBSStr(dtKABPOS.Rows(0).Item("RTF_LANG")).Trim
            ' In VB, comparing a string to Nothing is also true for "". An empty RTF_LANG
            ' therefore falls back to LANG, converted to RTF by the RichTextBox, so LANGTEXT
            ' always holds RTF.
            If rtf_lang = Nothing Then
                RTB.Text = GL.iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                rtf_lang = RTB.Rtf
            End If
            '************************************************
        Else
            '************************************************
            RTB.Text = GL.iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
            ' Without RTF_AKTIV, RTF_LANG is ignored and LANG is always converted through RTB.
            rtf_lang = RTB.Rtf
            '************************************************
        End If
        '************************************************
        '************************************************
        RTB.Text = GL.iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
        ' RTB is loaded with LANG once more and read back as plain text, so LANGTEXT_CPI gets the
        ' unformatted version beside the RTF in LANGTEXT. RTB keeps this text after the call.
        pos_langtext = RTB.Text
        '************************************************
        If CB_KT.Checked = False Then pos_text = ""
        ' These blanks apply to every row the loop below writes for this position, not only to the
        ' price row.
        If CB_LT.Checked = False Then rtf_lang = ""
        If CB_LT.Checked = False Then pos_langtext = ""
        ' GL.iBSDec turns the column value into a Decimal before the sign checks below.
        lv_menge = GL.iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
        '________________________________________
        [dim] = GL.iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
        '************************************************
        '************************************************
        '----------------------------------------------------
        'Menge prüfen
        '----------------------------------------------------
        If lv_menge = 0 Then
            '*******************************************
            drPROTO = dtPROTO.NewRow
            ' The position is logged in dtPROTO under its printable OZ and counted in anzfe, but
            ' it is still printed. In order mode a zero quantity gives a GP of 0.00.
            drPROTO.Item("TEXT") = G_DROZ & "<-- Die Menge der Position ist gleich Null!"
            dtPROTO.Rows.Add(drPROTO)
            ' anzfe is raised once for each logged quantity fault.
            anzfe = anzfe + 1
            '*******************************************
        ElseIf lv_menge < 0 Then
            '*******************************************
            drPROTO = dtPROTO.NewRow
            ' A negative quantity is logged the same way and still printed. When prices are
            ' printed with a positive EP, its GP and its share of the sums come out negative.
            drPROTO.Item("TEXT") = G_DROZ & "<-- Die Menge der Position ist kleiner Null!"
            dtPROTO.Rows.Add(drPROTO)
            anzfe = anzfe + 1
            '*******************************************
        End If
        '----------------------------------------------------

        '################################################################################################### 
        ' LLDRUCK
        '************************************************
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        ' Each pass fills one row with the same position data under its own GRUPPE code. idx 0
        ' reuses the row created just above, and every later pass creates a new one. Only the 310
        ' row (idx 2) carries prices.
        For idx As Integer = 0 To 100
            '==============================================
            If idx = 0 Then
                '==============================================
                Startrow("GRUPPE") = "300"
                '==============================================
            ElseIf idx = 1 Then
                '==============================================
                'Zeile OZ / Kurztext / Menge

                Startrow = LLDRUCK.Tables("POSITION").NewRow
                ' Each later pass needs its own NewRow, because a DataRow can be added to a table
                ' only once.
                Startrow("GRUPPE") = "305"
                '==============================================
            ElseIf idx = 2 Then
                '==============================================
                Startrow = LLDRUCK.Tables("POSITION").NewRow
                ' The 310 row is the only one whose EP and GP are filled below, and for text-only
                ' positions also the only one whose OZ and quantity are changed.
                Startrow("GRUPPE") = "310"
                '==============================================
            ElseIf idx = 3 Then
                '==============================================
                Startrow = LLDRUCK.Tables("POSITION").NewRow
                Startrow("GRUPPE") = "315"
                '==============================================
            ElseIf idx = 4 Then
                '==============================================
                Startrow = LLDRUCK.Tables("POSITION").NewRow
                Startrow("GRUPPE") = "320"
                '==============================================
            ElseIf idx = 5 Then
                '==============================================
                Startrow = LLDRUCK.Tables("POSITION").NewRow
                Startrow("GRUPPE") = "330"
                '==============================================
            ElseIf idx = 6 Then
            ElseIf idx = 7 Then
                '==============================================
                Startrow = LLDRUCK.Tables("POSITION").NewRow
                ' idx 6 matches a branch that does nothing, so it writes no row. The codes run
                ' 300, 305, 310, 315, 320, 330, 395, and idx 8 leaves the loop, so the upper bound
                ' 100 is never reached.
                Startrow("GRUPPE") = "395"
                '==============================================
            Else
                '==============================================
                Exit For
                '==============================================
            End If
            '==============================================
            '(a) zu übertragende daten
            ' https://stackoverflow.com/questions/35154506/convert-decimal-value-to-format-correctly-in-datatable
            '==============================================
            '-----------------------------------------------------------------------------------------------------------------------------
            If idx <> 6 Then
                '-----------------------------------------------------------------------------------------------------------------------------
                Startrow("Verbindung") = Verbindung
                '--
                Startrow("OZ") = G_DROZ
                ' A non-blank DRUCK_OZ replaces the computed OZ on every row of this position.
                If GL.iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim <> "" Then
                    Startrow("OZ") = GL.iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim
                End If
                '--
                Startrow("KURZTEXT") = pos_text
                ' LANGTEXT gets the RTF form and LANGTEXT_CPI the plain form of the same long
                ' text. Both are blank when CB_LT is unchecked.
                Startrow("LANGTEXT") = rtf_lang
                Startrow("LANGTEXT_CPI") = pos_langtext
                ' Formatted with the current culture's separators. 1234.5 becomes "1,234.500" with
                ' English separators, and 0 becomes "0.000".
                Startrow("LV_MENGE") = lv_menge.ToString("###,###,##0.000")
                ' ME carries the DIM column unchanged.
                Startrow("ME") = [dim]
                '************************************************
                Try
                    ' If NURTEXT cannot be read, POSART is printed blank instead of stopping the
                    ' row.
                    If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) = True Then
                        ' NURTEXT and NEP come from row 0 of dtKABPOA. A text-only position type
                        ' prints an empty POSART.
                        Startrow("POSART") = ""
                    Else
                        Startrow("POSART") = posart
                    End If
                Catch ex As Exception
                    Startrow("POSART") = ""
                End Try
                '************************************************
                Startrow("Kommentar") = _kom
                '-----------------------------------------------------------------------------------------------------------------------------
                If idx = 2 Then


                    ' Prices and totals only in order mode and only for positions that are not
                    ' text-only.
                    If CB_AUFTRAG.Checked = True And GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) = False Then
                        '*******************************************
                        Startrow("EP") = _ep.ToString("###,###,##0.00")
                        ' GP is EP times LV quantity, rounded to 2 places with midpoints away from
                        ' zero. For example, 1.25 × 0.500 = 0.625 prints as 0.63, where banker's
                        ' rounding would give 0.62.
                        Startrow("GP") = Decimal.Round((_ep * lv_menge), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        '*******************************************
                        If GL.iBSBool(dtKABPOA.Rows(0).Item("NEP")) = True Then
                            ' For an NEP position EP is still printed, but GP shows the marker and
                            ' the amount stays out of ggw, gpn and gp1.
                            Startrow("GP") = "***NEP"
                        Else
                            ' The same rounded amount goes into all three sums, so the totals
                            ' match the printed GP values cent for cent. NEP positions never reach
                            ' these sums.
                            ggw = ggw + Decimal.Round((_ep * lv_menge), 2, MidpointRounding.AwayFromZero) 'gesamt gesamt
                            gpn = gpn + Decimal.Round((_ep * lv_menge), 2, MidpointRounding.AwayFromZero) 'gesamt netto
                            gp1 = gp1 + Decimal.Round((_ep * lv_menge), 2, MidpointRounding.AwayFromZero)
                        End If
                        '*******************************************
                        '-----------------------------------------------------------------------------------------------------------------------------
                    Else
                        '*******************************************
                        If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) = True Then
                            '*******************************************
                            If tst_Textposition.Text = "" Then
                                ' For a text-only position, an empty tst_Textposition prints
                                ' "...", the value "OZ" keeps the computed or DRUCK_OZ number, and
                                ' any other text is printed as the OZ. Example: "Text" in the box
                                ' shows "Text" in the OZ column of the 310 row only.
                                Startrow("OZ") = "..."
                            ElseIf tst_Textposition.Text = "OZ" Then
                            Else
                                Startrow("OZ") = tst_Textposition.Text
                            End If
                            ' EP, GP, quantity and POSART are cleared on this row only. The other
                            ' rows of the position keep the formatted quantity.
                            Startrow("EP") = ""
                            Startrow("GP") = ""
                            Startrow("LV_MENGE") = ""
                            Startrow("POSART") = ""
                            '*******************************************
                        Else
                            '*******************************************
                            '*******************************************
                            Startrow("EP") = "____________________"
                            Startrow("GP") = "____________________"
                            ' GP shows the NEP marker in both modes. Only in order mode is EP
                            ' printed as a value.
                            If GL.iBSBool(dtKABPOA.Rows(0).Item("NEP")) = True Then
                                Startrow("GP") = "***NEP"
                            End If
                        End If
                        '*******************************************
                    End If
                    '-----------------------------------------------------------------------------------------------------------------------------
                End If
                '-----------------------------------------------------------------------------------------------------------------------------
                LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
                '-----------------------------------------------------------------------------------------------------------------------------
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes a group change row (GRUPPE 090) and records the same number and name in dtGW, so both
    ''' stay in step.
    ''' </summary>
    Private Sub L_GR090(ByVal _gnr As String, ByVal _gbz As String)
        'Gruppenwechsel
        '------
        Dim Startrow As DataRow
        ' Unlike the level headers, this row is written regardless of CB_ST and SB_NRVON.
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        ' No price columns are set on a 090 row. It carries only link, number and name.
        Startrow("GRUPPE") = "090"
        Startrow("Verbindung") = Verbindung
        ' The group number travels in the OZ column and its name in KURZTEXT. dtGW receives the
        ' same pair in the same order.
        Startrow("OZ") = _gnr
        Startrow("KURZTEXT") = _gbz
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        'Gruppenwechsel in Gruppenwechseltabelle stellen
        '-----------------------------------------------
        dtGW.Rows.Add(_gnr, _gbz)
    End Sub

    ''' <summary>
    ''' Level 1 header (GRUPPE 110). It needs CB_ST checked and no NACH_NR filter.
    ''' </summary>
    Private Sub L_GR110()
        Dim Startrow As DataRow
        '-----------------------------------------------------------------
        'Auftr-Gruppen der Pos. anhand der aktuellen strukturnummer ausgeben 
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        ' Both checks come first. With CB_ST off or a NACH_NR filter set, neither L_GR999 nor the
        ' reset of gp1 happens.
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim t As String
        Dim lt As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        'Überspringen hier, Ausdruck vor der 3.Strukturstelle
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If tsm_HSTU.Checked = True Then
            ' With tsm_HSTU checked, L_GR999 runs before this header when G_OZST2 is 0. Setting
            ' poanz_merker to 1 keeps the tsm_JSTU check below from calling L_GR999 a second time.
            If G_OZST2 = 0 Then
                '-----------------------
                L_GR999()
                '-----------------------
                poanz_merker = 1
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        If poanz_merker = 0 Then
            ' poanz_merker rises with each L_GR300 call and drops to 0 in every subtotal routine.
            ' With tsm_JSTU checked, L_GR999 therefore runs here only when no position was written
            ' since the merker was last cleared.
            If tsm_JSTU.Checked = True Then
                '-----------------------
                L_GR999()
                '-----------------------
            End If
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        gp1 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        ' The header row carries the same Verbindung as the position rows.
        Startrow("Verbindung") = Verbindung
        ' t and lt start empty, so a level with no text gives blank fields.
        t = ""
        lt = ""
        ' G_DROZ is rebuilt from the structure parts down to G_ST1, with position and index left
        ' empty, before L_OZEIN fills number, text and long text for this level.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
        ' G_DROZ is passed both as the lookup number and as the fourth argument. The row below
        ' takes G_DROZ as it stands after the call.
        Call L_OZEIN(G_DROZ, t, lt, G_DROZ, nachlass)
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GRUPPE") = "110"
        ' OZ shows the level number rebuilt above, not a DRUCK_OZ.
        Startrow("OZ") = G_DROZ
        Startrow("KURZTEXT") = t
        ' The 110 row keeps lt in LANGTEXT whatever CB_LT says. Only the short text is blanked,
        ' and only when CB_KT is unchecked.
        Startrow("LANGTEXT") = lt
        '-----------------------------------------------------------------------------------------------------------------------------
        If CB_KT.Checked = False Then Startrow("KURZTEXT") = ""
        '-----------------------------------------------------------------------------------------------------------------------------
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
        If CB_LT.Checked = True And lt <> "" Then
            '-------------------------------------------------------------------------------------------------------------------------
            Startrow = LLDRUCK.Tables("POSITION").NewRow
            ' A separate 115 row repeats the long text when CB_LT is checked and the level has a
            ' long text.
            Startrow("Verbindung") = Verbindung
            Startrow("GRUPPE") = "115"
            Startrow("LANGTEXT") = lt
            LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
            '-------------------------------------------------------------------------------------------------------------------------
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        start_s1 = G_ST1
        ' These values wait for L_GR210. gp1 was cleared above, so from here on it sums only the
        ' positions under this header.
        start_t1 = t
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 1 subtotal (GRUPPE 210), written to the report and to dtSTUSU.
    ''' </summary>
    Private Sub L_GR210()
        Dim Startrow As DataRow
        '------------------------------
        'Stücklisten-Zeiel ausgeben
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        ' A NACH_NR filter suppresses subtotals as well. The empty start_s1 test next keeps a
        ' level that never got a header from being closed, and in that case no dtSTUSU row is
        ' written either.
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s1 = "" Then Exit Sub
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s5 <> "" Then
            ' start_s1 is overwritten with the full dotted number, built from the highest
            ' non-empty level down. Example: start_s3 "01", start_s2 "02" and start_s1 "03", with
            ' start_s4 and start_s5 empty, give "01.02.03".
            start_s1 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s4 <> "" Then
            start_s1 = start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s3 <> "" Then
            start_s1 = start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s2 <> "" Then
            start_s1 = start_s2 & "." & start_s1
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GRUPPE") = "210"
        ' OZ gets the joined dotted number and KURZTEXT the text saved by L_GR110.
        Startrow("OZ") = start_s1
        Startrow("KURZTEXT") = start_t1
        Startrow("GP") = gp1.ToString("###,###,##0.00")

        '...................................
        ' Auftragspositionen  .. 
        '------------------------------------------
        If CB_AUFTRAG.Checked = True Then
            ' In order mode the row shows gp1. Otherwise underscore placeholders replace the
            ' amount.
            Startrow("GP") = gp1.ToString("###,###,##0.00")
        Else
            Startrow("GP") = "____________________"
        End If
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '------------------------------------------
        Dim strow As DataRow
        ' dtSTUSU collects one row for each printed subtotal, in print order, holding OZ, short
        ' text, amount and level.
        strow = dtSTUSU.NewRow
        strow("OZ") = start_s1
        strow("KT") = start_t1
        ' dtSTUSU receives gp1 as an amount even outside order mode, where the printed row shows
        ' placeholders.
        strow("GP") = gp1.ToString("###,###,##0.00")
        ' ST marks the hierarchy level of the summary row.
        strow("ST") = "1"
        dtSTUSU.Rows.Add(strow)
        '-----------------------------------------------------------------------------------------------------------------------------
        'MERKER für die unterste Hierarchie-Ebene - wird nach  Ausdruck der START Option "ST" nicht mehr benötigt
        poanz_merker = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        gp1 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 2 header (GRUPPE 120). Same checks and L_GR999 handling as level 1, keyed on G_OZST3.
    ''' </summary>
    Private Sub L_GR120()
        Dim Startrow As DataRow
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim t As String
        Dim lt As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        'Überspringen hier, Ausdruck vor der 3.Strukturstelle
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If tsm_HSTU.Checked = True Then
            If G_OZST3 = 0 Then
                '-----------------------
                L_GR999()
                '-----------------------
                poanz_merker = 1
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked = True Then
                '-----------------------
                L_GR999()
                '-----------------------
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        gp2 = 0
        ' Entering a level 2 group clears the sum of its own level and of level 1 below it.
        gp1 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        t = ""
        lt = ""
        ' G_ST1 is passed empty along with position and index, so G_DROZ names the level 2 group.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
        Call L_OZEIN(G_DROZ, t, lt, G_DROZ, nachlass)
        Startrow("GRUPPE") = "120"
        Startrow("OZ") = G_DROZ
        Startrow("KURZTEXT") = t
        Startrow("LANGTEXT") = lt
        ' The row is already in the table here, but the DataRow is a reference. Blanking its
        ' fields on the next lines therefore still changes what is printed.
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
        If CB_LT.Checked = False Then Startrow("LANGTEXT") = ""
        If CB_KT.Checked = False Then Startrow("KURZTEXT") = ""
        '-----------------------------------------------------------------------------------------------------------------------------
        If CB_LT.Checked = True And Startrow("LANGTEXT") <> "" Then
            Startrow = LLDRUCK.Tables("POSITION").NewRow
            Startrow("Verbindung") = Verbindung
            Startrow("GRUPPE") = "115"
            ' The 115 row repeats lt, the long text returned by L_OZEIN.
            Startrow("LANGTEXT") = lt
            '--
            LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        start_s2 = G_ST2
        ' start_s2 and start_t2 are kept for L_GR220.
        start_t2 = t
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 2 subtotal (GRUPPE 220). It is printed and stored in dtSTUSU with an empty amount.
    ''' </summary>
    Private Sub L_GR220()
        Dim Startrow As DataRow
        '------------------------------
        'Stücklisten-Zeiel ausgeben
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s2 = "" Then Exit Sub
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s5 <> "" Then
            ' Example: start_s3 "01" and start_s2 "02", with the higher levels empty, give
            ' "01.02". start_s2 keeps the joined value.
            start_s2 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s4 <> "" Then
            start_s2 = start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s3 <> "" Then
            start_s2 = start_s3 & "." & start_s2
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GRUPPE") = "220"
        Startrow("OZ") = start_s2
        Startrow("KURZTEXT") = start_t2
        Startrow("GP") = ""
        If gp2 = 0 Then
            Startrow("GP") = ""
        End If
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim strow As DataRow
        strow = dtSTUSU.NewRow
        strow("OZ") = start_s2
        strow("KT") = start_t2
        strow("GP") = ""
        strow("ST") = "2"
        dtSTUSU.Rows.Add(strow)
        '-----------------------------------------------------------------------------------------------------------------------------
        'MERKER für die unterste Hierarchie-Ebene - wird nach  Ausdruck der START Option "ST" nicht mehr benötigt
        poanz_merker = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        gp1 = 0
        ' Clearing gp1 and gp2 after the subtotal keeps amounts from this group out of the next
        ' one.
        gp2 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 3 header (GRUPPE 130), keyed on G_OZST4 for the L_GR999 handling.
    ''' </summary>
    Private Sub L_GR130()
        Dim Startrow As DataRow
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim t As String
        Dim lt As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        'Überspringen hier, Ausdruck vor der 2.Strukturstelle
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If tsm_HSTU.Checked = True Then
            If G_OZST4 = 0 Then
                '-----------------------
                L_GR999()
                '-----------------------
                poanz_merker = 1
                ' Here the sums are also cleared right after L_GR999, ahead of the same reset
                ' below.
                gp3 = 0
                gp2 = 0
                gp1 = 0
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked = True Then
                '-----------------------
                L_GR999()
                '-----------------------
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        gp3 = 0
        ' gp3 is cleared on entry to a level 3 group, together with the sums of the lower levels.
        gp2 = 0
        gp1 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        t = ""
        lt = ""
        ' Structure parts below level 3 are left empty, so G_DROZ names the level 3 group itself.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
        Call L_OZEIN(G_DROZ, t, lt, G_DROZ, nachlass)
        Startrow("GRUPPE") = "130"
        ' OZ is the level 3 number with no lower parts.
        Startrow("OZ") = G_DROZ
        Startrow("KURZTEXT") = t
        Startrow("LANGTEXT") = lt
        '-----------------------------------------------------------------------------------------------------------------------------
        If CB_LT.Checked = False Then Startrow("LANGTEXT") = ""
        If CB_KT.Checked = False Then Startrow("KURZTEXT") = ""
        '-----------------------------------------------------------------------------------------------------------------------------
        start_s3 = G_ST3
        ' start_s3 and start_t3 are kept for L_GR230.
        start_t3 = t
        '-----------------------------------------------------------------------------------------------------------------------------
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 3 subtotal, printed and stored in dtSTUSU with gp3 as the amount.
    ''' </summary>
    Private Sub L_GR230()
        Dim Startrow As DataRow
        '------------------------------
        'Stücklisten-Zeiel ausgeben
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s3 = "" Then Exit Sub
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s5 <> "" Then
            ' Example: start_s4 "A" and start_s3 "02", with start_s5 empty, give "A.02".
            start_s3 = start_s5 & "." & start_s4 & "." & start_s3
        ElseIf start_s4 <> "" Then
            start_s3 = start_s4 & "." & start_s3
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GRUPPE") = "230"
        ' OZ is the joined number and KURZTEXT the text kept by L_GR130.
        Startrow("OZ") = start_s3
        Startrow("KURZTEXT") = start_t3
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GP") = ""
        If gp3 = 0 Then
            Startrow("GP") = ""
        End If
        '.................................................
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim strow As DataRow
        ' Of the dtSTUSU rows for levels 2 to 4, only this level 3 row carries an amount, even
        ' though the printed row shows none.
        strow = dtSTUSU.NewRow
        strow("OZ") = start_s3
        strow("KT") = start_t3
        ' gp3 is formatted to two decimals, so a gp3 of 0 appears here as "0.00".
        strow("GP") = gp3.ToString("###,###,##0.00")
        strow("ST") = "3"
        dtSTUSU.Rows.Add(strow)
        '-----------------------------------------------------------------------------------------------------------------------------
        'MERKER für die unterste Hierarchie-Ebene - wird nach  Ausdruck der START Option "ST" nicht mehr benötigt
        poanz_merker = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        gp1 = 0
        gp2 = 0
        ' All three lower sums are zero after the level 3 subtotal, ready for the next group.
        gp3 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 4 header (GRUPPE 140), keyed on G_OZST5 for the L_GR999 handling.
    ''' </summary>
    Private Sub L_GR140()
        Dim Startrow As DataRow
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim t As String
        Dim lt As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        'Überspringen hier, Ausdruck vor der 2.Strukturstelle
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If tsm_HSTU.Checked = True Then
            ' Here the four sums are cleared right after L_GR999, as well as in the reset below.
            If G_OZST5 = 0 Then
                '-----------------------
                L_GR999()
                '-----------------------
                gp4 = 0
                gp3 = 0
                gp2 = 0
                gp1 = 0
                poanz_merker = 1
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked = True Then
                '-----------------------
                L_GR999()
                '-----------------------
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        gp4 = 0
        ' gp4 is cleared on entry to a level 4 group, together with the sums of all lower levels.
        gp3 = 0
        gp2 = 0
        gp1 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        t = ""
        lt = ""
        ' Only G_ST5 and G_ST4 are kept, so G_DROZ names the level 4 group itself.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
        Call L_OZEIN(G_DROZ, t, lt, G_DROZ, nachlass)
        Startrow("GRUPPE") = "140"
        ' OZ is the level 4 number with no lower parts.
        Startrow("OZ") = G_DROZ
        Startrow("KURZTEXT") = t
        Startrow("LANGTEXT") = lt
        '-----------------------------------------------------------------------------------------------------------------------------
        If CB_LT.Checked = False Then Startrow("LANGTEXT") = ""
        If CB_KT.Checked = False Then Startrow("KURZTEXT") = ""
        '-----------------------------------------------------------------------------------------------------------------------------
        start_s4 = G_ST4
        ' start_s4 and start_t4 are kept for L_GR240.
        start_t4 = t
        '-----------------------------------------------------------------------------------------------------------------------------
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Level 4 subtotal (GRUPPE 240). It is printed and stored in dtSTUSU with an empty amount.
    ''' </summary>
    Private Sub L_GR240()
        Dim Startrow As DataRow
        '------------------------------
        'Stücklisten-Zeiel ausgeben
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s4 = "" Then Exit Sub
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow = LLDRUCK.Tables("POSITION").NewRow
        Startrow("Verbindung") = Verbindung
        '++++++++++++++++++++++++++++++++++++++++++++++++++
        If start_s5 <> "" Then
            ' Only start_s5 can lead the level 4 number. Example: start_s5 "1" and start_s4 "2"
            ' give "1.2", and an empty start_s5 leaves "2" alone.
            start_s4 = start_s5 & "." & start_s4
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GRUPPE") = "240"
        ' OZ is the joined number and KURZTEXT the text kept by L_GR140.
        Startrow("OZ") = start_s4
        Startrow("KURZTEXT") = start_t4
        '-----------------------------------------------------------------------------------------------------------------------------
        Startrow("GP") = ""
        If gp4 = 0 Then
            Startrow("GP") = ""
        End If
        '.................................................
        LLDRUCK.Tables("POSITION").Rows.Add(Startrow)
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim strow As DataRow
        strow = dtSTUSU.NewRow
        strow("OZ") = start_s4
        strow("KT") = start_t4
        strow("GP") = ""
        strow("ST") = "4"
        dtSTUSU.Rows.Add(strow)
        '-----------------------------------------------------------------------------------------------------------------------------
        'MERKER für die unterste Hierarchie-Ebene - wird nach  Ausdruck der START Option "ST" nicht mehr benötigt
        poanz_merker = 0
        '-----------------------------------------------------------------------------------------------------------------------------
        gp1 = 0
        gp2 = 0
        gp3 = 0
        ' After the level 4 subtotal all four sums are zero, just as each lower subtotal clears
        ' the sums of its own level and those below.
        gp4 = 0
        '-----------------------------------------------------------------------------------------------------------------------------
    End Sub


End Class
