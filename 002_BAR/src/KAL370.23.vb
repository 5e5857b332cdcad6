' Handles the form's mouse, keyboard and focus events. A mouse press on F8 chooses between F5 and
' F8. The comment box DRUVOR_KOM takes over the place of the DD_DV drop-down while it has focus,
' and on leaving it writes its text into the chosen .LST file after a confirmation. Five output
' checkboxes act as a group in which a click never leaves two checked. A chain of from-fields,
' ST5_VON through ST1_VON, then POS_VON and IND_VON, is walked with the arrow and Enter keys; the
' G_OZST1 to G_OZST5, G_OZPOS and G_OZIND widths skip levels of width 0 on entry, cap input
' length, and set how far each value is zero-padded on leaving before it is copied into an empty
' matching _BIS field. Every field's Enter handler first calls L_SCHALTEN, so B_OPTIONEN is
' clicked whenever GB_OPTIONEN is still visible.
Imports GL

Partial Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Windows-Funktionen"

    ''' <summary>
    ''' Right button sets LLDesignerAufrufen and runs F5, while left button clears it and runs F8.
    ''' The flag is assigned before PerformClick, which raises the click handler at once, so that
    ''' handler sees the new value. F5 is enabled only for administrators or with LL_MitDesigner,
    ''' as in L_START, and PerformClick raises no click on a disabled button.
    ''' </summary>
    Private Sub F8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True
                F5.PerformClick()
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                F8.PerformClick()
        End Select
    End Sub
#End Region

