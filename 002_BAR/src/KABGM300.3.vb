' Loads the project's KABPOS positions into the OZANZ grid and saves quantity edits made there.
' L_OZ_LIST picks one of four queries from p_sort and CB_M0, fills dtKABPOS, adds formatted text
' columns with decimal twins and a rounded line total, and binds the table; the checkbox handler
' reruns it. Keystrokes in the grid end with the SFME cell in edit mode, and leaving edit mode
' writes a changed SF_MENGE back through daKABPOS1 and moves sum_lv by the change in line total.
' The sort handler rebinds the grid to a sorted view of dtKABPOS, while the flags nichts_machen
' and StartMerker switch off row-activation, resize and save handling.
Imports GL.iBS
Imports GL
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "RTF_Text-Felder"

    ''' <summary>
    ''' Only F7 has an action: it focuses the F7 button and clicks it, so that button's Click
    ''' handler runs as if pressed. The other listed keys, F8 included, fall into empty cases, and
    ''' since e.Handled is never set the key still reaches the text box.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
            Case Keys.F7
                F7.Focus()
                F7.PerformClick()
            Case Keys.F8

        End Select

    End Sub

#End Region

#Region "Kopfdaten-Felder"

#Region "Kontrollkästchen"

    ''' <summary>
    ''' Any change of the checkbox reloads the whole list. The checkbox only affects the query when
    ''' p_sort is none of OHNE, FEST or TEXTSUCHE; there, checked limits the list to positions with
    ''' SF_MENGE above 0.
    ''' </summary>
    Private Sub CB_M0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_M0.CheckedChanged
        L_OZ_LIST()
    End Sub

#End Region

#End Region

#Region "Liste(n)"

    ''' <summary>
    ''' Rebuilds dtKABPOS from KABPOS and binds it to OZANZ. All four queries share company,
    ''' project, the OZ lower bound and KZ_STUFE false, and differ only in one extra condition. When
    ''' no row matches, a one-button info message is shown through ASK and the method returns.
    ''' Otherwise it adds display columns, fills them row by row while stepping the progress bar,
    ''' and binds the table.
    ''' </summary>
    Private Sub L_OZ_LIST()
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' Daten einlesen
        Dim cmdKABPOS As New Odbc.OdbcCommand
        cmdKABPOS.Parameters.Clear()

        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' Daten einlesen
            If p_sort = "OHNE" Then
                ' OHNE-Sort
                cmdKABPOS.Connection = cnnPGMKAIBS
                ' ODBC parameters are positional, so the Add calls below must stay in the same
                ' order as the ? markers (FIRMA, PROJEKT, OZ, KZ_STUFE, EP_ZIEL); the parameter
                ' names are not matched to the markers.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL = ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' OZ is a fixed-width text key, and OZ > this constant compares it as text, so
                ' only rows sorting after the constant are listed.
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                ' KZ_STUFE is added fourth, through DBZugriff.MacheCmdParameterBool with False, to
                ' match the fourth marker.
                DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' testen ob Daten gefunden
                If dtKABPOS.Rows.Count = 0 Then
                    ' ASKText is built as key/value items: T0 holds the message, T1 to T5 and B1
                    ' to B5 are blanked, B0 carries the single OK button and BI is set to I;
                    ' DollarStatus is reset to 0 before ASK shows it.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    ' Exit Sub inside Try still runs the Finally block, so the command is
                    ' disposed; the statements after End Try are not reached on this path.
                    Exit Sub
                End If
            ElseIf p_sort = "FEST" Then
                cmdKABPOS.Connection = cnnPGMKAIBS
                ' Same query as OHNE except EP_ZIEL > 0, so only positions with a positive EP_ZIEL
                ' are listed.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL > ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' testen ob Daten gefunden
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsn_TEXT.Text & "' gefunden")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            ElseIf p_sort = "TEXTSUCHE" Then
                cmdKABPOS.Connection = cnnPGMKAIBS
                ' The search is case-insensitive because both sides are lowered, and the text from
                ' tsn_TEXT is wrapped in % so it matches anywhere in TEXT, e.g. Beton becomes
                ' %beton%. An empty search text gives %%, which matches every non-null TEXT.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("TEXT", Odbc.OdbcType.Char).Value = "%" & tsn_TEXT.Text.ToLower() & "%"
                cmdKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' testen ob Daten gefunden
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsn_TEXT.Text & "' gefunden")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            Else
                If CB_M0.Checked Then
                    ' Checked box: only positions with SF_MENGE above 0.
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND SF_MENGE > ? ORDER BY OZ"
                    cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                    cmdKABPOS.Parameters.Add("SF_MENGE", Odbc.OdbcType.Decimal).Value = 0
                    cmdKABPOS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    ' testen ob Daten gefunden
                    If dtKABPOS.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Positionen mit Fakturmenge gefunden")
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If
                Else
                    ' MOMENTAN OHNE-Sort
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
                    ' Unchecked box: no extra condition, so every position past the OZ bound with
                    ' KZ_STUFE false is listed.
                    cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                    cmdKABPOS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    ' testen ob Daten gefunden
                    If dtKABPOS.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden")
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If
                End If
            End If

            ' L_PB_ANZ is called with EIN and the row count here, and with AUS and 0 at the end of
            ' the method.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' Each formatted text column (LVME, SFME, EPFA) gets a decimal twin (LVMN, SFMN, EPFN)
            ' that the sort handler uses instead; GPFN holds the computed line total.
            dtKABPOS.Columns.Add("DROZ", GetType(String))
            dtKABPOS.Columns.Add("LVME", GetType(String))
            dtKABPOS.Columns.Add("DIMA", GetType(String))
            dtKABPOS.Columns.Add("KURZ", GetType(String))
            dtKABPOS.Columns.Add("LTEX", GetType(String))
            dtKABPOS.Columns.Add("SFME", GetType(String))
            dtKABPOS.Columns.Add("EPFA", GetType(String))
            dtKABPOS.Columns.Add("GPFN", GetType(Decimal))

            dtKABPOS.Columns.Add("SFMN", GetType(Decimal))
            dtKABPOS.Columns.Add("LVMN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPFN", GetType(Decimal))
            HITS = dtKABPOS.Rows.Count
            Dim Bereich As Integer = 0
            Dim lv_sum As Decimal = 0.0
            Dim sf_menge As Decimal = 0.0
            Dim lv_ep_fak As Decimal = 0.0

            Dim dvKABPOS1 As DataView
            dvKABPOS1 = New DataView(dtKABPOA)

            For L_X As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' StatusBar - Anzeige

                If dtKABPOS.Rows.Count < 50 Then
                    ' The progress interval grows with the row count, so the bar and status text
                    ' are updated a bounded number of times: with 750 rows the interval is 100 and
                    ' updates happen at rows 100 to 700, seven in all; below 50 rows every row
                    ' after the first updates.
                    Bereich = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    Bereich = L_X Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    Bereich = L_X Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    Bereich = L_X Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    Bereich = L_X Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    Bereich = L_X Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    Bereich = L_X Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    Bereich = L_X Mod 500
                Else
                    Bereich = L_X Mod 1000
                End If

                ' L_X > 0 skips row 0, where every Mod result is 0. Me.Refresh repaints the form
                ' while the loop is still running.
                If Bereich = 0 And L_X > 0 Then
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & L_X & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' KAS113_LSHIFT receives the row's OZ together with the G_ fields; G_DROZ is read
                ' right after it as the DROZ display value.
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(L_X).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' GL.iBSDec turns the raw column values into Decimal before the arithmetic and
                ' formatting below.
                lv_sum = GL.iBSDec(dtKABPOS.Rows(L_X).Item("LV_MENGE"))
                sf_menge = GL.iBSDec(dtKABPOS.Rows(L_X).Item("SF_MENGE"))
                lv_ep_fak = GL.iBSDec(dtKABPOS.Rows(L_X).Item("EP_FAK"))
                With dtKABPOS.Rows(L_X)

                    .Item("DROZ") = G_DROZ
                    .Item("KURZ") = iBSStr(dtKABPOS.Rows(L_X).Item("TEXT")).Trim
                    .Item("LTEX") = iBSStr(dtKABPOS.Rows(L_X).Item("LANG")).Trim

                    ' The mask gives three decimals with group separators, e.g. 1234.5 shows as
                    ' 1,234.500 under a culture with comma grouping and point decimals; the raw
                    ' decimal goes into LVMN for sorting.
                    .Item("LVME") = lv_sum.ToString("###,###,##0.000")
                    .Item("LVMN") = lv_sum
                    .Item("SFME") = sf_menge.ToString("###,###,##0.000")
                    .Item("SFMN") = sf_menge

                    .Item("DIMA") = iBSStr(dtKABPOS.Rows(L_X).Item("DIM")).Trim
                    .Item("EPFA") = iBSDec(dtKABPOS.Rows(L_X).Item("EP_FAK")).ToString("###,###,##0.00")
                    .Item("EPFN") = iBSDec(dtKABPOS.Rows(L_X).Item("EP_FAK"))
                    ' GPFN is EP_FAK times SF_MENGE rounded to two places away from zero: EP_FAK
                    ' 1.409 and quantity 5 give 7.045, which becomes 7.05, where default rounding
                    ' would give 7.04. AfterExitEditMode uses the same rule, so its totals match
                    ' this column.
                    .Item("GPFN") = Math.Round(lv_ep_fak * sf_menge, 2, MidpointRounding.AwayFromZero)

                    ' A zero quantity shows as an empty SFME cell instead of 0.000, while SFMN
                    ' keeps 0 for sorting.
                    If sf_menge = 0 Then .Item("SFME") = ""
                End With

            Next
            ' Binding happens only after every computed column has been filled.
            OZANZ.DataSource = dtKABPOS
            Me.iBS_SetStatusText("Fertig")
            Me.Refresh()
            OZANZ.Focus()

        Catch ex As Exception
            ' Any error while querying or filling is passed to GL.Fehlermeldung with the current
            ' stack trace; the method then goes on to the cursor reset below, and if the error
            ' came before the binding, OZANZ stays without a data source.
            Dim o_ST As New StackTrace()
            Dim GL_Error As New GL.Fehlermeldung(o_ST, ex, False, "")
        Finally
            If cmdKABPOS IsNot Nothing Then cmdKABPOS.Dispose()
        End Try

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub

