Imports iBSWindowsControls2.shared
Imports CYLARIA.ENTW.andere
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports BAR.BAR_Global

Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid.ExcelExport


Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionen"


#End Region

#Region "Unterprogramme"


#End Region

#Region "Events"

#Region "EVENTS - Nach Verlassen der Uhrzeit"

    ''' <summary>
    ''' Leaving the time field returns it to the display colors and clears the status hint.
    ''' </summary>
    Private Sub UHRZEIT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles UHRZEIT.Leave
        'Vordergrundfarbe setzen:
        UHRZEIT.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        UHRZEIT.BackColor = FARBE_ANZ_H
        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()
        'Fehlersuchhilfe aus WIF:
        If tsm_WIF_SUB.Checked = True Then
            ' The WIF marker is applied after the display colors, so it stays visible once the
            ' time field loses focus.
            UHRZEIT.BackColor = WIFFarbe
        End If

    End Sub
#End Region

#Region "EVENTS - Enter, KeyDown und Leave auf Kontakt Mehrfach"

#Region "EVENTS - Akt_Ansp_Mehrfach"

    ''' <summary>
    ''' The WIF key "UST" drops the control's DD_ prefix, while "DD_ART" keeps it. The WIF aid sees
    ''' these exact strings, so keep them as they are when a control is renamed.
    ''' </summary>
    Private Sub DD_UST_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_UST.Enter
        ' Only the first field entered while ebene is 1 switches to ebene 2 and calls L_SCHALTEN.
        ' Later entries skip it because ebene is already 2. It runs before the field is
        ' highlighted, so anything it changes comes first.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "UST"

        'Vordergrundfarbe setzen:
        DD_UST.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        DD_UST.Appearance.BackColor = FARBE_AKT_H

        'Statusbar:
        iBS_SetStatusText("Umsatzsteuerschlüssel.")

        'F E H L E R S U C H H I L F E
        If tsm_WIF_UST.Checked = True Then
            ' This runs after the active colors are set, so the WIF marker color wins over
            ' FARBE_AKT_H. Moved above them, the highlight would hide the marker.
            DD_UST.Appearance.BackColor = WIFFarbe
        End If

    End Sub


    Private Sub DD_UST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_UST.KeyDown

        ' Cases without a statement do nothing and never set e.Handled. Arrows, paging, Pos1 and
        ' Ende keep their normal behavior in the dropdown. Only Enter moves on, to REFERENZ.
        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
            Case 40 'Nach unten Pfeiltaste
            Case 39 'Nach rechts Pfeiltaste
            Case 37 'Nach links Pfeiltaste
            Case 34 'Bild Ab
            Case 36 'POS1
            Case 35 'Ende
            Case 13 'Enter Taste
                REFERENZ.Focus()
            Case 127  'ENTF Taste 
        End Select

    End Sub


    ''' <summary>
    ''' Leaving the VAT key dropdown returns it to the display colors and clears the hint set on
    ''' Enter.
    ''' </summary>
    Private Sub DD_UST_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_UST.Leave
        'Vordergrundfarbe setzen:
        DD_UST.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        DD_UST.Appearance.BackColor = FARBE_ANZ_H
        'Statuszeile:
        iBS_SetStatusText("")

        'F E H L E R S U C H H I L F E
        If tsm_WIF_UST.Checked = True Then
            ' On leave the marker is set again after the display colors. A field flagged for WIF
            ' stays marked while it is not focused.
            DD_UST.Appearance.BackColor = WIFFarbe
        End If
    End Sub

#End Region

#Region "EVENTS - REFERENZ"
    ''' <summary>
    ''' Entering the reference project field highlights it and names its purpose in the status bar.
    ''' </summary>
    Private Sub REFERENZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles REFERENZ.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "REFERENZ"

        'Statuszeile:
        iBS_SetStatusText("Projektkennung des Referenzprojektes zum Kopieren...")
        ' Refresh repaints the form at once, so the hint and colors show without waiting for the
        ' message loop.
        Me.Refresh()

        'Vordergrundfarbe setzen:
        REFERENZ.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        REFERENZ.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_REF.Checked = True Then
            REFERENZ.Appearance.BackColor = WIFFarbe
        End If
    End Sub


    Private Sub REFERENZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles REFERENZ.KeyDown

        ' Up, down and Enter walk the field chain DD_UST, REFERENZ, GRUPPE, DD_ART, AD_TEXT1 to
        ' AD_TEXT5, BRIEFBOGEN, H_TEXT. When a field is added or moved, the KeyDown targets of its
        ' neighbors must be changed as well.
        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                DD_UST.Focus()

            Case 40 'Nach unten Pfeiltaste
                GRUPPE.Focus()

            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                GRUPPE.Focus()
            Case 127  'ENTF Taste = Suchbutton betätigen
                ' PerformClick raises F7's Click just as a mouse click would, so the search runs
                ' from the keyboard.
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub


    Private Sub REFERENZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles REFERENZ.Leave
        'Vordergrundfarbe setzen:
        REFERENZ.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        REFERENZ.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_REF.Checked = True Then
            REFERENZ.Appearance.BackColor = WIFFarbe
        End If
    End Sub

