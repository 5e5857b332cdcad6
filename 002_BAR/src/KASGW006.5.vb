' Handles data entry, keyboard navigation and startup for a form that edits one KASGEW record,
' which holds up to ten Bieter IDs in the columns SUB01 to SUB10 of the first row of dtKASGEW. The
' Enter, Leave and KeyDown handlers share the form state ebene, AKT_FELD and the colour pairs, and
' they chain focus from BEZ2 to BIANZ to KOM. The SUEIN search box and B_SUCH feed L_HOLE_GW.
' L_START must run first: it opens both connections, fills DD_TYP, loads dtKASGEW and builds the
' adapter commands that later saves depend on. Messages go through ASK after ASKText is rebuilt
' with PutItemID and DollarStatus is reset to 0.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System
Imports System.Math
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Neither '/' nor '|' may stay in BEZ1. The two checks run one after the other, so "A/B|C"
    ''' shows two notices and ends as "A-B-C".
    ''' </summary>
    Private Sub BEZ1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ1.Leave

        If BEZ1.Text.IndexOf("/") >= 0 Then
            ' ASKText is cleared first so that no keys from an earlier dialog carry over. All keys
            ' T0–T5, B0–B5 and BI are set, including the blank ones.
            ASKText = ""
            PutItemID(ASKText, "T0", "In der Bezeichnung darf kein '/' vorkommen!")
            PutItemID(ASKText, "T1", "Das Zeichen '/' wird jetzt durch das Zeichen '-' ersetzt!")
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
            ' Nothing here reads the result of ASK, so the replacement below runs whatever the
            ' dialog returns.
            DollarStatus = 0
            ASK()
            BEZ1.Text = BEZ1.Text.Replace("/", "-")
        End If

        If BEZ1.Text.IndexOf("|") >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In der Bezeichnung darf kein '|' vorkommen!")
            PutItemID(ASKText, "T1", "Das Zeichen '|' wird jetzt durch das Zeichen '-' ersetzt!")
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
            BEZ1.Text = BEZ1.Text.Replace("|", "-")
        End If

        ' Restores the display colours (FARBE_ANZ_*) that the matching Enter handler swapped for
        ' the active colours (FARBE_AKT_*).
        BEZ1.Appearance.ForeColor = FARBE_ANZ_V
        BEZ1.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' The first entry into an edit field while ebene is 1 raises it to 2 and calls L_SCHALTEN.
    ''' Later entries at level 2 skip that call. AKT_FELD records the name of the focused field.
    ''' </summary>
    Private Sub BEZ2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ2.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZ2"

        BEZ2.Appearance.ForeColor = FARBE_AKT_V
        BEZ2.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub BEZ2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ2.KeyDown

        ' Key codes: 13 Enter and 40 Down move to the BIANZ grid, 38 Up moves to BEZ1, and 127
        ' Delete triggers F7.
        Select Case e.KeyValue
            Case 13
                BIANZ.Focus()
            Case 38
                BEZ1.Focus()
            Case 40
                BIANZ.Focus()
            Case 127
                F7.PerformClick()
        End Select

    End Sub

    Private Sub BEZ2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ2.Leave

        BEZ2.Appearance.ForeColor = FARBE_ANZ_V
        BEZ2.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub RAB_PRO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAB_PRO.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RAB_PRO"

        RAB_PRO.Appearance.ForeColor = FARBE_AKT_V
        RAB_PRO.Appearance.BackColor = FARBE_AKT_H

        ' This status text shows only while RAB_PRO has focus, because RAB_PRO_Leave clears it.
        iBS_SetStatusText("Rabattsatz in % für diese Warengruppe")
        Refresh()

    End Sub

    Private Sub RAB_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RAB_PRO.KeyDown

        ' Up returns to BEZ2 rather than BEZ1. Enter and Down go to BIANZ, just as they do from
        ' BEZ2.
        Select Case e.KeyValue
            Case 13
                BIANZ.Focus()
            Case 38
                BEZ2.Focus()
            Case 40
                BIANZ.Focus()
            Case 127
                F7.PerformClick()
        End Select

    End Sub

    Private Sub RAB_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAB_PRO.Leave

        RAB_PRO.Appearance.ForeColor = FARBE_ANZ_V
        RAB_PRO.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' The menu item forwards to B_BIETER so that both take the same guards and the same dialog
    ''' path.
    ''' </summary>
    Private Sub tsm_BIETER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BIETER.Click

        B_BIETER.PerformClick()

    End Sub

    Private Sub B_BIETER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BIETER.Click

        ' StartMerker is True while L_START is still setting up the form, so no dialog opens
        ' during startup.
        If StartMerker = True Then Exit Sub

        ' Counts the grid rows one by one. With 10 rows, iCOUNT is 10, which is greater than 9, so
        ' an eleventh entry is refused before any dialog opens.
        Dim iCOUNT As Integer = 0
        For Each oRow As UltraGridRow In BIANZ.Rows
            iCOUNT = iCOUNT + 1
        Next
        If iCOUNT > 9 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es können nur maximal '10' Bieter gespeichert werden!")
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
            Exit Sub
        End If

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        Dim iBieter As Integer = 0

        ' When VerboteneVarianten contains "002", the selection comes from the PASUCH dialog
        ' instead of GLADRESSEN. The chosen ID is read from DollarStatus after the dialog closes,
        ' and DollarStatus is then reset to 0.
        If VerboteneVarianten.IndexOf("002") >= 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim PASUCH As New PASUCH
            PASUCH.ShowInTaskbar = False
            Try
                ' The form stays disabled while the modal dialog is open. Finally re-enables it
                ' and disposes the dialog even on error, and an exception exits before any slot is
                ' written.
                Me.Enabled = False
                PASUCH.ShowDialog()

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ein As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                Me.Enabled = True
                PASUCH.Dispose()
            End Try
            iBieter = DollarStatus
            DollarStatus = 0
            ' The ID goes into the first SUB slot whose value is 0. For example, with SUB01=5 and
            ' SUB02=0 it lands in SUB02. If SUB01 to SUB09 are all non-zero, SUB10 is overwritten
            ' whatever it holds. dtKASGEW must contain a row at index 0.
            If iBSInt(dtKASGEW.Rows(0).Item("SUB01")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB01") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB02")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB02") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB03")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB03") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB04")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB04") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB05")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB05") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB06")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB06") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB07")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB07") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB08")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB08") = iBieter
            ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB09")) = 0 Then
                dtKASGEW.Rows(0).Item("SUB09") = iBieter
            Else
                dtKASGEW.Rows(0).Item("SUB10") = iBieter
            End If
            ' L_HOLE_BI refreshes from the updated row. Exit Sub keeps the GLADRESSEN path below
            ' from also running.
            L_HOLE_BI()
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim AdressAuswahl As GLADRESSEN = Nothing
        Try
            ' The address dialog opens in return mode with a start ID of 0, since iBieter is still
            ' 0 on this path. Only an OK result writes a slot, and the ID is the first column of
            ' RueckdrGLADRES.
            AdressAuswahl = New GLADRESSEN
            AdressAuswahl.EinMitRueckgabe = True
            AdressAuswahl.EinRueckIDENT = iBieter
            AdressAuswahl.EinReiter = ""
            If AdressAuswahl.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                iBieter = iBSInt(AdressAuswahl.RueckdrGLADRES.ItemArray(0))
                ' Uses the same first-free-slot rule as the PASUCH path above.
                If iBSInt(dtKASGEW.Rows(0).Item("SUB01")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB01") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB02")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB02") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB03")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB03") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB04")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB04") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB05")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB05") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB06")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB06") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB07")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB07") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB08")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB08") = iBieter
                ElseIf iBSInt(dtKASGEW.Rows(0).Item("SUB09")) = 0 Then
                    dtKASGEW.Rows(0).Item("SUB09") = iBieter
                Else
                    dtKASGEW.Rows(0).Item("SUB10") = iBieter
                End If
                L_HOLE_BI()
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ein As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' The dialog is closed and disposed only if its constructor succeeded, so a failure
            ' inside New does not cause a second error here.
            If Not AdressAuswahl Is Nothing Then
                AdressAuswahl.Close()
                AdressAuswahl.Dispose()
            End If
        End Try

    End Sub

    Private Sub BIANZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIANZ.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BIANZ"

        BIANZ.ForeColor = FARBE_AKT_V
        BIANZ.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub BIANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BIANZ.KeyDown

        ' From the grid, Enter and Down move to KOM and Up moves back to BEZ2.
        Select Case e.KeyValue
            Case 13
                KOM.Focus()
            Case 38
                BEZ2.Focus()
            Case 40
                KOM.Focus()
            Case 127
                F7.PerformClick()
        End Select

    End Sub

    Private Sub BIANZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIANZ.Leave

        BIANZ.ForeColor = FARBE_ANZ_V
        BIANZ.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub KOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOM.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KOM"
        KOM.Appearance.ForeColor = FARBE_AKT_V
        KOM.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOM.KeyDown

        ' KOM handles only Delete and Up. Up goes straight to BEZ2, skipping BIANZ, and Enter and
        ' Down do nothing here.
        Select Case e.KeyValue
            Case 127
                F7.PerformClick()
            Case 38
                BEZ2.Focus()
        End Select

    End Sub

    Private Sub KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOM.Leave

        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Adds the current search text to the SUEIN list only if no existing item has the same
    ''' ToString, so repeated searches leave no duplicates. It then reloads through L_HOLE_GW.
    ''' </summary>
    Private Sub B_SUCH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_SUCH.Click

        If StartMerker = True Then Exit Sub
        Dim AKT_INS As String = SUEIN.Value
        Dim iMERKER As Boolean = False
        For i As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = AKT_INS Then
                iMERKER = True
                Exit For
            End If
        Next
        If iMERKER = False Then
            SUEIN.Items.Add(AKT_INS)
        End If
        StartMerker = False
        L_HOLE_GW()

    End Sub

    Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SUEIN.TextChanged

        ' Live search runs only when SUEIN_AKTIV is set and the text has reached SUEIN_AB
        ' characters. With SUEIN_AB = 3, "ab" does nothing and "abc" searches.
        If SUEIN_AKTIV = False Then Exit Sub
        Dim iLAENGE As Integer = SUEIN.TextLength
        If SUEIN_AB > iLAENGE Then Exit Sub

        B_SUCH.PerformClick()

        ' Focus and the caret are put back at the end of the text after the search, so typing can
        ' continue.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub

    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter

        ' The colour tells the user whether live search is on: Wheat when it is active, WhiteSmoke
        ' when only Enter searches. Both modes force lower-case input.
        If SUEIN_AKTIV Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown

        ' While live search is off, the Enter key is how a search is started.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case 13
                B_SUCH.PerformClick()

        End Select

    End Sub

    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave

        B_SUCH.Focus()

    End Sub

    ''' <summary>
    ''' ART "AUS" only hides UPB. Any other value resets it to 0, shows it with Maximum V_MAX and
    ''' Step 1, and uses either the theme fill or the configured colours, depending on UPB_WiN.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Int32)

        If ART = "AUS" Then

            UPB.Hide()

        Else

            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1

        End If

    End Sub

    Private Sub L_START()

        ' Without access under variant "006", the form closes right after the notice and no
        ' connection is opened.
        If VerboteneVarianten.IndexOf("006") >= 0 Then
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

        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)
        Dim aDT As DataTable
        ' StartMerker is set here so that button and key handlers ignore events raised while the
        ' controls are filled.
        StartMerker = True
        DD_TYP.BackColor = HeaderFarbe

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed connection only sets DollarStatus to -999, with no message. Startup
            ' continues, and the loads below then hit their own error handlers.
            DollarStatus = -999
        End Try
        GWANZ.Hide()

        Me.Text = "[" & GW_FIRMA & "] · " & Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi

        ' DD_TYP is bound to a fixed table of key letters, so DD_TYP.Value holds "P", "W", "G",
        ' "L" or "S". ma_1 sets the default, which a non-empty GRUPPEN_TYP then overrides.
        aDT = New DataTable
        aDT.Columns.Add("KEY", GetType(String))
        aDT.Columns.Add("BEZ", GetType(String))
        aDT.Rows.Add("P", "Gewerke")
        aDT.Rows.Add("W", "Warengruppen")
        aDT.Rows.Add("G", "Geräte")
        aDT.Rows.Add("L", "Lohngruppen")
        aDT.Rows.Add("S", "Stammteilleistungen")
        DD_TYP.DataSource = aDT
        DD_TYP.ValueMember = "KEY"
        DD_TYP.DisplayMember = "BEZ"
        L_HOLE_VG()
        DD_TYP.Value = ma_1
        If GRUPPEN_TYP <> "" Then DD_TYP.Value = GRUPPEN_TYP

        ' DD_TYP already has its value at this point, so the first L_HOLE_GW load uses the chosen
        ' type.
        L_HOLE_GW()

        Dim dacom As New OdbcCommand
        dacom.Parameters.Clear()
        Try
            dacom.Connection = cnnPGMKAIBS
            ' Fills dtKASGEW with the rows whose FIRMA is -1, which gives the table its column
            ' layout. The command builder below also needs this SelectCommand.
            dacom.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = -1"
            dacom.CommandType = CommandType.Text
            daKASGEW.SelectCommand = dacom
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ein As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            ' The insert, update and delete commands are generated once from that SELECT. The
            ' argument True names their parameters after the columns, and an error here leaves the
            ' adapter without save commands.
            cbKASGEW = New OdbcCommandBuilder(daKASGEW)
            daKASGEW.InsertCommand = cbKASGEW.GetInsertCommand(True)
            daKASGEW.UpdateCommand = cbKASGEW.GetUpdateCommand(True)
            daKASGEW.DeleteCommand = cbKASGEW.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ein As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' Tooltips stay on only when TOOLTIP_EIN is set and tsm_TT is checked. When TOOLTIP_EIN is
        ' off, the menu entry is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        ' L_ANZ runs last, once the connections, lists, adapter and tooltips are all in place.
        L_ANZ()

    End Sub

End Class
