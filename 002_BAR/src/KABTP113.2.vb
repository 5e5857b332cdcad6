' Loads the positions of a project from the KABPOS table into the OZANZ grid and handles keyboard
' navigation and field highlighting on the form. L_OZ_LIST picks one of four queries based on
' p_sort and adds display columns to dtKABPOS. For each row it takes the stage fields from
' KAS113_LSHIFT, adjusts the unit prices by PROZENT and totals the prices per stage. It looks up
' each position type in dtKABPOA, and rows whose type cannot be resolved are logged to dtPROTO and
' counted in dzPROTO. After the loop the grid is bound, and any logged rows are written to a text
' file that opens in Notepad.
Option Explicit On

Imports System.IO
Imports OP.GL.GLModule
Imports OP.GL
Imports System.Data.Odbc
Imports OP.GL.DBZugriff
Imports OP.GL.UFModule
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSProzess
Imports OP.GL.XBV

Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "all events"

    ''' <summary>
    ''' Switches the field back to display colours and rewrites its value as text with two decimals
    ''' and group separators from the current culture, so 1234.5 becomes "1,234.50" under an English
    ''' culture.
    ''' </summary>
    Private Sub PROZENT_Leave(sender As Object, e As EventArgs) Handles PROZENT.Leave
        PROZENT.Appearance.ForeColor = FARBE_ANZ_V
        PROZENT.Appearance.BackColor = FARBE_ANZ_H

        PROZENT.Value = iBSDec(PROZENT.Value).ToString("###,###,##0.00")
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Marks the field as active with the FARBE_AKT colours and shows a hint in the status bar;
    ''' H_ME_Leave restores the FARBE_ANZ colours afterwards.
    ''' </summary>
    Private Sub H_ME_Enter(sender As Object, e As EventArgs) Handles H_ME.Enter
        H_ME.Appearance.ForeColor = FARBE_AKT_V
        H_ME.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Mengeneinheit der Position")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only Up, Down and Return move the focus: Up goes back to LV_MENGE, and Down or Return go on
    ''' to the F8 button. The other listed keys are caught and do nothing.
    ''' </summary>
    Private Sub H_ME_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ME.KeyDown
        Select Case e.KeyValue
            Case 38     ' up
                LV_MENGE.Focus()
                Exit Select
            Case 40     ' down
                F8.Focus()
                Exit Select
            Case 39     ' right
                Exit Select
            Case 37     ' left
                Exit Select
            Case 34     ' next
                Exit Select
            Case 36     ' pos1
                Exit Select
            Case 13     ' RETURN
                F8.Focus()
                Exit Select
            Case 35     ' end
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours set by H_ME_Enter and clears the hint from the status bar.
    ''' </summary>
    Private Sub H_ME_Leave(sender As Object, e As EventArgs) Handles H_ME.Leave
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' The navigation keys and Return are left to the rich text control, so they edit or move
    ''' inside the text. Only F7 and F8 act: they focus the matching button and click it, so the
    ''' button's own Click handler runs.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(sender As Object, e As KeyEventArgs) Handles RTF_TEXT.KeyDown
        Select Case e.KeyValue
            Case 38     ' up
                Exit Select
            Case 40     ' down
                Exit Select
            Case 39     ' right
                Exit Select
            Case 37     ' left
                Exit Select
            Case 34     ' next
                Exit Select
            Case 36     ' pos1
                Exit Select
            Case 13     ' RETURN
                Exit Select
            Case 118    ' F7
                F7.Focus()
                F7.PerformClick()

            Case 119    ' F8
                F8.Focus()
                F8.PerformClick()
        End Select
    End Sub