#Region "Grid-Ereignisse"

    ''' <summary>
    ''' Saves a changed quantity when a grid cell leaves edit mode. It parses the edited SFME value
    ''' and rereads the position from KABPOS by OZ. When the stored SF_MENGE already equals the new
    ''' value, nothing is written; otherwise it writes the new SF_MENGE through daKABPOS1 and moves
    ''' sum_lv by the change in the rounded line total. StartMerker set to True turns the handler
    ''' off.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterExitEditMode
        ' speichern des Datensatzes
        If StartMerker = True Then
            Exit Sub
        End If

        RTF_TEXT.Enabled = True

        Dim sf_menge As Decimal = 0.0
        Dim sf_menge_alt As Decimal = 0.0

        Select Case OZANZ.ActiveCell.Column.Key
            Case "SFME"
                Try
                    ' A value that cannot be read as a decimal counts as 0. Only the SFME column
                    ' is parsed; for any other column sf_menge keeps its initial 0.
                    sf_menge = GL.iBSDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    sf_menge = 0.0
                Finally
                End Try
                Try
                    If sf_menge = 0 Then
                    Else
                        ' Nonzero input is rewritten in the three-decimal display mask, e.g. 5
                        ' becomes 5.000; zero leaves the cell as entered.
                        OZANZ.ActiveCell.Value = sf_menge.ToString("###,###,##0.000")
                    End If
                Catch ex As Exception
                    OZANZ.ActiveCell.Value = ""
                End Try
        End Select

        ' Update durchführen KABPOS
        Dim cmdKABPOS As New Odbc.OdbcCommand
        cmdKABPOS.Parameters.Clear()

        Dim lv_LV_MENGE As Decimal = 0.0
        Dim lv_EP_FAK As Decimal = 0.0
        Dim lv_GP_FAK As Decimal = 0.0
        Dim lv_VGP_FAK As Decimal = 0.0

        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' The row is reread so the old quantity comes from KABPOS rather than from the grid.
            ' Rows(0) needs OZ to find a row; an empty result raises an error that the Catch below
            ' reports before leaving.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = cmdKABPOS
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

            lv_LV_MENGE = GL.iBSDec(dtKABPOS1.Rows(0).Item("SF_MENGE"))
            ' Unchanged quantity: nothing is written and sum_lv stays as is. The command is
            ' disposed by hand because this Try has no Finally.
            If sf_menge = lv_LV_MENGE Then
                cmdKABPOS.Dispose()
                Exit Sub
            End If
            If sf_menge = 0 Then
                dtKABPOS1.Rows(0).Item("SF_MENGE") = 0
            Else
                dtKABPOS1.Rows(0).Item("SF_MENGE") = sf_menge
            End If
        Catch ex As Exception
            Dim o_ST As New StackTrace()
            Dim GL_Error As New GL.Fehlermeldung(o_ST, ex, False, "")
            cmdKABPOS.Dispose()
            Exit Sub
        End Try

        lv_EP_FAK = GL.iBSDec(dtKABPOS1.Rows(0).Item("EP_FAK"))

        ' lv_LV_MENGE holds the stored SF_MENGE read above, so this is the old line total, rounded
        ' like the new one on the next line.
        lv_VGP_FAK = Math.Round(lv_LV_MENGE * lv_EP_FAK, 2, MidpointRounding.AwayFromZero)

        lv_GP_FAK = Math.Round(sf_menge * lv_EP_FAK, 2, MidpointRounding.AwayFromZero)
        Try
            daKABPOS1.Update(dtKABPOS1)
            ' sum_lv moves by the difference of the rounded totals: old quantity 2, new 5 and
            ' EP_FAK 10.50 give 21.00 and 52.50, so sum_lv rises by 31.50. It and the grid cells
            ' change only after Update succeeds, so a failed write leaves them untouched.
            sum_lv = Math.Round(sum_lv + lv_GP_FAK - lv_VGP_FAK, 2, MidpointRounding.AwayFromZero)
            ' GPFN and SFMN are refreshed so the total column and the numeric sort reflect the new
            ' quantity.
            Me.OZANZ.ActiveRow.Cells("GPFN").Value = lv_GP_FAK
            Me.OZANZ.ActiveRow.Cells("SFMN").Value = sf_menge
        Catch ex As Exception
            Dim o_ST As New StackTrace()
            Dim GL_Error As New GL.Fehlermeldung(o_ST, ex, False, "")
            Exit Sub
        Finally
            If cmdKABPOS IsNot Nothing Then cmdKABPOS.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Handles the navigation keys itself and then, for any key, makes the active row's SFME cell
    ''' active and puts it in edit mode, so typing goes into the quantity.
    ''' </summary>
    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up ' Hochpfeil
                Me.OZANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down ' Runterpfeil
                Me.OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown ' Page Down
                Me.OZANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp ' Page Up
                Me.OZANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Enter
                ' On the last row BelowRow alone has no row to move to, so the grid first steps up
                ' one row and then back down to the last row.
                If Me.OZANZ.ActiveRow IsNot Nothing AndAlso Me.OZANZ.ActiveRow.Index = Me.OZANZ.Rows.Count - 1 Then
                    Me.OZANZ.PerformAction(UltraGridAction.AboveRow, True, True)
                    Me.OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                    e.Handled = True
                Else
                    Me.OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                    e.Handled = True
                End If
            ' F16 closes the form without setting e.Handled.
            Case Keys.F16
                Me.Close()
            Case Keys.End  ' Ende(End)
            Case Keys.Home ' Pos1(c) Taste
        End Select

        Dim lc_lv_row As Infragistics.Win.UltraWinGrid.UltraGridRow

        lc_lv_row = Me.OZANZ.ActiveRow
        If lc_lv_row Is Nothing Then Exit Sub

        ' This runs after every key, including those with empty cases; with no active row the
        ' method stops at the check above.
        Me.OZANZ.ActiveCell = lc_lv_row.Cells("SFME")
        Me.OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

    End Sub

    ''' <summary>
    ''' nichts_machen set to True skips this; otherwise the details of the newly active row are
    ''' loaded by L_OZ_ANZ from its OZ.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
        ' Daten für OZ anzeigen
        If nichts_machen = True Then Exit Sub
        ' IndexChanged
        L_OZ_ANZ(OZANZ.ActiveRow.Cells("OZ").Value)
    End Sub

    ''' <summary>
    ''' Only the top band is handled and only the first sorted column counts. The grid is rebound to
    ''' dtKABPOS.DefaultView with a matching Sort string, e.g. SFME descending gives SFMN desc. When
    ''' the event carries no sorted columns, nothing changes.
    ''' </summary>
    Private Sub OZANZ_BeforeSortChange(ByVal sender As Object, ByVal e As BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
        Try
            ' Testen ob Spalte schon sortiert
            If e.Band.Index > 0 Then Exit Sub
            Dim lv_grid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
            If e.SortedColumns.Count > 0 Then
                Dim i As Integer = 0
                Dim lv_sort_text As String = ""
                ' LVME, SFME and EPFA are sorted by their decimal companion columns, LVMN, SFMN
                ' and EPFN, so the order is numeric rather than by text.
                If e.SortedColumns.Item(i).Key.ToUpper = "LVME" Then
                    lv_sort_text = lv_sort_text & "LVMN"
                    If e.SortedColumns.Item(i).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        lv_sort_text = lv_sort_text & " desc"
                    Else
                        lv_sort_text = lv_sort_text & " asc"
                    End If
                ElseIf e.SortedColumns.Item(i).Key.ToUpper = "SFME" Then
                    lv_sort_text = lv_sort_text & "SFMN"
                    If e.SortedColumns.Item(i).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        lv_sort_text = lv_sort_text & " desc"
                    Else
                        lv_sort_text = lv_sort_text & " asc"
                    End If
                ElseIf e.SortedColumns.Item(i).Key.ToUpper = "EPFA" Then
                    lv_sort_text = lv_sort_text & "EPFN"
                    If e.SortedColumns.Item(i).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        lv_sort_text = lv_sort_text & " desc"
                    Else
                        lv_sort_text = lv_sort_text & " asc"
                    End If
                Else
                    lv_sort_text = lv_sort_text & e.SortedColumns.Item(i).Key.ToUpper
                    If e.SortedColumns.Item(i).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        lv_sort_text = lv_sort_text & " desc"
                    Else
                        lv_sort_text = lv_sort_text & " asc"
                    End If
                End If
                ' After rebinding, the row order comes from the DataView; the rows in dtKABPOS
                ' itself keep the order they were loaded in.
                dtKABPOS.DefaultView.Sort = lv_sort_text
                lv_grid.DataSource = dtKABPOS.DefaultView
            End If
        Catch ex As Exception
            Dim o_ST As New StackTrace()
            Dim GL_Error As New GL.Fehlermeldung(o_ST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the new row height in ozanz_zh, shows it in the status bar and calls L_OZANZ_FONT. It
    ''' sets nichts_machen to True and does not reset it, so after a resize both this handler and
    ''' AfterRowActivate do nothing until the flag is set back to False.
    ''' </summary>
    Private Sub OZANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
        If nichts_machen = True Then Exit Sub
        nichts_machen = True
        ozanz_zh = GL.GLModule.iBSInt(Me.OZANZ.ActiveRow.Height)
        iBS_SetStatusText(ozanz_zh)
        L_OZANZ_FONT()
    End Sub

#End Region

#End Region

End Class