#End Region

#Region "EVENTS - Preisgrundlage"

    ''' <summary>
    ''' Entering the group field highlights it and explains in the status bar how the group narrows
    ''' the project list.
    ''' </summary>
    Private Sub GRUPPE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRUPPE.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "GRUPPE"

        'Statuszeile:
        iBS_SetStatusText("Beliebige Gruppenkennung für dieses Projekt. Hinterlegen Sie in Ihren Benutzereinstellungen diese Gruppe, so können Sie die Projektliste auf diese Gruppe reduzieren.")
        Me.Refresh()

        'Vordergrundfarbe setzen:
        GRUPPE.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        GRUPPE.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_GRU.Checked = True Then
            GRUPPE.Appearance.BackColor = WIFFarbe
        End If
    End Sub


    Private Sub GRUPPE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRUPPE.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                REFERENZ.Focus()

            Case 40 'Nach unten Pfeiltaste
                DD_ART.Focus()

            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                DD_ART.Focus()

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub


    ''' <summary>
    ''' Leaving the group field restores the display colors and clears the hint.
    ''' </summary>
    Private Sub GRUPPE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRUPPE.Leave
        'Vordergrundfarbe setzen:
        GRUPPE.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        GRUPPE.Appearance.BackColor = FARBE_ANZ_H


        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_GRU.Checked = True Then
            GRUPPE.Appearance.BackColor = WIFFarbe
        End If

        ' B_GRINFO is hidden whenever focus leaves GRUPPE, wherever focus goes next.
        B_GRINFO.Visible = False

    End Sub
#End Region

#Region "EVENTS - Kunde_Mehrfach"

    ''' <summary>
    ''' The default quote type chosen here is the one proposed when a quote is written.
    ''' </summary>
    Private Sub DD_ART_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_ART.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "DD_ART"

        'Statuszeile:
        iBS_SetStatusText("Diese Angebotsart wird bei der Angebotsschreibung vorgeschlagen.")
        Me.Refresh()

        'Vordergrundfarbe setzen:
        DD_ART.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        DD_ART.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If

    End Sub


    Private Sub DD_ART_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_ART.KeyDown

        ' Arrows are left to the dropdown here and move no focus. Only Enter continues, to
        ' AD_TEXT1.
        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
            Case 40 'Nach unten Pfeiltaste

            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                AD_TEXT1.Focus()

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub

    Private Sub DD_ART_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_ART.Leave
        'Vordergrundfarbe setzen:
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        DD_ART.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
    End Sub

#End Region

