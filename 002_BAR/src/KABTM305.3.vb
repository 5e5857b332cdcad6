' Lists the KABPOS rows of the current firm and project in the grid OZANZ, together with
' quantities summed from KABKTM for the chosen sheet number and for all sheets before it. Entering
' a sheet number (B_ANR_Click) or toggling CB_M0 reloads the list through L_OZ_LIST. L_OZ_LIST
' picks one of four queries by p_sort, then calls L_LESE_KTM once or twice per row and fills added
' display columns. L_OZ_ANZ separately loads one row's short and long text into the text controls.
' The methods share form state: BlattNummer, PR_FIRMA, PROJEKT_NR, DD_KTR, the tables dtKABPOS,
' dtKABPOS1 and dtKABKTM, and the G_ variables set per row. BlattNummer must be set before
' L_OZ_LIST runs, because every quantity sum is measured against it.
Imports GL
Imports Infragistics.win.UltraWinGrid

Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '******** Datendefinitionen *********

#Region "E V E N T S"
    ''' <summary>
    ''' Normalises the sheet number typed in CE_ANR, writes it back to the field and rebuilds the
    ''' position list for that sheet.
    ''' </summary>
    Private Sub B_ANR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANR.Click

        BlattNummer = CE_ANR.Value
        ' Pads one- and two-character values to three with leading zeros, for example "7" becomes
        ' "007" and "12" becomes "012". L_LESE_KTM compares BLATT values with BlattNummer as
        ' strings, so a common width keeps "007" ordered before "012", which unpadded "7" would
        ' not be. Empty values and values of three or more characters are left unchanged.
        Select Case BlattNummer.Length
            Case 1
                BlattNummer = "00" & BlattNummer
            Case 2
                BlattNummer = "0" & BlattNummer
        End Select
        CE_ANR.Value = BlattNummer

        L_OZ_LIST()

    End Sub
    ''' <summary>
    ''' Loads the single KABPOS row whose OZ equals _oz into dtKABPOS1, puts its trimmed TEXT into
    ''' KURZ, then shows the long text in one of three ways chosen by the menu items tsm_OHNE and
    ''' tsm_MIT and by RTF_AKTIV.
    ''' </summary>
    Public Sub L_OZ_ANZ(ByVal _oz As Object)
        Dim myCmd As New Odbc.OdbcCommand()
        myCmd.Parameters.Clear()

        Try

            myCmd.Connection = cnnPGMKAIBS
            myCmd.CommandText = "SELECT * FROM KABPOS WHERE " & _
                "FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            myCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            myCmd.CommandType = CommandType.Text

            daKABPOS1.SelectCommand = myCmd

            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

            ' Rows(0) throws when no row matches. The outer Catch then shows the not-found message
            ' instead of filling the controls.
            KURZ.Value = iBSStr(dtKABPOS1.Rows(0).Item("TEXT")).Trim

            ' With tsm_OHNE checked, both long-text controls are hidden and no long text is
            ' loaded.
            If tsm_OHNE.Checked Then
                RTF_TEXT.Hide()
                LANG.Hide()
            Else
                ' The rich-text view is used only when RTF_AKTIV and tsm_MIT are both true.
                ' Otherwise the plain LANG control is shown, so with RTF off the RTF setting of
                ' tsm_MIT has no effect.
                If RTF_AKTIV And tsm_MIT.Checked Then
                    ' RTF font sizes (\fs) are given in half-points, so doubling RTF_CPI gives the
                    ' control word. For example, RTF_CPI = 10 gives "fs20", i.e. 10 pt, which
                    ' replaces the "fs16" (8 pt) of the empty RichTextBox document.
                    Dim SchriftartHalbierung = "fs" & CStr(RTF_CPI * 2)
                    RTF_TEXT.Show()
                    RTF_TEXT.Height = LANG.Height
                    RTF_TEXT.Width = LANG.Width
                    LANG.Hide()
                    Try
                        ' A stored RTF_LANG value is used as is. Without one, the plain LANG text
                        ' is used, and when that is blank too, an empty RTF document with the
                        ' adjusted font size is set so the control still has valid RTF.
                        If dtKABPOS1.Rows(0).Item("RTF_LANG") = Nothing Then
                            If iBSStr(dtKABPOS1.Rows(0).Item("LANG")).Trim = "" Then
                                RichTextBox.Text = ""
                                RTF_TEXT.Content = RichTextBox.Rtf.Replace("fs16", SchriftartHalbierung)
                            Else
                                RTF_TEXT.Content = iBSStr(dtKABPOS1.Rows(0).Item("LANG")).Trim
                            End If
                        Else
                            RTF_TEXT.Content = dtKABPOS1.Rows(0).Item("RTF_LANG")
                        End If
                    Catch ex As Exception
                        ' If reading or comparing RTF_LANG throws, the same fallback as the branch
                        ' without stored RTF runs: plain LANG text, or an empty RTF document when
                        ' LANG is blank.
                        If iBSStr(dtKABPOS1.Rows(0).Item("LANG")).Trim = "" Then
                            RichTextBox.Text = ""
                            RTF_TEXT.Content = RichTextBox.Rtf.Replace("fs16", SchriftartHalbierung)
                        Else
                            RTF_TEXT.Content = iBSStr(dtKABPOS1.Rows(0).Item("LANG")).Trim
                        End If
                    End Try

                Else
                    ' The plain LANG control fills its container and gets the trimmed LANG text.
                    LANG.Show()
                    LANG.Dock = DockStyle.Fill

                    LANG.Value = iBSStr(dtKABPOS1.Rows(0).Item("LANG")).Trim
                End If
            End If

        Catch ex As Exception
            ' Builds the message for the ASK dialog: text T0, a single "OK" button B0, and all
            ' other text and button slots blank. The message names the shared G_DROZ, which holds
            ' the value set during the last L_OZ_LIST pass, not the _oz argument.
            ASKText = ""
            PutItemID(ASKText, "T0", "Position/Stufe " & G_DROZ & " nicht gefunden [Fehlstufe?]!")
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
            ' DollarStatus is reset before ASK() is called.
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            ' Runs on the normal path and also after Exit Sub in the Catch, so the command is
            ' disposed in both cases.
            myCmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Of the keys listed, only F7 does anything: it moves focus to the F7 button and clicks it.
    ''' The other cases are empty and leave the key to the control's normal handling.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up

            Case Keys.Down

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

            Case Keys.F7
                F7.Focus()
                F7.PerformClick()
            Case Keys.F8

        End Select
    End Sub
    ''' <summary>
    ''' CB_M0 decides whether L_OZ_LIST fills rows that have no quantity on this or earlier sheets,
    ''' so any change reloads the list.
    ''' </summary>
    Private Sub CB_M0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_M0.CheckedChanged
        L_OZ_LIST()
    End Sub
