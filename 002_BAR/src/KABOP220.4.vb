' Builds the project's position list in the OZANZ grid from KABPOS rows, and provides subtotal
' rows for four OZ group levels. L_OZ_LIST reads the positions and splits each OZ with
' KAS113_LSHIFT. It fills dtPOS with text rows (TYP "T") and position rows (TYP "P"), then binds
' the table and calls L_RECHNEN. Each L_GR1x0 records the current group value for its level. The
' matching L_GR2x0 inserts a subtotal row (TYP "S") from the gpN accumulators into dtPOS at a
' caller-supplied index and zeroes accumulators. The routines share state through form fields such
' as drPOS, dtPOS, HITS, start_sN and the G_ variables.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABOP220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies the level-1 group part of the last split OZ into start_s1. L_GR210 treats an empty
    ''' start_s1 as "no level-1 group" and then writes no subtotal.
    ''' </summary>
    Private Sub L_GR110()
        start_s1 = G_ST1
    End Sub
    ''' <summary>
    ''' _i is ByRef because the routine advances it past the inserted row, so the caller's next
    ''' insert lands after it. If start_s1 is empty, _i and the accumulators stay untouched.
    ''' </summary>
    Private Sub L_GR210(ByRef _i As Int32)
        If start_s1 = "" Then Exit Sub
        drPOS = dtPOS.NewRow
        drPOS.Item("TYP") = "S"
        ' The format keeps two decimals and groups thousands, so 1234.5 gives "1,234.50", 0 gives
        ' "0.00" and -12 gives "-12.00". Separators follow the current culture. Unlike the prices
        ' of position rows, zero totals are shown and not blanked.
        drPOS.Item("UML_NEG_LV") = gp1_neg_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_LV") = gp1_pos_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_NEG_VA") = gp1_neg_uml_va.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_VA") = gp1_pos_uml_va.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_LV") = gp1_ang_dif_lv.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_VA") = gp1_ang_dif_va.ToString("###,###,##0.00")
        drPOS.Item("GP_KALK") = gp1_gp_kalk.ToString("###,###,##0.00")
        drPOS.Item("GP_ZIEL") = gp1_gp_ziel.ToString("###,###,##0.00")
        drPOS.Item("GP_VA") = gp1_gp_va.ToString("###,###,##0.00")
        ' InsertAt places the subtotal at the given index instead of appending it, so it can sit
        ' directly after the rows it sums.
        dtPOS.Rows.InsertAt(drPOS, _i)
        ' Only the level-1 accumulators are zeroed here, so the next level-1 group starts from
        ' zero while the higher levels keep their running totals.
        gp1_neg_uml_lv = 0
        gp1_pos_uml_lv = 0
        gp1_neg_uml_va = 0
        gp1_pos_uml_va = 0
        gp1_ang_dif_lv = 0
        gp1_ang_dif_va = 0
        gp1_gp_kalk = 0
        gp1_gp_ziel = 0
        gp1_gp_va = 0
        _i += 1
    End Sub
    Private Sub L_GR120()
        start_s2 = G_ST2
    End Sub
    ''' <summary>
    ''' Same steps as L_GR210 for level 2, using start_s2 and the gp2 accumulators.
    ''' </summary>
    Private Sub L_GR220(ByRef _i As Int32)
        If start_s2 = "" Then Exit Sub
        drPOS = dtPOS.NewRow
        drPOS.Item("TYP") = "S"
        drPOS.Item("UML_NEG_LV") = gp2_neg_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_LV") = gp2_pos_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_NEG_VA") = gp2_neg_uml_va.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_VA") = gp2_pos_uml_va.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_LV") = gp2_ang_dif_lv.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_VA") = gp2_ang_dif_va.ToString("###,###,##0.00")
        drPOS.Item("GP_KALK") = gp2_gp_kalk.ToString("###,###,##0.00")
        drPOS.Item("GP_ZIEL") = gp2_gp_ziel.ToString("###,###,##0.00")
        drPOS.Item("GP_VA") = gp2_gp_va.ToString("###,###,##0.00")
        dtPOS.Rows.InsertAt(drPOS, _i)
        ' Closing a level-2 group also zeroes the level-1 totals. The pattern for L_GR2n0 is to
        ' zero levels 1 through n and leave the higher levels alone.
        gp1_neg_uml_lv = 0
        gp1_pos_uml_lv = 0
        gp1_neg_uml_va = 0
        gp1_pos_uml_va = 0
        gp1_ang_dif_lv = 0
        gp1_ang_dif_va = 0
        gp1_gp_kalk = 0
        gp1_gp_ziel = 0
        gp1_gp_va = 0
        gp2_neg_uml_lv = 0
        gp2_pos_uml_lv = 0
        gp2_neg_uml_va = 0
        gp2_pos_uml_va = 0
        gp2_ang_dif_lv = 0
        gp2_ang_dif_va = 0
        gp2_gp_kalk = 0
        gp2_gp_ziel = 0
        gp2_gp_va = 0
        _i += 1
    End Sub
    Private Sub L_GR130()
        start_s3 = G_ST3
    End Sub
    ''' <summary>
    ''' Level-3 subtotal, built the same way from the gp3 accumulators.
    ''' </summary>
    Private Sub L_GR230(ByRef _i As Int32)
        If start_s3 = "" Then Exit Sub
        drPOS = dtPOS.NewRow
        drPOS.Item("TYP") = "S"
        drPOS.Item("UML_NEG_LV") = gp3_neg_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_LV") = gp3_pos_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_NEG_VA") = gp3_neg_uml_va.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_VA") = gp3_pos_uml_va.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_LV") = gp3_ang_dif_lv.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_VA") = gp3_ang_dif_va.ToString("###,###,##0.00")
        drPOS.Item("GP_KALK") = gp3_gp_kalk.ToString("###,###,##0.00")
        drPOS.Item("GP_ZIEL") = gp3_gp_ziel.ToString("###,###,##0.00")
        drPOS.Item("GP_VA") = gp3_gp_va.ToString("###,###,##0.00")
        dtPOS.Rows.InsertAt(drPOS, _i)
        ' Zeroes levels 1 to 3, keeping level 4 running.
        gp1_neg_uml_lv = 0
        gp1_pos_uml_lv = 0
        gp1_neg_uml_va = 0
        gp1_pos_uml_va = 0
        gp1_ang_dif_lv = 0
        gp1_ang_dif_va = 0
        gp1_gp_kalk = 0
        gp1_gp_ziel = 0
        gp1_gp_va = 0
        gp2_neg_uml_lv = 0
        gp2_pos_uml_lv = 0
        gp2_neg_uml_va = 0
        gp2_pos_uml_va = 0
        gp2_ang_dif_lv = 0
        gp2_ang_dif_va = 0
        gp2_gp_kalk = 0
        gp2_gp_ziel = 0
        gp2_gp_va = 0
        gp3_neg_uml_lv = 0
        gp3_pos_uml_lv = 0
        gp3_neg_uml_va = 0
        gp3_pos_uml_va = 0
        gp3_ang_dif_lv = 0
        gp3_ang_dif_va = 0
        gp3_gp_kalk = 0
        gp3_gp_ziel = 0
        gp3_gp_va = 0
        _i += 1
    End Sub
    Private Sub L_GR140()
        start_s4 = G_ST4
    End Sub
    ''' <summary>
    ''' Level-4 subtotal from the gp4 accumulators. It is the only routine here that zeroes all four
    ''' accumulator sets.
    ''' </summary>
    Private Sub L_GR240(ByRef _i As Int32)
        If start_s4 = "" Then Exit Sub
        drPOS = dtPOS.NewRow
        drPOS.Item("TYP") = "S"
        drPOS.Item("UML_NEG_LV") = gp4_neg_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_LV") = gp4_pos_uml_lv.ToString("###,###,##0.00")
        drPOS.Item("UML_NEG_VA") = gp4_neg_uml_va.ToString("###,###,##0.00")
        drPOS.Item("UML_POS_VA") = gp4_pos_uml_va.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_LV") = gp4_ang_dif_lv.ToString("###,###,##0.00")
        drPOS.Item("ANG_DIF_VA") = gp4_ang_dif_va.ToString("###,###,##0.00")
        drPOS.Item("GP_KALK") = gp4_gp_kalk.ToString("###,###,##0.00")
        drPOS.Item("GP_ZIEL") = gp4_gp_ziel.ToString("###,###,##0.00")
        drPOS.Item("GP_VA") = gp4_gp_va.ToString("###,###,##0.00")
        dtPOS.Rows.InsertAt(drPOS, _i)
        gp1_neg_uml_lv = 0
        gp1_pos_uml_lv = 0
        gp1_neg_uml_va = 0
        gp1_pos_uml_va = 0
        gp1_ang_dif_lv = 0
        gp1_ang_dif_va = 0
        gp1_gp_kalk = 0
        gp1_gp_ziel = 0
        gp1_gp_va = 0
        gp2_neg_uml_lv = 0
        gp2_pos_uml_lv = 0
        gp2_neg_uml_va = 0
        gp2_pos_uml_va = 0
        gp2_ang_dif_lv = 0
        gp2_ang_dif_va = 0
        gp2_gp_kalk = 0
        gp2_gp_ziel = 0
        gp2_gp_va = 0
        gp3_neg_uml_lv = 0
        gp3_pos_uml_lv = 0
        gp3_neg_uml_va = 0
        gp3_pos_uml_va = 0
        gp3_ang_dif_lv = 0
        gp3_ang_dif_va = 0
        gp3_gp_kalk = 0
        gp3_gp_ziel = 0
        gp3_gp_va = 0
        gp4_neg_uml_lv = 0
        gp4_pos_uml_lv = 0
        gp4_neg_uml_va = 0
        gp4_pos_uml_va = 0
        gp4_ang_dif_lv = 0
        gp4_ang_dif_va = 0
        gp4_gp_kalk = 0
        gp4_gp_ziel = 0
        gp4_gp_va = 0
        _i += 1
    End Sub
    ''' <summary>
    ''' Reloads the position list. It queries KABPOS, shows a message and closes the form when the
    ''' project has no positions, and otherwise rebuilds dtPOS row by row and binds it to OZANZ.
    ''' </summary>
    Private Sub L_OZ_LIST()
        ' The grid stays hidden during loading and is shown again only after dtPOS is complete and
        ' bound.
        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor
        '### kumulierte abfrage über alle positionen
        Dim objCmd As New Odbc.OdbcCommand
        objCmd.Parameters.Clear()
        Try
            objCmd.Connection = cnnPGMKAIBS
            ' ODBC uses positional "?" placeholders, so the parameters must be added in the same
            ' order as they appear: FIRMA, PROJEKT, OZ.
            objCmd.CommandText = "SELECT * FROM KABPOS " & _
                                "WHERE FIRMA = ? AND " & _
                                "      PROJEKT = ? AND " & _
                                "      OZ > ? " & _
                                "      ORDER BY OZ "
            objCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            objCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' Only rows whose OZ compares greater than this fixed string in the database's string
            ' ordering are read. ORDER BY OZ returns them in OZ sequence for the loop below.
            objCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            objCmd.Parameters("OZ").Direction = ParameterDirection.Input
            objCmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = objCmd
            ' A fresh table on every call keeps a reload from appending to rows of an earlier run.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' Empty project: a message with the single button "OK" is shown, then the form closes
            ' and the method returns before dtPOS is built.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In diesem Projekt sind keine Positionen vorhanden!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If
            ' HITS bounds the loop below and sizes the progress display started with "EIN"; the
            ' closing call with "AUS" comes at the end.
            HITS = dtKABPOS.Rows.Count
            ANZ_OZ.Value = HITS
            L_PB_ANZ("EIN", HITS)
        Catch ex As Exception
            ' On any exception the error and stack trace go to Fehlermeldung and the method
            ' returns. The grid then stays hidden and dtPOS is not rebuilt.
            Dim st As New StackTrace(True)
            Dim Message As String = ""
            Dim F_Msg = New Fehlermeldung(st, ex, False, Message)
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub paths, so the command is disposed in the
            ' empty-project case and in the error case.
            If objCmd IsNot Nothing Then
                objCmd.Dispose()
            End If
        End Try
        If HITS = 0 Then Me.Close()
        ' Detaches the grid from the previous table before dtPOS is replaced.
        OZANZ.DataSource = Nothing
        Cursor.Current = Cursors.WaitCursor
        '### datatable erstellen
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("TYP", GetType(String))
        dtPOS.Columns.Add("DROZ", GetType(String))
        dtPOS.Columns.Add("OZ", GetType(String))
        dtPOS.Columns.Add("LVME", GetType(String))
        dtPOS.Columns.Add("VAME", GetType(String))
        dtPOS.Columns.Add("ME", GetType(String))
        dtPOS.Columns.Add("KURZ", GetType(String))
        dtPOS.Columns.Add("EP_KALK", GetType(String))
        dtPOS.Columns.Add("EP_ZIEL", GetType(String))
        dtPOS.Columns.Add("ZIEL-KALK", GetType(String))
        dtPOS.Columns.Add("UML_NEG_LV", GetType(String))
        dtPOS.Columns.Add("UML_POS_LV", GetType(String))
        dtPOS.Columns.Add("UML_NEG_VA", GetType(String))
        dtPOS.Columns.Add("UML_POS_VA", GetType(String))
        dtPOS.Columns.Add("ANG_DIF_LV", GetType(String))
        dtPOS.Columns.Add("ANG_DIF_VA", GetType(String))
        dtPOS.Columns.Add("GP_KALK", GetType(String))
        dtPOS.Columns.Add("GP_ZIEL", GetType(String))
        dtPOS.Columns.Add("GP_VA", GetType(String))
        dtPOS.Columns.Add("PART", GetType(String))
        dtPOS.Columns.Add("NEP", GetType(String))
        dtPOS.Columns.Add("UML_NEG_LVN", GetType(Decimal))
        dtPOS.Columns.Add("UML_POS_LVN", GetType(Decimal))
        dtPOS.Columns.Add("UML_NEG_VAN", GetType(Decimal))
        dtPOS.Columns.Add("UML_POS_VAN", GetType(Decimal))
        dtPOS.Columns.Add("ANG_DIF_LVN", GetType(Decimal))
        dtPOS.Columns.Add("ANG_DIF_VAN", GetType(Decimal))
        dtPOS.Columns.Add("GP_KALKN", GetType(Decimal))
        dtPOS.Columns.Add("GP_ZIELN", GetType(Decimal))
        dtPOS.Columns.Add("GP_VAN", GetType(Decimal))
        ' Declared outside the loop and handed to L_LESE_PA again for each position row.
        Dim PARTART As String = ""
        Dim NEPART As String = ""
        Dim i As Int32 = 0
        Dim max As Int32 = dtKABPOS.Rows.Count
        For i = 0 To HITS - 1
            UPB.PerformStep()
            '### akt oz zerlegen
            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), _
                                G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' The status text is refreshed every 100 rows, for example at i = 100 it shows "['100'
            ' von'N']". i = 0 is skipped, and Refresh repaints the form while the loop holds the
            ' UI thread.
            Dim Modulo As Int32 = i Mod 100
            If Modulo = 0 And i > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If
            ' Rows whose index part is "HT" get no grid row at all.
            If G_IND = "HT" Then Continue For
            '### textposition
            If G_POS = "" Then
                '################################################################################################# textposition
                drPOS = dtPOS.NewRow
                drPOS.Item("TYP") = "T"
                drPOS.Item("DROZ") = G_DROZ
                drPOS.Item("OZ") = dtKABPOS.Rows(i).Item("OZ")
                drPOS.Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim
                dtPOS.Rows.Add(drPOS)
            Else
                '################################################################################################# hauptposition
                drPOS = dtPOS.NewRow
                drPOS.Item("TYP") = "P"
                drPOS.Item("DROZ") = G_DROZ
                drPOS.Item("OZ") = dtKABPOS.Rows(i).Item("OZ")
                ' Quantities get three decimals, so 12.5 gives "12.500". A zero quantity is
                ' blanked to "", which also makes OZANZ_AfterCellActivate ignore that row.
                drPOS.Item("LVME") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                If iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")) = 0 Then
                    drPOS.Item("LVME") = ""
                End If
                drPOS.Item("VAME") = iBSDec(dtKABPOS.Rows(i).Item("VA_MENGE")).ToString("###,###,##0.000")
                If iBSDec(dtKABPOS.Rows(i).Item("VA_MENGE")) = 0 Then
                    drPOS.Item("VAME") = ""
                End If
                drPOS.Item("ME") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                drPOS.Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim
                ' Unit prices get two decimals and are blanked when zero, so the grid shows
                ' nothing instead of "0.00".
                drPOS.Item("EP_KALK") = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00")
                If iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")) = 0 Then
                    drPOS.Item("EP_KALK") = ""
                End If
                drPOS.Item("EP_ZIEL") = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00")
                If iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")) = 0 Then
                    drPOS.Item("EP_ZIEL") = ""
                End If
                ' L_LESE_PA receives the trimmed POSART, and the PARTART and NEPART values after
                ' the call are written into PART and NEP.
                L_LESE_PA(iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim, PARTART, NEPART)
                drPOS.Item("PART") = PARTART
                drPOS.Item("NEP") = NEPART

                dtPOS.Rows.Add(drPOS)
            End If
        Next i

        '### grid mit datatable füllen
        OZANZ.DataSource = dtPOS
        iBS_SetStatusText("")
        Me.Refresh()
        OZANZ.Show()
        OZANZ.Focus()
        L_RECHNEN()
        ' Restores the normal cursor and ends the progress display opened with "EIN".
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
    ''' <summary>
    ''' Shows the active row's short text in the status bar and keeps its VA quantity in va_akt.
    ''' </summary>
    Private Sub OZANZ_AfterCellActivate(sender As System.Object, e As System.EventArgs) Handles OZANZ.AfterCellActivate
        If OZANZ.ActiveCell Is Nothing Then Exit Sub
        ' Exits for rows with a blank LVME, including position rows whose LV quantity was zero and
        ' was blanked by L_OZ_LIST, and for rows without DROZ.
        If iBSStr(OZANZ.ActiveRow.Cells("LVME").Value).Trim = "" Then Exit Sub
        If iBSStr(OZANZ.ActiveRow.Cells("DROZ").Value).Trim = "" Then Exit Sub
        ' va_akt is set before the Try, so it is already updated even if reading KURZ fails.
        va_akt = iBSDec(OZANZ.ActiveRow.Cells("VAME").Value)
        Try

            ' Line breaks in the short text become spaces so it fits the one-line status bar. Any
            ' exception here, such as CStr on a DBNull KURZ, is reported through Fehlermeldung and
            ' not passed on.
            Dim kurz As String = CStr(OZANZ.ActiveRow.Cells("KURZ").Value)
            kurz = kurz.Replace(vbCrLf, " ")
            iBS_SetStatusText(kurz)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Message As String = ""
            Dim F_Msg = New Fehlermeldung(st, ex, False, Message)
        Finally

        End Try
    End Sub
End Class
