' Gives the form's option checkboxes, print-template comment box and F5/F7/F8 buttons their focus,
' keyboard and hover behaviour. Each option box's Enter handler shows a hint in the status bar and
' highlights its background, and its Leave handler clears the hint and restores a fixed light
' gray. KeyDown handlers move focus along a fixed order (MEME, CB_MIT_NA, CB_NUR_SB, CB_MIT_KA,
' CB_SOL, CB_IST, CB_PDF, CB_DRD, CB_VOR, F8), with Enter acting like Down. The comment box
' temporarily takes over the template dropdown's space, and on leaving it asks for confirmation
' and writes the text into the selected template file. The three buttons share one lazily created
' hover font, which is disposed with the form.
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports GL

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "MEME"
    ''' <summary>
    ''' Restores the display colours and rewrites the value with two decimals via GL.iBSDec, so 3.5
    ''' becomes "3.50" and 0.5 becomes "0.50" because the "#0" part keeps one integer digit.
    ''' </summary>
    Private Sub MEME_Leave(sender As Object, e As System.EventArgs) Handles MEME.Leave
        iBS_SetStatusText("")
        MEME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MEME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        MEME.Value = GL.iBSDec(MEME.Value).ToString("#0.00")
    End Sub
#End Region

#Region "CB_MIT_NA"
    ''' <summary>
    ''' Refresh repaints the form straight after the status text changes, so the hint is visible
    ''' before the highlight colour is applied.
    ''' </summary>
    Private Sub CB_MIT_NA_Enter(sender As Object, e As System.EventArgs) Handles CB_MIT_NA.Enter
        iBS_SetStatusText("Aktiviert: Nachträge werden ausgewiesen.")
        Refresh()
        CB_MIT_NA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_MIT_NA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_MIT_NA.KeyDown
        ' Down and Enter both go to CB_NUR_SB and Up goes back to MEME. The empty cases behave
        ' exactly like unlisted keys: focus stays where it is.
        Select Case e.KeyValue
            Case Keys.Down
                CB_NUR_SB.Focus()
            Case Keys.Up
                MEME.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_NUR_SB.Focus()
        End Select

    End Sub

    Private Sub CB_MIT_NA_Leave(sender As Object, e As System.EventArgs) Handles CB_MIT_NA.Leave
        iBS_SetStatusText("")
        Refresh()
        ' The opaque light gray (240,240,240) is written out in every Leave handler, so changing
        ' the resting background means editing each one.
        CB_MIT_NA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "NUR_SB"
    Private Sub CB_NUR_SB_Enter(sender As Object, e As System.EventArgs) Handles CB_NUR_SB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Schlußblatt ausgewiesen.")
        Refresh()
        CB_NUR_SB.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_NUR_SB_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_NUR_SB.KeyDown
        ' Down and Enter go to CB_MIT_KA and Up to CB_MIT_NA, continuing the chain.
        Select Case e.KeyValue
            Case Keys.Down
                CB_MIT_KA.Focus()
            Case Keys.Up
                CB_MIT_NA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_MIT_KA.Focus()
        End Select

    End Sub

    Private Sub CB_NUR_SB_Leave(sender As Object, e As System.EventArgs) Handles CB_NUR_SB.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_NUR_SB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_MIT_KA"
    Private Sub CB_MIT_KA_Enter(sender As Object, e As System.EventArgs) Handles CB_MIT_KA.Enter
        iBS_SetStatusText("Aktiviert: Die Soll/Ist-Werte der Kostenartensummen werden ausgewiesen.")
        Refresh()
        CB_MIT_KA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_MIT_KA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_MIT_KA.KeyDown
        ' Down and Enter go to CB_SOL and Up returns to CB_NUR_SB.
        Select Case e.KeyValue
            Case Keys.Down
                CB_SOL.Focus()
            Case Keys.Up
                CB_NUR_SB.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_SOL.Focus()
        End Select

    End Sub

    Private Sub CB_MIT_KA_Leave(sender As Object, e As System.EventArgs) Handles CB_MIT_KA.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_MIT_KA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_SOL"
    Private Sub CB_SOL_Enter(sender As Object, e As System.EventArgs) Handles CB_SOL.Enter
        iBS_SetStatusText("Aktiviert: Bei NEP Positionen  werden die Sollmengen berücksichtigt.")
        Refresh()
        CB_SOL.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_SOL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_SOL.KeyDown
        ' Up moves to CB_MIT_PE, not to CB_MIT_KA, so going back from here does not retrace the
        ' Down path.
        Select Case e.KeyValue
            Case Keys.Down
                CB_IST.Focus()
            Case Keys.Up
                CB_MIT_PE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_IST.Focus()
        End Select

    End Sub

    Private Sub CB_SOL_Leave(sender As Object, e As System.EventArgs) Handles CB_SOL.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_SOL.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_IST"
    Private Sub CB_IST_Enter(sender As Object, e As System.EventArgs) Handles CB_IST.Enter
        iBS_SetStatusText("Aktiviert: Bei NEP Positionen  werden die istmengen berücksichtigt.")
        Refresh()
        CB_IST.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_IST_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_IST.KeyDown
        ' Down and Enter continue to the output boxes, starting with CB_PDF.
        Select Case e.KeyValue
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Up
                CB_SOL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_PDF.Focus()
        End Select

    End Sub

    Private Sub CB_IST_Leave(sender As Object, e As System.EventArgs) Handles CB_IST.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_IST.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region
