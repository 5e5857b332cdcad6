' Drives the input fields for the sales-tax key, the foreign-currency amount and the comment on
' the KASMA020 form, plus the incremental search box, a few menu shortcuts, a progress-bar helper,
' form startup, font setup and the column layout of the unit list H_ME. Each field's Enter handler
' records AKT_FELD, paints the field in the active colours and shows one lookup grid while hiding
' the others. Its Leave handler restores the display colours and clears the status line. L_START
' must run first: it opens the two ODBC connections, loads the lookup data, prepares the KASMAT
' and KASEKT adapters and keeps StartMerker true until it finishes, so search keystrokes are
' ignored meanwhile.
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "UST"
    Private Sub UST_Enter(sender As Object, e As EventArgs) Handles UST.Enter
        ' The first time any of these fields gets focus while ebene is 1, the level is raised to 2
        ' and L_SCHALTEN runs once; later entries at level 2 skip the call.
        If ebene = 1 Then
            ebene = 2
            Me.L_SCHALTEN()
        End If

        AKT_FELD = "UST"
        UST.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        UST.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Schlüssel Umsatzsteuer.")
        Me.Refresh()

        MAANZ.Hide()
        XXANZ.Hide()
        Me.KAANZ.Hide()
        Me.WGANZ.Hide()
        Me.MWANZ.Show()

        ' Preselection in MWANZ only happens when WG holds a value. Exit For stops at the first
        ' row whose SL_UST equals the key, so with duplicate keys the first row wins, and with no
        ' match no row is activated.
        If iBSStr(WG.Value) <> "" Then
            Dim rw As UltraGridRow
            For Each rw In MWANZ.Rows
                If iBSInt(rw.Cells("SL_UST").Value) = UST.Value Then
                    rw.Activated = True
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub UST_KeyDown(sender As Object, e As KeyEventArgs) Handles UST.KeyDown
        ' Keys are matched by numeric KeyValue. The cases with no statements do the same as keys
        ' not listed at all: nothing.
        Select Case e.KeyValue
            Case 38             'Pfeil hoch
                WG.Focus()
            Case 40             'Pfeil runter
                ' Arrow down and Enter both move on to KPREIS_FRM, and arrow up goes back to WG,
                ' giving a fixed field order WG → UST → KPREIS_FRM → KOM.
                KPREIS_FRM.Focus()

            Case 39             'Pfeil rechts
            Case 37             'Pfeil links
            Case 34             'P-down
            Case 36             'home

            Case 13             'Enter
                KPREIS_FRM.Focus()

            Case 127             'Entf
                ' Delete is routed to the F7 button by raising its click handler, so it does
                ' whatever that button does.
                F7.PerformClick()

            Case 35             'End-Taste

        End Select
    End Sub

    Private Sub UST_Leave(sender As Object, e As EventArgs) Handles UST.Leave
        UST.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UST.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Try
            ' Comparing with Nothing matches the type's default value, which is zero for a numeric
            ' result, so a key of 0 is accepted without lookup. If the conversion throws, the
            ' field is reset to 0 and validation is skipped.
            If iBSInt(UST.Value) = Nothing Then Exit Sub
        Catch ex As Exception
            UST.Value = 0
            Exit Sub
        End Try


        Dim hmrw As UltraGridRow
        ' A key is valid when some MWANZ row has the same SL_UST. The first such row is activated
        ' and the handler returns, so the message below is reached only when no row matches.
        For Each hmrw In MWANZ.Rows
            If iBSInt(hmrw.Cells("SL_UST").Value) = UST.Value Then
                hmrw.Activated = True
                Exit Sub
            End If
        Next
        ' ASKText is cleared first so no items from an earlier dialog remain. It is then filled as
        ' keyed items T0–T5 for text lines, B0–B5 for buttons and BI, which BAR_Subs.ASK reads
        ' after DollarStatus has been reset to 0.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Der eingegebene Umsatzsteuerschlüssel ist nicht vorhanden!")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "F")
        BAR_Global.DollarStatus = 0
        Call BAR_Subs.ASK()
        ' Example: entering 7 when MWANZ only holds keys 0, 1 and 2 shows the message, sets the
        ' field back to 0 and refocuses it, which runs UST_Enter again.
        UST.Value = 0
        UST.Focus()

    End Sub