#Region "EVENTS - Preisblatt"
    ''' <summary>
    ''' Each extra text field follows the same pattern: the level switch, the WIF key, the hint, the
    ''' active colors, then the marker.
    ''' </summary>
    Private Sub AD_TEXT1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT1.Enter


        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "AD_TEXT1"

        'Statuszeile:
        iBS_SetStatusText("Zusatztext 1 z.B. für Aufträge.")
        Me.Refresh()


        'Vordergrundfarbe setzen:
        AD_TEXT1.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        AD_TEXT1.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE1.Checked = True Then
            AD_TEXT1.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT1.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                DD_ART.Focus()
            Case 40 'Nach unten Pfeiltaste
                AD_TEXT2.Focus()
            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                AD_TEXT2.Focus()
            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub

    Private Sub AD_TEXT1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT1.Leave
        'Vordergrundfarbe setzen:
        AD_TEXT1.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        AD_TEXT1.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE1.Checked = True Then
            AD_TEXT1.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' This hint replaces the one set on Enter as soon as the text changes.
    ''' </summary>
    Private Sub AD_TEXT1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT1.TextChanged
        'Prüfen max Zeichenanzahl

        iBS_SetStatusText("Es können noch " & 50 - AD_TEXT1.TextLength & " Zeichen eingegeben werden [" & AD_TEXT1.TextLength & " Zeichen bisher].")

    End Sub
#End Region

#Region "EVENTS - Preisblatt Zusatztext"
    Private Sub AD_TEXT2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT2.Enter


        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "AD_TEXT2"

        'Statuszeile:
        iBS_SetStatusText("Zusatztext 2 z.B. für Aufträge.")
        Me.Refresh()


        'Vordergrundfarbe setzen:
        AD_TEXT2.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        AD_TEXT2.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE2.Checked = True Then
            AD_TEXT2.Appearance.BackColor = WIFFarbe
        End If
    End Sub


    Private Sub AD_TEXT2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT2.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                AD_TEXT1.Focus()
            Case 40 'Nach unten Pfeiltaste
                AD_TEXT3.Focus()
            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                AD_TEXT3.Focus()
            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub


    Private Sub AD_TEXT2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT2.Leave

        'Vordergrundfarbe setzen:
        AD_TEXT2.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        AD_TEXT2.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE2.Checked = True Then
            AD_TEXT2.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT2.TextChanged
        'Prüfen max Zeichenanzahl

        iBS_SetStatusText("Es können noch " & 50 - AD_TEXT2.TextLength & " Zeichen eingegeben werden [" & AD_TEXT2.TextLength & " Zeichen bisher].")

    End Sub
#End Region

#Region "EVENTS - Kopftext 3"
    Private Sub AD_TEXT3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT3.Enter

        ' The level switch comes before the highlight, as in every other field.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "AD_TEXT3"

        'Statuszeile:
        iBS_SetStatusText("Zusatztext 3  z.B. für Aufträge.")
        Me.Refresh()


        'Vordergrundfarbe setzen:
        AD_TEXT3.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        AD_TEXT3.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE3.Checked = True Then
            AD_TEXT3.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT3.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                AD_TEXT2.Focus()
            Case 40 'Nach unten Pfeiltaste
                AD_TEXT4.Focus()
            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                AD_TEXT4.Focus()

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub


    Private Sub AD_TEXT3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT3.Leave

        'Vordergrundfarbe setzen:
        AD_TEXT3.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        AD_TEXT3.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE3.Checked = True Then
            AD_TEXT3.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT3.TextChanged
        'Prüfen max Zeichenanzahl

        iBS_SetStatusText("Es können noch " & 50 - AD_TEXT3.TextLength & " Zeichen eingegeben werden [" & AD_TEXT3.TextLength & " Zeichen bisher].")

    End Sub

#End Region

#Region "EVENTS - Kopftext 4"
    Private Sub AD_TEXT4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT4.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "AD_TEXT4"


        'Statuszeile:
        iBS_SetStatusText("Zusatztext 4 z.B. für Aufträge.")
        Me.Refresh()


        'Vordergrundfarbe setzen:
        AD_TEXT4.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        AD_TEXT4.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE4.Checked = True Then
            AD_TEXT4.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT4.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                AD_TEXT3.Focus()
            Case 40 'Nach unten Pfeiltaste
                AD_TEXT5.Focus()
            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                AD_TEXT5.Focus()

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub


    Private Sub AD_TEXT4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT4.Leave

        'Vordergrundfarbe setzen:
        AD_TEXT4.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        AD_TEXT4.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE4.Checked = True Then
            AD_TEXT4.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT4.TextChanged
        'Prüfen max Zeichenanzahl

        iBS_SetStatusText("Es können noch " & 50 - AD_TEXT4.TextLength & " Zeichen eingegeben werden [" & AD_TEXT4.TextLength & " Zeichen bisher].")

    End Sub

#End Region

#Region "EVENTS - Kopftext 5"
    Private Sub AD_TEXT5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT5.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "AD_TEXT5"

        'Statuszeile:
        iBS_SetStatusText("Zusatztext 5 z.B. für Aufträge.")
        Me.Refresh()


        'Vordergrundfarbe setzen:
        AD_TEXT5.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        AD_TEXT5.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE5.Checked = True Then
            AD_TEXT5.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT5.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                AD_TEXT4.Focus()
            Case 40 'Nach unten Pfeiltaste
                BRIEFBOGEN.Focus()
            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                BRIEFBOGEN.Focus()

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub


    Private Sub AD_TEXT5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT5.Leave

        'Vordergrundfarbe setzen:
        AD_TEXT5.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        AD_TEXT5.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_TE5.Checked = True Then
            AD_TEXT5.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub AD_TEXT5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT5.TextChanged
        'Prüfen max Zeichenanzahl

        iBS_SetStatusText("Es können noch " & 50 - AD_TEXT5.TextLength & " Zeichen eingegeben werden [" & AD_TEXT5.TextLength & " Zeichen bisher].")

    End Sub
#End Region


#End Region

#Region "EVENTS - B_BRIEFBOGEN"

    Private Sub B_BRIEFBOGEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BRIEFBOGEN.Enter
        'ButtonFarbe merken:
        ButtonBackcolor = B_BRIEFBOGEN.BackColor
        ' Buttonfarbe ändern
        B_BRIEFBOGEN.BackColor = BAR_Global.HeaderFarbe
    End Sub

    Private Sub B_BRIEFBOGEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BRIEFBOGEN.Leave
        'Alte ButtonBackcolor zurücksetzen:
        B_BRIEFBOGEN.BackColor = ButtonBackcolor
    End Sub

    Private Sub B_BRIEFBOGEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_BRIEFBOGEN.Click

        ' A click on the letterhead button counts as entering the form too. It switches ebene
        ' before the dialog opens, just like entering a field.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Every file type is offered, since the filter does not restrict the letterhead to one
        ' format.
        OFD.Filter = "Alle(*.*)|*.*"
        ' Presetting the current path makes the dialog open on the letterhead already chosen.
        OFD.FileName = BRIEFBOGEN.Value
        ' After the dialog closes, the process working directory is put back. Browsing for a file
        ' does not shift where relative paths resolve.
        OFD.RestoreDirectory = True
        ' The dialog refuses names of files that do not exist, so only an existing file can be
        ' taken over.
        OFD.CheckFileExists = True

        ' On Cancel, BRIEFBOGEN keeps its previous value.
        If OFD.ShowDialog() = DialogResult.OK Then
            BRIEFBOGEN.Value = OFD.FileName
        End If

    End Sub
#End Region

#Region "EVENTS - BRIEFBOGEN"
    ''' <summary>
    ''' The letterhead path can be typed here or picked with B_BRIEFBOGEN.
    ''' </summary>
    Private Sub BRIEFBOGEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRIEFBOGEN.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "BRIEFBOGEN"

        'Statuszeile:
        iBS_SetStatusText("Pfadname des Briefbogens für die Angebots- und/oder Rechnungsschreibung.")
        Me.Refresh()


        'Vordergrundfarbe setzen:
        BRIEFBOGEN.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        BRIEFBOGEN.Appearance.BackColor = FARBE_AKT_H

        'F E H L E R S U C H H I L F E
        If tsm_WIF_BBO.Checked = True Then
            BRIEFBOGEN.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub BRIEFBOGEN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BRIEFBOGEN.KeyDown

        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
                AD_TEXT5.Focus()
            Case 40 'Nach unten Pfeiltaste
                H_TEXT.Focus()
            Case 39 'Nach rechts Pfeiltaste

            Case 37 'Nach links Pfeiltaste

            Case 34 'Bild Ab

            Case 36 'POS1
            Case 13 'Enter Taste
                H_TEXT.Focus()
            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub

    Private Sub BRIEFBOGEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRIEFBOGEN.Leave
        'Vordergrundfarbe setzen:
        BRIEFBOGEN.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_BBO.Checked = True Then
            BRIEFBOGEN.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub BRIEFBOGEN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRIEFBOGEN.TextChanged
        'Prüfen max Zeichenanzahl


        iBS_SetStatusText("Es können noch " & 255 - BRIEFBOGEN.TextLength & " Zeichen eingegeben werden [" & BRIEFBOGEN.TextLength & " Zeichen bisher].")
    End Sub
