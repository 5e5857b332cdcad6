' Handles the focus, keyboard and options-menu events of the position form KABPO113. Each field
' with an Enter handler here follows one cycle: on Enter it is highlighted, a help text goes to
' the status bar, and the shared ebene flag is raised from 1 to 2 with a call to L_SCHALTEN. On
' Leave its resting colours return and the status text is cleared. The KeyDown handlers chain the
' fields with Cursor up, Cursor down and Enter, and branch on H_POS, RTF_AKTIV and the F7 and F8
' buttons. The options-menu handlers open other forms modally and then rebuild the OZ tree or the
' shown position.
Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisprozeduren -> VA_MENGE"

    ''' <summary>
    ''' Highlights the quantity field with the FARBE_AKT colours and shows its help text. While
    ''' ebene is still 1, the first Enter on any field of the position sets it to 2 and calls
    ''' L_SCHALTEN. Later Enters at level 2 skip that call, so these handlers do not run L_SCHALTEN
    ''' again until ebene is set back to 1, as tsm_KABOZ111_Click does.
    ''' </summary>
    Private Sub VA_MENGE_Enter(sender As Object, e As System.EventArgs) Handles VA_MENGE.Enter
        '
        VA_MENGE.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        VA_MENGE.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        '
        iBS_SetStatusText("Voraussichtliche Ausführungsmenge (=VA-Menge) dieser Position")
        Me.Refresh()
        If ebene = 1 Then
            '
            ebene = 2
            L_SCHALTEN()
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Cursor up goes back to PROZENT, and Cursor down and Enter both go on to DRUCK_OZ. The empty
    ''' cases do nothing and e.Handled is never set, so those keys, like all unlisted keys, still
    ''' get the field's own handling.
    ''' </summary>
    Private Sub VA_MENGE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles VA_MENGE.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                PROZENT.Focus()
                '
            Case 40       'Cursor AB
                DRUCK_OZ.Focus()
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                DRUCK_OZ.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
    End Sub

    ''' <summary>
    ''' Rewrites the entered quantity as text with group separators and exactly three decimals,
    ''' using the current culture's separators. The value from GL.GLModule.iBSDec is what gets
    ''' formatted: 1234.5 becomes 1,234.500 under an English culture and 1.234,500 under a German
    ''' one. Because the last integer place is a 0 placeholder, 0 becomes 0.000 rather than an empty
    ''' text.
    ''' </summary>
    Private Sub VA_MENGE_Leave(sender As Object, e As System.EventArgs) Handles VA_MENGE.Leave
        '
        VA_MENGE.Value = GL.GLModule.iBSDec(VA_MENGE.Value).ToString("###,###,##0.000")
        '
        VA_MENGE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VA_MENGE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> DRUCK_OZ"

    ''' <summary>
    ''' Same highlight and ebene step as VA_MENGE_Enter; only the status text differs.
    ''' </summary>
    Private Sub DRUCK_OZ_Enter(sender As Object, e As System.EventArgs) Handles DRUCK_OZ.Enter
        '
        DRUCK_OZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DRUCK_OZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        '
        iBS_SetStatusText("Hier kann eine ggf. abweichende Ordnungszahl für den Andruck in verschiedene Listen [Angebotsschreibung, Kalkulation...] eingegeben werden")
        Me.Refresh()
        '
        If ebene = 1 Then
            '
            ebene = 2
            L_SCHALTEN()
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Cursor up returns to VA_MENGE, and Cursor down and Enter go on to DD_GR. This continues the
    ''' chain PROZENT, VA_MENGE, DRUCK_OZ, DD_GR.
    ''' </summary>
    Private Sub DRUCK_OZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DRUCK_OZ.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                VA_MENGE.Focus()
                '
            Case 40       'Cursor AB
                DD_GR.Focus()
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                DD_GR.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
    End Sub

    ''' <summary>
    ''' Unlike VA_MENGE_Leave, the typed print OZ is left as entered; only the colours and the
    ''' status text are reset.
    ''' </summary>
    Private Sub DRUCK_OZ_Leave(sender As Object, e As System.EventArgs) Handles DRUCK_OZ.Leave
        '
        DRUCK_OZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DRUCK_OZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> DD_GR"

    Private Sub DD_GR_Enter(sender As Object, e As System.EventArgs) Handles DD_GR.Enter
        '
        DD_GR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DD_GR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        '
        iBS_SetStatusText("Zuschlagsgruppe A,B,...,Z für diese Position")
        Me.Refresh()
        '
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '
    End Sub

    ''' <summary>
    ''' Cursor keys do not move focus out of the group field. Only Enter and Tab (key value 9) jump
    ''' to GRAFIK, which ends the upper chain of fields. From the lower chain, Cursor up on CB_BIE
    ''' leads back to GRAFIK.
    ''' </summary>
    Private Sub DD_GR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_GR.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                '
            Case 40       'Cursor AB
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                GRAFIK.Focus()
                '
            Case 9
                GRAFIK.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    Private Sub DD_GR_Leave(sender As Object, e As System.EventArgs) Handles DD_GR.Leave
        '
        DD_GR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_GR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> NOTIZ"

    ''' <summary>
    ''' The note keeps the same look whether focused or not: FARBE_NOTIZ_V text on a fixed opaque
    ''' ARGB background, set here and again in NOTIZ_Leave. The general note help text is shown
    ''' first and is then replaced when LVMNotiz or VAMNotiz is set. LVMNotiz is tested first, so
    ''' when both are True the LV quantity text is shown.
    ''' </summary>
    Private Sub NOTIZ_Enter(sender As Object, e As System.EventArgs) Handles NOTIZ.Enter
        '
        NOTIZ.Appearance.ForeColor = BAR_Global.FARBE_NOTIZ_V
        NOTIZ.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 255, 255, 192)
        '
        iBS_SetStatusText("Notiz der Position [Ggf. Definition der Bieterangabe in der Form '26xxx' (Konstante=26 und entsprechende Bieterangabe)].")
        Me.Refresh()
        '
        If LVMNotiz = True Then
            '
            iBS_SetStatusText("Berechnung der LV Menge: #Rechenansatz")
            Me.Refresh()
            '
        ElseIf VAMNotiz = True Then
            '
            iBS_SetStatusText("Berechnung der VA Menge: #Rechenansatz")
            Me.Refresh()
            '
        End If
        '
        If ebene = 1 Then
            '
            ebene = 2
            L_SCHALTEN()
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Every case is empty, so no key moves focus out of the note, and arrows and Enter keep their
    ''' normal editing behaviour inside it.
    ''' </summary>
    Private Sub NOTIZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NOTIZ.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                '
            Case 40       'Cursor AB
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    ''' <summary>
    ''' Only the status text changes on leaving, because the colours written here are the same ones
    ''' NOTIZ_Enter set.
    ''' </summary>
    Private Sub NOTIZ_Leave(sender As Object, e As System.EventArgs) Handles NOTIZ.Leave
        '
        NOTIZ.Appearance.ForeColor = BAR_Global.FARBE_NOTIZ_V
        NOTIZ.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 255, 255, 192)
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> CB_BIE - 3"

    ''' <summary>
    ''' Check boxes are coloured through BackColor directly, not through Appearance. Here the colour
    ''' is set after the ebene step and L_SCHALTEN, not before as in the text fields.
    ''' </summary>
    Private Sub CB_BIE_Enter(sender As Object, e As System.EventArgs) Handles CB_BIE.Enter
        '
        iBS_SetStatusText("Bieterposition")
        Me.Refresh()
        '
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '
        CB_BIE.BackColor = BAR_Global.FARBE_AKT_H
        '
    End Sub

    ''' <summary>
    ''' Cursor up goes to GRAFIK, and Cursor down and Enter go to CB_EFB. This starts the lower
    ''' chain CB_BIE, CB_EFB, KZ_ZUSCHLAG, NEUE_SEITE.
    ''' </summary>
    Private Sub CB_BIE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_BIE.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                GRAFIK.Focus()
                '
            Case 40       'Cursor AB
                CB_EFB.Focus()
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                CB_EFB.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    ''' <summary>
    ''' On leaving, the box gets a fixed opaque light grey (all three channels 240) rather than a
    ''' BAR_Global colour. CB_EFB, KZ_ZUSCHLAG, NEUE_SEITE and MW_AUS use the same value.
    ''' </summary>
    Private Sub CB_BIE_Leave(sender As Object, e As System.EventArgs) Handles CB_BIE.Leave
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
        CB_BIE.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        '
    End Sub

    ''' <summary>
    ''' Same pattern as CB_BIE_Enter: status text, ebene step, then the FARBE_AKT_H background.
    ''' </summary>
    Private Sub CB_EFB_Enter(sender As Object, e As System.EventArgs) Handles CB_EFB.Enter
        '
        iBS_SetStatusText("Aktiviert: Kennzeichnung für eine 'EFB Position'")
        Me.Refresh()
        '
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '
        CB_EFB.BackColor = BAR_Global.FARBE_AKT_H
        '
    End Sub

    ''' <summary>
    ''' Cursor up returns to CB_BIE, and Cursor down and Enter go on to KZ_ZUSCHLAG.
    ''' </summary>
    Private Sub CB_EFB_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_EFB.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                CB_BIE.Focus()
                '
            Case 40       'Cursor AB
                KZ_ZUSCHLAG.Focus()
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                KZ_ZUSCHLAG.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    Private Sub CB_EFB_Leave(sender As Object, e As System.EventArgs) Handles CB_EFB.Leave
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
        CB_EFB.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        '
    End Sub

    ''' <summary>
    ''' Same pattern as CB_BIE_Enter, with the text for marking positions for the surcharge sum
    ''' store.
    ''' </summary>
    Private Sub KZ_ZUSCHLAG_Enter(sender As Object, e As System.EventArgs) Handles KZ_ZUSCHLAG.Enter
        '
        iBS_SetStatusText("Aktiviert: Die hier gekennzeichneten Positionen werden in den Zuschlagssummenspeicher übertragen [-->Angebotsschreibung]")
        Me.Refresh()
        '
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '
        KZ_ZUSCHLAG.BackColor = BAR_Global.FARBE_AKT_H
        '
    End Sub

    ''' <summary>
    ''' Cursor up returns to CB_EFB, and Cursor down and Enter go on to NEUE_SEITE.
    ''' </summary>
    Private Sub KZ_ZUSCHLAG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KZ_ZUSCHLAG.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                CB_EFB.Focus()
                '
            Case 40       'Cursor AB
                NEUE_SEITE.Focus()
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                NEUE_SEITE.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    Private Sub KZ_ZUSCHLAG_Leave(sender As Object, e As System.EventArgs) Handles KZ_ZUSCHLAG.Leave
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
        KZ_ZUSCHLAG.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> NEUE_SEITE"

    ''' <summary>
    ''' Same pattern as the other check boxes: status text, ebene step, then the highlight
    ''' background.
    ''' </summary>
    Private Sub NEUE_SEITE_Enter(sender As Object, e As System.EventArgs) Handles NEUE_SEITE.Enter
        '
        iBS_SetStatusText("Aktiviert: Diese Position fängt auf einer neuen Seite an [Achtung: Nur Angebotsschreibung!")
        Me.Refresh()
        '
        If ebene = 1 Then
            '
            ebene = 2
            L_SCHALTEN()
            '
        End If
        '
        NEUE_SEITE.BackColor = BAR_Global.FARBE_AKT_H
        '
    End Sub

    ''' <summary>
    ''' Cursor up returns to KZ_ZUSCHLAG. Cursor down picks the next field from H_POS: with an empty
    ''' H_POS, focus goes to MW_AUS, otherwise to CB_MAS_AUS. Enter repeats exactly the same test.
    ''' </summary>
    Private Sub NEUE_SEITE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NEUE_SEITE.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                KZ_ZUSCHLAG.Focus()
                '
            Case 40       'Cursor AB
                If H_POS.Value = "" Then
                    MW_AUS.Focus()
                Else
                    CB_MAS_AUS.Focus()
                End If
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                ' Enter goes to CB_MAS_AUS here, as Cursor down on a position does; the two keys
                ' lead to the same field.
                If H_POS.Value = "" Then
                    MW_AUS.Focus()
                Else
                    CB_MAS_AUS.Focus()
                End If
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    Private Sub NEUE_SEITE_Leave(sender As Object, e As System.EventArgs) Handles NEUE_SEITE.Leave
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
        NEUE_SEITE.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> MW_AUS"

    ''' <summary>
    ''' MW_AUS is the field that NEUE_SEITE hands focus to when H_POS is empty; its Enter follows
    ''' the check-box pattern.
    ''' </summary>
    Private Sub MW_AUS_Enter(sender As Object, e As System.EventArgs) Handles MW_AUS.Enter
        '
        iBS_SetStatusText("Aktiviert: Für diese Stufe wird bei der Angebotsschreibung die Umsatzsteuer ausgewiesen")
        Me.Refresh()
        '
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '
        MW_AUS.BackColor = BAR_Global.FARBE_AKT_H
        '
    End Sub

    ''' <summary>
    ''' Cursor down and Enter go to the long text: RTF_TEXT when RTF_AKTIV is True, otherwise
    ''' H_LANG, so only the editor in use gets focus. Cursor up goes back to NEUE_SEITE.
    ''' </summary>
    Private Sub MW_AUS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MW_AUS.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                NEUE_SEITE.Focus()
                '
            Case 40       'Cursor AB
                If RTF_AKTIV = True Then
                    RTF_TEXT.Focus()
                Else
                    H_LANG.Focus()
                End If
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                If RTF_AKTIV = True Then
                    RTF_TEXT.Focus()
                Else
                    H_LANG.Focus()
                End If
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    Private Sub MW_AUS_Leave(sender As Object, e As System.EventArgs) Handles MW_AUS.Leave
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
        MW_AUS.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> RTF_TEXT"

    ''' <summary>
    ''' Only F7, F8 and ESC act in the rich text editor, while arrows and Enter stay with the
    ''' editor. ESC behaves exactly like F7.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor Auf
                '
            Case 40         'Cursor Ab
                '
            Case 39
                '
            Case 37
                '
            Case 34
                '
            Case 36
                '
            Case 13
                '
            Case 118     'F7
                ' Focus moves to the button before PerformClick, so the editor has already lost
                ' focus when the click handler runs. PerformClick raises Click only when the
                ' button can be selected, that is, when it is visible and enabled.
                F7.Focus()
                F7.PerformClick()
                '
            Case 119    'F8
                F8.Focus()
                F8.PerformClick()
                '
            Case 27      'ESC
                F7.Focus()
                F7.PerformClick()
                '
        End Select
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> H_LANG"

    ''' <summary>
    ''' Same highlight and ebene step as the other text fields, used when RTF_AKTIV is False.
    ''' </summary>
    Private Sub H_LANG_Enter(sender As Object, e As System.EventArgs) Handles H_LANG.Enter
        '
        H_LANG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_LANG.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        '
        iBS_SetStatusText("Langtext der Position")
        Me.Refresh()
        '
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '
    End Sub

    ''' <summary>
    ''' Only Tab (key value 9) moves on, to F8, while arrows and Enter stay inside the long text.
    ''' Unlike the F8 key in RTF_TEXT, the F8 button is only focused here, not clicked.
    ''' </summary>
    Private Sub H_LANG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_LANG.KeyDown
        '
        Select Case e.KeyValue
            '
            Case 38       'Cursor AUF
                '
            Case 40       'Cursor AB
                '
            Case 39       'Cursor RECH
                '
            Case 37       'Cursor Links
                '
            Case 34       'Bild UNTEN 
                '
            Case 36       'Cursor POS1
                '
            Case 13
                '
            Case 9
                F8.Focus()
                '
            Case 35       'Cursor Ende
                '
        End Select
        '
    End Sub

    Private Sub H_LANG_Leave(sender As Object, e As System.EventArgs) Handles H_LANG.Leave
        '
        H_LANG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_LANG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        '
        iBS_SetStatusText("")
        Me.Refresh()
        '
    End Sub

#End Region

#Region "Ereignisprozeduren -> OPTIONEN"

    ''' <summary>
    ''' Opens KABKO113 modally with this form disabled, and the Finally block re-enables the form
    ''' whether the dialog returns or throws. An exception is reported through GL.Fehlermeldung, and
    ''' Exit Sub then skips everything after the Try: the OZ values are not written back, the dialog
    ''' is not disposed and the tree is not rebuilt.
    ''' </summary>
    Private Sub tsm_KABKO113_Click(sender As Object, e As EventArgs) Handles tsm_KABKO113.Click
        '
        Dim AKT_OZST5 As Integer = BAR_Global.G_OZST5
        Dim AKT_OZST4 As Integer = BAR_Global.G_OZST4
        Dim AKT_OZST3 As Integer = BAR_Global.G_OZST3
        Dim AKT_OZST2 As Integer = BAR_Global.G_OZST2
        Dim AKT_OZST1 As Integer = BAR_Global.G_OZST1
        Dim AKT_OZPOS As Integer = BAR_Global.G_OZPOS
        Dim AKT_OZIND As Integer = BAR_Global.G_OZIND
        '
        Dim KABKO113 As New KABKO113
        With KABKO113
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        BAR_Global.G_OZST5 = AKT_OZST5
        BAR_Global.G_OZST4 = AKT_OZST4
        BAR_Global.G_OZST3 = AKT_OZST3
        BAR_Global.G_OZST2 = AKT_OZST2
        BAR_Global.G_OZST1 = AKT_OZST1
        BAR_Global.G_OZPOS = AKT_OZPOS
        BAR_Global.G_OZIND = AKT_OZIND
        '
        L_OZ_TREE()
        '
    End Sub

    ''' <summary>
    ''' Same modal pattern as tsm_KABKO113_Click, but without saving the OZ parts. L_OZ_TREE
    ''' therefore runs with whatever the dialog left in BAR_Global.
    ''' </summary>
    Private Sub tsm_KABUP113_Click(sender As Object, e As System.EventArgs) Handles tsm_KABUP113.Click
        '
        Dim KABUP113 As New KABUP113
        With KABUP113
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        L_OZ_TREE()
        '
    End Sub

    ''' <summary>
    ''' Same modal pattern. After a normal close, only the OZ tree is rebuilt.
    ''' </summary>
    Private Sub tsm_KABDD113_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABDD113.Click
        '
        Dim KABDD113 As New KABDD113
        With KABDD113
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        L_OZ_TREE()
        '
    End Sub

    ''' <summary>
    ''' Same modal pattern. After a normal close, only the OZ tree is rebuilt.
    ''' </summary>
    Private Sub tsm_KABSA113_Click(sender As Object, e As System.EventArgs) Handles tsm_KABSA113.Click
        '
        Dim KABSA113 As New KABSA113
        With KABSA113
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        L_OZ_TREE()
        '
    End Sub

    ''' <summary>
    ''' Same modal pattern, then the tree is rebuilt and the current position is shown again.
    ''' </summary>
    Private Sub tsm_KABGL113_Click(sender As Object, e As System.EventArgs) Handles tsm_KABGL113.Click
        '
        Dim KABGL113 As New KABGL113
        With KABGL113
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        L_OZ_TREE()
        '
        Dim VON_OZ As String = ""
        ' VON_OZ and BIS_OZ start empty and go to KAS113_RSHIFT together with the parts H_ST5 to
        ' H_IND of the shown position. L_ANZ_OZ then shows the position given by VON_OZ. None of
        ' this runs when the dialog throws.
        Dim BIS_OZ As String = ""
        '
        KAS113.KAS113_RSHIFT(VON_OZ, BIS_OZ, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
        '
        L_ANZ_OZ(VON_OZ)
        '
    End Sub

    ''' <summary>
    ''' Like tsm_KABGL113_Click but without L_OZ_TREE: only the shown position is rebuilt through
    ''' KAS113_RSHIFT and L_ANZ_OZ.
    ''' </summary>
    Private Sub tsm_KABVA220_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABVA220.Click
        '
        Dim KABVA220 As New KABVA220
        With KABVA220
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        Dim VON_OZ As String = ""
        Dim BIS_OZ As String = ""
        '
        KAS113.KAS113_RSHIFT(VON_OZ, BIS_OZ, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
        '
        L_ANZ_OZ(VON_OZ)
        '
    End Sub

    ''' <summary>
    ''' After KABOZ111 closes, the form is reset in this order. P_TREE is set True, the OZANZ
    ''' binding is dropped, L_HOLE_PR and L_OZ_TREE reload, and ebene returns to 1 with L_SCHALTEN.
    ''' The next field Enter then raises ebene to 2 again.
    ''' </summary>
    Private Sub tsm_KABOZ111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABOZ111.Click
        '
        Dim KABOZ111 As New KABOZ111
        With KABOZ111
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim elF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With
        '
        P_TREE = True
        OZANZ.DataSource = Nothing
        L_HOLE_PR()
        L_OZ_TREE()
        ebene = 1
        L_SCHALTEN()
        '
    End Sub

    ''' <summary>
    ''' Sets P_TREE to False, the opposite of what tsm_KABOZ111_Click sets, and rebuilds the tree
    ''' with that setting.
    ''' </summary>
    Private Sub tsm_ZEBRA_Click(sender As System.Object, e As System.EventArgs)
        P_TREE = False
        L_OZ_TREE()
    End Sub

    ''' <summary>
    ''' Checking tsm_NAKT turns off tsm_NUSTU and tsm_EXAUS. Unchecking it leaves those two
    ''' unchanged. The wait cursor covers the tree rebuild that follows.
    ''' </summary>
    Private Sub tsm_NAKT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NAKT.Click
        Cursor.Current = Cursors.WaitCursor
        '
        If tsm_NAKT.Checked = True Then
            tsm_NUSTU.Checked = False
            tsm_EXAUS.Checked = False
        End If
        '
        L_OZ_TREE()
        '
    End Sub

    ''' <summary>
    ''' Hiding ROANZ and REANZ moves the splitter to 1000 pixels from the first panel's edge, giving
    ''' the first panel the freed space. Showing them again puts the splitter back at 540.
    ''' </summary>
    Private Sub tsm_REF_AUS_Click(sender As System.Object, e As System.EventArgs) Handles tsm_REF_AUS.Click
        If tsm_REF_AUS.Checked Then
            ROANZ.Hide()
            REANZ.Hide()
            SPLITTER_HLI.SplitterDistance = 1000
        Else
            ROANZ.Show()
            REANZ.Show()
            SPLITTER_HLI.SplitterDistance = 540
        End If
        ' Clicking a menu item closes the drop-down, so tsm_OPTIONEN is reopened to let further
        ' options be set at once.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens the options menu; the item's check state is not read in this handler.
    ''' </summary>
    Private Sub tsm_REF_KT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_REF_KT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Rebuilds the OZ tree each time this option is clicked.
    ''' </summary>
    Private Sub tsm_KEIHT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KEIHT.Click
        '
        L_OZ_TREE()
        '
    End Sub

    REM -> RA V´GJE
    Private Sub tsm_REF_ALL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_REF_ALL.Click
        '
        L_SETZE_VG()
        ' L_SETZE_VG has already run at this point. L_HOLE_VG, L_RO_TREE and L_ZEIGE_RLV follow in
        ' this fixed order, and then the options menu is reopened like the other option items.
        L_HOLE_VG()
        L_RO_TREE()
        L_ZEIGE_RLV()
        '
        tsm_OPTIONEN.ShowDropDown()
        '
    End Sub

#End Region

End Class
