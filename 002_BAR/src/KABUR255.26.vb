' Drives keyboard navigation and field highlighting on a print options form with a date field, a
' percentage field and a row of option checkboxes. Each Enter handler marks its control with the
' active colours and puts a hint into the status bar. Each Leave handler restores the display
' colours and clears the hint. The KeyDown handlers move focus along a fixed chain: SB_NRBIS,
' H_DATUM, CB_PROSUM, CB_PROZUS, CB_1OZ, CB_NOTIZ, NACHLASS, CB_PDF, CB_DRD, CB_VOR, CB_BA, B_OK.
' The B_OK and B_AB buttons hand their work to the F8 and F7 buttons, and B_OK first sets the
' shared LLDesignerAufrufen flag from the mouse button used.
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Restores the display colours for SB_NRBIS, the first field of the chain. Its Enter handler
    ''' is not in this class part, and Up from H_DATUM returns focus here.
    ''' </summary>
    Private Sub SB_NRBIS_Leave(sender As Object, e As System.EventArgs) Handles SB_NRBIS.Leave
        SB_NRBIS.ForeColor = FARBE_ANZ_V
        SB_NRBIS.BackColor = FARBE_ANZ_H
        ' An empty status text clears the hint set by whichever control had focus.
        iBS_SetStatusText("")
        ' Repaints the form at once so the colour change shows before further input is processed.
        Refresh()
    End Sub

    Private Sub H_DATUM_Enter(sender As Object, e As System.EventArgs) Handles H_DATUM.Enter
        'Feldfarbe grün:
        H_DATUM.ForeColor = FARBE_AKT_V
        H_DATUM.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckdatum.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up (38) and Down (40) move one step along the field chain. Enter (13) and Tab (9) also move
    ''' forward to CB_PROSUM.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_DATUM.KeyDown
        ' Abhängig vom gedrückten KeyCode die weitere Vorgehensweise bestimmen. 
        Select Case e.KeyValue
            Case 38       ' Cursor up: 
                SB_NRBIS.Focus()
            Case 40       ' Cursor down: 
                CB_PROSUM.Focus()
            ' Right, Left, Page Down, Home and End are matched but do nothing here, so the text
            ' box keeps its normal caret handling for them.
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 13       ' ENTER-Taste: 
                CB_PROSUM.Focus()
            Case 9        ' Tabulator: 
                CB_PROSUM.Focus()
            Case 35       ' End 
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors H_DATUM_Enter so that only the focused field shows the active colours.
    ''' </summary>
    Private Sub H_DATUM_Leave(sender As Object, e As System.EventArgs) Handles H_DATUM.Leave
        'Feldfarbe weiß:
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Checkboxes only change their background, with no ForeColor and no Refresh call, unlike the
    ''' text fields.
    ''' </summary>
    Private Sub CB_PROSUM_Enter(sender As Object, e As System.EventArgs) Handles CB_PROSUM.Enter
        iBS_SetStatusText("Aktiviert: Die Projektsummen werden auf dem Deckblatt ausgewiesen.")
        CB_PROSUM.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes back to H_DATUM. Down and Enter go on to CB_PROZUS. The other listed keys have no
    ''' effect.
    ''' </summary>
    Private Sub CB_PROSUM_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PROSUM.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                H_DATUM.Focus()
            Case 40       ' Cursor down: 
                CB_PROZUS.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                CB_PROZUS.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    ''' <summary>
    ''' Resets to a fixed opaque light grey (RGB 240, 240, 240) instead of FARBE_ANZ_H, the colour
    ''' the text fields return to.
    ''' </summary>
    Private Sub CB_PROSUM_Leave(sender As Object, e As System.EventArgs) Handles CB_PROSUM.Leave
        iBS_SetStatusText("")
        CB_PROSUM.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_PROZUS_Enter(sender As Object, e As System.EventArgs) Handles CB_PROZUS.Enter
        iBS_SetStatusText("Aktiviert: Die Projektzuschläge werden auf dem Deckblatt ausgewiesen.")
        CB_PROZUS.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_PROSUM. Down and Enter advance to CB_1OZ.
    ''' </summary>
    Private Sub CB_PROZUS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PROZUS.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                CB_PROSUM.Focus()
            Case 40       ' Cursor down: 
                CB_1OZ.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                CB_1OZ.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_PROZUS_Leave(sender As Object, e As System.EventArgs) Handles CB_PROZUS.Leave
        iBS_SetStatusText("")
        CB_PROZUS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_1OZ_Enter(sender As Object, e As System.EventArgs) Handles CB_1OZ.Enter
        iBS_SetStatusText("Aktiviert: Jede Position wird auf einer eigenen Seite gedruckt.")
        CB_1OZ.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_PROZUS. Down and Enter advance to CB_NOTIZ.
    ''' </summary>
    Private Sub CB_1OZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_1OZ.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                CB_PROZUS.Focus()
            Case 40       ' Cursor down: 
                CB_NOTIZ.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                CB_NOTIZ.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_1OZ_Leave(sender As Object, e As System.EventArgs) Handles CB_1OZ.Leave
        iBS_SetStatusText("")
        CB_1OZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_NOTIZ_Enter(sender As Object, e As System.EventArgs) Handles CB_NOTIZ.Enter
        iBS_SetStatusText("Aktiviert: Die Positionsnotizen werden gedruckt.")
        CB_NOTIZ.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down and Enter leave the checkbox group and move to the NACHLASS text field.
    ''' </summary>
    Private Sub CB_NOTIZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_NOTIZ.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                CB_1OZ.Focus()
            Case 40       ' Cursor down: 
                NACHLASS.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                NACHLASS.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_NOTIZ_Leave(sender As Object, e As System.EventArgs) Handles CB_NOTIZ.Leave
        iBS_SetStatusText("")
        CB_NOTIZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' The hint says negative values are allowed and count as a surcharge rather than a discount,
    ''' so the field must accept a minus sign.
    ''' </summary>
    Private Sub NACHLASS_Enter(sender As Object, e As System.EventArgs) Handles NACHLASS.Enter
        'Feldfarbe grün:
        NACHLASS.ForeColor = FARBE_AKT_V
        NACHLASS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nachlaß in % auf die Gesamtsumme (Negative Eingabe = Zulage!)")
        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as H_DATUM_KeyDown. Up returns to CB_NOTIZ, and Down, Enter and Tab advance to
    ''' CB_PDF.
    ''' </summary>
    Private Sub NACHLASS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NACHLASS.KeyDown
        ' Abhängig vom gedrückten KeyCode die weitere Vorgehensweise bestimmen. 
        Select Case e.KeyValue
            Case 38       ' Cursor up: 
                CB_NOTIZ.Focus()
            Case 40       ' Cursor down: 
                CB_PDF.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 13       ' ENTER-Taste: 
                CB_PDF.Focus()
            Case 9        ' Tabulator: 
                CB_PDF.Focus()
            Case 35       ' End 
        End Select
    End Sub

    Private Sub NACHLASS_Leave(sender As Object, e As System.EventArgs) Handles NACHLASS.Leave
        ' Normalises the entry on leaving. Any value iBSDec reads as zero is cleared to an empty
        ' field, so "no discount" shows as blank.
        If iBSDec(NACHLASS.Value) = 0 Then
            NACHLASS.Value = ""
        Else
            ' Other values are rewritten with exactly two decimals, using the current culture's
            ' separator. For example, 5 becomes 5.00, -2.5 becomes -2.50 and 1234.567 becomes
            ' 1234.57. The ## placeholders do not cap the integer digits.
            NACHLASS.Value = iBSDec(NACHLASS.Value).ToString("##0.00")
        End If
        'Feldfarbe weiß:
        NACHLASS.ForeColor = FARBE_ANZ_V
        NACHLASS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub CB_PDF_Enter(sender As Object, e As System.EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to NACHLASS. Down and Enter advance to CB_DRD.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                NACHLASS.Focus()
            Case 40       ' Cursor down: 
                CB_DRD.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                CB_DRD.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As System.EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As System.EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_PDF. Down and Enter advance to CB_VOR.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                CB_PDF.Focus()
            Case 40       ' Cursor down: 
                CB_VOR.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                CB_VOR.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As System.EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As System.EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Vorschau von List & Label.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_DRD. Down and Enter advance to CB_BA.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                CB_DRD.Focus()
            Case 40       ' Cursor down: 
                CB_BA.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                CB_BA.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As System.EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_BA_Enter(sender As Object, e As System.EventArgs) Handles CB_BA.Enter
        ' BAUAKTE is read each time the checkbox gains focus, so the hint shows its current value.
        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' CB_BA is the last option. Down and Enter move focus to the B_OK button, ending the chain.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case 38 ' Cursor up: 
                CB_VOR.Focus()
            Case 40       ' Cursor down: 
                B_OK.Focus()
            Case 39       ' Cursor right: 
            Case 37       ' Cursor left: 
            Case 34       ' Bild runter 
            Case 36       ' Pos 1 
            Case 35       ' End 
            Case 13       ' ENTER-Taste: 
                B_OK.Focus()
            Case 127      ' DEL = Entf-Taste: 
        End Select
    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As System.EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Delegates to F7 so that clicking this button and using the F7 control run the same handler.
    ''' </summary>
    Private Sub B_AB_Click(sender As System.Object, e As System.EventArgs) Handles B_AB.Click
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' All of B_OK's work is done here on MouseDown, so it reacts to either mouse button. A Click
    ''' event would only report the left button.
    ''' </summary>
    Private Sub B_OK_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles B_OK.MouseDown
        ' Briefly shows the F8 colour as press feedback, then restores F8_FARBE_H.
        B_OK.BackColor = BAR.BAR_Global.F8Farbe
        Refresh()
        ' Sleep blocks the UI thread for 200 ms. The Refresh calls before and after it force the
        ' two colour changes to paint, since no messages are pumped during the sleep.
        System.Threading.Thread.Sleep(200)
        B_OK.BackColor = BAR.BAR_Global.F8_FARBE_H
        Refresh()

        ' Left click sets LLDesignerAufrufen to False and right click sets it to True. Any other
        ' button leaves the previous value unchanged but still reaches F8.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
            Case Windows.Forms.MouseButtons.Right
                LLDesignerAufrufen = True
        End Select
        ' The flag is set before this call, so F8's Click handler already sees the new value when
        ' it runs.
        F8.PerformClick()
    End Sub

    ''' <summary>
    ''' Left empty, because B_OK's action runs from the MouseDown handler above.
    ''' </summary>
    Private Sub B_OK_Click(sender As Object, e As System.EventArgs) Handles B_OK.Click

    End Sub

End Class
