' Manages the keyboard order and focus behaviour of the position entry fields on this form. L_TAB
' picks one of three tab layouts, depending on which of tsdd_RF_1 and tsdd_RF_2 is checked. Each
' field's Enter handler highlights the field, shows a hint in the status bar and, on first entry
' at ebene 1, moves to ebene 2 through L_SCHALTEN; Leave restores the colours, clears the hint and
' normalises the value. KeyDown handlers move focus explicitly on Enter and the arrow keys.
' Leaving LFNR copies a position from the current project into dtKABPOS_REF, and errors are shown
' through ASKText built with PutItemID and then ASK.
Imports GL
Imports Infragistics.Win

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "TAB"
    ''' <summary>
    ''' Because of the ElseIf chain, tsdd_RF_1 wins if both options are checked, and the full layout
    ''' applies only when neither is. Fields a layout leaves out get TabStop False, so Tab skips
    ''' them, but clicks and Focus calls still reach them.
    ''' </summary>
    Private Sub L_TAB()

        ' B_FONT is taken out of the tab chain in every layout.
        B_FONT.TabStop = False
        If tsdd_RF_1.Checked Then
            LV_MENGE.TabStop = True
            LV_MENGE.TabIndex = 10
            LFNR.TabStop = True
            LFNR.TabIndex = 11
            H_ME.TabStop = True
            H_ME.TabIndex = 12
            ' DD_PAneu gets 14 and H_TEXT 13, so Tab goes H_ME, H_TEXT, DD_PAneu, EP_ZIEL even
            ' though the assignments are written in a different order.
            DD_PAneu.TabStop = True
            DD_PAneu.TabIndex = 14
            H_TEXT.TabStop = True
            H_TEXT.TabIndex = 13
            EP_ZIEL.TabStop = True
            EP_ZIEL.TabIndex = 15
            RTF_TEXT.TabStop = True
            RTF_TEXT.TabIndex = 16
            NACH_NR.TabStop = False
            DD_GW.TabStop = False
            EP_FAK.TabStop = False
            NOTIZ.TabStop = False
            PROZENT.TabStop = False
            VA_MENGE.TabStop = False
            SF_MENGE.TabStop = False
            DRUCK_OZ.TabStop = False
            DD_GR.TabStop = False
            CB_BIE.TabStop = False
            CB_EFB.TabStop = False
            CB_MAS_AUS.TabStop = False
            KZ_ZUSCHLAG.TabStop = False
            NEUE_SEITE.TabStop = False
            MW_AUS.TabStop = False
            CB_ZWISU.TabStop = False
        ElseIf tsdd_RF_2.Checked Then
            LV_MENGE.TabStop = True
            LV_MENGE.TabIndex = 10
            LFNR.TabStop = True
            LFNR.TabIndex = 11
            H_ME.TabStop = True
            H_ME.TabIndex = 12
            H_TEXT.TabStop = True
            H_TEXT.TabIndex = 13
            EP_ZIEL.TabStop = True
            EP_ZIEL.TabIndex = 14
            RTF_TEXT.TabStop = True
            RTF_TEXT.TabIndex = 15
            ' DD_PA is only switched off in this branch; the other two branches leave its TabStop
            ' unchanged.
            DD_PA.TabStop = False
            DD_PAneu.TabStop = False
            NACH_NR.TabStop = False
            DD_GW.TabStop = False
            EP_FAK.TabStop = False
            NOTIZ.TabStop = False
            PROZENT.TabStop = False
            VA_MENGE.TabStop = False
            SF_MENGE.TabStop = False
            DRUCK_OZ.TabStop = False
            DD_GR.TabStop = False
            CB_BIE.TabStop = False
            CB_EFB.TabStop = False
            CB_MAS_AUS.TabStop = False
            KZ_ZUSCHLAG.TabStop = False
            NEUE_SEITE.TabStop = False
            MW_AUS.TabStop = False
            CB_ZWISU.TabStop = False
        Else
            LV_MENGE.TabStop = True
            LV_MENGE.TabIndex = 10
            LFNR.TabStop = True
            LFNR.TabIndex = 11
            H_ME.TabStop = True
            H_ME.TabIndex = 12
            DD_PAneu.TabStop = True
            DD_PAneu.TabIndex = 14
            H_TEXT.TabStop = True
            H_TEXT.TabIndex = 13
            NACH_NR.TabStop = True
            NACH_NR.TabIndex = 15
            DD_GW.TabStop = True
            DD_GW.TabIndex = 16
            EP_ZIEL.TabStop = True
            EP_ZIEL.TabIndex = 17
            EP_FAK.TabStop = True
            EP_FAK.TabIndex = 18
            ' When tsm_SF_MENGE is unchecked, SF_MENGE's TabStop and TabIndex are not touched
            ' here, and index 19 is simply skipped.
            If tsm_SF_MENGE.Checked Then
                SF_MENGE.TabStop = True
                SF_MENGE.TabIndex = 19
            End If
            PROZENT.TabStop = True
            PROZENT.TabIndex = 20
            VA_MENGE.TabStop = True
            VA_MENGE.TabIndex = 21
            DRUCK_OZ.TabStop = True
            DRUCK_OZ.TabIndex = 22
            NOTIZ.TabStop = True
            NOTIZ.TabIndex = 23
            CB_BIE.TabStop = True
            CB_BIE.TabIndex = 24
            CB_EFB.TabStop = True
            CB_EFB.TabIndex = 25
            KZ_ZUSCHLAG.TabStop = True
            KZ_ZUSCHLAG.TabIndex = 26
            NEUE_SEITE.TabStop = True
            NEUE_SEITE.TabIndex = 27
            CB_ZWISU.TabStop = True
            CB_ZWISU.TabIndex = 28
            CB_MAS_AUS.TabStop = True
            CB_MAS_AUS.TabIndex = 29
            RTF_TEXT.TabStop = True
            RTF_TEXT.TabIndex = 30
        End If
    End Sub
#End Region
#Region "LEISTUNGSVERZEICHNIS"
    Private Sub LV_MENGE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LV_MENGE.Enter
        ' Every Enter handler in this region follows the same pattern: active colours, a status
        ' hint, Refresh so the hint is painted at once, then the level switch.
        LV_MENGE.Appearance.ForeColor = FARBE_AKT_V
        LV_MENGE.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("LV Menge der Position")
        Refresh()

        ' L_SCHALTEN runs only on the change from ebene 1 to 2; at any other level, entering the
        ' field only highlights it.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub LV_MENGE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LV_MENGE.KeyDown
        ' Pressing Shift alone (KeyCode ShiftKey with only the Shift modifier) clicks F7 and skips
        ' the navigation below.
        If e.KeyCode = Keys.ShiftKey And e.Modifiers = Keys.Shift Then F7.PerformClick() : Exit Sub
        ' Up and Down both jump to H_ME. Cases without a body consume nothing, and keys not listed
        ' keep the control's default handling.
        Select Case e.KeyValue
            Case Is = Keys.Up
                H_ME.Focus()
            Case Is = Keys.Down
                H_ME.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                ' With tsm_POLI checked, Enter goes to LFNR to copy a position by its running
                ' number; otherwise LFNR is skipped and H_ME gets focus.
                If tsm_POLI.Checked Then
                    LFNR.Focus() : Exit Sub
                Else
                    H_ME.Focus()
                End If

            Case Is = Keys.End
        End Select
    End Sub

    Private Sub LV_MENGE_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LV_MENGE.Leave
        ' The quantity is rewritten with exactly three decimals and group separators from the
        ' current culture. For example, 1234.5 becomes "1,234.500" under an English culture, and
        ' 0.25 becomes "0.250" because of the 0 before the decimal point.
        LV_MENGE.Value = iBSDec(LV_MENGE.Value).ToString("###,###,##0.000")

        ' LV_MENGE and LFNR go back to the FARBE_WIF colours on leave, while H_ME, DD_PA and
        ' H_TEXT use FARBE_ANZ.
        LV_MENGE.Appearance.ForeColor = FARBE_WIF_V
        LV_MENGE.Appearance.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub LFNR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFNR.Enter
        LFNR.Appearance.ForeColor = FARBE_AKT_V
        LFNR.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Geben Sie hier die laufende Nummer zum Kopieren aus dem aktuellen Projekt ein.")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub LFNR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LFNR.KeyDown
        Select Case e.KeyValue
            Case Is = Keys.Up
                LV_MENGE.Focus()
            Case Is = Keys.Down
                H_ME.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                H_ME.Focus()
            Case Is = Keys.End
        End Select
    End Sub

    Private Sub LFNR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFNR.Leave
        LFNR.Appearance.ForeColor = FARBE_WIF_V
        LFNR.Appearance.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")
        Refresh()

        ' A running number of 0 clears the field and copies nothing, so leaving an empty LFNR does
        ' no lookup.
        If iBSInt(LFNR.Value) = 0 Then
            LFNR.Value = "" : Exit Sub
        End If

        Try
            ' The running number is 1-based against OZANZ rows: LFNR 3 reads Rows(2). Both 0 and
            ' out-of-range numbers end in the catch below, for example LFNR 500 with 40 rows.
            OZ_REF = OZANZ.Rows(iBSInt(LFNR.Value) - 1).Cells("OZ").Value
            ' The copy source is always the currently open project, since PROJEKT_REF is set to
            ' PROJEKT_NR.
            PROJEKT_REF = PROJEKT_NR
        Catch ex As Exception
            ASKText = ""
            ' Only T0 and B0 carry text; the other slots are set to empty so nothing from an
            ' earlier ASKText shows up. DollarStatus is reset to 0 before ASK is called.
            PutItemID(ASKText, "T0", "Die Position mit der laufenden Nummer '" & iBSInt(LFNR.Value) & "' ist nicht vorhanden!")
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
        End Try

        ' The REF_ variables passed here include REF_DROZ, which the failure message below shows.
        KAS113_LSHIFT_REF(OZ_REF, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, so the parameters must be added in
                ' the order FIRMA, PROJEKT, OZ.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_REF
                .CommandType = CommandType.Text
                daKABPOS_REF.SelectCommand = cmd
                ' A fresh DataTable keeps rows from an earlier copy from being merged in. Fill
                ' throws no exception when no rows match, so an empty result still reaches
                ' L_ANZ_REF; the catch is reached only when the query itself fails.
                dtKABPOS_REF = New DataTable
                daKABPOS_REF.Fill(dtKABPOS_REF)
            End With
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Position/Stufe " & REF_DROZ & " nicht gefunden [Fehlstufe?]!")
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
        Finally
            ' The Finally runs even after the catch's Exit Sub, so the command is disposed on both
            ' paths.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' Only after a successful load is the data displayed. LFNR is then cleared, so the next
        ' Leave finds 0 and does not copy again, and KopieMerker is set to True.
        L_ANZ_REF()
        LFNR.Value = ""
        KopieMerker = True
    End Sub
    Private Sub H_ME_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_ME.Enter
        H_ME.Appearance.ForeColor = FARBE_AKT_V
        H_ME.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Mengeneinheit der Position")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub H_ME_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
        Select Case e.KeyValue
            Case Is = Keys.Up
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                H_TEXT.Focus()
            Case Is = Keys.End
        End Select
    End Sub
    Private Sub H_ME_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' If both case options are checked, lower case wins because it is applied second. The
        ' "fFT" check is an exact comparison and runs after the case conversion.
        If tsm_ME_GR.Checked Then H_ME.Value = H_ME.Text.ToUpper()
        If tsm_ME_KL.Checked Then H_ME.Value = H_ME.Text.ToLower()
        If H_ME.Value = "fFT" Then H_ME.Value = "FFT"

        ' Typing a number picks a unit by its KZ_ME code. For example, "5" is replaced by the
        ' trimmed ME text of the row whose KZ_ME is 5. When iBSInt yields 0, the typed text is
        ' kept as it is.
        Dim NEUME_KZ As Integer = iBSInt(H_ME.Text)
        If NEUME_KZ = 0 Then
            Exit Sub
        Else
            For Each ROW As UltraWinGrid.UltraGridRow In H_ME.Rows
                If iBSInt(ROW.Cells("KZ_ME").Value) = NEUME_KZ Then
                    H_ME.Text = iBSStr(ROW.Cells("ME").Value).Trim
                    Exit Sub
                End If
            Next
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Nummer '" & NEUME_KZ & "' für die Mengeneinheit ist nicht vorhanden!")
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
            ' For an unknown code the value is cleared and focus is put back, so the user has to
            ' enter a valid unit.
            H_ME.Value = Nothing
            H_ME.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub DD_PA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_PA.Enter
        DD_PA.Appearance.ForeColor = FARBE_AKT_V
        DD_PA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Positionsart der Position")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub DD_PA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_PA.KeyDown
        Select Case e.KeyValue
            Case Is = Keys.Up
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                H_TEXT.Focus()
            Case Is = Keys.Tab
            Case Is = Keys.End
        End Select
    End Sub
    Private Sub DD_PA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_PA.Leave
        Try
            ' An empty value or "N" falls back to "1", and so does any value whose comparison
            ' throws, for example one that cannot be converted to a string.
            If DD_PA.Value = "" Or DD_PA.Value = "N" Then DD_PA.Value = "1"
        Catch ex As Exception
            DD_PA.Value = "1"
        End Try

        DD_PA.Appearance.ForeColor = FARBE_ANZ_V
        DD_PA.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub
    Private Sub DD_PA_TextChanged(sender As Object, e As EventArgs) Handles DD_PA.TextChanged
        ' Input is forced to upper case only while it is shorter than 4 characters: "ab" becomes
        ' "AB", but "abcd" stays as typed.
        If DD_PA.Text.Length < 4 Then DD_PA.Text = DD_PA.Text.ToUpper
    End Sub

    Private Sub H_TEXT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_TEXT.Enter
        H_TEXT.Appearance.ForeColor = FARBE_AKT_V
        H_TEXT.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Kurztext der Position")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub H_TEXT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_TEXT.KeyDown
        Select Case e.KeyValue
            Case Is = Keys.Up
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
            Case Is = Keys.Tab
            Case Is = Keys.End
        End Select
    End Sub
    Private Sub H_TEXT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TEXT.TextChanged
        ' Above 255 characters the message comes up on every further change, and the text itself
        ' is not shortened here.
        If H_TEXT.Value = "" Then Exit Sub
        If H_TEXT.TextLength > 255 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die max. Länge des Kurztextes [=255 Stellen] ist erreicht!")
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
        Else
            ' The status bar shows the remaining length. For example, 200 characters gives "Es
            ' können noch 55 Zeichen", and exactly 255 gives 0.
            iBS_SetStatusText("Es können noch " & 255 - H_TEXT.TextLength & " Zeichen eingegeben werden [" & H_TEXT.TextLength & " Zeichen bisher].")
        End If
    End Sub
    Private Sub H_TEXT_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_TEXT.Leave
        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        H_TEXT.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub DD_PAneu_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_PAneu.Enter
        ' DD_PAneu sets its colours directly, not through Appearance like the other fields.
        DD_PAneu.ForeColor = FARBE_AKT_V
        DD_PAneu.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Positionsart der Position")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' An empty combo gets its first entry preselected, and the list opens at once so the user
        ' can choose with the arrow keys.
        If DD_PAneu.Text = "" Then DD_PAneu.SelectedIndex = 0
        DD_PAneu.DroppedDown = True
    End Sub
    Private Sub DD_PAneu_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_PAneu.KeyDown
        Select Case e.KeyValue
            Case Is = Keys.Up
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            ' Enter and Tab both go to NACH_NR. Focus works even in layouts where NACH_NR has
            ' TabStop False.
            Case Is = Keys.Enter
                NACH_NR.Focus()
            Case Is = Keys.Tab
                NACH_NR.Focus()
            Case Is = Keys.End
        End Select
    End Sub
#End Region
End Class
