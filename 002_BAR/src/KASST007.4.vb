' Handles the events of the project-kind checkboxes, two flag checkboxes, the comment field and
' the search box, and starts the form. Each Enter handler switches ebene from 1 to 2 once through
' L_SCHALTEN, shows a status text, stores the field name in AKT_FELD and highlights the control;
' the Leave handlers undo the highlight. Up, Down and Enter move focus along a fixed chain CB_K,
' CB_E, CB_J, CB_P, CB_G, CB_S, CB_O, CB_LOESCHEN, CB_ARCHIV, KOMMENTAR, F8. L_START checks
' access, opens two ODBC connections, loads data through L_HOLE_VG and L_HOLE_ST and prepares the
' KASPST adapter before L_ANZ displays. B_SUCH keeps a duplicate-free search history in SUEIN and
' reloads through L_HOLE_ST.
Imports System.Data.Odbc
Imports GL

Partial Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Inits"

    ''' <summary>
    ''' The group CB_A, CB_K, CB_E, CB_J, CB_P, CB_G, CB_S and CB_O acts like radio buttons. If CB_E
    ''' is checked after the click, the other seven are cleared. Otherwise it is set back to
    ''' checked, so this handler never leaves CB_E unchecked.
    ''' </summary>
    Private Sub CB_E_click(sender As Object, e As EventArgs) Handles CB_E.Click
        ' The first interaction with any field moves ebene from 1 to 2 and calls L_SCHALTEN. Later
        ' events skip the call because ebene is no longer 1. Any other ebene value is left alone.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        If CB_E.Checked Then
            CB_A.Checked = False
            CB_K.Checked = False
            CB_J.Checked = False
            CB_P.Checked = False
            CB_G.Checked = False
            CB_S.Checked = False
            CB_O.Checked = False
        Else
            CB_E.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The status text names the meaning of the box. AKT_FELD records the focused field as a
    ''' string, and FARBE_AKT_H marks it until CB_E_Leave restores the gray.
    ''' </summary>
    Private Sub CB_E_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_E.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Eigen erstelltes Projekt.")
        ' Refresh repaints the form so the new status text and colour show at once rather than
        ' after the event returns.
        Refresh()
        AKT_FELD = "CB_E"
        CB_E.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Key values are Windows virtual-key codes. Up (38) goes back to CB_K. Down (40) and Enter
    ''' (13) go on to CB_J. Value 127 clicks F7. Right, Left, PageDown, Home and End (39, 37, 34,
    ''' 36, 35) are listed but do nothing. e.Handled is not set.
    ''' </summary>
    Private Sub CB_E_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_E.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_K.Focus()
            Case 40
                CB_J.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_J.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_E_Leave(sender As Object, e As EventArgs) Handles CB_E.Leave
        iBS_SetStatusText("")
        Refresh()
        ' ARGB 255,240,240,240 is an opaque light gray. It is a literal here, not FARBE_ANZ_H as
        ' KOMMENTAR_Leave uses, so changing the colour scheme means editing every Leave handler.
        CB_E.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Same exclusive-group rule as CB_E: checking CB_J clears the other seven, and a click that
    ''' unchecks it is reverted.
    ''' </summary>
    Private Sub CB_J_click(sender As Object, e As EventArgs) Handles CB_J.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        If CB_J.Checked Then
            CB_A.Checked = False
            CB_K.Checked = False
            CB_E.Checked = False
            CB_P.Checked = False
            CB_G.Checked = False
            CB_S.Checked = False
            CB_O.Checked = False
        Else
            CB_J.Checked = True
        End If
    End Sub

    Private Sub CB_J_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_J.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Jahresvertrag.")
        Refresh()
        AKT_FELD = "CB_J"
        CB_J.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_E; Down and Enter continue to CB_P.
    ''' </summary>
    Private Sub CB_J_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_J.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_E.Focus()
            Case 40
                CB_P.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_P.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_J_Leave(sender As Object, e As EventArgs) Handles CB_J.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_J.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Checking CB_P clears the other seven group members; unchecking it by click is reverted.
    ''' </summary>
    Private Sub CB_P_click(sender As Object, e As EventArgs) Handles CB_P.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        If CB_P.Checked Then
            CB_A.Checked = False
            CB_K.Checked = False
            CB_E.Checked = False
            CB_J.Checked = False
            CB_G.Checked = False
            CB_S.Checked = False
            CB_O.Checked = False
        Else
            CB_P.Checked = True
        End If
    End Sub

    Private Sub CB_P_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_P.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Pauschalangebot.")
        Refresh()
        AKT_FELD = "CB_P"
        CB_P.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_J; Down and Enter continue to CB_G.
    ''' </summary>
    Private Sub CB_P_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_P.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_J.Focus()
            Case 40
                CB_G.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_G.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_P_Leave(sender As Object, e As EventArgs) Handles CB_P.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_P.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_G_click(sender As Object, e As EventArgs) Handles CB_G.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Although its status text describes a lock on further editing, CB_G belongs to the
        ' exclusive group. Selecting it clears the project kind such as CB_E or CB_J, and
        ' selecting any kind clears CB_G.
        If CB_G.Checked Then
            CB_A.Checked = False
            CB_K.Checked = False
            CB_E.Checked = False
            CB_J.Checked = False
            CB_P.Checked = False
            CB_S.Checked = False
            CB_O.Checked = False
        Else
            CB_G.Checked = True
        End If
    End Sub

    Private Sub CB_G_Enter(sender As Object, e As EventArgs) Handles CB_G.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Aktiviert: Das Projekt ist für die weitere Bearbeitung gesperrt.")
        Refresh()
        AKT_FELD = "CB_G"
        CB_G.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_P; Down and Enter continue to CB_S.
    ''' </summary>
    Private Sub CB_G_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_G.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_P.Focus()
            Case 40
                CB_S.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_S.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_G_Leave(sender As Object, e As EventArgs) Handles CB_G.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_G.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_S_click(sender As Object, e As EventArgs) Handles CB_S.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Checking CB_S clears the other seven group members; unchecking it by click is reverted.
        If CB_S.Checked Then
            CB_A.Checked = False
            CB_K.Checked = False
            CB_E.Checked = False
            CB_J.Checked = False
            CB_P.Checked = False
            CB_G.Checked = False
            CB_O.Checked = False
        Else
            CB_S.Checked = True
        End If
    End Sub

    Private Sub CB_S_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Sonstige Kennzeichnung.")
        Refresh()
        AKT_FELD = "CB_S"
        CB_S.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_G; Down and Enter continue to CB_O.
    ''' </summary>
    Private Sub CB_S_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_S.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_G.Focus()
            Case 40
                CB_O.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_O.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_S_Leave(sender As Object, e As EventArgs) Handles CB_S.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_S.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_O_click(sender As Object, e As EventArgs) Handles CB_O.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Checking CB_O clears the other seven group members; unchecking it by click is reverted.
        If CB_O.Checked Then
            CB_A.Checked = False
            CB_K.Checked = False
            CB_E.Checked = False
            CB_J.Checked = False
            CB_P.Checked = False
            CB_G.Checked = False
            CB_S.Checked = False
        Else
            CB_O.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other Enter handlers, the colour is set before AKT_FELD. Neither step depends on
    ''' the other.
    ''' </summary>
    Private Sub CB_O_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_O.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Ohne Kennzeichnung.")
        Refresh()
        CB_O.BackColor = FARBE_AKT_H
        AKT_FELD = "CB_O"
    End Sub

    ''' <summary>
    ''' Down and Enter leave the exclusive group and move to CB_LOESCHEN.
    ''' </summary>
    Private Sub CB_O_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_O.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_S.Focus()
            Case 40
                CB_LOESCHEN.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_LOESCHEN.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_O_Leave(sender As Object, e As EventArgs) Handles CB_O.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_O.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' CB_LOESCHEN and CB_ARCHIV are never cleared by the group's click handlers. They toggle
    ''' independently of the project kind.
    ''' </summary>
    Private Sub CB_LOESCHEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LOESCHEN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Aktiviert: Projekte mit diesem Kennzeichen werden beim 'Löschprogramm' (=Programmvariante 700) automatisch gelöscht!")
        Refresh()
        CB_LOESCHEN.BackColor = FARBE_AKT_H
        AKT_FELD = "CB_LOESCHEN"
    End Sub

    ''' <summary>
    ''' Up returns to CB_O; Down and Enter continue to CB_ARCHIV.
    ''' </summary>
    Private Sub CB_LOESCHEN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_LOESCHEN.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_O.Focus()
            Case 40
                CB_ARCHIV.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_ARCHIV.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_LOESCHEN_Leave(sender As Object, e As EventArgs) Handles CB_LOESCHEN.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_LOESCHEN.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_ARCHIV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ARCHIV.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        iBS_SetStatusText("Aktiviert: In diesen Projekten können keine Kosten mehr erfasst oder geändert werden (Bauleitervariante). Ausserdem werden die Zuschlagsfaktoren dieses Projektes geschützt!")
        Refresh()
        CB_ARCHIV.BackColor = FARBE_AKT_H
        AKT_FELD = "CB_ARCHIV"
    End Sub

    ''' <summary>
    ''' Up returns to CB_LOESCHEN; Down and Enter move into the comment field.
    ''' </summary>
    Private Sub CB_ARCHIV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_ARCHIV.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_LOESCHEN.Focus()
            Case 40
                KOMMENTAR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                KOMMENTAR.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_ARCHIV_Leave(sender As Object, e As EventArgs) Handles CB_ARCHIV.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_ARCHIV.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' KOMMENTAR is styled through its Appearance object with both fore and back colour, so
    ''' KOMMENTAR_Leave restores both from FARBE_ANZ_V and FARBE_ANZ_H.
    ''' </summary>
    Private Sub KOMMENTAR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KOMMENTAR"
        KOMMENTAR.Appearance.ForeColor = FARBE_AKT_V
        KOMMENTAR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' The chain ends here: Down and Enter move to F8, Up returns to CB_ARCHIV.
    ''' </summary>
    Private Sub KOMMENTAR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KOMMENTAR.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_ARCHIV.Focus()
            Case 40
                F8.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                F8.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub KOMMENTAR_Leave(sender As Object, e As EventArgs) Handles KOMMENTAR.Leave
        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()
    End Sub


#End Region

#Region "Suchfuntionen"

    ''' <summary>
    ''' StartMerker is set True in L_START before the data is loaded. While it is True, the search
    ''' does nothing.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click

        If StartMerker Then Exit Sub

        Dim VG_Such As String = CStr(SUEIN.Value)
        Dim Merk As Boolean = False

        ' The loop compares each history entry's text with the current value. For example,
        ' searching "bau" twice adds it only on the first search, so the dropdown keeps no
        ' duplicate entries.
        For i = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = VG_Such Then
                Merk = True
                Exit For
            End If
        Next i
        If Merk = False Then
            SUEIN.Items.Add(VG_Such)
        End If

        StartMerker = False
        ' L_HOLE_ST reloads the list using the search value now in SUEIN.
        L_HOLE_ST()
    End Sub

    ''' <summary>
    ''' Live search runs only when SUEIN_AKTIV is True and the text has at least SUEIN_AB
    ''' characters. With SUEIN_AB = 3, typing "ba" does nothing and "bau" triggers B_SUCH.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        If SUEIN_AKTIV = False Then Exit Sub
        Dim Ltext As Integer = SUEIN.TextLength
        If SUEIN_AB > Ltext Then
            Exit Sub
        End If

        B_SUCH.PerformClick()

        ' After the search, focus returns to SUEIN with the caret after the last character, so
        ' typing continues at the end of the term.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub

    ''' <summary>
    ''' Wheat marks the box when live search is on, WhiteSmoke when it is off. Both cases force
    ''' lower-case input, so search terms and history entries are lower case.
    ''' </summary>
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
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
    ''' Only Enter (13) starts a search here; the other navigation keys are listed without action.
    ''' The StartMerker guard ignores keys during startup.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 33
            Case 36
            Case 13
                B_SUCH.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the search box puts focus on B_SUCH.
    ''' </summary>
    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        B_SUCH.Focus()
    End Sub

#End Region

#Region "Pogramm starten und Schriftarten definieren"

    ''' <summary>
    ''' ART "AUS" hides the progress bar. Any other value resets it to 0, shows it, sets Maximum to
    ''' V_MAX and uses step 1, so each step advances by one of V_MAX units.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX

            ' UPB_WiN keeps the themed fill. Otherwise alpha is taken from the appearance and the
            ' bar uses the UPB_FARBE_V and UPB_FARBE_H colours.
            If (UPB_WiN = True) Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' The startup order matters. Access check, START_INI, fonts and PALAB run first. The
    ''' connections must open before L_HOLE_VG, L_HOLE_ST and the KASPST adapter use them, and L_ANZ
    ''' runs last.
    ''' </summary>
    Private Sub L_START()

        'Sperre für bestimmte Mandanten einbauen 
        If VerboteneVarianten.IndexOf("007") >= 0 Then
            ' ASKText is built as keyed items: T0 to T5 are message lines, B0 to B5 button
            ' captions and BI the icon. ASK shows the message, then the form closes without
            ' opening connections. The check matches any occurrence of "007" in
            ' VerboteneVarianten.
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
            Me.Close()
            Exit Sub
        End If
        'Sperre Ende

        Call START_INI()

        'Schriftart und Schriftgröße zuweisen
        Call L_SCHRIST()

        Dim PalCommand As OdbcCommand
        Call PALAB(Me)
        ' StartMerker is set before loading, so B_SUCH and SUEIN key events raised during the rest
        ' of startup return early.
        StartMerker = True

        Try

            ' A failed connection sets DollarStatus to -999, is reported and ends the start.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Dim neuer_Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        End Try

        ' STANZ is hidden only after both connections opened. On failure the method has already
        ' exited.
        STANZ.Hide()

        ' Title format is "[" + ST_FIRMA + "] · " + Me_Text.
        Text = "[" & ST_FIRMA & "] · " & Me_Text

        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = AutoScaleMode.Dpi

        Call L_HOLE_VG()
        L_HOLE_ST()

        PalCommand = New OdbcCommand
        PalCommand.Parameters.Clear()
        Try
            With PalCommand
                .Connection = cnnPGMKAIBS
                ' The FIRMA = -1 filter fills dtKASPST with the KASPST columns and any rows having
                ' FIRMA -1. This gives the command builder a single-table select to derive its
                ' commands from.
                .CommandText = "SELECT * FROM KASPST WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKASPST.SelectCommand = PalCommand

            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' The OdbcCommandBuilder derives insert, update and delete from the select. Passing
            ' True makes parameter names follow column names. A failure here exits before
            ' H_NUMMER, tooltips and L_ANZ are set up.
            cbKASPST = New OdbcCommandBuilder(daKASPST)
            daKASPST.InsertCommand = cbKASPST.GetInsertCommand(True)
            daKASPST.UpdateCommand = cbKASPST.GetUpdateCommand(True)
            daKASPST.DeleteCommand = cbKASPST.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' H_NUMMER starts with the value of ma_1.
        H_NUMMER.Value = ma_1
        'Tooltips anzeigen oder nicht anzeigen

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips end up enabled only when TOOLTIP_EIN is True and tsm_TT is checked. When
        ' TOOLTIP_EIN is False, the menu item is unticked too.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        Call L_ANZ()

    End Sub

    ''' <summary>
    ''' Only controls directly in Me.Controls get the font. SCHRIST "Bold" gives bold 8 and a bold 9
    ''' H_NUMMER. Otherwise a checked tsm_SCHRIST gives bold 8 without a separate H_NUMMER font.
    ''' "Regular" gives regular 8 with bold 8 H_NUMMER. Any other case leaves fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
    End Sub

    ''' <summary>
    ''' The notice appears only when the item is now checked. Reopening tsm_OPTIONEN afterwards
    ''' keeps the options menu open for further choices.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked Then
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

        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region

End Class
