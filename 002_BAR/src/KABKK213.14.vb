' Code-behind for one form: it starts the screen, runs a text search, handles option menus and
' saves per-user view settings. KABKK213_Load calls L_START, which checks access, sets StartMerker
' to hold back the event handlers, opens two ODBC connections, loads data and prepares empty
' KABPRZ and KABPOS tables with generated write commands before clearing StartMerker again. The
' first Paint then activates the grid. Search text flows from SUEIN through B_SUCH into p_sort and
' tsn_TEXT and on to L_OZ_LIST. L_SETZE_VG writes window, menu and grid state into the user's
' KAVOR row.
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "iBSCall"
    ''' <summary>
    ''' Reloads the KAVOR row for this form's Name and the current user, rewrites keys in its DRVOR
    ''' text and writes the row back. Rows(0) is read without a count check, so with no matching row
    ''' the indexing throws, the Catch reports the error and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            With cmdDB
                .Connection = cnnPGMKAIBS
                ' ODBC binds ? placeholders by position, so PROGRAMM must be added before
                ' BENUTZER.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives the insert, update and delete commands from the select just
            ' filled; they must be set before daKAVOR.Update at the end.
            Dim CBKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CBKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CBKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CBKAVOR.GetDeleteCommand(True)
            Dim newVorgabe As String = ""
            ' DRVOR holds the settings text; each GL.PutItemID call below sets one key in
            ' newVorgabe, and the result is stored back into the row only at the end.
            newVorgabe = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' Flags are stored as "T" or "F"; the same convention is used for every menu check
                ' state below.
                If Me.WindowState = FormWindowState.Maximized Then
                    GL.PutItemID(newVorgabe, "MERKER_MAX", "T")
                Else
                    GL.PutItemID(newVorgabe, "MERKER_MAX", "F")
                End If
                ' Position and size are taken as they are at call time, so a maximized window
                ' stores its maximized bounds alongside MERKER_MAX = "T".
                GL.PutItemID(newVorgabe, "X_POS", CStr(Me.Location.X))
                GL.PutItemID(newVorgabe, "Y_POS", CStr(Me.Location.Y))
                GL.PutItemID(newVorgabe, "ME_X", CStr(Me.Width))
                GL.PutItemID(newVorgabe, "ME_Y", CStr(Me.Height))
                If tsm_SCHRIST.Checked Then
                    GL.PutItemID(newVorgabe, "tsm_SCHRIST", "T")
                Else
                    GL.PutItemID(newVorgabe, "tsm_SCHRIST", "F")
                End If
                If tsm_TON.Checked Then
                    GL.PutItemID(newVorgabe, "tsm_TON", "T")
                Else
                    GL.PutItemID(newVorgabe, "tsm_TON", "F")
                End If
                If tsm_SUM.Checked Then
                    GL.PutItemID(newVorgabe, "tsm_SUM", "T")
                Else
                    GL.PutItemID(newVorgabe, "tsm_SUM", "F")
                End If
                If tsm_SYNC.Checked Then
                    GL.PutItemID(newVorgabe, "tsm_SYNC", "T")
                Else
                    GL.PutItemID(newVorgabe, "tsm_SYNC", "F")
                End If
                If tsm_TT.Checked Then
                    GL.PutItemID(newVorgabe, "tsm_TT", "T")
                Else
                    GL.PutItemID(newVorgabe, "tsm_TT", "F")
                End If
                If tsm_SW.Checked Then
                    GL.PutItemID(newVorgabe, "SCHWARZ_WEISS", "T")
                Else
                    GL.PutItemID(newVorgabe, "SCHWARZ_WEISS", "F")
                End If
                ' zbv_ka is the last value chosen in DD_KA, so the selection is remembered with
                ' the other settings.
                GL.PutItemID(newVorgabe, "ZBV_KA", zbv_ka)
                Dim zw_pos As Integer = 0
                zw_pos = SPLITTER_VER.SplitterDistance
                GL.PutItemID(newVorgabe, "SPLITTER_VER", zw_pos)
                zw_pos = SPLITTER_HOR.SplitterDistance
                GL.PutItemID(newVorgabe, "SPLITTER_HOR", zw_pos)
                ' ActiveRow is Nothing when no grid row is active; the empty Catch then skips
                ' OZANZ_ZH and leaves any earlier value of that key in the text unchanged.
                Try
                    GL.PutItemID(newVorgabe, "OZANZ_ZH", GL.iBSInt(OZANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try
                If tsm_EXART_EXCEL.Checked Then
                    GL.PutItemID(newVorgabe, "EXART_EXCEL", "T")
                Else
                    GL.PutItemID(newVorgabe, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    GL.PutItemID(newVorgabe, "EXART_PDF", "T")
                Else
                    GL.PutItemID(newVorgabe, "EXART_PDF", "F")
                End If
                If tsm_QUER.Checked Then
                    GL.PutItemID(newVorgabe, "PDF_QUER", "T")
                Else
                    GL.PutItemID(newVorgabe, "PDF_QUER", "F")
                End If
                ' The first checked size item wins and "8" is the fallback. With tsm_10 and tsm_12
                ' both checked, GRAD becomes "10"; with none checked it becomes "8".
                If tsm_09.Checked Then
                    GL.PutItemID(newVorgabe, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    GL.PutItemID(newVorgabe, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    GL.PutItemID(newVorgabe, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    GL.PutItemID(newVorgabe, "GRAD", "12")
                Else
                    GL.PutItemID(newVorgabe, "GRAD", "8")
                End If
                ' The key fields are written again along with the new settings text before the
                ' update.
                .Item("DRVOR") = newVorgabe
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            ' The modified row is sent through the UpdateCommand generated above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' Any failure is reported through GL.Fehlermeldung with the current stack trace; the
            ' Finally still disposes the command.
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Ignored while StartMerker is set during startup. An empty search clears p_sort and the
    ''' caption; otherwise p_sort becomes "TEXTSUCHE" and the caption shows the text before the list
    ''' is rebuilt.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click

        If StartMerker = True Then Exit Sub

        If SUEIN.Value = "" Then
            p_sort = ""
            tsn_TEXT.Text = ""
        Else
            p_sort = "TEXTSUCHE"
            tsn_TEXT.Text = CStr(SUEIN.Value)
        End If

        L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' Live search runs only while SUEIN_AKTIV is set and the text is at least SUEIN_AB characters
    ''' long. With SUEIN_AB = 3, typing "ab" does nothing and "abc" starts a search; deleting back
    ''' below 3 no longer searches, so the last result stays in the list.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        If SUEIN_AKTIV = False Then Exit Sub

        Dim neu_position_in_text As Integer = SUEIN.TextLength

        If SUEIN_AB > neu_position_in_text Then Exit Sub

        ' The search can move focus away, so focus and the caret are put back at the end of the
        ' text so typing can continue.
        B_SUCH.PerformClick()
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength


    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter

        ' Both branches give green, lower-case input; only the back colour differs, so Wheat marks
        ' the state in which live search is on.
        If SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    ''' <summary>
    ''' Only Return (13) acts and starts the search; the listed navigation keys have empty cases and
    ''' do nothing.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case 38 'UP
            Case 40 'DOWN
            Case 39 'RECHTS
            Case 37 'LINKS
            Case 34 'PgDn
            Case 33 'PgUp
            Case 36 'Pos1
            Case 13 'RETURN
                B_SUCH.PerformClick()
            Case 35 'End
        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        ' Leaving the search box hands focus to the search button.
        B_SUCH.Focus()
    End Sub

    ''' <summary>
    ''' AUSWAHL SCHWARZ WEISS
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        ' The notice is shown only when the item ends up checked after the click. ASKText is
        ' rebuilt from empty, and every T, B and BI key is set explicitly, with only T0 and B0
        ' carrying text. DollarStatus is reset to 0 before ASK().
        If tsm_SW.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        End If
        ' Reopens the options drop-down after the click so the menu stays visible.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Startup sequence run from Load. The order matters: access check first, then StartMerker,
    ''' connections, L_HOLE_VG and L_ANMELDEN, the status check, data loading, and finally the empty
    ''' write tables.
    ''' </summary>
    Sub L_START()

        ' IndexOf is a substring test, so any occurrence of "213" inside VerboteneVarianten blocks
        ' access.
        If VerboteneVarianten.IndexOf("213") >= 0 Then

            'Infomeldung Für Berechtigung, bzw dann geht es nicht weiter
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' Closing and leaving here means no connection is opened and nothing is loaded.
            Me.Close()
            Exit Sub
        End If

        ' Keeps the search, key and DD_KA handlers from firing while controls are being filled.
        StartMerker = True

        ANZ_PO.Visible = False

        Call KASOUT.START_INI()

        Call L_SCHRIST()

        PALAB(Me)

        LetztesProgramm = "KABKK213"

        '' CN_KAIBS
        Try
            ' A failure on either connection sets DollarStatus to -999. The negative value is
            ' tested only after L_HOLE_VG and L_ANMELDEN have run, and it closes the form.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS 'connectionstring zuweisen anstatt neue schaffen
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' The grid stays hidden while loading and is shown again near the end of L_START.
        OZANZ.Hide()

        Call L_HOLE_VG()

        L_ANMELDEN()

        If DollarStatus < 0 Then
            'Beendet sich eigenständig
            Me.Close()
            Exit Sub
        End If
        Call L_HOLE_KA()
        Call L_HOLE_DK()
        Call L_HOLE_BA()
        DD_KA.BackColor = HeaderFarbe
        tsn_TEXT.BackColor = HeaderFarbe
        ' A fresh protocol table with one TEXT column, and its counter, start at zero on every
        ' start.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))
        dzPROTO = 0

        Try
            ' If dtKABPOS_ALL has not been created, .Rows throws, and the Catch loads the list
            ' anyway. Both an empty table and a missing one lead to the same loading.
            If dtKABPOS_ALL.Rows.Count = 0 Then
                Call L_OZ_LIST()
                Call L_HOLE_PS()
            End If
        Catch ex As Exception
            Call L_OZ_LIST()
            Call L_HOLE_PS()
        End Try

        '' dtKABPRZ
        Dim cmdDBPRZ As New Odbc.OdbcCommand
        cmdDBPRZ.Parameters.Clear()
        Try
            With cmdDBPRZ
                .Connection = cnnPGMKAIBS
                ' Filters on FIRMA = -1, so dtKABPRZ gets the table's columns and only rows with
                ' that value. The command builder needs this select to derive the write commands.
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPRZ.SelectCommand = cmdDBPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            ' Leaving here skips OZANZ.Show and the StartMerker reset below; the first Paint still
            ' clears StartMerker.
            Exit Sub
        Finally
        End Try
        Try
            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '' dtKABPOS
        Dim cmdDBPOS As New Odbc.OdbcCommand
        cmdDBPOS.Parameters.Clear()
        Try
            With cmdDBPOS
                .Connection = cnnPGMKAIBS
                ' Same pattern as KABPRZ: the select on FIRMA = -1 gives the columns for the
                ' command builder.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = cmdDBPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        Try
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        OZANZ.Show()
        StartMerker = False

        ' Tooltips end up enabled only when the global TOOLTIP_EIN is on and tsm_TT is checked.
        ' When TOOLTIP_EIN is off, the menu item is unchecked as well.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then UTOOLTIP.Enabled = False
        End If

        If RTF_AKTIV = False Then 'Forum 9.20 kann das nicht
            'KAVOR Global prüfen ob RTF=T
            Dim cmdDB As New Odbc.OdbcCommand
            Try
                cmdDB.Parameters.Clear()
                cmdDB.Connection = cnnPGMKAIBS

                ' Reuses daKAVOR and dtKAVOR for the shared GLOBAL/ALLE row. An RTF key of "T"
                ' turns RTF_AKTIV on; a missing row or any error leaves it False.
                cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

                cmdDB.CommandType = CommandType.Text

                daKAVOR.SelectCommand = cmdDB
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim g_Vorgabe As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    g_Vorgabe = dtKAVOR.Rows(0).Item("DRVOR")
                    If iBSStr(GetItemID(g_Vorgabe, "RTF")).Trim = "T" Then RTF_AKTIV = True
                End If
            Catch ex As Exception
                'Es gibt keine globale Vorgaben 
            Finally
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Bold is applied when SCHRIST is "Bold" or tsm_SCHRIST is checked. Regular is applied only
    ''' when SCHRIST is "Regular" and the menu is unchecked; any other SCHRIST value leaves the
    ''' fonts unchanged. Only the form's direct child controls are set, and A_PROJEKT is one point
    ''' larger in the bold cases.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each demoControl As Control In Me.Controls
                demoControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next demoControl
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked Then

            For Each demoControl As Control In Me.Controls
                demoControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next demoControl
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf SCHRIST = "Regular" Then

            For Each demoControl As Control In Me.Controls
                demoControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next demoControl
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        End If


    End Sub

    ''' <summary>
    ''' Skipped during startup. Otherwise the choice is kept in zbv_ka for L_SETZE_VG, and the data
    ''' is reloaded in order: L_HOLE_KA, then the list, then L_HOLE_PS.
    ''' </summary>
    Private Sub DD_KA_ValueChanged(sender As Object, e As EventArgs) Handles DD_KA.ValueChanged

        If StartMerker = True Then Exit Sub

        zbv_ka = CStr(DD_KA.Value)

        Call L_HOLE_KA()

        Call L_OZ_LIST()

        Call L_HOLE_PS()

    End Sub

    Private Sub DD_KA_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Every column becomes read-only and joins group T1; only the column whose lower-cased
            ' key is "dat" stays visible, at 140 pixels, and all others are hidden.
            For Each element As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                element.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                element.Group = band.Groups("T1")
                Select Case element.Key.ToLower
                    Case "dat"
                        element.Header.Caption = "zbV Spaltenkostenart"
                        element.Header.ToolTipText = "zbV Spaltenkostenart."
                        element.Width = 140
                        element.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        element.Header.Appearance.BackColor = HeaderFarbe
                        element.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        element.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        element.Level = 0
                    Case Else
                        element.Hidden = True
                End Select
            Next
            Dim visPosition As Integer = 0
            ' Looks the column up by "DAT"; if no such key exists, the exception is reported by
            ' the Catch.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = visPosition
            visPosition += 1
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

    End Sub

    Private Sub L_ENDE()
        ' Refresh paints the status text before the form closes.
        iBS_SetStatusText("Programmende....[Setzen der Vorgaben]")
        Me.Refresh()
        Me.Close()
    End Sub

    Private Sub KABKK213_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABKK213_Layout(sender As System.Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' True until the first Paint has been handled.
    ''' </summary>
    Private ErsterPaint As Boolean = True

    Private Sub KABKK213_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Acts only on the first Paint, and it clears ErsterPaint itself, so it runs at
        ' most once.
        If ErsterPaint = False Then Exit Sub

        '9.20.22 ggf. fehler
        RTF_TEXT.Enabled = False

        ' Activates cell KA01 of the first row and enters edit mode. With no rows, Rows(0) throws
        ' and the empty Catch ignores it.
        Try
            OZANZ.Focus()
            OZANZ.Rows(0).Cells("KA01").Activated = True
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try

        ErsterPaint = False
        ' Also clears StartMerker on the paths where L_START left early after its error reports.
        StartMerker = False

    End Sub

    Private Sub KABKK213_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Translation runs after L_START, even when L_START has already called Close.
        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub
End Class