#End Region

#Region "KPREIS_FRM"
    ''' <summary>
    ''' Follows the same pattern as UST_Enter. It also keeps the tax-key grid MWANZ visible instead
    ''' of a grid of its own.
    ''' </summary>
    Private Sub KPREIS_FRM_Enter(sender As Object, e As EventArgs) Handles KPREIS_FRM.Enter
        If ebene = 1 Then
            ebene = 2
            Me.L_SCHALTEN()
        End If

        AKT_FELD = "KPREIS_FRM"
        KPREIS_FRM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        KPREIS_FRM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Betrag in Fremdwährung ($, PLN {=Polnische Zlothy},...)")
        Me.Refresh()

        MAANZ.Hide()
        XXANZ.Hide()
        Me.KAANZ.Hide()
        Me.WGANZ.Hide()
        Me.MWANZ.Show()

    End Sub

    ''' <summary>
    ''' Arrow up returns to UST. Arrow down and Enter continue to KOM, and Delete goes to F7 as in
    ''' the tax-key field.
    ''' </summary>
    Private Sub KPREIS_FRM_KeyDown(sender As Object, e As KeyEventArgs) Handles KPREIS_FRM.KeyDown
        Select Case e.KeyValue
            Case 38             'Pfeil hoch
                UST.Focus()
            Case 40             'Pfeil runter
                KOM.Focus()

            Case 39             'Pfeil rechts
            Case 37             'Pfeil links
            Case 34             'P-down
            Case 36             'home

            Case 13             'Enter
                KOM.Focus()

            Case 127             'Entf
                F7.PerformClick()

            Case 35             'End-Taste

        End Select

    End Sub

    ''' <summary>
    ''' Unlike UST_Leave, the amount is not checked here; only colours and the status line are
    ''' reset.
    ''' </summary>
    Private Sub KPREIS_FRM_Leave(sender As Object, e As EventArgs) Handles KPREIS_FRM.Leave
        KPREIS_FRM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KPREIS_FRM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "KOM"
    ''' <summary>
    ''' Unlike the two fields above, the comment field shows MAANZ and hides MWANZ, KAANZ and WGANZ.
    ''' </summary>
    Private Sub KOM_Enter(sender As Object, e As EventArgs) Handles KOM.Enter
        If ebene = 1 Then
            ebene = 2
            Me.L_SCHALTEN()
        End If
        AKT_FELD = "KOM"
        KOM.Appearance.ForeColor = FARBE_AKT_V
        KOM.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kommentar.")
        Me.Refresh()

        MAANZ.Show()

        MWANZ.Hide()
        KAANZ.Hide()
        WGANZ.Hide()


    End Sub

    Private Sub KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles KOM.KeyDown

    End Sub

    Private Sub KOM_Leave(sender As Object, e As EventArgs) Handles KOM.Leave
        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region


#Region "MONATSNAMEN"

    ''' <summary>
    ''' Menu shortcut that moves focus into the MAANZ grid.
    ''' </summary>
    Private Sub tsm_N_Click(sender As Object, e As EventArgs) Handles tsm_N.Click
        MAANZ.Focus()

    End Sub
#End Region

