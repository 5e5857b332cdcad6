Imports VS.TOOLS
Imports VS.TOOLS.TOOLSTRIP
Imports VS.FORMS

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports iBS.Sicherheit
Imports Infragistics.Win.UltraWinTabs

Imports combit.ListLabel27

Partial Friend Class KASFO080
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows-Formular-Code "

    ''' <summary>
    ''' Every Enter handler below runs the same steps in this order: raise the level once, record
    ''' the field, colour it, show its help text, repaint.
    ''' </summary>
    Private Sub MAX06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX06.Enter
        ' The level is raised only while it is still 1. At any other value this block is skipped,
        ' so moving between fields does not call L_SCHALTEN again.
        If ebene = 1 Then
            ' The level is set before L_SCHALTEN is called, so that call already sees level 2.
            ' None of these handlers ever set it back to 1.
            ebene = 2
            L_SCHALTEN()
        End If
        ' The stored text is exactly the control's name. If the control is renamed, this string
        ' must be changed with it.
        AKT_FELD = "MAX06"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MAX06.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        ' The active colours stay until the matching Leave handler sets the display colours
        ' FARBE_ANZ_V and FARBE_ANZ_H again.
        MAX06.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        ' In dimension-chain processing the maximum serves as the variable's value, so every MAX
        ' field says so in its help text.
        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        ' Refresh repaints at once, so the new colours and the status text show before the next
        ' key is handled.
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up, Down and Enter walk a fixed chain VAR, VBE, MAX, MIN through variables 06 to 10,
    ''' independent of the tab order. Each link is written in two handlers. Inserting a field means
    ''' changing the Down and Enter targets of the field before it and the Up target of the field
    ''' after it.
    ''' </summary>
    Private Sub MAX06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAX06.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            ' Up goes back to the description field of the same variable.
            Case 38 ' Pfeil nach oben
                VBE06.Focus()
            Case 40 ' Pfeil nach unten
                MIN06.Focus()

            ' Right, Left, Page Down, Home and End are matched but nothing is done for them. No
            ' arm sets e.Handled, so the editor still receives every key after this handler.
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            ' Enter moves on exactly like Down, so a value can be confirmed and the field left
            ' with one key.
            Case 13 ' ENTER
                MIN06.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Every Leave handler undoes what its Enter handler did: display colours back, status text
    ''' emptied, repaint.
    ''' </summary>
    Private Sub MAX06_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX06.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MAX06.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MAX06.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        ' Clearing the text keeps this field's help from staying in the status bar once the field
        ' has lost focus.
        iBS_SetStatusText("")
        ' The repaint shows the display colours at once.
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Same steps as the MAX handler; only the field name and the help text differ.
    ''' </summary>
    Private Sub MIN06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN06.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN06"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MIN06.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MIN06.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' From the minimum, Down and Enter leave variable 06 and go to the label of variable 07.
    ''' </summary>
    Private Sub MIN06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIN06.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            ' Up returns to the maximum of the same variable.
            Case 38 ' Pfeil nach oben
                MAX06.Focus()
            Case 40 ' Pfeil nach unten
                VAR07.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            ' Must go to the same target as Down, otherwise Enter and the arrow key would split
            ' the chain.
            Case 13 ' ENTER
                VAR07.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours set before MIN06 was entered.
    ''' </summary>
    Private Sub MIN06_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN06.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MIN06.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MIN06.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Label field of variable 07. It is reached from MIN06 going down and from VBE07 going up.
    ''' </summary>
    Private Sub VAR07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR07.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' The name recorded here must match the control, as with every other field.
        AKT_FELD = "VAR07"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VAR07.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VAR07.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up crosses back into variable 06 at its minimum; Down and Enter stay within variable 07.
    ''' </summary>
    Private Sub VAR07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VAR07.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            ' Up is the reverse of MIN06's Down link; both must be kept in step.
            Case 38 ' Pfeil nach oben
                MIN06.Focus()
            Case 40 ' Pfeil nach unten
                VBE07.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VBE07.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Clears the label's help text and restores the display colours.
    ''' </summary>
    Private Sub VAR07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR07.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VAR07.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VAR07.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Description field of variable 07, between its label and its maximum.
    ''' </summary>
    Private Sub VBE07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE07.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE07"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VBE07.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VBE07.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the label, Down and Enter to the maximum of variable 07.
    ''' </summary>
    Private Sub VBE07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VBE07.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VAR07.Focus()
            Case 40 ' Pfeil nach unten
                MAX07.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MAX07.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the description help.
    ''' </summary>
    Private Sub VBE07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE07.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VBE07.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VBE07.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Maximum of variable 07; the help text again notes its use as the value in dimension-chain
    ''' processing.
    ''' </summary>
    Private Sub MAX07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX07.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX07"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MAX07.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MAX07.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the description, Down and Enter to the minimum of variable 07.
    ''' </summary>
    Private Sub MAX07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAX07.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VBE07.Focus()
            Case 40 ' Pfeil nach unten
                MIN07.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MIN07.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MAX07.
    ''' </summary>
    Private Sub MAX07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX07.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MAX07.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MAX07.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Minimum of variable 07, the last field of that variable.
    ''' </summary>
    Private Sub MIN07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN07.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN07"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MIN07.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MIN07.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Down and Enter leave variable 07 for the label of variable 08.
    ''' </summary>
    Private Sub MIN07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIN07.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            ' Up is the reverse of MAX07's Down link.
            Case 38 ' Pfeil nach oben
                MAX07.Focus()
            Case 40 ' Pfeil nach unten
                VAR08.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VAR08.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MIN07.
    ''' </summary>
    Private Sub MIN07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN07.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MIN07.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MIN07.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Label field of variable 08, reached from MIN07 going down and from VBE08 going up.
    ''' </summary>
    Private Sub VAR08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR08.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR08"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VAR08.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VAR08.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up crosses back into variable 07 at its minimum; Down and Enter go to the description of
    ''' variable 08.
    ''' </summary>
    Private Sub VAR08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VAR08.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                MIN07.Focus()
            Case 40 ' Pfeil nach unten
                VBE08.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VBE08.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for VAR08.
    ''' </summary>
    Private Sub VAR08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR08.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VAR08.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VAR08.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Description field of variable 08.
    ''' </summary>
    Private Sub VBE08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE08.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE08"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VBE08.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VBE08.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the label, Down and Enter to the maximum of variable 08.
    ''' </summary>
    Private Sub VBE08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VBE08.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VAR08.Focus()
            Case 40 ' Pfeil nach unten
                MAX08.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MAX08.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for VBE08.
    ''' </summary>
    Private Sub VBE08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE08.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VBE08.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VBE08.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Maximum of variable 08, also its value in dimension-chain processing.
    ''' </summary>
    Private Sub MAX08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX08.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX08"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MAX08.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MAX08.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the description, Down and Enter to the minimum of variable 08.
    ''' </summary>
    Private Sub MAX08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAX08.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VBE08.Focus()
            Case 40 ' Pfeil nach unten
                MIN08.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MIN08.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MAX08.
    ''' </summary>
    Private Sub MAX08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX08.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MAX08.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MAX08.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Minimum of variable 08, the last field of that variable.
    ''' </summary>
    Private Sub MIN08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN08.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN08"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MIN08.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MIN08.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Down and Enter leave variable 08 for the label of variable 09.
    ''' </summary>
    Private Sub MIN08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIN08.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                MAX08.Focus()
            Case 40 ' Pfeil nach unten
                VAR09.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VAR09.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MIN08.
    ''' </summary>
    Private Sub MIN08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN08.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MIN08.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MIN08.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Label field of variable 09, reached from MIN08 going down and from VBE09 going up.
    ''' </summary>
    Private Sub VAR09_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR09.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR09"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VAR09.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VAR09.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up crosses back into variable 08 at its minimum; Down and Enter go to the description of
    ''' variable 09.
    ''' </summary>
    Private Sub VAR09_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VAR09.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                MIN08.Focus()
            Case 40 ' Pfeil nach unten
                VBE09.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VBE09.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for VAR09.
    ''' </summary>
    Private Sub VAR09_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR09.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VAR09.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VAR09.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Description field of variable 09.
    ''' </summary>
    Private Sub VBE09_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE09.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE09"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VBE09.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VBE09.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the label, Down and Enter to the maximum of variable 09.
    ''' </summary>
    Private Sub VBE09_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VBE09.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VAR09.Focus()
            Case 40 ' Pfeil nach unten
                MAX09.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MAX09.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for VBE09.
    ''' </summary>
    Private Sub VBE09_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE09.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VBE09.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VBE09.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Maximum of variable 09, also its value in dimension-chain processing.
    ''' </summary>
    Private Sub MAX09_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX09.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX09"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MAX09.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MAX09.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the description, Down and Enter to the minimum of variable 09.
    ''' </summary>
    Private Sub MAX09_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAX09.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VBE09.Focus()
            Case 40 ' Pfeil nach unten
                MIN09.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MIN09.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MAX09.
    ''' </summary>
    Private Sub MAX09_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX09.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MAX09.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MAX09.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Minimum of variable 09, the last field of that variable.
    ''' </summary>
    Private Sub MIN09_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN09.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN09"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MIN09.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MIN09.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Down and Enter leave variable 09 for the label of variable 10.
    ''' </summary>
    Private Sub MIN09_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIN09.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                MAX09.Focus()
            Case 40 ' Pfeil nach unten
                VAR10.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VAR10.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MIN09.
    ''' </summary>
    Private Sub MIN09_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN09.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MIN09.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MIN09.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Label field of variable 10, the last variable in this block.
    ''' </summary>
    Private Sub VAR10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR10.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VAR10"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VAR10.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VAR10.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Bezeichnung der Variablen, z.B. 'A'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up crosses back into variable 09 at its minimum; Down and Enter go to the description of
    ''' variable 10.
    ''' </summary>
    Private Sub VAR10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VAR10.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                MIN09.Focus()
            Case 40 ' Pfeil nach unten
                VBE10.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                VBE10.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for VAR10.
    ''' </summary>
    Private Sub VAR10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VAR10.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VAR10.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VAR10.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Description field of variable 10.
    ''' </summary>
    Private Sub VBE10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE10.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "VBE10"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        VBE10.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        VBE10.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Erläuterung für diese Variable, z.B. 'Höhe in M'.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the label, Down and Enter to the maximum of variable 10.
    ''' </summary>
    Private Sub VBE10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VBE10.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VAR10.Focus()
            Case 40 ' Pfeil nach unten
                MAX10.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MAX10.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for VBE10.
    ''' </summary>
    Private Sub VBE10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBE10.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        VBE10.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        VBE10.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Maximum of variable 10, also its value in dimension-chain processing.
    ''' </summary>
    Private Sub MAX10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX10.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MAX10"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MAX10.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MAX10.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' Up goes to the description, Down and Enter to the minimum of variable 10.
    ''' </summary>
    Private Sub MAX10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAX10.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                VBE10.Focus()
            Case 40 ' Pfeil nach unten
                MIN10.Focus()

            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                MIN10.Focus()

            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MAX10.
    ''' </summary>
    Private Sub MAX10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAX10.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MAX10.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MAX10.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

    ''' <summary>
    ''' Minimum of variable 10, the last field of the variable chain.
    ''' </summary>
    Private Sub MIN10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN10.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MIN10"                          ' Aktuelles Eingabefeld festhalten

        ' ----- Einfärben des Feldes -----
        MIN10.Appearance.ForeColor = FARBE_AKT_V    ' EingabeFeld	- Schriftfarbe
        MIN10.Appearance.BackColor = FARBE_AKT_H    ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("Minimalwert dieser Variablen.")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub
    ''' <summary>
    ''' End of the chain: Down and Enter leave the variable fields for DD_P01, and Up goes back to
    ''' MAX10.
    ''' </summary>
    Private Sub MIN10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIN10.KeyDown
        ' Ermöglicht die Steuerung durch ENTER, Pfeiltasten und ENTF

        Select Case e.KeyValue                          ' Abfrage der Tasten, (KeyPress- Routinen für Messages)
            Case 38 ' Pfeil nach oben
                MAX10.Focus()
            Case 40 ' Pfeil nach unten
                ' Changing this target moves where the chain exits; Enter below must name the same
                ' control.
                DD_P01.Focus()
            Case 39 ' Pfeil nach rechts
            Case 37 ' Pfeil nach links
            Case 34 ' Bild nach unten
            Case 36 ' Pos1

            Case 13 ' ENTER
                ' Must match the Down target above.
                DD_P01.Focus()
            Case 127 ' ENTF
                F7.PerformClick()
            Case 35 ' Ende
        End Select
    End Sub
    ''' <summary>
    ''' Display colours back and help text cleared for MIN10, the last field before DD_P01.
    ''' </summary>
    Private Sub MIN10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIN10.Leave
        ' Feld verlassen und normale Farbe zuweisen
        ' ----- Einfärben des Feldes -----
        MIN10.Appearance.ForeColor = FARBE_ANZ_V                       ' EingabeFeld	- Schriftfarbe
        MIN10.Appearance.BackColor = FARBE_ANZ_H                       ' EingabeFeld	- Hintergrundfarbe

        iBS_SetStatusText("")
        Refresh()                                   ' Aktualisieren der Bildschirmausgabe
    End Sub

#End Region

End Class