#Region "Textbox-Verwaltung"
    ''' <summary>
    ''' Gives the comment box the combined room of DD_DV and itself: the box moves to DD_DV's left
    ''' edge and grows by DD_DV's width while DD_DV is hidden, and DRUVOR_KOM_Leave reverses this.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Enter
        L_SCHALTEN()
        DD_DV.Hide()
        DRUVOR_KOM.Location = New System.Drawing.Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up, Down and Enter all send focus to F8, which makes DRUVOR_KOM_Leave run and ask whether to
    ''' store the comment; the other listed keys are caught only to do nothing.
    ''' </summary>
    Private Sub DRUVOR_KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                F8.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Runs every time focus leaves the box, whether or not the text changed, so the confirmation
    ''' is asked on each exit.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' tmp(0) is the DD_DV text before the first '-->', or the whole text when there is none;
        ' e.g. 'A-->B' gives 'A', which is used both in the question and as the file name.
        Dim tmp() As String = DD_DV.Value.ToString().Split(New String() {"-->"}, System.StringSplitOptions.None)
        ' Restores the fixed X 437 and width 117 rather than undoing the arithmetic of the Enter
        ' handler, so the box returns to that place and size whatever it was before.
        DRUVOR_KOM.Location = New System.Drawing.Point(437, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 117
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        ' ASKText is rebuilt from empty, so entries from an earlier question cannot carry over; T0
        ' to T5 hold the lines of text, B0 to B5 and BI the button entries, some of them given
        ' empty strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & tmp(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' Cleared before ASK so that a 1 left over from an earlier dialog cannot count as consent;
        ' the comment is written only when ASK leaves DollarStatus at 1.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            Dim LLHand As New GL.LLKommentar
            Dim meldung As String = ""
            ' The target file is DRUCKVORLAGEN\<tmp(0)>.LST, so for a DD_DV value 'A-->B' the
            ' comment goes into DRUCKVORLAGEN\A.LST.
            LLHand.SchreibeKommentar(DRUCKVORLAGEN & "\" & tmp(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, meldung)
        End If
    End Sub

#End Region

#Region "Toolbar und MenuBar-Click-Routinen"
    ''' <summary>
    ''' The menu and toolbar handlers only forward to routines outside this form's event code and do
    ''' nothing before or after the call.
    ''' </summary>
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub


    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        GL.HardCopy(Me)
    End Sub

#End Region

#Region "Checkbox-Verwaltung"
    ''' <summary>
    ''' If the box reads unchecked here it is checked again, so clicking cannot clear it; if it
    ''' reads checked, the other four are cleared, keeping at most one of PDF, DRD, DRW, VOR and EXL
    ''' checked.
    ''' </summary>
    Private Sub CB_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Click
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' CB_BA is changed only when BAUAKTE is not empty, and it can be enabled only together
            ' with PDF output.
            If Not BAUAKTE = "" Then
                If CB_PDF.Checked = True Then
                    CB_BA.Enabled = True
                Else
                    CB_BA.Enabled = False
                End If
            End If
        End If
    End Sub
    Private Sub CB_VOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            ' Unlike the DRD, DRW and EXL handlers, CB_BA is disabled here only when BAUAKTE is
            ' not empty; with an empty BAUAKTE its state is left as it was.
            If Not BAUAKTE = "" Then
                CB_BA.Enabled = False
            End If
        End If
    End Sub
    Private Sub CB_DRD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' CB_BA is disabled regardless of BAUAKTE; among these handlers only CB_PDF_Click
            ' enables it again.
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_DRW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' Same group rule as for DRD: the others are cleared and CB_BA is disabled.
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_EXL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            ' EXL output likewise disables CB_BA without looking at BAUAKTE.
            CB_BA.Enabled = False
        End If
    End Sub


#End Region

#Region "Textbox-Verwaltung"
    ''' <summary>
    ''' Called at the start of every field's Enter handler; it raises B_OPTIONEN's click only while
    ''' GB_OPTIONEN is visible, so with the group hidden it does nothing.
    ''' </summary>
    Private Sub L_SCHALTEN()
        If GB_OPTIONEN.Visible Then
            B_OPTIONEN.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' With G_OZST5 at 0 focus passes straight to ST4_VON, whose Enter handler may pass it on
    ''' again, so all zero-width levels are skipped in one go; e.g. with ST5 and ST4 at 0 focus
    ''' lands on ST3_VON.
    ''' </summary>
    Private Sub ST5_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Enter
        L_SCHALTEN()
        If G_OZST5 = 0 Then
            ST4_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST5_VON.Appearance.ForeColor = FARBE_AKT_V
            ST5_VON.Appearance.BackColor = FARBE_AKT_H
            ' MaxLength equals the width, so typed input cannot be longer than the length the
            ' Leave handler pads to.
            ST5_VON.MaxLength = G_OZST5
        End If
    End Sub
    ''' <summary>
    ''' Up from the top level stays on ST5_VON, Down and Enter go one level lower, key value 127
    ''' presses F7, and the other listed keys do nothing.
    ''' </summary>
    Private Sub ST5_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST5_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST4_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST4_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Left-pads with '0' until the text is G_OZST5 long: with width 3, '7' becomes '07' and then
    ''' '007'; an empty field stays empty and a value already at the width is left alone.
    ''' </summary>
    Private Sub ST5_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Leave
        iBS_SetStatusText("")
        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST5_VON.Value <> "" Then
            While ST5_VON.TextLength < G_OZST5
                ST5_VON.Value = 0 & ST5_VON.Value
            End While
        End If
        ' An empty upper bound takes the lower one, so a single entry selects a range of one
        ' value; an upper bound already typed is kept.
        If ST5_BIS.Value = "" Then
            ST5_BIS.Value = ST5_VON.Value
        End If

    End Sub
    Private Sub ST4_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Enter
        L_SCHALTEN()
        If G_OZST4 = 0 Then
            ST3_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST4_VON.Appearance.ForeColor = FARBE_AKT_V
            ST4_VON.Appearance.BackColor = FARBE_AKT_H
            ST4_VON.MaxLength = G_OZST4
        End If
    End Sub
    ''' <summary>
    ''' Up goes to ST5_VON; if level 5 has width 0, its Enter handler sends focus straight back
    ''' here, so Up then has no visible effect.
    ''' </summary>
    Private Sub ST4_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST3_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST3_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same padding and upper-bound copy as for level 5, using G_OZST4 as the width.
    ''' </summary>
    Private Sub ST4_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Leave
        iBS_SetStatusText("")
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST4_VON.Value <> "" Then
            While ST4_VON.TextLength < G_OZST4
                ST4_VON.Value = 0 & ST4_VON.Value
            End While
        End If
        If ST4_BIS.Value = "" Then
            ST4_BIS.Value = ST4_VON.Value
        End If
    End Sub
    ''' <summary>
    ''' With G_OZST3 at 0 the skip continues down to level 2 and below.
    ''' </summary>
    Private Sub ST3_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_VON.Enter
        L_SCHALTEN()
        If G_OZST3 = 0 Then
            ST2_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST3_VON.Appearance.ForeColor = FARBE_AKT_V
            ST3_VON.Appearance.BackColor = FARBE_AKT_H
            ST3_VON.MaxLength = G_OZST3
        End If
    End Sub
    Private Sub ST3_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST3_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST4_VON.Focus()
            Case Keys.Down
                ST2_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST2_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same padding and copy, using G_OZST3.
    ''' </summary>
    Private Sub ST3_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_VON.Leave
        iBS_SetStatusText("")
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST3_VON.Value <> "" Then
            While ST3_VON.TextLength < G_OZST3
                ST3_VON.Value = 0 & ST3_VON.Value
            End While
        End If
        If ST3_BIS.Value = "" Then
            ST3_BIS.Value = ST3_VON.Value
        End If
    End Sub
    ''' <summary>
    ''' With G_OZST2 at 0 focus moves to ST1_VON, which applies its own check in turn.
    ''' </summary>
    Private Sub ST2_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_VON.Enter
        L_SCHALTEN()
        If G_OZST2 = 0 Then
            ST1_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST2_VON.Appearance.ForeColor = FARBE_AKT_V
            ST2_VON.Appearance.BackColor = FARBE_AKT_H
            ST2_VON.MaxLength = G_OZST2
            Me.Refresh()
        End If
    End Sub
    Private Sub ST2_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST2_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST3_VON.Focus()
            Case Keys.Down
                ST1_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST1_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same padding and copy, using G_OZST2.
    ''' </summary>
    Private Sub ST2_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST2_VON.Leave
        iBS_SetStatusText("")
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST2_VON.Value <> "" Then
            While ST2_VON.TextLength < G_OZST2
                ST2_VON.Value = 0 & ST2_VON.Value
            End While
        End If
        If ST2_BIS.Value = "" Then
            ST2_BIS.Value = ST2_VON.Value
        End If
    End Sub
    ''' <summary>
    ''' Below level 1 comes POS_VON, which has no zero-width check, so a chain of skipped levels
    ''' always ends there at the latest.
    ''' </summary>
    Private Sub ST1_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_VON.Enter
        L_SCHALTEN()
        If G_OZST1 = 0 Then
            POS_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST1_VON.Appearance.ForeColor = FARBE_AKT_V
            ST1_VON.Appearance.BackColor = FARBE_AKT_H
            ST1_VON.MaxLength = G_OZST1
        End If

    End Sub
    ''' <summary>
    ''' Up goes to ST2_VON and bounces back here if level 2 has width 0; Down and Enter go to
    ''' POS_VON.
    ''' </summary>
    Private Sub ST1_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST2_VON.Focus()
            Case Keys.Down
                POS_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                POS_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same padding and copy, using G_OZST1.
    ''' </summary>
    Private Sub ST1_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_VON.Leave
        iBS_SetStatusText("")
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        If ST1_VON.Value <> "" Then
            While ST1_VON.TextLength < G_OZST1
                ST1_VON.Value = 0 & ST1_VON.Value
            End While
        End If
        If ST1_BIS.Value = "" Then
            ST1_BIS.Value = ST1_VON.Value
        End If
    End Sub
    ''' <summary>
    ''' The position field is always entered; its length comes from G_OZPOS.
    ''' </summary>
    Private Sub POS_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_VON.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Positionsnummer")
        POS_VON.Appearance.ForeColor = FARBE_AKT_V
        POS_VON.Appearance.BackColor = FARBE_AKT_H
        POS_VON.MaxLength = G_OZPOS
    End Sub
    ''' <summary>
    ''' Down and Enter continue to IND_VON, the last field of the from-row.
    ''' </summary>
    Private Sub POS_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POS_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST1_VON.Focus()
            Case Keys.Down
                IND_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                IND_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Padding uses G_OZPOS, e.g. width 4 turns '12' into '0012', and POS_BIS is filled from
    ''' POS_VON when it is empty.
    ''' </summary>
    Private Sub POS_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_VON.Leave
        iBS_SetStatusText("")
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        If POS_VON.Value <> "" Then
            While POS_VON.TextLength < G_OZPOS
                POS_VON.Value = 0 & POS_VON.Value
            End While
        End If
        If POS_BIS.Value = "" Then
            POS_BIS.Value = POS_VON.Value
        End If
    End Sub
    Private Sub IND_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_VON.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Index")
        IND_VON.Appearance.ForeColor = FARBE_AKT_V
        IND_VON.Appearance.BackColor = FARBE_AKT_H
        IND_VON.MaxLength = G_OZIND
    End Sub
    ''' <summary>
    ''' Down and Enter jump to the upper-bound row at the highest level with a width above 0: e.g.
    ''' G_OZST5 at 0 and G_OZST4 at 2 give ST4_BIS, and with every level at 0 focus goes to POS_BIS.
    ''' </summary>
    Private Sub IND_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IND_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                POS_VON.Focus()
            Case Keys.Down
                If G_OZST5 > 0 Then
                    ST5_BIS.Focus()
                ElseIf G_OZST4 > 0 Then
                    ST4_BIS.Focus()
                ElseIf G_OZST3 > 0 Then
                    ST3_BIS.Focus()
                ElseIf G_OZST2 > 0 Then
                    ST2_BIS.Focus()
                ElseIf G_OZST1 > 0 Then
                    ST1_BIS.Focus()
                Else
                    POS_BIS.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                If G_OZST5 > 0 Then
                    ST5_BIS.Focus()
                ElseIf G_OZST4 > 0 Then
                    ST4_BIS.Focus()
                ElseIf G_OZST3 > 0 Then
                    ST3_BIS.Focus()
                ElseIf G_OZST2 > 0 Then
                    ST2_BIS.Focus()
                ElseIf G_OZST1 > 0 Then
                    ST1_BIS.Focus()
                Else
                    POS_BIS.Focus()
                End If
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other from-fields, the index is neither padded nor copied into an upper-bound
    ''' field.
    ''' </summary>
    Private Sub IND_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_VON.Leave
        iBS_SetStatusText("")
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H
    End Sub

#End Region

End Class