#Region "DETAILFLUT"

    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        ' The search box is hidden by default and a hidden control cannot take focus, so it is
        ' made visible before focusing.
        SUEIN.Visible = True
        SUEIN.Focus()
    End Sub

    ''' <summary>
    ''' Menu shortcut that jumps to H_NUMMER.
    ''' </summary>
    Private Sub tsm_X_Click(sender As Object, e As EventArgs) Handles tsm_X.Click
        H_NUMMER.Focus()
    End Sub

#End Region

#Region "SUCHE"
    Private Sub CB_SUEIN_Enter(sender As Object, e As EventArgs) Handles CB_SUEIN.Enter
        ' The red background marks the checkbox as focused and lasts until CB_SUEIN_Leave restores
        ' white.
        CB_SUEIN.BackColor = System.Drawing.Color.Red
        iBS_SetStatusText("Aktiviert: Es wird nur nach dem Anfang gesucht [Beginnt mit...]")
        Me.Refresh()
    End Sub

    Private Sub CB_SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SUEIN.KeyDown
        Select Case e.KeyValue
            Case 38             'Pfeil hoch
                ' Arrow down and Enter hand focus to the search box. Arrow up keeps it on the
                ' checkbox.
                CB_SUEIN.Focus()
            Case 40             'Pfeil runter
                SUEIN.Focus()

            Case 39             'Pfeil rechts
            Case 37             'Pfeil links
            Case 34             'P-down
            Case 33             'P-UP
            Case 36             'home

            Case 13             'Enter
                SUEIN.Focus()

            Case 35             'End-Taste

        End Select
    End Sub

    Private Sub CB_SUEIN_Leave(sender As Object, e As EventArgs) Handles CB_SUEIN.Leave
        CB_SUEIN.BackColor = System.Drawing.Color.White
        ' Whenever the checkbox loses focus, focus is forced into the search box.
        SUEIN.Focus()
    End Sub

    ''' <summary>
    ''' The search runs on every change of the text, so the list is narrowed letter by letter while
    ''' typing.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim SU As String
        Dim Beginnt_Mit As Boolean = True
        SU = iBSStr(SUEIN.Value).Trim

        ' Empty or whitespace-only input starts no search and leaves the list as it is.
        If SU = "" Then Return

        ' A leading '#' switches to starts-with matching and is stripped. Example: "#mil" searches
        ' "mil" with Beginnt_Mit True, "mil" searches with False, and "#" alone starts no search.
        If SU.Substring(0, 1) = "#" Then        'mit B.M...
            Dim LAE As Integer
            LAE = SU.Length
            If LAE = 1 Then Return
            Beginnt_Mit = True
            SU = SU.Substring(1, LAE - 1)
        Else
            Beginnt_Mit = False
        End If

        ' Input arrives in lower case because L_START sets CharacterCasing.Lower on SUEIN; the
        ' search runs against dvKASMAT.
        SUCHEN(dvKASMAT, SU, Beginnt_Mit)
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        ' StartMerker is true while L_START runs, so keystrokes during startup are ignored.
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case 38             'Pfeil hoch
                CB_SUEIN.Focus()
            Case 40             'Pfeil runter
            Case 39             'Pfeil rechts
            Case 37             'Pfeil links
            Case 34             'P-down
            Case 33             'P-UP
            Case 36             'home

            Case 13             'Enter
                ' Enter ends the search: focus goes to the MAANZ list and the search box is hidden
                ' again, so tsm_F must make it visible the next time.
                MAANZ.Focus()
                SUEIN.Visible = False
            Case 35             'End-Taste

        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
    End Sub

#End Region