#End Region
#Region "Events - Projektinformationen"

#Region "EVENTS - H_TEXT"
    Private Sub H_TEXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TEXT.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' active field for wif
        AKT_FELD = "H_TEXT"

        'Vordergrundfarbe setzen:
        H_TEXT.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        H_TEXT.Appearance.BackColor = FARBE_AKT_H


        'Statuszeile:
        iBS_SetStatusText("Beschreibung für dieses Projekt")
        Me.Refresh()

        ' L_GRID_EA runs last, after the highlight, status hint and repaint are done.
        L_GRID_EA()

    End Sub

    Private Sub H_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_TEXT.KeyDown

        ' H_TEXT ends the chain: no key moves focus away from it. Only 127 is acted on, and every
        ' other key keeps the control's own behavior.
        Select Case e.KeyValue
            Case 38 'Nach oben Pfeiltaste
            Case 40 'Nach unten Pfeiltaste
            Case 39 'Nach rechts Pfeiltaste
            Case 37 'Nach links Pfeiltaste
            Case 34 'Bild Ab
            Case 36 'POS1
            Case 13 'Enter Taste

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub

    Private Sub H_TEXT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TEXT.Leave
        'Vordergrundfarbe setzen:
        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        'Hintergrundfarbe setzen:
        H_TEXT.Appearance.BackColor = FARBE_ANZ_H

        'Statuszeile:
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
#End Region


