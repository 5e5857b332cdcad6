' Loads every position of one project from KABPOS (filtered by firm and project, ordered by OZ)
' and turns it into a table of formatted quantities, hours and amounts for the OZANZ grid. L_ANZ
' splits each OZ into level keys with KAS113_LSHIFT and compares them with the start_s1 to
' start_s5 fields. When a key changes, it calls the L_GR routines before adding the row, and
' L_GR110 stores the new level-1 key. Each value row adds its target and actual hours and amounts
' to the per-level sums gp1 to gp5 and the grand sum gpg, which feeds a closing summary row. When
' no rows are found, a message is shown through ASK instead of the grid.
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL.UFModule
Imports GL.GLModule

Partial Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_ANZ()

        ' The grid stays hidden and unbound while dtPOS is built; it is bound, shown and focused
        ' only at the end of the non-empty path.
        DD_GW.Visible = False
        DD_BI.Visible = False
        OZANZ.Hide()

        OZANZ.DataSource = Nothing

        Cursor.Current = Cursors.WaitCursor

        Dim O_Command As OdbcCommand = New OdbcCommand

        O_Command.Parameters.Clear()
        O_Command.Connection = cnnPGMKAIBS
        O_Command.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
        ' ODBC binds "?" markers by position, so FIRMA must be added before PROJEKT to match the
        ' SQL text.
        O_Command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        O_Command.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        O_Command.CommandType = CommandType.Text

        daKABPOS.SelectCommand = O_Command

        dtKABPOS = New DataTable()

        Try
            ' The Finally disposes the command even if Fill throws; the exception still leaves
            ' L_ANZ before any grid work.
            daKABPOS.Fill(dtKABPOS)
        Finally
            O_Command.Dispose()
        End Try

        If dtKABPOS.Rows.Count = 0 Then

            ' ASKText is rebuilt from empty so no key from an earlier message remains; only the
            ' text T0 and the button B0 carry content.
            ASKText = ""

            PutItemID(ASKText, "T0", "Keine Positionen im Projekt gefunden")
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

            ASK()

        Else

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' Level keys start empty, so the first row counts as a change at each level whose key
            ' is not itself empty.
            start_s5 = ""
            start_t5 = ""

            start_s4 = ""
            start_t4 = ""

            start_s3 = ""
            start_t3 = ""

            start_s2 = ""
            start_t2 = ""

            start_s1 = ""
            start_t1 = ""

            ' gpg is reset only here, so it sums over all rows and ends up in the grand-total row.
            gpg_sol_eur = 0
            gpg_ist_eur = 0
            gpg_sol_std = 0
            gpg_ist_std = 0

            gp1_sol_eur = 0
            gp1_ist_eur = 0
            gp1_sol_std = 0
            gp1_ist_std = 0

            gp2_sol_eur = 0
            gp2_ist_eur = 0
            gp2_sol_std = 0
            gp2_ist_std = 0

            gp3_sol_eur = 0
            gp3_ist_eur = 0
            gp3_sol_std = 0
            gp3_ist_std = 0

            gp4_sol_eur = 0
            gp4_ist_eur = 0
            gp4_sol_std = 0
            gp4_ist_std = 0

            gp5_sol_eur = 0
            gp5_ist_eur = 0
            gp5_sol_std = 0
            gp5_ist_std = 0

            Dim ez, pbz As Integer
            Dim LMED As Decimal

            LMED = 0
            ez = 0

            ' Every column is a string, because the grid shows preformatted text and blanked zeros
            ' rather than numbers.
            dtPOS = New DataTable("POS")

            dtPOS.Columns.Add("DROZ", GetType(String))
            dtPOS.Columns.Add("OZ__", GetType(String))
            dtPOS.Columns.Add("DRST", GetType(String))
            dtPOS.Columns.Add("KZST", GetType(String))
            dtPOS.Columns.Add("LVME", GetType(String))
            dtPOS.Columns.Add("REME", GetType(String))
            dtPOS.Columns.Add("LEME", GetType(String))
            dtPOS.Columns.Add("GSME", GetType(String))
            dtPOS.Columns.Add("DIME", GetType(String))
            dtPOS.Columns.Add("ME__", GetType(String))
            dtPOS.Columns.Add("KURZ", GetType(String))
            dtPOS.Columns.Add("PART", GetType(String))
            dtPOS.Columns.Add("STDV", GetType(String))
            dtPOS.Columns.Add("LVST", GetType(String))
            dtPOS.Columns.Add("GSST", GetType(String))
            dtPOS.Columns.Add("DIST", GetType(String))
            dtPOS.Columns.Add("EP__", GetType(String))
            dtPOS.Columns.Add("LVEP", GetType(String))
            dtPOS.Columns.Add("GSEP", GetType(String))
            dtPOS.Columns.Add("DIEP", GetType(String))

            iBS_SetStatusText("Einlesen der Positionen aktiv...")

            Me.Refresh()

            For ez = 0 To dtKABPOS.Rows.Count - 1

                ' Chooses how often the progress bar and status text update. Below 50 rows pbz is
                ' always 0, so it steps on every row after the first. With 750 rows it steps at
                ' rows 100, 200 and so on up to 700, which is 7 steps.
                If dtKABPOS.Rows.Count < 50 Then

                    pbz = 0

                ElseIf dtKABPOS.Rows.Count < 100 Then

                    pbz = ez Mod 10

                ElseIf dtKABPOS.Rows.Count < 500 Then

                    pbz = ez Mod 50

                ElseIf dtKABPOS.Rows.Count < 1000 Then

                    pbz = ez Mod 100

                ElseIf dtKABPOS.Rows.Count < 2000 Then

                    pbz = ez Mod 200

                ElseIf dtKABPOS.Rows.Count < 3000 Then

                    pbz = ez Mod 300

                ElseIf dtKABPOS.Rows.Count < 4000 Then

                    pbz = ez Mod 400

                ElseIf dtKABPOS.Rows.Count < 5000 Then

                    pbz = ez Mod 500

                Else

                    pbz = ez Mod 1000

                End If

                If pbz = 0 And ez > 0 Then

                    UPB.PerformStep()

                    iBS_SetStatusText("Einlesen der Positionen ['" & ez & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")

                    Me.Refresh()

                    ' DoEvents lets the form repaint and handle input during a long load.
                    Application.DoEvents()

                End If

                PART.Value = iBSStr(dtKABPOS.Rows(ez).Item("POSART")).Trim

                ' Fills the G_ fields from this row's OZ; the loop below uses G_ST1 to G_ST5 and
                ' G_DROZ.
                KAS113_LSHIFT(dtKABPOS.Rows(ez).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' A change in the level-5 key triggers nothing; both branches are empty.
                If G_ST5 = start_s5 Then

                Else

                End If

                ' A level-4 change calls the fullest set of group routines. The level-3, level-2
                ' and level-1 checks call progressively fewer, with level 1 calling only L_GR210
                ' and L_GR110.
                If G_ST4 = start_s4 Then

                Else

                    L_GR210()
                    L_GR220()
                    L_GR230()
                    L_GR240()

                    L_GR140()
                    L_GR130()
                    L_GR120()
                    L_GR110()

                End If

                If G_ST3 = start_s3 Then

                Else

                    L_GR210()
                    L_GR220()
                    L_GR230()
                    L_GR130()
                    L_GR120()
                    L_GR110()

                End If

                If G_ST2 = start_s2 Then

                Else

                    L_GR210()
                    L_GR220()
                    L_GR120()
                    L_GR110()

                End If

                If G_ST1 = start_s1 Then

                Else

                    L_GR210()
                    L_GR110()

                End If

                drPOS = dtPOS.NewRow

                drPOS("DROZ") = G_DROZ
                drPOS("OZ__") = dtKABPOS.Rows(ez).Item("OZ")
                ' DRST joins all five level keys into one text, from level 5 down to level 1.
                drPOS("DRST") = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1

                ' KURZ holds at most the first 40 characters of the trimmed text.
                If iBSStr(dtKABPOS.Rows(ez).Item("TEXT")).Trim.Length > 40 Then

                    drPOS("KURZ") = iBSStr(dtKABPOS.Rows(ez).Item("TEXT")).Trim.Substring(0, 40)

                Else

                    drPOS("KURZ") = iBSStr(dtKABPOS.Rows(ez).Item("TEXT")).Trim

                End If

                ' Rows flagged KZ_STUFE get only the OZ, level and text columns, and they add
                ' nothing to the totals.
                If iBSBool(dtKABPOS.Rows(ez).Item("KZ_STUFE")) Then

                    drPOS("KZST") = "T"

                Else

                    drPOS("KZST") = "F"

                    drPOS("LVME") = iBSDec(dtKABPOS.Rows(ez).Item("LV_MENGE")).ToString("###,###,##0.000")

                    L_KABMED(dtKABPOS.Rows(ez).Item("OZ"), LMED)

                    ' If LMED is still zero after L_KABMED, the SF_MENGE quantity is used instead.
                    If LMED = 0 Then LMED = iBSDec(dtKABPOS.Rows(ez).Item("SF_MENGE"))

                    drPOS("REME") = LMED.ToString("###,###,##0.000")

                    ' The "0,000" text matches a zero only under a culture whose decimal separator
                    ' is a comma; a matching zero is shown as an empty cell.
                    If drPOS("REME") = "0,000" Then drPOS("REME") = ""

                    drPOS("LEME") = iBSDec(dtKABPOS.Rows(ez).Item("FP_MENGE")).ToString("###,###,##0.000")

                    If drPOS("LEME") = "0,000" Then drPOS("LEME") = ""

                    ' Each later value is parsed back from the already formatted text, so it uses
                    ' the displayed rounding. Example: REME 12,500 plus LEME 2,500 gives GSME
                    ' 15,000, and LVME 20,000 minus that gives DIME 5,000.
                    drPOS("GSME") = (iBSDec((drPOS("REME"))) + iBSDec((drPOS("LEME")))).ToString("###,###,##0.000")

                    If drPOS("GSME") = "0,000" Then drPOS("GSME") = ""

                    drPOS("DIME") = (iBSDec(drPOS("LVME")) - iBSDec((drPOS("GSME")))).ToString("###,###,##0.000")

                    If drPOS("DIME") = "0,000" Then drPOS("DIME") = ""

                    drPOS("ME__") = iBSStr(dtKABPOS.Rows(ez).Item("DIM")).Trim

                    ' Any exception while looking up the position type, such as a missing active
                    ' row, is swallowed. PART then stays blank and the row is still added.
                    Try

                        PART.Value = iBSStr(dtKABPOS.Rows(ez).Item("POSART")).Trim

                        If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then drPOS("PART") = "***NEP"

                    Catch ex As Exception

                        Dim A As String = "X"

                    End Try

                    ' Example: STDV 0,5000 times LVME 20 gives LVST 10,00; times GSME 15 it gives
                    ' GSST 7,50, leaving DIST 2,50.
                    drPOS("STDV") = iBSDec(dtKABPOS.Rows(ez).Item("STD_VOR")).ToString("###,###,##0.0000")

                    If drPOS("STDV") = "0,0000" Then drPOS("STDV") = ""

                    drPOS("LVST") = (iBSDec((drPOS("STDV"))) * iBSDec((drPOS("LVME")))).ToString("###,###,##0.00")

                    If drPOS("LVST") = "0,00" Then drPOS("LVST") = ""

                    drPOS("GSST") = (iBSDec((drPOS("STDV"))) * iBSDec((drPOS("GSME")))).ToString("###,###,##0.00")

                    If drPOS("GSST") = "0,00" Then drPOS("GSST") = ""

                    drPOS("DIST") = (iBSDec((drPOS("LVST"))) - iBSDec((drPOS("GSST")))).ToString("###,###,##0.00")

                    If drPOS("DIST") = "0,00" Then drPOS("DIST") = ""

                    ' A nonzero EP_ZIEL takes precedence; EP_KAL is used only when EP_ZIEL is
                    ' zero.
                    If iBSDec(dtKABPOS.Rows(ez).Item("EP_ZIEL")) = 0 Then

                        drPOS("EP__") = iBSDec(dtKABPOS.Rows(ez).Item("EP_KAL")).ToString("###,###,##0.00")

                        If drPOS("EP__") = "0,00" Then drPOS("EP__") = ""

                    Else

                        drPOS("EP__") = iBSDec(dtKABPOS.Rows(ez).Item("EP_ZIEL")).ToString("###,###,##0.00")

                        If drPOS("EP__") = "0,00" Then drPOS("EP__") = ""

                    End If

                    ' Example: EP 10,00 times LVME 20 gives LVEP 200,00; times GSME 15 it gives
                    ' GSEP 150,00, leaving DIEP 50,00.
                    drPOS("LVEP") = (iBSDec((drPOS("EP__"))) * iBSDec((drPOS("LVME")))).ToString("###,###,##0.00")

                    If drPOS("LVEP") = "0,00" Then drPOS("LVEP") = ""

                    drPOS("GSEP") = (iBSDec((drPOS("EP__"))) * iBSDec((drPOS("GSME")))).ToString("###,###,##0.00")

                    If drPOS("GSEP") = "0,00" Then drPOS("GSEP") = ""

                    drPOS("DIEP") = (iBSDec(drPOS("LVEP")) - iBSDec(drPOS("GSEP"))).ToString("###,###,##0.00")

                    If drPOS("DIEP") = "0,00" Then drPOS("DIEP") = ""

                    ' The same rounded row values go into each level sum and the grand sum; a
                    ' blanked cell is read back through iBSDec.
                    gp1_sol_std += iBSDec((drPOS("LVST")))
                    gp2_sol_std += iBSDec((drPOS("LVST")))
                    gp3_sol_std += iBSDec((drPOS("LVST")))
                    gp4_sol_std += iBSDec((drPOS("LVST")))
                    gp5_sol_std += iBSDec((drPOS("LVST")))
                    gpg_sol_std += iBSDec((drPOS("LVST")))

                    gp1_ist_std += iBSDec((drPOS("GSST")))
                    gp2_ist_std += iBSDec((drPOS("GSST")))
                    gp3_ist_std += iBSDec((drPOS("GSST")))
                    gp4_ist_std += iBSDec((drPOS("GSST")))
                    gp5_ist_std += iBSDec((drPOS("GSST")))
                    gpg_ist_std += iBSDec((drPOS("GSST")))

                    gp1_sol_eur += iBSDec((drPOS("LVEP")))
                    gp2_sol_eur += iBSDec((drPOS("LVEP")))
                    gp3_sol_eur += iBSDec((drPOS("LVEP")))
                    gp4_sol_eur += iBSDec((drPOS("LVEP")))
                    gp5_sol_eur += iBSDec((drPOS("LVEP")))
                    gpg_sol_eur += iBSDec((drPOS("LVEP")))

                    gp1_ist_eur += iBSDec((drPOS("GSEP")))
                    gp2_ist_eur += iBSDec((drPOS("GSEP")))
                    gp3_ist_eur += iBSDec((drPOS("GSEP")))
                    gp4_ist_eur += iBSDec((drPOS("GSEP")))
                    gp5_ist_eur += iBSDec((drPOS("GSEP")))
                    gpg_ist_eur += iBSDec((drPOS("GSEP")))

                End If

                dtPOS.Rows.Add(drPOS)

            Next

            ' These calls close the groups still open after the last row, before the grand-total
            ' row is added.
            L_GR210()
            L_GR220()
            L_GR230()
            L_GR240()

            ' The summary row is marked with KZST "S". Its differences come from the grand sums,
            ' not from adding up the DIST and DIEP cells.
            drPOS = dtPOS.NewRow

            drPOS("KZST") = "S"
            drPOS("KURZ") = "***G e s a m t s u m m e n : "

            drPOS("LVST") = gpg_sol_std.ToString("###,###,##0.00")

            If drPOS("LVST") = "0,00" Then drPOS("LVST") = ""

            drPOS("GSST") = gpg_ist_std.ToString("###,###,##0.00")

            If drPOS("GSST") = "0,00" Then drPOS("GSST") = ""

            drPOS("DIST") = (gpg_sol_std - gpg_ist_std).ToString("###,###,##0.00")

            If drPOS("DIST") = "0,00" Then drPOS("DIST") = ""

            drPOS("LVEP") = gpg_sol_eur.ToString("###,###,##0.00")

            If drPOS("LVEP") = "0,00" Then drPOS("LVEP") = ""

            drPOS("GSEP") = gpg_ist_eur.ToString("###,###,##0.00")

            If drPOS("GSEP") = "0,00" Then drPOS("GSEP") = ""

            drPOS("DIEP") = (gpg_sol_eur - gpg_ist_eur).ToString("###,###,##0.00")

            If drPOS("DIEP") = "0,00" Then drPOS("DIEP") = ""

            dtPOS.Rows.Add(drPOS)

            ' Switches the progress display off once all rows, including the summary row, are in
            ' dtPOS.
            L_PB_ANZ("AUS", 0)

            Cursor.Current = Cursors.Default

            If O_Command IsNot Nothing Then O_Command.Dispose()

            iBS_SetStatusText("")

            Me.Refresh()

            ' Binding happens only after dtPOS is complete, so the grid shows all rows at once.
            OZANZ.DataSource = dtPOS

            OZANZ.Show()
            OZANZ.Focus()


        End If

    End Sub

    ''' <summary>
    ''' Stores the current level-1 key, so L_ANZ sees no level-1 change until a row with a different
    ''' G_ST1 arrives.
    ''' </summary>
    Private Sub L_GR110()

        start_s1 = G_ST1

    End Sub

End Class