#Region "LOCALs"

    ''' <summary>
    ''' ART "AUS" hides the bar; any other value resets it to 0, shows it and sets Maximum to V_MAX,
    ''' so a caller must pass the total before stepping.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Width = 200
            UPB.Show()
            UPB.Maximum = V_MAX
            ' With UPB_WiN the themed fill stays in use. Otherwise the themed element is made
            ' transparent so the colours UPB_FARBE_V and UPB_FARBE_H become visible.
            If BAR_Global.UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else

                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            ' A step of 1 means each step advances the bar by one unit, so V_MAX equals the number
            ' of steps to full.
            UPB.Step = 1
        End If
    End Sub


    Private Sub L_START()
        ' Access is refused when VerboteneVarianten contains "020" anywhere. The user then gets a
        ' one-button message and the form closes without loading any data.
        If BAR_Global.VerboteneVarianten.IndexOf("020") >= 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
            Close()
        Else

            KASOUT.START_INI()
            L_SCHRIST()
            Call BAR_Subs.PALAB(Me)
            H_COPY.Visible = False
            CB_LOE.Visible = False
            ' StartMerker stays true until the end of startup to block SUEIN_KeyDown.
            StartMerker = True
            SCHRITT.Height = 25
            SCHRITT.Value = 1

            UPB.Width = 200
            SUEIN.Visible = False
            ' A connection failure is not reported here. It only sets DollarStatus to -999, and
            ' startup goes on to the status check after L_HOLE_VG.
            Try
                cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                cnnPGMDBIBS.Open()
                cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
                cnnPGMKAIBS.Open()
            Catch ex As Exception
                BAR_Global.DollarStatus = -999
            End Try


            ' All five grids are hidden and docked to fill, so they share one area and the Enter
            ' handlers decide which one is visible.
            MAANZ.Hide()
            MAANZ.Dock = DockStyle.Fill
            XXANZ.Hide()
            XXANZ.Dock = DockStyle.Fill
            KAANZ.Hide()
            KAANZ.Dock = DockStyle.Fill
            WGANZ.Hide()
            WGANZ.Dock = DockStyle.Fill
            MWANZ.Hide()
            MWANZ.Dock = DockStyle.Fill

            Me.Text = "[" & BAR_Global.MA_FIRMA & "] · " & Me_Text
            Me.AutoScroll = True
            iBS_SetStatusTextWidth(9999)                     'Statuszeile un den rechten Rand "schieben"
            iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
            iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

            Me.AutoScaleMode = AutoScaleMode.Dpi
            Call L_HOLE_VG()
            ' A negative status after L_HOLE_VG ends the form through L_ENDE, and none of the
            ' later lookups are loaded.
            If BAR_Global.DollarStatus < 0 Then
                Call L_ENDE()
                Exit Sub
            End If
            Call L_HOLE_SM()                                          'Monatsnamen holen
            Call L_HOLE_KT()
            Call L_HOLE_KA()
            Call L_HOLE_WG()
            Call L_HOLE_MW()
            ' Outside batch mode L_HOLE_MA runs here; it is called again unconditionally before
            ' L_ANZ below.
            If Not tsm_BATCH.Checked Then L_HOLE_MA()
            H_ME.DataSource = BAR_Subs.Lese_Mengeneinheiten()
            H_ME.DisplayMember = "ME"
            H_ME.ValueMember = "ME"
            Dim da As Odbc.OdbcCommand
            da = New Odbc.OdbcCommand
            da.Parameters.Clear()
            Try
                da.Connection = cnnPGMKAIBS
                ' The filter FIRMA = -1 fills the table only with KASMAT rows whose FIRMA is -1.
                ' This gives the adapter the column structure that the command builder needs to
                ' generate its commands.
                da.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = -1"
                da.CommandType = CommandType.Text
                daKASMAT.SelectCommand = da
                dtKASMAT = New DataTable
                daKASMAT.Fill(dtKASMAT)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Finally
            End Try
            Try
                ' GetInsertCommand(True) and its update and delete counterparts name parameters
                ' after the columns. A failure is reported through Fehlermeldung and startup
                ' continues without those commands.
                cbKASMAT = New Odbc.OdbcCommandBuilder(daKASMAT)
                daKASMAT.InsertCommand = cbKASMAT.GetInsertCommand(True)
                daKASMAT.UpdateCommand = cbKASMAT.GetUpdateCommand(True)
                daKASMAT.DeleteCommand = cbKASMAT.GetDeleteCommand(True)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Finally
            End Try
            Dim daE As Odbc.OdbcCommand
            daE = New Odbc.OdbcCommand
            daE.Parameters.Clear()
            Try
                daE.Connection = cnnPGMKAIBS
                ' Same preparation as for KASMAT, for the KASEKT table and its adapter.
                daE.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = -1"
                daE.CommandType = CommandType.Text
                daKASEKT.SelectCommand = daE
                dtKASEKT = New DataTable
                daKASEKT.Fill(dtKASEKT)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Finally
            End Try
            Try
                cbKASEKT = New Odbc.OdbcCommandBuilder(daKASEKT)
                daKASEKT.InsertCommand = cbKASEKT.GetInsertCommand(True)
                daKASEKT.UpdateCommand = cbKASEKT.GetUpdateCommand(True)
                daKASEKT.DeleteCommand = cbKASEKT.GetDeleteCommand(True)
            Catch ex As Exception
                MessageBox.Show("Fehler beim Insertbuilder 'KASEKT'!?", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Finally
            End Try
            ' Tooltips end up enabled only when both the global TOOLTIP_EIN switch and the tsm_TT
            ' menu item are on. If the global switch is off, the menu item is unchecked as well.
            UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
            UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
            If Not BAR_Global.TOOLTIP_EIN Then
                tsm_TT.Checked = False
                UTOOLTIP.Enabled = False
            Else
                If tsm_TT.Checked Then
                Else
                    UTOOLTIP.Enabled = False
                End If
            End If
            SUEIN.Visible = False
            ' The search box is placed 10 pixels right of the splitter and sized to the remaining
            ' width of SPLITTER_VER, so it overlays the area of the grids.
            SUEIN.Location = New System.Drawing.Point((Me.SPLITTER_VER.SplitterDistance + 10), 26)
            SUEIN.Width = Me.SPLITTER_VER.Width - Me.SPLITTER_VER.SplitterDistance - 10
            SUEIN.Appearance.ForeColor = System.Drawing.Color.Black
            SUEIN.Appearance.BackColor = System.Drawing.Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower

            L_HOLE_MA()
            L_ANZ()
            ' The background worker is started only in batch mode, after L_ANZ; StartMerker is
            ' released after that start.
            If tsm_BATCH.Checked Then BGW.RunWorkerAsync()
            StartMerker = False
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order: a global "Bold" wins, then the tsm_SCHRIST menu item, then a global
    ''' "Regular". Any other setting with the menu unchecked leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        Dim vctrl As System.Windows.Forms.Control
        If BAR_Global.SCHRIST = "Bold" Then
            ' Only the form's direct child controls are changed. Controls nested in containers
            ' keep their own fonts unless they inherit them.
            For Each vctrl In Controls
                vctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!,
                                                 System.Drawing.FontStyle.Bold)
            Next
            ' With the global bold setting H_NUMMER gets 9 point instead of 8; the menu-driven
            ' bold branch leaves it as set by the loop.
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 9.0!, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked Then
            For Each vctrl In Controls
                vctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!,
                                                 System.Drawing.FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each vctrl In Controls
                vctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!,
                                             System.Drawing.FontStyle.Regular)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        End If

    End Sub