#Region "CB_PDF"
    ''' <summary>
    ''' Unlike the option boxes above, the output boxes (PDF, printer, preview, Bauakte) set the
    ''' status text without calling Refresh.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As System.Object, e As System.EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_PDF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown

        ' Delete is also listed here, but like the other empty cases it leaves focus unchanged.
        Select Case e.KeyValue

            Case Keys.Down
                CB_DRD.Focus()
            Case Keys.Up
                CB_IST.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Delete
            Case Keys.Enter
                CB_DRD.Focus()
        End Select

    End Sub

    Private Sub CB_PDF_Leave(sender As System.Object, e As System.EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "DRUCKEN"
    Private Sub CB_DRD_Enter(sender As System.Object, e As System.EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Direkte Ausgabe auf den Drucker.")
        CB_DRD.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_DRD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown
        ' Down and Enter go to CB_VOR and Up goes back to CB_PDF.
        Select Case e.KeyValue
            Case Keys.Down
                CB_VOR.Focus()
            Case Keys.Up
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Delete
            Case Keys.Enter
                CB_VOR.Focus()
        End Select

    End Sub

    Private Sub CB_DRD_Leave(sender As System.Object, e As System.EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

#End Region


#Region "VORSCHAU"
    Private Sub CB_VOR_Enter(sender As Object, e As System.EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Vorschau.")
        CB_VOR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown

        ' Preview is the last box in the chain; Down and Enter jump to the F8 button.
        Select Case e.KeyValue
            Case Keys.Down
                F8.Focus()
            Case Keys.Up
                CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Delete
            Case Keys.Enter
                F8.Focus()
        End Select

    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As System.EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_BA"
    Private Sub CB_BA_Enter(sender As Object, e As System.EventArgs) Handles CB_BA.Enter
        iBS_SetStatusText("Aktiviert: Erzeugen in der Bauakte.")
        CB_BA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_BA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_BA.KeyDown

        ' CB_BA's Up goes to CB_VOR and its Down and Enter go to F8, but no key handler here moves
        ' focus into CB_BA.
        Select Case e.KeyValue
            Case Keys.Down
                F8.Focus()
            Case Keys.Up
                CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Delete
            Case Keys.Enter
                F8.Focus()
        End Select

    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As System.EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

    ''' <summary>
    ''' These menu entries jump straight to the first field of a range: POS_VON for tsm_OZ and
    ''' H_BLVON for tsm_BL.
    ''' </summary>
    Private Sub tsm_OZ_Click(sender As System.Object, e As System.EventArgs) Handles tsm_OZ.Click
        POS_VON.Focus()
    End Sub

    Private Sub tsm_BL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_BL.Click
        H_BLVON.Focus()
    End Sub

    ''' <summary>
    ''' Centres only while the item is checked, and unchecking does not move the form back. "/"
    ''' yields a Double that is rounded when assigned, so a 1040-high working area and a 600-high
    ''' form give Top = 220. A form larger than the working area gets a negative offset.
    ''' </summary>
    Private Sub tsm_CENTER_Click(sender As System.Object, e As System.EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked Then
            Me.Top = ((My.Computer.Screen.WorkingArea.Height - Me.Height) / 2)
            Me.Left = ((My.Computer.Screen.WorkingArea.Width - Me.Width) / 2)
        End If
    End Sub

#Region "DRUVOR_KOM"
    ''' <summary>
    ''' L_SCHALTEN runs before the layout change. Hiding DD_DV and moving the box to its X position
    ''' widens the box over the dropdown's space: a 200-wide dropdown and a 117-wide box give 317.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(sender As System.Object, e As System.EventArgs) Handles DRUVOR_KOM.Enter
        L_SCHALTEN()

        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = (DD_DV.Width + DRUVOR_KOM.Width)
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Refresh()
    End Sub

    Private Sub DRUVOR_KOM_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        ' Down, Enter and Up all go to F8, so leaving the box by keyboard always triggers the
        ' confirmation in the Leave handler. PageDown and End do nothing.
        Select Case e.KeyValue
            Case Keys.PageDown
            Case Keys.Down
                F8.Focus()
            Case Keys.Enter
                F8.Focus()
            Case Keys.Up
                F8.Focus()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' The layout is restored before the question is asked, using the fixed position 436 and width
    ''' 117. These must match the form's designed placement, or the box ends up elsewhere after the
    ''' first visit.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(sender As System.Object, e As System.EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' The template name is the part of the dropdown value before "-->": "ABC-->Text" gives
        ' "ABC". A value without the separator is used whole.
        Dim DV_KO() As String = Microsoft.VisualBasic.Strings.Split(Convert.ToString(DD_DV.Value), "-->")
        DRUVOR_KOM.Location = New Point(436, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 117
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        ' ASKText is rebuilt from scratch as item IDs: T0–T5 are text lines, B0–B5 are button
        ' labels (empty ones are left blank) and BI is "?".
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & DV_KO(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so that a value left over from an earlier dialog cannot
        ' count as confirmation. Only 1 goes on to write the comment, and any other result returns
        ' without touching the file.
        DollarStatus = 0

        ASK()
        If DollarStatus = 1 Then
        Else
            Exit Sub
        End If

        ' The comment goes into the file named by the template plus ".LST" inside the
        ' DRUCKVORLAGEN folder, so "ABC-->Text" writes ABC.LST. The licensing info from GLDLLVar
        ' is passed along.
        Dim LLK As New GL.LLKommentar
        Dim o As String = ""
        LLK.SchreibeKommentar(DRUCKVORLAGEN & "\" & DV_KO(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, o)

    End Sub
#End Region

#Region "F5"
    ''' <summary>
    ''' Hovering also moves keyboard focus to the button. MouseLeave restores the colour and font,
    ''' but focus stays on the button.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter
        Me.F5.ForeColor = BAR_Global.FTAbs
        Me.F5.Font = HOVER_FONT()
        Me.F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave
        Me.F5.ForeColor = BAR_Global.FTAbi
        Me.F5.Font = BAR_Global.FTAf0
    End Sub
#End Region

#Region "F7"
    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = BAR_Global.FTAbs
        Me.F7.Font = HOVER_FONT()
        Me.F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = BAR_Global.FTAbi
        Me.F7.Font = BAR_Global.FTAf0
    End Sub
#End Region

#Region "F8"
    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter
        Me.F8.ForeColor = BAR_Global.FTAbs
        Me.F8.Font = HOVER_FONT()
        Me.F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave
        Me.F8.ForeColor = BAR_Global.FTAbi
        Me.F8.Font = BAR_Global.FTAf0
    End Sub
#End Region

    ''' <summary>
    ''' Caches one bold font shared by the F5, F7 and F8 hover handlers, so hovering does not create
    ''' a new Font each time.
    ''' </summary>
    Private F_HOVER As Drawing.Font

    ''' <summary>
    ''' Created on first use from the BAR_Global.FTAfx family at 8 pt bold. Later calls return the
    ''' same instance.
    ''' </summary>
    Private Function HOVER_FONT() As Drawing.Font
        If F_HOVER Is Nothing Then
            F_HOVER = New Drawing.Font(BAR_Global.FTAfx, 8, Drawing.FontStyle.Bold)
        End If
        Return F_HOVER
    End Function

    ''' <summary>
    ''' Releases the cached font when the form is disposed. Setting it to Nothing means a later
    ''' HOVER_FONT call would create a new font rather than return a disposed one.
    ''' </summary>
    Private Sub KAL373_HoverFontDisposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        If F_HOVER IsNot Nothing Then
            F_HOVER.Dispose()
            F_HOVER = Nothing
        End If
    End Sub

End Class
