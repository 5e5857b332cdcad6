' Handles keyboard navigation, highlight colours and status text for the PROZENT and H_ME fields
' and the RTF_TEXT box, and builds the position list shown in the OZANZ grid. L_OZ_LIST reads
' KABPOS rows for BAR_Global.PR_FIRMA and BAR_Global.PROJEKT_NR, filtered by the p_sort mode. It
' then adds display columns and computes per-position totals and running stage totals in one pass
' over the rows. Each row's position type is looked up through the PART control and a view on
' dtKABPOA. Rows whose type cannot be found are collected in dtPROTO and reported afterwards in a
' dialog and in a text file opened in Notepad.
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Shared

Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Eingabe/Editier-Felder"
#Region "PROZENT"
    ''' <summary>
    ''' On entry the field switches to the active colour pair from BAR_Global and shows a help text
    ''' in the status bar; PROZENT_Leave restores the display colours and clears the text.
    ''' </summary>
    Private Sub PROZENT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROZENT.Enter
        PROZENT.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        PROZENT.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        ' The help text states the amount rule that L_OZ_LIST applies to the stored PROZENT
        ' column, where values outside -100..100 are added as an amount instead of a percentage.
        iBS_SetStatusText("Prozentualer Zuschlag/Nachlass [negativ] auf die Position bzw. auf die Stufe [Angebots-Rechnungsschreibung]. Achtung: Bei einer Eingabe '>100' wird die Eingabe als Betrag interpretiert!")
        ' Refresh repaints the form at once, so the new colours and status text are visible
        ' immediately.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Arrow Up goes back to LV_MENGE, while Arrow Down and Enter both move on to the F8 button;
    ''' the other listed keys have empty cases and keep the control's default behaviour.
    ''' </summary>
    Private Sub PROZENT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PROZENT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up        '38:   ' Up
                LV_MENGE.Focus()
            Case Keys.Down      '40:   ' Down
                F8.Focus()
            Case Keys.Right     ' 39:   ' Right
            Case Keys.Left      '37:   ' Left
            Case Keys.PageDown  '34:   ' PageDown
            Case Keys.Home      '36:   ' Pos1
            Case Keys.Enter     '13:   ' Enter
                F8.Focus()
            Case Keys.End       '35:   ' End
        End Select
    End Sub
    Private Sub PROZENT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROZENT.Leave
        PROZENT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        PROZENT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ' On leaving, the value is converted through iBSDec and shown with thousands grouping and
        ' two decimals, so 7.5 becomes 7.50; separators follow the current culture.
        PROZENT.Value = GL.GLModule.iBSDec(PROZENT.Value).ToString("###,###,##0.00")
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "H_ME"
    ''' <summary>
    ''' Uses the same colour and status-text handling as PROZENT, but on leaving the unit text is
    ''' left as typed, with no reformatting.
    ''' </summary>
    Private Sub H_ME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Enter
        H_ME.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_ME.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Mengeneinheit der Position")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Uses the same navigation as PROZENT: Up goes to LV_MENGE, and Down or Enter goes to F8.
    ''' </summary>
    Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
        Select Case e.KeyValue
            Case Keys.Up        '38:   ' Up
                LV_MENGE.Focus()
            Case Keys.Down      '40:   ' Down
                F8.Focus()
            Case Keys.Right     ' 39:   ' Right
            Case Keys.Left      '37:   ' Left
            Case Keys.PageDown  '34:   ' PageDown
            Case Keys.Home      '36:   ' Pos1
            Case Keys.Enter     '13:   ' Enter
                F8.Focus()
            Case Keys.End       '35:   ' End
        End Select
    End Sub
    Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        H_ME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_ME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' In the text box only F7 and F8 act: each focuses and clicks the button of the same name, so
    ''' these shortcuts work while typing. Arrows, paging and Enter fall through to the text box.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up        '38:   ' Up
            Case Keys.Down      '40:   ' Down
            Case Keys.Right     ' 39:   ' Right
            Case Keys.Left      '37:   ' Left
            Case Keys.PageDown  '34:   ' PageDown
            Case Keys.Home      '36:   ' Pos1
            Case Keys.Enter     '13:   ' Enter
            Case Keys.F7        '118:   ' F7
                F7.Focus()
                F7.PerformClick()
            Case Keys.F8        '119:   ' F8
                F8.Focus()
                F8.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Loads the positions for the grid and fills the display columns of each row. OHNE keeps rows
    ''' without a target price (EP_ZIEL = 0), FEST keeps rows with one (EP_ZIEL &gt; 0), TEXTSUCHE
    ''' matches the short text against tsn_TEXT, and any other value lists all rows. An empty result
    ''' shows a message and returns with OZANZ hidden and unbound.
    ''' </summary>
    Private Sub L_OZ_LIST()
        ' Running total of GEPN within the current stage; it is reset whenever the DRST stage key
        ' changes.
        Dim EP_SUM As Decimal
        ' Only set to zero; it is not otherwise read in this method.
        Dim EP_SUM_T As Decimal

        ' Loop index modulo the progress interval; zero means a progress step is due.
        Dim e As Integer

        ' Per-row values of LV_MENGE, EP_KAL, EP_ZIEL and EP_FAK. EPK and EPZ get the PROZENT
        ' adjustment before they are used for GEPN.
        Dim LVM, EPK, EPZ, EPF As Decimal
        Dim PRZ As Decimal
        ' First holds the trimmed POSART, then is overwritten with "T" or "F" from the NEP flag of
        ' the matching dtKABPOA row.
        Dim POS_ART As String
        ' Set to "T" when the current row's position type has NEP set, otherwise empty; the value
        ' is written to the NEP_ column.
        Dim POSART_IS_T As String

        ' The grid is unbound before dtKABPOS is replaced, and it is bound again only after every
        ' row has been processed.
        OZANZ.Hide()
        OZANZ.DataSource = Nothing

        ' A wait cursor is shown during the load; it is set back to Arrow after the Try block.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim cmdGen As New Odbc.OdbcCommand
        Dim dvGen As DataView
        cmdGen.Parameters.Clear()
        Try
            cmdGen.Connection = cnnPGMKAIBS

            ' Each branch sets its own SQL and parameters. ODBC binds the ? markers by position,
            ' so parameters must be added in the same order as their markers appear in the text.
            If p_sort = "OHNE" Then
                cmdGen.Connection = cnnPGMKAIBS
                cmdGen.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL = ? ORDER BY OZ"

                cmdGen.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdGen.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                ' Fixed OZ threshold: only rows whose OZ sorts above this string are read.
                cmdGen.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                ' Adds the boolean KZ_STUFE parameter through the shared helper as the fourth
                ' parameter, matching the fourth marker, so rows with KZ_STUFE true are excluded.
                GL.DBZugriff.MacheCmdParameterBool(cmdGen, "KZ_STUFE", False)
                ' Compared for equality in this branch, so only positions without a target price
                ' are listed.
                cmdGen.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0

                cmdGen.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdGen

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' With no rows, a warning is built in ASKText and shown by BAR_Subs.ASK, then the
                ' method returns early; the Finally block still disposes the command.
                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    ' ASKText is a keyed string. T0 to T5 carry the message lines and B0 to B5 the
                    ' button captions, with only OK used here; unused keys are set empty.
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden")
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
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If

            ElseIf p_sort = "FEST" Then
                cmdGen.Connection = cnnPGMKAIBS
                ' Same query as OHNE except for EP_ZIEL > 0, so only positions that already have a
                ' target price are listed.
                cmdGen.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL > ? ORDER BY OZ"

                cmdGen.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdGen.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdGen.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdGen, "KZ_STUFE", False)
                cmdGen.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0

                cmdGen.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdGen

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen mit dem Text '" & tsn_TEXT.Text & "' gefunden")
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
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If

            ElseIf p_sort = "TEXTSUCHE" Then
                cmdGen.Connection = cnnPGMKAIBS
                ' There is no EP_ZIEL condition here, so positions with and without a target price
                ' can both match.
                cmdGen.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"

                cmdGen.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdGen.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdGen.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdGen, "KZ_STUFE", False)
                ' The pattern is lowercased like the column. A % or _ typed by
                ' the user acts as a LIKE wildcard.
                cmdGen.Parameters.Add("TEXT", Odbc.OdbcType.Char).Value = "%" & tsn_TEXT.Text.ToLower() & "%"
                cmdGen.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdGen

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen mit dem Text '" & tsn_TEXT.Text & "' gefunden")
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
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            Else
                ' Fallback for any other p_sort value, including an empty one, with no price or
                ' text condition. The connection was already assigned before the branches.
                cmdGen.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
                cmdGen.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdGen.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdGen.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdGen, "KZ_STUFE", False)
                cmdGen.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdGen

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden")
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
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            End If

            ' The progress display is switched on with the row count before the loop;
            ' L_PB_ANZ("AUS", 0) switches it off after the Try block.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' These extra columns are filled in the loop. The string columns hold formatted grid
            ' text, while GEPN, LVMN, EPKN and EPZN keep Decimal values.
            dtKABPOS.Columns.Add("DROZ", GetType(System.String))
            dtKABPOS.Columns.Add("DRST", GetType(System.String))
            dtKABPOS.Columns.Add("LVME", GetType(System.String))
            dtKABPOS.Columns.Add("DIMA", GetType(System.String))
            dtKABPOS.Columns.Add("KURZ", GetType(System.String))
            dtKABPOS.Columns.Add("LTEX", GetType(System.String))
            dtKABPOS.Columns.Add("PART", GetType(System.String))
            dtKABPOS.Columns.Add("EPKA", GetType(System.String))
            dtKABPOS.Columns.Add("EPZI", GetType(System.String))
            dtKABPOS.Columns.Add("EPFA", GetType(System.String))
            dtKABPOS.Columns.Add("GEST", GetType(System.String))
            ' GEPN is the row total used for the stage sums. It stays empty for NEP rows and for
            ' rows whose position-type lookup failed.
            dtKABPOS.Columns.Add("GEPN", GetType(Decimal))
            dtKABPOS.Columns.Add("LVMN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPKN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPZN", GetType(Decimal))
            dtKABPOS.Columns.Add("NEP_", GetType(System.String))

            ' HITS is a member field and is set to the number of rows read.
            HITS = dtKABPOS.Rows.Count
            e = 0

            LVM = 0
            EPK = 0
            EPZ = 0
            EPF = 0
            PRZ = 0
            EP_SUM_T = 0
            EP_SUM = 0

            POS_ART = ""
            ' Holds the DRST of the previous stage row; it stays empty until the first row with a
            ' positive G_OZST1.
            Dim STUFE_OLD As String = ""
            POSART_IS_T = ""

            ' View over the position-type table; its RowFilter is changed for each row to find the
            ' entry for that row's POSART.
            dvGen = New DataView(dtKABPOA)

            For INDI As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The progress interval grows with the list size. Under 50 rows e is always 0, so
                ' every row after the first takes a step; with 250 rows the interval is 50, giving
                ' steps at rows 50, 100, 150 and 200.
                If dtKABPOS.Rows.Count < 50 Then
                    e = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    e = INDI Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    e = INDI Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    e = INDI Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    e = INDI Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    e = INDI Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    e = INDI Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    e = INDI Mod 500
                Else
                    e = INDI Mod 1000
                End If

                ' The first row, with INDI = 0, never triggers a step.
                If e = 0 And INDI > 0 Then
                    UPB.PerformStep()
                    ' The status text shows the zero-based index of the row reached and the total
                    ' row count.
                    iBS_SetStatusText("Einlesen der Positionen " & "['" & INDI & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' OZ-Felder shiften und aufbereiten
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(INDI)("OZ"),
                              BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3,
                              BAR_Global.G_OZST2, BAR_Global.G_OZST1,
                              BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                              BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3,
                              BAR_Global.G_ST2, BAR_Global.G_ST1,
                              BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)

                ' Korrekter Ausweis Prozentualer Zuschlag 
                LVM = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("LV_MENGE"))
                EPK = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_KAL"))
                EPZ = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_ZIEL"))
                EPF = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_FAK"))

                POS_ART = GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("POSART")).Trim
                POSART_IS_T = ""
                ' PROZENT adjusts EPK and EPZ before they feed GEPN. The displayed EPKA, EPZI,
                ' EPKN and EPZN columns still take the unadjusted database values.
                PRZ = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("PROZENT"))
                ' Outside -100..100 the value is an amount added to both prices, so EP_KAL 12.50
                ' with PROZENT 150 gives 162.50. Exactly 100 or -100 is still treated as a
                ' percentage, so -100 brings the price to 0.
                If PRZ > 100 Or PRZ < -100 Then
                    ' Wenn die Eingabe der Prozente >100% oder <-100% ist, wird der Wert als Betrag interpretiert.
                    EPK = EPK + PRZ
                    EPZ = EPZ + PRZ
                Else
                    ' Within the range the value is a percentage, rounded to two decimals away
                    ' from zero. EP_KAL 12.50 with 10 gives 12.50 + 1.25 = 13.75, and 9.99 with -5
                    ' gives 9.4905, which rounds to 9.49.
                    EPK = Math.Round(EPK + ((EPK * PRZ) / 100), 2, MidpointRounding.AwayFromZero)
                    EPZ = Math.Round(EPZ + ((EPZ * PRZ) / 100), 2, MidpointRounding.AwayFromZero)
                End If

                With dtKABPOS.Rows(INDI)

                    ' G_DROZ and G_ST5 to G_ST1 are the BAR_Global fields passed to KAS113_LSHIFT
                    ' for this row's OZ. DRST joins the five stage parts into the key that groups
                    ' rows into stages.
                    .Item("DROZ") = BAR_Global.G_DROZ
                    .Item("DRST") = BAR_Global.G_ST5 & BAR_Global.G_ST4 & BAR_Global.G_ST3 & BAR_Global.G_ST2 & BAR_Global.G_ST1

                    .Item("KURZ") = GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("TEXT")).Trim
                    .Item("LTEX") = GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("LANG")).Trim

                    ' LVME is shown with three decimals, while the price columns use two.
                    .Item("LVME") = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("LV_MENGE")).ToString("###,###,##0.000")

                    .Item("LVMN") = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("LV_MENGE"))
                    .Item("DIMA") = GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("DIM")).Trim
                    .Item("EPKA") = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_KAL")).ToString("###,###,##0.00")
                    .Item("EPKN") = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_KAL"))
                    .Item("EPZI") = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_ZIEL")).ToString("###,###,##0.00")
                    .Item("EPZN") = GL.GLModule.iBSDec(dtKABPOS.Rows(INDI)("EP_ZIEL"))
                    ' EPFA uses EPF, which PROZENT never changes.
                    .Item("EPFA") = EPF.ToString("###,###,##0.00")

                    ' A failed lookup for this row is caught below and logged to dtPROTO. The row
                    ' then gets no GEPN, and EP_SUM is not increased.
                    Try
                        ' Setting PART.Value selects the matching entry in the PART control.
                        ' Reading BEZEICHNUNG from ActiveRow fails when no entry is active, which
                        ' sends the row to the Catch.
                        PART.Value = GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("POSART")).Trim

                        .Item("PART") = PART.ActiveRow.Cells("BEZEICHNUNG").Value

                        ' Single quotes in POSART are doubled so the filter expression stays
                        ' valid. With no matching KEY, Item(0) throws and the row goes to the
                        ' Catch.
                        dvGen.RowFilter = "KEY = '" & POS_ART.Replace("'", "''") & "'"
                        Dim dara As DataRowView = dvGen.Item(0)

                        ' The NEP flag decides whether the row is priced: a true flag turns
                        ' POS_ART into "T", and anything else turns it into "F".
                        If GL.GLModule.iBSBool(dara("NEP")) = True Then
                            POS_ART = "T"
                        Else
                            POS_ART = "F"
                        End If

                        ' T rows get no GEPN and add nothing to EP_SUM; only the flag for NEP_ is
                        ' set.
                        If POS_ART = "T" Then
                            EP_SUM_T = 0
                            POSART_IS_T = "T"
                        Else
                            ' The target price is used when it is non-zero; otherwise the
                            ' calculated price is used.
                            If EPZ = 0 Then
                                ' With the unit "%", the quantity is a percentage of the price, so
                                ' EPK 200.00 with quantity 20 gives 40.00. Any other unit
                                ' multiplies directly, so 13.75 with quantity 4 gives 55.00.
                                If GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("DIM")).Trim = "%" Then
                                    .Item("GEPN") = Math.Round(EPK * LVM / 100, 2, MidpointRounding.AwayFromZero)
                                Else
                                    .Item("GEPN") = Math.Round(EPK * LVM, 2, MidpointRounding.AwayFromZero)
                                End If
                            Else
                                If GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("DIM")).Trim = "%" Then
                                    .Item("GEPN") = Math.Round(EPZ * LVM / 100, 2, MidpointRounding.AwayFromZero)
                                Else
                                    .Item("GEPN") = Math.Round(EPZ * LVM, 2, MidpointRounding.AwayFromZero)
                                End If
                            End If

                            ' EP_SUM is raised before the stage check below, which resets it when
                            ' this row starts a new stage.
                            EP_SUM += .Item("GEPN")
                        End If
                        ' END If POS_ART = "T"

                        If GL.GLModule.iBSDec(.Item("EPZI")) = 0 Then
                            ' A target price that reads back as zero is shown as an empty cell
                            ' instead of 0.00.
                            .Item("EPZI") = ""
                        End If

                    Catch ex As Exception
                        ' dtPROTO and dzPROTO are member fields that this method only appends to
                        ' and increments; it never clears them.
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = "In der Position '" & BAR_Global.G_DROZ & "' fehlt die Projektpositionsart [" & GL.GLModule.iBSStr(dtKABPOS.Rows(INDI)("POSART")).Trim & "]"
                        dtPROTO.Rows.Add(drPROTO)

                        dzPROTO += 1

                    End Try

                    ' Written outside the inner Try, so NEP_ is set even when the lookup failed,
                    ' and in that case it is empty.
                    .Item("NEP_") = POSART_IS_T
                    Try
                        ' Stage totals are written only for rows with a positive G_OZST1. Other
                        ' rows leave GEST empty and do not change STUFE_OLD.
                        If BAR_Global.G_OZST1 > 0 Then

                            If STUFE_OLD = "" Then
                                STUFE_OLD = .Item("DRST")
                                .Item("GEST") = EP_SUM.ToString("###,###,##0.00")
                            Else
                                ' Within the same stage, GEST shows the running sum so far. For
                                ' example, stage rows with GEPN 10 and 20 show 10.00 and then
                                ' 30.00.
                                If STUFE_OLD = .Item("DRST") Then
                                    .Item("GEST") = EP_SUM.ToString("###,###,##0.00")
                                Else
                                    ' On a stage change the sum restarts with this row alone. A
                                    ' new-stage row with GEPN 5 that came after 30 first raised
                                    ' EP_SUM to 35; it is now reset to 5 and shown as 5.00.
                                    STUFE_OLD = .Item("DRST")
                                    EP_SUM = 0
                                    ' When GEPN is empty, as for T rows or failed lookups, this
                                    ' conversion throws. The empty Catch swallows it, so EP_SUM
                                    ' stays 0 and GEST stays empty for the row.
                                    EP_SUM = .Item("GEPN")
                                    .Item("GEST") = EP_SUM.ToString("###,###,##0.00")
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                End With

            Next

            ' The grid is bound only after every row has its display columns filled.
            OZANZ.DataSource = dtKABPOS

            iBS_SetStatusText("Fertig")
            Me.Refresh()

            OZANZ.Focus()

        Catch ex As Exception
            ' Any error in the query or the loop is passed to GL.Fehlermeldung with the current
            ' stack trace, and the method returns at once.
            Dim FM As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            ' Runs on normal completion, on the early returns for empty results, and after errors.
            If Not cmdGen Is Nothing Then cmdGen.Dispose()
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)

        ' Missing position types are reported after the grid has been bound: first a dialog with
        ' the count, then the full list.
        If dzPROTO > 0 Then
            ' Positionsarten fehlen, jetzt große Ausgabe machen und anzeigen!
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Bei '" & dzPROTO & "' Positionen fehlen die Projektpositionsarten!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "Sie erhalten nach dieser Bestätigung eine entsprechende Liste.")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "Die fehlenden Positionsarten können in den Globaländerungen [-->Positionen-->Funktion] angepaßt werden.")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' The list file goes to TMPDIR with the user id in its name; CreateText overwrites any
            ' earlier file of that user.
            Dim PFADA As String = BAR_Global.TMPDIR & "\Positionsarten_" & AppVar.BENUTZER & ".txt"
            Dim sw As IO.StreamWriter
            sw = IO.File.CreateText(PFADA)
            sw.Write("Fehlende Positionsarten: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            For Each drPROCY As DataRow In dtPROTO.Rows
                sw.Write(drPROCY.Item("TEXT") & vbCrLf)
            Next
            sw.Close()
            ' Notepad is started with the file path as its argument, and the method does not wait
            ' for it to close.
            Process.Start("notepad.exe", PFADA)
        End If

    End Sub

End Class