#Region "allgemeine Methoden"
    ''' <summary>
    ''' Rebuilds dtKABPOS for the current project and p_sort mode, fills in the display and total
    ''' columns, binds the table to OZANZ, and reports positions with unknown position types.
    ''' </summary>
    Private Sub L_OZ_LIST()

        ' The grid is hidden and detached first so it does not show a table that is being
        ' replaced. On an empty result it stays hidden and unbound.
        OZANZ.Hide()
        OZANZ.DataSource = Nothing

        Cursor.Current = Cursors.WaitCursor

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            ' p_sort selects the extra filter: "OHNE" keeps positions with EP_ZIEL = 0, "FEST"
            ' keeps those with EP_ZIEL > 0, "TEXTSUCHE" searches the short text, and any other
            ' value adds no extra filter.
            If p_sort = "OHNE" Then

                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL = ? ORDER BY OZ"


                ' ODBC "?" placeholders are matched by position, not by name, so FIRMA, PROJEKT,
                ' OZ, KZ_STUFE and then EP_ZIEL must be added in exactly this order.
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"

                MacheCmdParameterBool(cmd, "KZ_STUFE", False)
                cmd.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' On an empty result a one-button message is shown and the method returns. The
                ' Finally block still disposes the command, but the cursor reset and the protocol
                ' output at the end are skipped.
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
                    PutItemID(ASKText, "BI", "W")

                    DollarStatus = 0

                    ASK()
                    Exit Sub
                End If

                ' positionen mit erkennen für klammerstandard
            ElseIf p_sort = "FEST" Then

                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL > ? ORDER BY OZ"


                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmd, "KZ_STUFE", False)

                cmd.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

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
                    PutItemID(ASKText, "BI", "W")

                    DollarStatus = 0

                    ASK()
                    Exit Sub
                End If


            ElseIf p_sort = "TEXTSUCHE" Then

                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"


                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmd, "KZ_STUFE", False)
                ' Both the column and the search text are lower-cased, so the match ignores case.
                ' "Beton" becomes "%beton%" and also matches "Stahlbeton C25".
                cmd.Parameters.Add("TEXT", OdbcType.Char).Value = "%" & tsn_TEXT.Text.ToLower() & "%"

                cmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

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
                    PutItemID(ASKText, "BI", "W")

                    DollarStatus = 0

                    ASK()
                    Exit Sub
                End If


            Else

                ' This mode uses the connection assigned before the If, so it does not need to set
                ' it again.
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmd, "KZ_STUFE", False)

                cmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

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
                    PutItemID(ASKText, "BI", "W")

                    DollarStatus = 0

                    ASK()
                    Exit Sub
                End If

            End If

            ' Sets up the progress bar for the number of rows found; L_PB_ANZ("AUS", 0) turns it
            ' off again after a successful run.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' These columns exist only in memory. The text columns hold formatted values for
            ' display, while GEPN, LVMN, EPKN and EPZN keep the raw decimals so the values stay
            ' numeric.
            dtKABPOS.Columns.Add("DROZ", GetType(String))
            dtKABPOS.Columns.Add("DRST", GetType(String))
            dtKABPOS.Columns.Add("LVME", GetType(String))
            dtKABPOS.Columns.Add("DIMA", GetType(String))
            dtKABPOS.Columns.Add("KURZ", GetType(String))
            dtKABPOS.Columns.Add("LTEX", GetType(String))
            dtKABPOS.Columns.Add("PART", GetType(String))

            dtKABPOS.Columns.Add("EPKA", GetType(String))
            dtKABPOS.Columns.Add("EPZI", GetType(String))
            dtKABPOS.Columns.Add("EPFA", GetType(String))
            dtKABPOS.Columns.Add("GEST", GetType(String))

            dtKABPOS.Columns.Add("GEPN", GetType(Decimal))
            dtKABPOS.Columns.Add("LVMN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPKN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPZN", GetType(Decimal))

            dtKABPOS.Columns.Add("NEP_", GetType(String))

            HITS = dtKABPOS.Rows.Count

            Dim l_menge As Decimal = 0
            Dim ep_kal As Decimal = 0
            Dim ep_ziel As Decimal = 0
            Dim ep_fak As Decimal = 0
            Dim l_proz As Decimal = 0

            Dim gep As Decimal = 0

            Dim posart As String = ""
            Dim LastST1 As String = ""
            Dim NEP_ As String = ""

            Dim gest As Decimal = 0

            ' The view over dtKABPOA is re-filtered by KEY for every row to find the NEP flag of
            ' that row's position type.
            Dim dv As DataView = New DataView(dtKABPOA)

            Dim i_sapr As Integer = 0

            For i = 0 To dtKABPOS.Rows.Count - 1

                ' The progress interval grows with the row count. With 750 rows, i_sapr is i Mod
                ' 100, so the bar steps at rows 100, 200 … 700. Below 50 rows i_sapr is always 0,
                ' so every row after the first updates the status bar.
                If dtKABPOS.Rows.Count < 50 Then
                    i_sapr = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    i_sapr = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    i_sapr = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    i_sapr = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    i_sapr = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    i_sapr = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    i_sapr = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    i_sapr = i Mod 500
                Else
                    i_sapr = i Mod 1000
                End If


                If (i_sapr = 0 And i > 0) Then
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If


                ' The row's OZ is passed together with the G_ fields. The G_DROZ, G_ST1–G_ST5 and
                ' G_OZST1 values read further down in this loop are the ones used after this call.
                KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                l_menge = iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))
                ep_kal = iBSDec(dtKABPOS.Rows(i)("EP_KAL"))
                ep_ziel = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))
                ep_fak = iBSDec(dtKABPOS.Rows(i)("EP_FAK"))

                posart = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim()
                NEP_ = ""

                ' If PROZENT lies outside ±100 it is added as a fixed amount: 20 with 150 gives
                ' 170. Otherwise it is a percentage rounded to cents: 20 with 10 gives 22.00. Only
                ' the local ep_kal and ep_ziel are adjusted, and they feed GEPN. EPKA/EPKN and
                ' EPZI/EPZN show the unadjusted database values.
                l_proz = iBSDec(dtKABPOS.Rows(i)("PROZENT"))

                If l_proz > 100 Or l_proz < -100 Then

                    ep_kal = ep_kal + l_proz
                    ep_ziel = ep_ziel + l_proz

                Else
                    ep_kal = Math.Round(ep_kal + (ep_kal * l_proz) / 100, 2, MidpointRounding.AwayFromZero)
                    ep_ziel = Math.Round(ep_ziel + (ep_ziel * l_proz) / 100, 2, MidpointRounding.AwayFromZero)
                End If

                ' DRST joins the five stage parts. The stage totals further down compare this
                ' joined value with the previous row's value.
                dtKABPOS.Rows(i).Item("DROZ") = G_DROZ
                dtKABPOS.Rows(i).Item("DRST") = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1

                dtKABPOS.Rows(i).Item("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
                dtKABPOS.Rows(i).Item("LTEX") = iBSStr(dtKABPOS.Rows(i)("LANG")).Trim

                dtKABPOS.Rows(i).Item("LVME") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                dtKABPOS.Rows(i).Item("LVMN") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))

                dtKABPOS.Rows(i).Item("DIMA") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim

                dtKABPOS.Rows(i).Item("EPKA") = iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,##0.00")
                dtKABPOS.Rows(i).Item("EPKN") = iBSDec(dtKABPOS.Rows(i)("EP_KAL"))

                dtKABPOS.Rows(i).Item("EPZI") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,##0.00")
                dtKABPOS.Rows(i).Item("EPZN") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))
                dtKABPOS.Rows(i).Item("EPFA") = ep_fak.ToString("###,###,##0.00")


                Try

                    ' Setting PART.Value selects the matching entry so its BEZEICHNUNG can be read
                    ' from ActiveRow. If there is no active row, or the dv filter finds no KEY, an
                    ' exception is thrown here and the Catch logs the row.
                    PART.Value = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim()
                    dtKABPOS.Rows(i).Item("PART") = PART.ActiveRow.Cells("BEZEICHNUNG").Value

                    dv.RowFilter = "KEY = '" & posart & "'"
                    Dim rv As DataRowView = dv.Item(0)
                    ' posart is reused here to hold the NEP flag of the type, "T" or "F", instead
                    ' of the type key.
                    If iBSBool(rv("NEP")) Then
                        posart = "T"
                    Else
                        posart = "F"
                    End If

                    ' NEP positions get no GEPN and add nothing to gep, so they do not count
                    ' toward the stage total.
                    If posart = "T" Then
                        gest = 0
                        NEP_ = "T"
                    Else
                        ' The target price takes precedence over the calculated price when it is
                        ' non-zero. With 12.5 × 8.37 = 104.625, GEPN becomes 104.63 because the
                        ' rounding goes away from zero.
                        If ep_ziel = 0 Then
                            dtKABPOS.Rows(i).Item("GEPN") = Math.Round(l_menge * ep_kal, 2, MidpointRounding.AwayFromZero)
                        Else
                            dtKABPOS.Rows(i).Item("GEPN") = Math.Round(l_menge * ep_ziel, 2, MidpointRounding.AwayFromZero)
                        End If

                        ' gep is the running total that the stage block below shows in GEST, or
                        ' resets when the stage changes.
                        gep = gep + dtKABPOS.Rows(i).Item("GEPN")

                    End If

                    ' A zero target price is shown as an empty cell rather than "0.00".
                    If iBSDec(dtKABPOS.Rows(i).Item("EPZI")) = 0 Then
                        dtKABPOS.Rows(i).Item("EPZI") = ""
                    End If

                Catch ex As Exception

                    ' Any failure in this block is logged as a missing position type for this OZ,
                    ' and the row still gets NEP_ and the stage total. dzPROTO counts the logged
                    ' rows.
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = "In der Position '" & G_DROZ & "' fehlt die Projektpositionsart [" & iBSStr(dtKABPOS.Rows(i)("POSART")).Trim() & "]"
                    dtPROTO.Rows.Add(drPROTO)

                    dzPROTO = dzPROTO + 1

                End Try


                dtKABPOS.Rows(i).Item("NEP_") = NEP_


                ' When the stage matches the previous row, GEST shows the running gep. When it
                ' changes, gep restarts from this row's GEPN. Rows with stages A (100), A (50) and
                ' B (30) show 100.00, 150.00 and 30.00. Rows with G_OZST1 = 0 are skipped here but
                ' still add to gep. Errors in this block are ignored.
                Try
                    ' gesamtpreis stufe bilden

                    If G_OZST1 > 0 Then
                        If LastST1 = "" Then
                            LastST1 = dtKABPOS.Rows(i).Item("DRST")
                            dtKABPOS.Rows(i).Item("GEST") = gep.ToString("###,###,##0.00")
                        Else
                            If LastST1 = dtKABPOS.Rows(i).Item("DRST") Then
                                dtKABPOS.Rows(i).Item("GEST") = gep.ToString("###,###,##0.00")

                            Else

                                LastST1 = dtKABPOS.Rows(i).Item("DRST")

                                gep = iBSDec(dtKABPOS.Rows(i).Item("GEPN"))

                                dtKABPOS.Rows(i).Item("GEST") = gep.ToString("###,###,##0.00")

                            End If
                        End If

                    End If

                Catch ex As Exception

                End Try

            Next

            ' The grid is bound only after every row has its added columns filled.
            OZANZ.DataSource = dtKABPOS

            Me.iBS_SetStatusText("Fertig")
            Me.Refresh()

            OZANZ.Focus()

        Catch ex As Exception

            ' Fehlermeldung receives the stack trace and the exception. The Exit Sub then skips
            ' the cursor reset and the protocol output, while the Finally block still runs.
            Dim X As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub

        Finally

            ' Runs on every exit path, including the early returns for empty results, so the
            ' command is always disposed.
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

        ' Only reached after a successful load; the early returns and the error path do not get
        ' here.
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

        ' protokoll ausgeben

        If dzPROTO > 0 Then

            ' dzPROTO and dtPROTO are never reset in this method, so the count and the list
            ' include whatever they held before this call.
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei '" & dzPROTO & "' Positionen fehlen die Projektpositionsarten!")
            PutItemID(ASKText, "T1", "Sie erhalten nach dieser Bestätigung eine entsprechende Liste.")
            PutItemID(ASKText, "T2", "Die fehlenden Positionsarten können in den Globaländerungen [-->Positionen-->Funktion] angepaßt werden.")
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

            ' The file name contains the user from AppVar.BENUTZER, and File.CreateText overwrites
            ' an existing file from an earlier run.
            Dim protfilen As String = TMPDIR & "\Positionsarten_" & AppVar.BENUTZER & ".txt"

            Dim sw As StreamWriter = File.CreateText(protfilen)
            sw.Write("Fehlende Positionsarten: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

            For Each dr As DataRow In dtPROTO.Rows
                sw.Write(dr("TEXT") & vbCrLf)
            Next

            sw.Close()

            ' Notepad opens the finished file so the user can read the list. The writer was closed
            ' first, so all lines have been written to the file.
            Process.Start("notepad.exe", protfilen)

        End If

    End Sub

#End Region

End Class