#End Region
#Region "P R O G R A M M    D A T E N "
    ''' <summary>
    ''' Rebuilds the grid: loads KABPOS rows by the p_sort mode, adds display columns, fills each
    ''' row from its KABKTM sums and binds the table to OZANZ with the first row's NEU_ cell in edit
    ''' mode.
    ''' </summary>
    Private Sub L_OZ_LIST()
        ' The grid is hidden and unbound first. When the query finds no rows, the method exits and
        ' the grid stays empty.
        OZANZ.Hide()
        OZANZ.DataSource = Nothing ' Löschen des alten Bildes

        Cursor.Current = Cursors.WaitCursor

        Dim myCmd As New Odbc.OdbcCommand()
        myCmd.Parameters.Clear()
        Try

            myCmd.Connection = cnnPGMKAIBS

            ' All four modes share the filters FIRMA, PROJEKT, OZ above the fixed key string and
            ' KZ_STUFE false, ordered by OZ. "OHNE" adds EP_ZIEL = 0, "FEST" adds EP_ZIEL > 0,
            ' "TEXTSUCHE" adds a substring match on TEXT, and any other value adds nothing.
            If p_sort = "OHNE" Then
                myCmd.Connection = cnnPGMKAIBS
                myCmd.CommandText = "SELECT * FROM KABPOS WHERE " & _
                    "FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL = ? " & _
                    "ORDER BY OZ"
                ' ODBC binds "?" placeholders by position, not by name, so these Add calls must
                ' stay in the same order as the placeholders in the SQL.
                myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' OZ is compared as a string, so only rows whose OZ sorts after this fixed string
                ' are selected.
                myCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                Call DBZugriff.MacheCmdParameterBool(myCmd, "KZ_STUFE", False)
                myCmd.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0
                myCmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = myCmd

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' An empty result shows an "OK" message and leaves through Exit Sub. The Finally
                ' still disposes the command, but the grid stays hidden and unbound.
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
            ElseIf p_sort = "FEST" Then
                myCmd.Connection = cnnPGMKAIBS
                myCmd.CommandText = "SELECT * FROM KABPOS WHERE " & _
                    "FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL > ? " & _
                    "ORDER BY OZ"
                myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                myCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                Call DBZugriff.MacheCmdParameterBool(myCmd, "KZ_STUFE", False)
                myCmd.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0
                myCmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = myCmd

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
                myCmd.Connection = cnnPGMKAIBS
                myCmd.CommandText = "SELECT * FROM KABPOS WHERE " & _
                    "FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? " & _
                    "ORDER BY OZ"
                myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                myCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                Call DBZugriff.MacheCmdParameterBool(myCmd, "KZ_STUFE", False)
                myCmd.Parameters.Add("TEXT", Odbc.OdbcType.Char).Value = "%" & tsn_TEXT.Text & "%"
                myCmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = myCmd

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
                myCmd.CommandText = "SELECT * FROM KABPOS WHERE " & _
                    "FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? " & _
                    "ORDER BY OZ"
                myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                myCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                Call DBZugriff.MacheCmdParameterBool(myCmd, "KZ_STUFE", False)
                myCmd.CommandType = CommandType.Text

                daKABPOS.SelectCommand = myCmd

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
                    ' This fallback mode sets dialog option BI to "I"; the three filtered modes
                    ' use "W".
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            End If

            ' L_PB_ANZ is called with "EIN" and the row count before the loop, and with "AUS" and
            ' 0 on every path that reaches the end or the Catch.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' Pairs of added columns hold the same value as formatted text for display and as a
            ' Decimal. For example, GESA and GESN, EPFA and EPFN, and GPFA and GPFN.
            dtKABPOS.Columns.Add("DROZ", GetType(System.String))
            dtKABPOS.Columns.Add("LVME", GetType(System.String))
            dtKABPOS.Columns.Add("DIMA", GetType(System.String))
            dtKABPOS.Columns.Add("KURZ", GetType(System.String))
            dtKABPOS.Columns.Add("LTEX", GetType(System.String))
            dtKABPOS.Columns.Add("NEU_", GetType(System.String))
            dtKABPOS.Columns.Add("BISH", GetType(System.String))
            dtKABPOS.Columns.Add("GESA", GetType(System.String))
            dtKABPOS.Columns.Add("GESN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPFA", GetType(System.String))
            dtKABPOS.Columns.Add("GPFA", GetType(System.String))
            dtKABPOS.Columns.Add("GPFN", GetType(Decimal))
            dtKABPOS.Columns.Add("NEUN", GetType(Decimal))
            dtKABPOS.Columns.Add("LVMN", GetType(Decimal))
            dtKABPOS.Columns.Add("EPFN", GetType(Decimal))

            HITS = dtKABPOS.Rows.Count

            Dim U_ZEIGER As Integer = 0
            Dim U_LVMN As Decimal
            Dim U_NEUN As Decimal
            Dim U_BISH As Decimal
            Dim U_GESN As Decimal
            Dim U_EPFN As Decimal
            Dim U_GPFN As Decimal

            Dim DV_KABPOA As New DataView(dtKABPOA)

            Dim NEUNAME As Boolean = True

            ' The progress interval grows with the row count. With 250 rows, i Mod 50 is 0 at i =
            ' 50, 100, 150 and 200, giving four steps. With fewer than 50 rows U_ZEIGER is always
            ' 0, so every row after the first steps the bar.
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 50 Then
                    U_ZEIGER = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    U_ZEIGER = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    U_ZEIGER = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    U_ZEIGER = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    U_ZEIGER = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    U_ZEIGER = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    U_ZEIGER = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    U_ZEIGER = i Mod 500
                Else
                    U_ZEIGER = i Mod 1000
                End If
                ' The i > 0 test skips row 0, where every Mod result is 0.
                If U_ZEIGER = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                ' Fills the shared G_ variables from this row's OZ. Of these, this method uses
                ' only G_DROZ, as the row's DROZ column.
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), _
                            G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, _
                            G_OZPOS, G_OZIND, _
                            G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, _
                            G_POS, G_IND, G_DROZ)

                ' Gets the sums for the current sheet (U_NEUN) and for earlier sheets (U_BISH).
                ' The CB_M0 filter below needs them before the row is filled.
                L_LESE_KTM(dtKABPOS.Rows(i).Item("OZ"), U_NEUN, U_BISH)

                NEUNAME = True

                ' With CB_M0 checked, a row with both sums zero is not filled. It stays in
                ' dtKABPOS, and all its added columns remain DBNull.
                If CB_M0.Checked Then
                    If U_NEUN = 0 And U_BISH = 0 Then
                        NEUNAME = False
                    End If
                End If
                If NEUNAME Then

                    U_LVMN = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE"))

                    U_EPFN = iBSDec(dtKABPOS.Rows(i).Item("EP_FAK"))

                    With dtKABPOS.Rows(i)
                        .Item("DROZ") = G_DROZ
                        .Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim
                        .Item("LTEX") = iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim

                        ' Custom numeric formats use the current culture's separators. For
                        ' example, 1234.5 becomes "1,234.500" under en-US and "1.234,500" under
                        ' de-DE.
                        .Item("LVME") = (U_LVMN.ToString("###,###,##0.000"))
                        .Item("LVMN") = (U_LVMN)
                        .Item("DIMA") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                        .Item("EPFA") = (iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")).ToString("###,###,##0.00"))
                        .Item("EPFN") = iBSDec(dtKABPOS.Rows(i).Item("EP_FAK"))

                        L_LESE_KTM(dtKABPOS.Rows(i).Item("OZ"), U_NEUN, U_BISH)
                        .Item("NEU_") = (U_NEUN.ToString("###,###,##0.000"))
                        .Item("BISH") = (U_BISH.ToString("###,###,##0.000"))
                        .Item("NEUN") = (U_NEUN)
                        ' The total is the current sheet plus all earlier sheets. For example, NEU
                        ' 3 and BISH 5 give GESN 8 and GESA "8.000".
                        U_GESN = U_NEUN + U_BISH
                        .Item("GESA") = (U_GESN.ToString("###,###,##0.000"))
                        .Item("GESN") = (U_GESN)

                        ' Zero values are shown as blank text, while the Decimal columns still
                        ' hold 0.
                        If U_NEUN = 0 Then
                            .Item("NEU_") = ""
                        End If

                        If U_BISH = 0 Then
                            .Item("BISH") = ""
                        End If

                        If U_GESN = 0 Then
                            .Item("GESA") = ""
                        End If

                        ' The price is rounded to cents with midpoint away from zero. For example,
                        ' EP_FAK 2.345 × GESN 1 gives 2.35, where banker's rounding would give
                        ' 2.34.
                        .Item("GPFN") = (Math.Round((U_EPFN * U_GESN), 2, MidpointRounding.AwayFromZero))
                        .Item("GPFA") = Math.Round((U_EPFN * U_GESN), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If .Item("GPFN") = 0 Then
                            .Item("GPFA") = ""
                        End If

                        If U_EPFN = 0 Then
                            .Item("EPFA") = ""
                        End If
                    End With
                End If
            Next i

            ' Binding happens after all rows are filled, so the grid is bound once instead of
            ' redrawing for each change.
            OZANZ.DataSource = dtKABPOS

            iBS_SetStatusText("Fertig")
            Me.Refresh()
            OZANZ.Enabled = True
            OZANZ.Focus()
            ' Rows(0) always exists here, because an empty result already left the method.
            Dim ug As UltraGridRow = OZANZ.Rows(0)
            OZANZ.ActiveRow = ug
            OZANZ.ActiveCell = ug.Cells("NEU_")
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

        Catch ex As Exception
            ' On any error the cursor and progress display are reset before Fehlermeldung is built
            ' from the exception and the current stack trace. The grid stays unbound.
            Cursor.Current = Cursors.Arrow
            L_PB_ANZ("AUS", 0)
            Dim strace As New System.Diagnostics.StackTrace()
            Dim fehler As New Fehlermeldung(strace, ex, False, "")
            Exit Sub
        Finally
            myCmd.Dispose()
        End Try

        ' Reached only after the grid was filled. The early exits after an empty result leave
        ' through Exit Sub and skip these two lines; the Catch runs them itself.
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
#End Region
#Region "LOG-FILE 05."
    ''' <summary>
    ''' Sums the NEU column of KABKTM for the given OZ and the KTR chosen in DD_KTR. Rows whose
    ''' BLATT equals BlattNummer add to _neu_, rows whose BLATT sorts lower add to _bish, and higher
    ''' sheets are ignored. For example, with BlattNummer "005" and rows 003:2, 004:1, 005:4, 006:9,
    ''' the result is _neu_ = 4 and _bish = 3.
    ''' </summary>
    Private Sub L_LESE_KTM(ByRef _oz As String, ByRef _neu_ As Decimal, ByRef _bish As Decimal)
        ' Both outputs start at zero, so a missing KABKTM entry yields 0 and 0. If an error occurs
        ' partway through the loop, the sums added so far are kept.
        _neu_ = 0
        _bish = 0
        Dim myCmd As New Odbc.OdbcCommand()
        myCmd.Parameters.Clear()

        Try

            myCmd.Connection = cnnPGMKAIBS
            myCmd.CommandText = "SELECT * FROM KABKTM WHERE " & _
                "FIRMA = ? AND PROJEKT = ? AND KTR = ? AND OZ = ? " & _
                "ORDER BY BLATT ASC"
            myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The KTR filter reads DD_KTR at call time, so changing that selection affects the
            ' sums only after the list is reloaded.
            myCmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = DD_KTR.Value
            myCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            myCmd.CommandType = CommandType.Text

            daKABKTM.SelectCommand = myCmd

            ' dtKABKTM is a shared field and is replaced on every call, so after L_OZ_LIST it
            ' holds only the rows of the last OZ queried.
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)

            If dtKABKTM.Rows.Count = 0 Then
                Exit Sub
            Else
                ' The sums do not depend on the ORDER BY BLATT, because every row is checked
                ' against BlattNummer on its own.
                For i As Integer = 0 To dtKABKTM.Rows.Count - 1
                    If iBSStr(dtKABKTM.Rows(i).Item("BLATT")).Trim = BlattNummer Then
                        _neu_ += iBSDec(dtKABKTM.Rows(i).Item("NEU"))
                    Else
                        ' This is a string comparison. It matches numeric sheet order only when
                        ' BLATT values and BlattNummer have the same width, which the padding in
                        ' B_ANR_Click provides for short input.
                        If iBSStr(dtKABKTM.Rows(i).Item("BLATT")).Trim < BlattNummer Then
                            _bish += iBSDec(dtKABKTM.Rows(i).Item("NEU"))
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Dim strace As New System.Diagnostics.StackTrace()
            Dim fehler As New Fehlermeldung(strace, ex, False, "")
            Exit Sub
        Finally
            myCmd.Dispose()
        End Try

    End Sub
#End Region

End Class