#Region "EVENTS - H_BAUAKTE"
    ''' <summary>
    ''' Entering the project folder field may fill in a default name before it is highlighted.
    ''' </summary>
    Private Sub H_BAUAKTE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BAUAKTE.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' A folder name is proposed only when BAUAKTE is not empty and the field is still empty. A
        ' value typed or loaded earlier is never overwritten when the field is entered again.
        If BAUAKTE = "" Then
        Else
            If H_BAUAKTE.Value = "" Then
                ' The proposal is the project number, an underscore and KUBEZ1. For example,
                ' number 2301 and KUBEZ1 "Schule" give "2301_Schule". With KUBEZ1 empty, the
                ' result ends in the underscore, as in "2301_".
                H_BAUAKTE.Value = H_NUMMER.Value & "_" & KUBEZ1.Value
            End If
        End If


        ' active field for wif
        AKT_FELD = "H_BAUAKTE"

        'Vordergrundfarbe setzen:
        H_BAUAKTE.Appearance.ForeColor = FARBE_AKT_V
        'Hintergrundfarbe setzen:
        H_BAUAKTE.Appearance.BackColor = FARBE_AKT_H


        'Statuszeile:
        iBS_SetStatusText("Verzeichnis der Bauakte für dieses Projekt")
        Me.Refresh()

        'F E H L E R S U C H H I L F E
        If tsm_WIF_BAK.Checked = True Then
            H_BAUAKTE.Appearance.BackColor = WIFFarbe
        End If

        ' As with H_TEXT, L_GRID_EA runs last, after the default folder, highlight, hint and WIF
        ' marker.
        L_GRID_EA()

    End Sub

    Private Sub H_BAUAKTE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BAUAKTE.KeyDown

        Select Case e.KeyValue
            ' From the project folder, up leads to CB_KZ_IN, and down or Enter lead back to
            ' H_TEXT.
            Case 38 'Nach oben Pfeiltaste
                CB_KZ_IN.Focus()
            Case 40 'Nach unten Pfeiltaste
                H_TEXT.Focus()
            Case 39 'Nach rechts Pfeiltaste
            Case 37 'Nach links Pfeiltaste
            Case 34 'Bild Ab
            Case 36 'POS1
            Case 13 'Enter Taste
                H_TEXT.Focus()

            Case 127  'ENTF Taste = Suchbutton betätigen
                F7.PerformClick()
            Case 35 'Ende

        End Select

    End Sub

#End Region

#End Region


#End Region


End Class