#End Region

#Region "ULTRAGRID H_ME"

    Private Sub H_ME_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles H_ME.InitializeLayout
        Try
            Dim band = e.Layout.Bands(0)
            H_ME.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            H_ME.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            band.ColHeadersVisible = True
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim col_position As Integer
            '=========================================================================================================
            'Überschriften vorbereiten
            '=========================================================================================================
            For Each col In band.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Column keys are compared in lower case, so the match does not depend on the
                ' source's capitalisation. Only ME__, BEZ_ and KZME stay visible; every other
                ' column is hidden.
                Select Case col.Key.ToLower
                    Case "me__"
                        col.Header.Caption = "ME"
                        col.Width = 60
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "bez_"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "kzme"
                        col.Header.Caption = "Nr"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        col.Hidden = True
                End Select
            Next

            '=========================================================================================================
            'Spaltenreihenfolge bestimmen
            '=========================================================================================================
            col_position = -1
            ' Positions are handed out by counting up from -1, giving ME__ 0, BEZ_ 1 and KZME 2. A
            ' missing column makes the lookup throw, and the error goes to Fehlermeldung.
            col_position = col_position + 1
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = col_position
            col_position = col_position + 1
            e.Layout.Bands(0).Columns("BEZ_").Header.VisiblePosition = col_position
            col_position = col_position + 1
            e.Layout.Bands(0).Columns("KZME").Header.VisiblePosition = col_position

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

#End Region

End Class
