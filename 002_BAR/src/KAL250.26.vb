' Event handlers for the KAL250 print form, written as a partial class of an iBSForm. Each input
' field follows an Enter/KeyDown/Leave pattern: Enter paints it with the FARBE_AKT colours and
' sets a status hint, Leave restores the FARBE_ANZ colours and clears the hint, and KeyDown moves
' focus along a fixed chain with Up, Down and Enter. The five output check boxes and the three
' tsm_*STU menu items each behave as a group that one click cannot leave empty. A comment can be
' stored into the selected print template's .LST file through GL.LLKommentar after the user
' confirms it in the ASK dialog. Shared form state (LLDesignerAufrufen, TextUeberschrift, ASKText,
' DollarStatus) carries values between these handlers and the form's other code.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSVariable
Imports System.Math

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        ' The flag is set before PerformClick so that it is already in place when the click
        ' handler runs. F5 is enabled only for administrators or with LL_MitDesigner, as in
        ' L_START, and PerformClick raises no Click on a disabled button.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
            LLDesignerAufrufen = True
            Me.F5.PerformClick()
            Exit Sub
        End If
        ' Only the left button continues; middle and extra buttons do nothing.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' The flag is cleared so that a designer request left over from an earlier right-click
        ' does not carry into a normal F8 click.
        LLDesignerAufrufen = False
        Me.F8.PerformClick()
    End Sub

    Private Sub DRUVOR_KOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Enter
        ' The comment box hides DD_DV and takes over its space. It moves to DD_DV's X position and
        ' grows by DD_DV's width. For example, with DD_DV 200 wide and the box 140 wide, the box
        ' becomes 340 wide. DRUVOR_KOM_Leave sets the width back to 140 rather than subtracting,
        ' so repeated focus changes do not keep widening it.
        L_SCHALTEN()
        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    Private Sub DRUVOR_KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        ' Up, Down and Enter all move focus to F8. That raises DRUVOR_KOM_Leave, which asks
        ' whether to store the comment. The other listed keys are matched only so that they do
        ' nothing.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.F8.Focus()
            Case Is = Keys.Down
                Me.F8.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                Me.F8.Focus()
            Case Is = Keys.End
        End Select
    End Sub

    Private Sub DRUVOR_KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Dim aktDV() As String
        ' aktDV(0), the text before "-->", is used as the template file name below.
        aktDV = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        ' The fixed position 356 and width 140 restore the box's layout next to DD_DV, undoing the
        ' move and widening done in DRUVOR_KOM_Enter.
        DRUVOR_KOM.Location = New Point(356, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 140
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        ' ASKText is emptied first so no keys from an earlier question remain. T0 to T4 build the
        ' question, quoting the comment text and the template name. The empty T5 and B2 to B5
        ' entries are still written explicitly.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & aktDV(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK, so only a value of 1 set during ASK lets the comment
        ' be written. Any other result leaves the template unchanged. This question is asked every
        ' time the box loses focus, even when the comment text is empty.
        DollarStatus = 0
        ASK()
        If DollarStatus <> 1 Then Exit Sub
        Dim LLApp As New GL.LLKommentar()
        Dim errcode As String = ""
        LLApp.SchreibeKommentar(DRUCKVORLAGEN & "\" & aktDV(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, errcode)
    End Sub

    Private Sub B_KOMMENTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Builds the same confirmation and writes the comment in the same way as DRUVOR_KOM_Leave.
        ' Unlike that path, it then empties the comment box and calls L_HOLE_DV, so a change to
        ' one path needs checking against the other.
        Dim aktDV() As String
        aktDV = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & aktDV(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus <> 1 Then Exit Sub
        Dim LLApp As New GL.LLKommentar()
        Dim errcode As String = ""
        LLApp.SchreibeKommentar(DRUCKVORLAGEN & "\" & aktDV(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, errcode)
        DRUVOR_KOM.Text = ""
        L_HOLE_DV()
    End Sub

    Private Sub tsm_ENDE1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE1.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        Call EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)

    End Sub

    Private Sub CB_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PDF.Click

        ' Checked is read after the click has toggled it. If the box now reads unchecked, it is
        ' checked again, so clicking a selected output box never clears it. Otherwise the other
        ' four output boxes are cleared.
        If Me.CB_PDF.Checked = False Then
            Me.CB_PDF.Checked = True
        Else
            Me.CB_DRD.Checked = False
            Me.CB_DRW.Checked = False
            Me.CB_VOR.Checked = False
            Me.CB_EXL.Checked = False
            ' CB_BA is touched only when BAUAKTE is not empty. Among the output boxes, only PDF
            ' enables it.
            If BAUAKTE = "" Then Exit Sub
            If Me.CB_PDF.Checked = True Then
                Me.CB_BA.Enabled = True
            Else
                Me.CB_BA.Enabled = False
            End If
        End If
    End Sub

    Private Sub CB_VOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_VOR.Click
        If Me.CB_VOR.Checked = False Then
            Me.CB_VOR.Checked = True
        Else
            Me.CB_PDF.Checked = False
            Me.CB_DRD.Checked = False
            Me.CB_DRW.Checked = False
            Me.CB_EXL.Checked = False
            ' With an empty BAUAKTE, CB_BA keeps whatever state it had. The DRD, DRW and EXL
            ' handlers disable it regardless of BAUAKTE.
            If BAUAKTE = "" Then Exit Sub
            Me.CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_DRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRD.Click
        If Me.CB_DRD.Checked = False Then
            Me.CB_DRD.Checked = True
        Else
            Me.CB_DRW.Checked = False
            Me.CB_PDF.Checked = False
            Me.CB_VOR.Checked = False
            Me.CB_EXL.Checked = False
            ' CB_BA is disabled here whether or not BAUAKTE is set, unlike the PDF and VOR
            ' handlers.
            Me.CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_DRW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRW.Click
        If Me.CB_DRW.Checked = False Then
            Me.CB_DRW.Checked = True
        Else
            Me.CB_DRD.Checked = False
            Me.CB_PDF.Checked = False
            Me.CB_VOR.Checked = False
            Me.CB_EXL.Checked = False
            Me.CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_EXL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EXL.Click
        If Me.CB_EXL.Checked = False Then
            Me.CB_EXL.Checked = True
        Else
            Me.CB_PDF.Checked = False
            Me.CB_VOR.Checked = False
            Me.CB_DRD.Checked = False
            Me.CB_DRW.Checked = False
            Me.CB_BA.Enabled = False
        End If
    End Sub

    Private Sub tsm_HSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_HSTU.Click
        ' HSTU, JSTU and KSTU form a group: checking one clears the other two, and a click that
        ' would uncheck the selected item checks it again.
        If tsm_HSTU.Checked Then
            tsm_JSTU.Checked = False
            tsm_KSTU.Checked = False
        Else
            tsm_HSTU.Checked = True
        End If
        ' The parent menu is reopened before its submenu so that the submenu has a visible owner
        ' to drop down from. This keeps the options menu open after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    Private Sub tsm_JSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_JSTU.Click
        ' Same grouping as tsm_HSTU_Click, with JSTU as the item kept checked.
        If tsm_JSTU.Checked Then
            tsm_HSTU.Checked = False
            tsm_KSTU.Checked = False
        Else
            tsm_JSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    Private Sub tsm_KSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KSTU.Click
        ' Same grouping as tsm_HSTU_Click, with KSTU as the item kept checked.
        If tsm_KSTU.Checked Then
            tsm_HSTU.Checked = False
            tsm_JSTU.Checked = False
        Else
            tsm_KSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    Private Sub L_SCHALTEN()


    End Sub

    Private Sub DD_ART_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_ART.Enter
        L_SCHALTEN()
        DD_ART.Appearance.ForeColor = FARBE_AKT_V
        DD_ART.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Art des Angebotes: Angebot, Nachtragsangebot, Preisanfrage, Ausschreibung...")

        Me.Refresh()
        ' The WIFFarbe background is applied after the active colours, so it overrides FARBE_AKT_H
        ' whenever tsm_WIF_ART is checked.
        If tsm_WIF_ART.Checked Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub DD_ART_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_ART.KeyDown
        ' Enter and Tab both move focus to H_TEXT; the other listed keys do nothing.
        Select Case e.KeyValue
            Case Is = Keys.Up
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                Me.H_TEXT.Focus()
            Case Keys.Tab
                Me.H_TEXT.Focus()
            Case Is = Keys.End
        End Select
    End Sub

    Private Sub DD_ART_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_ART.Leave
        ' An empty type, or an exception while reading or comparing the value, falls back to "F",
        ' so L_HOLE_ATX always runs with a type set. Setting the value can raise
        ' DD_ART_ValueChanged, which calls L_HOLE_ATX as well.
        Try
            If DD_ART.Value = "" Then
                DD_ART.Value = "F"
            End If
        Catch ex As Exception
            DD_ART.Value = "F"
        End Try
        L_HOLE_ATX()
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' The WIF override is applied last, for the same reason as in DD_ART_Enter.
        If tsm_WIF_ART.Checked Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub DD_ART_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_ART.ValueChanged
        L_HOLE_ATX()
    End Sub

    Private Sub H_TEXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TEXT.Enter
        H_TEXT.Appearance.ForeColor = FARBE_AKT_V
        H_TEXT.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Dieser Text wird auf dem Angebot gedruckt.")
        Me.Refresh()
    End Sub

    Private Sub H_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_TEXT.KeyDown
        ' Up returns to DD_ART and Enter jumps on to POS_VON.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.DD_ART.Focus()
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                Me.POS_VON.Focus()
            Case Is = Keys.End
        End Select
    End Sub

    Private Sub H_TEXT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TEXT.Leave
        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        H_TEXT.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' The heading is kept in TextUeberschrift so that SB_NRVON_ValueChanged can renumber it.
        ' Headings set by that handler reach TextUeberschrift only after H_TEXT is left again.
        TextUeberschrift = H_TEXT.Value
    End Sub

    Private Sub SB_NRVON_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SB_NRVON.ValueChanged
        ' Changing the start number also sets the end number, so the range starts as a single
        ' number.
        SB_NRBIS.Value = SB_NRVON.Value
        ' Text after the first "." is kept behind the new number. "3. Nachtrag" with start 4
        ' becomes "4. Nachtrag". Without a ".", wort(1) raises, and the catch uses the whole text,
        ' so "Nachtrag" becomes "4. Nachtrag". With "3.", wort(1) is empty and the heading stays
        ' as it is. With "3. a.b", only " a" is kept, giving "4. a".
        Dim wort() As String = TextUeberschrift.Split(".")
        Try
            If wort(1) <> "" Then
                H_TEXT.Value = SB_NRVON.Value & ". " & iBSStr(wort(1)).Trim
            End If
        Catch ex As Exception
            H_TEXT.Value = SB_NRVON.Value & ". " & iBSStr(wort(0)).Trim
        End Try
    End Sub

    Private Sub SB_NRVON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SB_NRVON.Enter
        ' SB_NRVON and SB_NRBIS set ForeColor and BackColor directly, not through Appearance as
        ' the other fields do.
        SB_NRVON.ForeColor = FARBE_AKT_V
        SB_NRVON.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Drucken ab dieser Nachtragsnummer (01,...).")
        Me.Refresh()
    End Sub

    Private Sub SB_NRVON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SB_NRVON.KeyDown
        ' Enter leads on to SB_NRBIS, and from there to POS_VON.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.H_TEXT.Focus()
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                Me.SB_NRBIS.Focus()
            Case Is = Keys.End
        End Select
    End Sub

    Private Sub SB_NRVON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SB_NRVON.Leave
        SB_NRVON.ForeColor = FARBE_ANZ_V
        SB_NRVON.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub SB_NRBIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SB_NRBIS.Enter
        SB_NRBIS.ForeColor = FARBE_AKT_V
        SB_NRBIS.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Drucken bis einschließlich dieser Nachtragsnummer (01,...).")
        Me.Refresh()
    End Sub

    Private Sub SB_NRBIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SB_NRBIS.KeyDown
        ' Up goes back to SB_NRVON and Enter moves on to POS_VON.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.SB_NRVON.Focus()
            Case Is = Keys.Down
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.Enter
                Me.POS_VON.Focus()
            Case Is = Keys.End
        End Select
    End Sub

    Private Sub SB_NRBIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SB_NRBIS.Leave
        SB_NRBIS.ForeColor = FARBE_ANZ_V
        SB_NRBIS.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub CB_NTE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NTE.Enter
        L_SCHALTEN()

        ' The background is WIFFarbe when tsm_WIF_MIL is checked, otherwise the active colour.
        Me.iBS_SetStatusText("Aktiviert: Jeder Nachtrag (1,2,...,n) wird als eigenes Angebot gedruckt.")
        Me.CB_NTE.BackColor = FARBE_AKT_H
        If tsm_WIF_MIL.Checked Then
            Me.CB_NTE.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub CB_NTE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_NTE.KeyDown
        ' Down and Enter move to POS_VON and Up to SB_NRVON. Delete and the other listed keys do
        ' nothing.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.SB_NRVON.Focus()
            Case Is = Keys.Down
                Me.POS_VON.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.End
            Case Is = Keys.Enter
                Me.POS_VON.Focus()
            Case Is = Keys.Delete
        End Select
    End Sub

    Private Sub CB_NTE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NTE.Leave
        Me.iBS_SetStatusText("")
        ' Leave restores the fixed RGB 240,240,240 rather than FARBE_ANZ_H, again overridden by
        ' WIFFarbe when tsm_WIF_MIL is checked.
        Me.CB_NTE.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        If tsm_WIF_MIL.Checked Then
            Me.CB_NTE.BackColor = WIFFarbe
        End If

    End Sub

    Private Sub ST5_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Enter
        L_SCHALTEN()

        ' A position level with length G_OZST5 = 0 is skipped by moving focus to ST4_VON. Because
        ' ST4_VON and ST3_VON do the same, a run of zero-length levels is skipped in a chain down
        ' to ST2_VON. Otherwise MaxLength is set from G_OZST5 on every entry.
        If G_OZST5 = 0 Then
            ST4_VON.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST5_VON.Appearance.ForeColor = FARBE_AKT_V
            ST5_VON.Appearance.BackColor = FARBE_AKT_H
            ST5_VON.MaxLength = G_OZST5
        End If
    End Sub

    Private Sub ST5_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST5_VON.KeyDown
        ' Up keeps focus here. Down and Enter move to the next lower level, and Delete triggers
        ' F7.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.ST5_VON.Focus()
            Case Is = Keys.Down
                Me.ST4_VON.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.End
            Case Is = Keys.Enter
                Me.ST4_VON.Focus()
            Case Is = Keys.Delete
                Me.F7.PerformClick()
        End Select
    End Sub


    Private Sub ST5_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Leave
        Me.iBS_SetStatusText("")

        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        ' A non-empty value is left-padded with zeros to G_OZST5 characters, for example "7"
        ' becomes "007" when G_OZST5 is 3. An empty value stays empty.
        If ST5_VON.Value <> "" Then
            While ST5_VON.TextLength < G_OZST5
                ST5_VON.Value = 0 & ST5_VON.Value
            End While
        End If
        ' An empty end field takes the start value, so a single position is selected by default.
        ' When focus was only passed through a skipped level, this copies an empty value.
        If ST5_BIS.Value = "" Then
            ST5_BIS.Value = ST5_VON.Value
        End If
    End Sub

    Private Sub ST4_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Enter
        L_SCHALTEN()

        ' Same skip rule as ST5_VON_Enter, moving on to ST3_VON when the level length G_OZST4 is
        ' 0.
        If G_OZST4 = 0 Then
            ST3_VON.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST4_VON.Appearance.ForeColor = FARBE_AKT_V
            ST4_VON.Appearance.BackColor = FARBE_AKT_H
            ST4_VON.MaxLength = G_OZST4
        End If
    End Sub

    Private Sub ST4_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_VON.KeyDown
        ' Up goes back to ST5_VON; Down and Enter continue to ST3_VON.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.ST5_VON.Focus()
            Case Is = Keys.Down
                Me.ST3_VON.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.End
            Case Is = Keys.Enter
                Me.ST3_VON.Focus()
            Case Is = Keys.Delete
                Me.F7.PerformClick()
        End Select
    End Sub

    Private Sub ST4_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Leave
        Me.iBS_SetStatusText("")

        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        ' Pads with zeros to G_OZST4 characters and fills ST4_BIS when it is empty, as
        ' ST5_VON_Leave does.
        If ST4_VON.Value <> "" Then
            While ST4_VON.TextLength < G_OZST4
                ST4_VON.Value = 0 & ST4_VON.Value
            End While
        End If
        If ST4_BIS.Value = "" Then
            ST4_BIS.Value = ST4_VON.Value
        End If
    End Sub

    Private Sub ST3_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST3_VON.Enter
        L_SCHALTEN()

        ' Same skip rule, moving on to ST2_VON when the level length G_OZST3 is 0.
        If G_OZST3 = 0 Then
            ST2_VON.Focus()
        Else
            Me.iBS_SetStatusText("Positionsnummer")
            ST3_VON.Appearance.ForeColor = FARBE_AKT_V
            ST3_VON.Appearance.BackColor = FARBE_AKT_H
            ST3_VON.MaxLength = G_OZST3
        End If
    End Sub

    Private Sub ST3_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST3_VON.KeyDown
        ' Up goes back to ST4_VON; Down and Enter continue to ST2_VON. Delete triggers F7, as at
        ' the other levels.
        Select Case e.KeyValue
            Case Is = Keys.Up
                Me.ST4_VON.Focus()
            Case Is = Keys.Down
                Me.ST2_VON.Focus()
            Case Is = Keys.Right
            Case Is = Keys.Left
            Case Is = Keys.PageDown
            Case Is = Keys.Home
            Case Is = Keys.End
            Case Is = Keys.Enter
                Me.ST2_VON.Focus()
            Case Is = Keys.Delete
                Me.F7.PerformClick()
        End Select
    End Sub

End Class
