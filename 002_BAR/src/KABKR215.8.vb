Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisroutinen"


    ''' <summary>
    ''' Leaving the stage-2 number restores the display colours, pads the number with leading zeros
    ''' to REF_OZST2 digits and copies the result into NEU_ST2.
    ''' </summary>
    Private Sub ST2_NR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST2_NR.Leave

        ' Leave of the old field runs before Enter of the new one. So clearing akt_feld and the
        ' status text here does not wipe what the next field sets.
        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        ST2_NR.Appearance.ForeColor = FARBE_ANZ_V                                                           'Farben aktualisieren
        ST2_NR.Appearance.BackColor = FARBE_ANZ_H

        ' An empty field stays empty. Padding it would turn a missing stage number into a row of
        ' zeros.
        If ST2_NR.Value <> "" Then                                                                          'nur auffüllen, wenn gültige Nummer eingegeben wurde
            ' Example: with REF_OZST2 = 3, an entry of "7" becomes "07" and then "007". A value
            ' already at or above that length is left as it is. The loop ends only because each
            ' assignment lengthens TextLength by one character.
            Do While ST2_NR.TextLength < REF_OZST2                                                          'Nummer mit Nullen auf gesamte Länge bringen
                ' 0 & Value joins the two as text, so the zero stays in front rather than being
                ' absorbed by a numeric addition.
                ST2_NR.Value = 0 & ST2_NR.Value
            Loop
        End If

        ' This has to run after the padding so NEU_ST2 receives the full-length number. An empty
        ' ST2_NR also empties NEU_ST2.
        NEU_ST2.Value = ST2_NR.Value                                                                        'Nummer ins Feld für neue Stufe eintragen

    End Sub

    ''' <summary>
    ''' Entering the stage-2 text. Without a stage-2 number the text field is skipped and focus
    ''' moves on to ST1_NR, so this field never shows as active.
    ''' </summary>
    Private Sub ST2_TX_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST2_TX.Enter

        ' In this branch akt_feld, the status text and the colours are left as they are;
        ' ST1_NR_Enter sets them for the next field.
        If ST2_NR.Value = Nothing Then                                                                      'Stufe nicht vorhanden (also keine Stufe 2) -> weiter zu Stufe 1
            ST1_NR.Focus()
        Else
            ' akt_feld holds the active field's control name as plain text.
            akt_feld = "ST2_TX"                                                                             'aktuelles Feld merken
            iBS_SetStatusText("Bezeichnung der neuanzulegenden Stufe")                                      'in Statuszeile sichtbar machen 
            ST2_TX.Appearance.ForeColor = FARBE_AKT_V                                                       'Farben aktualisieren
            ST2_TX.Appearance.BackColor = FARBE_AKT_H
        End If

    End Sub

    ''' <summary>
    ''' Up goes back to ST2_NR. Down and Enter move on to ST1_NR.
    ''' </summary>
    Private Sub ST2_TX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST2_TX.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                ST2_NR.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                ST1_NR.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            ' Right, Left, PageDown, Home and End match here but do nothing, so the key keeps its
            ' normal effect inside the control. There is no Case Else, so removing these branches
            ' would not change behaviour.
            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                ST1_NR.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    Private Sub ST2_TX_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST2_TX.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        ST2_TX.Appearance.ForeColor = FARBE_ANZ_V                                                           'Farben aktualisieren
        ST2_TX.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Entering the stage-1 number. MaxLength is set each time the field gains focus, so typing is
    ''' capped at the current REF_OZST1 and the padding on Leave only ever adds zeros.
    ''' </summary>
    Private Sub ST1_NR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST1_NR.Enter

        akt_feld = "ST1_NR"                                                                                 'aktuelles Feld merken
        iBS_SetStatusText("Nummer der neuanzulegenden Stufe")                                               'in Statuszeile sichtbar machen 
        ST1_NR.Appearance.ForeColor = FARBE_AKT_V                                                           'Farben aktualisieren
        ST1_NR.Appearance.BackColor = FARBE_AKT_H
        ST1_NR.MaxLength = REF_OZST1

    End Sub

    ''' <summary>
    ''' Up goes to ST2_NR. Down and Enter go to ST1_TX, whose Enter skips on when no stage-1 number
    ''' was given.
    ''' </summary>
    Private Sub ST1_NR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_NR.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                ST2_NR.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                ST1_TX.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                ST1_TX.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Same steps as ST2_NR_Leave, using REF_OZST1 and NEU_ST1.
    ''' </summary>
    Private Sub ST1_NR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST1_NR.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        ST1_NR.Appearance.ForeColor = FARBE_ANZ_V                                                           'Farben aktualisieren
        ST1_NR.Appearance.BackColor = FARBE_ANZ_H

        ' An empty field is not padded, so a missing stage-1 number does not become all zeros.
        If ST1_NR.Value <> "" Then                                                                          'nur auffüllen, wenn gültige Nummer eingegeben wurde
            ' Example: with REF_OZST1 = 2, "5" becomes "05". With REF_OZST1 = 0 the loop never
            ' runs.
            Do While ST1_NR.TextLength < REF_OZST1                                                          'Nummer mit Nullen auf gesamte Länge bringen
                ST1_NR.Value = 0 & ST1_NR.Value
            Loop
        End If

        ' This runs after the padding, so NEU_ST1 gets the padded number. An empty ST1_NR empties
        ' NEU_ST1 as well.
        NEU_ST1.Value = ST1_NR.Value                                                                        'Nummer ins Feld für neue Stufe eintragen

    End Sub

    ''' <summary>
    ''' Entering the stage-1 text. Without a stage-1 number, focus jumps straight to the first
    ''' new-stage field that has digits.
    ''' </summary>
    Private Sub ST1_TX_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST1_TX.Enter

        If ST1_NR.Value = Nothing Then                                                                      'Stufe nicht vorhanden (also keine Stufe 1) -> weiter zur neuen Stufe
            ' REF_OZSTn > 0 marks a stage that exists with that many digits. The checks run from
            ' stage 5 down to stage 1, the same order in which Down moves through the NEU fields.
            ' If no stage has digits, focus goes to NEU_POS.
            If REF_OZST5 > 0 Then
                NEU_ST5.Focus()
            ElseIf REF_OZST4 > 0 Then
                NEU_ST4.Focus()
            ElseIf REF_OZST3 > 0 Then
                NEU_ST3.Focus()
            ElseIf REF_OZST2 > 0 Then
                NEU_ST2.Focus()
            ElseIf REF_OZST1 > 0 Then
                NEU_ST1.Focus()
            Else
                NEU_POS.Focus()
            End If
        Else
            ' Reached only when a stage-1 number exists.
            akt_feld = "ST1_TX"                                                                             'aktuelles Feld merken
            iBS_SetStatusText("Bezeichnung der neuanzulegenden Stufe")                                      'in Statuszeile sichtbar machen die Stufe 1 gibt es
            ST1_TX.Appearance.ForeColor = FARBE_AKT_V                                                       'Farben aktualisieren
            ST1_TX.Appearance.BackColor = FARBE_AKT_H
        End If

    End Sub

    ''' <summary>
    ''' Up goes to ST1_NR. Down and Enter go to NEU_ST5, whose Enter passes focus further down when
    ''' stage 5 has no digits.
    ''' </summary>
    Private Sub ST1_TX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_TX.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                ST1_NR.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_ST5.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_ST5.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    Private Sub ST1_TX_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST1_TX.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        ST1_TX.Appearance.ForeColor = FARBE_ANZ_V                                                           'Farben aktualisieren
        ST1_TX.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Entering the new stage-5 number. With REF_OZST5 = 0 the field is skipped and focus goes to
    ''' NEU_ST4, whose Enter may skip again. Focus therefore chains down to the first stage with
    ''' digits, or to NEU_POS.
    ''' </summary>
    Private Sub NEU_ST5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST5.Enter

        If REF_OZST5 = 0 Then                                                                               'Stufe 5 nicht größer 0 -> also nicht vorhanden -> weiter zur nächsten Stufe
            NEU_ST4.Focus()
        Else
            ' Reached only when stage 5 has digits.
            akt_feld = "NEU_ST5"                                                                            'aktuelles Feld merken
            iBS_SetStatusText("Positionsnummer")                                                            'in Statuszeile sichtbar machen 
            NEU_ST5.Appearance.ForeColor = FARBE_AKT_V                                                      'Farben aktualisieren
            NEU_ST5.Appearance.BackColor = FARBE_AKT_H
            ' Caps input at REF_OZST5 characters, so the Leave padding only ever adds zeros.
            NEU_ST5.MaxLength = REF_OZST5
        End If

    End Sub

    ''' <summary>
    ''' Up goes to ST1_NR, not to ST1_TX. Down and Enter go to NEU_ST4.
    ''' </summary>
    Private Sub NEU_ST5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_ST5.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                ST1_NR.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_ST4.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_ST4.Focus()                                                                              'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Pads the new stage-5 number to REF_OZST5 digits. Unlike ST1_NR and ST2_NR, the result is not
    ''' copied into another field.
    ''' </summary>
    Private Sub NEU_ST5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST5.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_ST5.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_ST5.Appearance.BackColor = FARBE_ANZ_H
        ' An empty field stays empty and is not filled with zeros.
        If NEU_ST5.Value <> "" Then                                                                         'nur auffüllen, wenn gültige Nummer eingegeben wurde
            ' Example: with REF_OZST5 = 4, "12" becomes "0012". With REF_OZST5 = 0 the loop never
            ' runs.
            Do While NEU_ST5.TextLength < REF_OZST5                                                         'Nummer mit Nullen auf gesamte Länge bringen
                NEU_ST5.Value = 0 & NEU_ST5.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Stage 4 works like stage 5. When REF_OZST4 = 0, focus is passed on to NEU_ST3.
    ''' </summary>
    Private Sub NEU_ST4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST4.Enter

        If REF_OZST4 = 0 Then                                                                               'Stufe 4 nicht größer 0 -> also nicht vorhanden -> weiter zur nächsten Stufe
            NEU_ST3.Focus()
        Else
            akt_feld = "NEU_ST4"                                                                            'aktuelles Feld merken
            iBS_SetStatusText("Positionsnummer")                                                            'in Statuszeile sichtbar machen 
            NEU_ST4.Appearance.ForeColor = FARBE_AKT_V                                                      'Farben aktualisieren
            NEU_ST4.Appearance.BackColor = FARBE_AKT_H
            ' Caps input at REF_OZST4 characters so the padding never has to shorten the value.
            NEU_ST4.MaxLength = REF_OZST4
        End If

    End Sub

    ''' <summary>
    ''' Up goes to NEU_ST5. Skipping in the Enter handlers only runs downward. So if stage 5 has no
    ''' digits, NEU_ST5_Enter sends focus straight back here once this field's Leave has run.
    ''' </summary>
    Private Sub NEU_ST4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_ST4.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_ST5.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_ST3.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_ST3.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Pads the new stage-4 number to REF_OZST4 digits. Example: with REF_OZST4 = 3, "9" becomes
    ''' "009".
    ''' </summary>
    Private Sub NEU_ST4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST4.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_ST4.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_ST4.Appearance.BackColor = FARBE_ANZ_H
        If NEU_ST4.Value <> "" Then                                                                         'nur auffüllen, wenn gültige Nummer eingegeben wurde
            Do While NEU_ST4.TextLength < REF_OZST4                                                         'Nummer mit Nullen auf gesamte Länge bringen
                NEU_ST4.Value = 0 & NEU_ST4.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' When REF_OZST3 = 0, focus is passed on to NEU_ST2.
    ''' </summary>
    Private Sub NEU_ST3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST3.Enter

        If REF_OZST3 = 0 Then                                                                               'Stufe 3 nicht größer 0 -> also nicht vorhanden -> weiter zur nächsten Stufe
            NEU_ST2.Focus()
        Else
            akt_feld = "NEU_ST3"                                                                            'aktuelles Feld merken
            iBS_SetStatusText("Positionsnummer")                                                            'in Statuszeile sichtbar machen 
            NEU_ST3.Appearance.ForeColor = FARBE_AKT_V                                                      'Farben aktualisieren
            NEU_ST3.Appearance.BackColor = FARBE_AKT_H
            ' Caps input at REF_OZST3 characters.
            NEU_ST3.MaxLength = REF_OZST3
        End If

    End Sub

    ''' <summary>
    ''' Up goes to NEU_ST4. If stage 4 has no digits, NEU_ST4_Enter sends focus to NEU_ST3, which is
    ''' back on this field.
    ''' </summary>
    Private Sub NEU_ST3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_ST3.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_ST4.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_ST2.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_ST2.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Pads the new stage-3 number to REF_OZST3 digits. An empty field stays empty.
    ''' </summary>
    Private Sub NEU_ST3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST3.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_ST3.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_ST3.Appearance.BackColor = FARBE_ANZ_H
        If NEU_ST3.Value <> "" Then                                                                         'nur auffüllen, wenn gültige Nummer eingegeben wurde
            Do While NEU_ST3.TextLength < REF_OZST3                                                         'Nummer mit Nullen auf gesamte Länge bringen
                NEU_ST3.Value = 0 & NEU_ST3.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' When REF_OZST2 = 0, focus is passed on to NEU_ST1.
    ''' </summary>
    Private Sub NEU_ST2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST2.Enter

        If REF_OZST2 = 0 Then                                                                               'Stufe 2 nicht größer 0 -> also nicht vorhanden -> weiter zur nächsten Stufe
            NEU_ST1.Focus()
        Else
            akt_feld = "NEU_ST2"                                                                            'aktuelles Feld merken
            iBS_SetStatusText("Positionsnummer")                                                            'in Statuszeile sichtbar machen 
            NEU_ST2.Appearance.ForeColor = FARBE_AKT_V                                                      'Farben aktualisieren
            NEU_ST2.Appearance.BackColor = FARBE_AKT_H
            ' Caps input at REF_OZST2 characters.
            NEU_ST2.MaxLength = REF_OZST2
        End If

    End Sub

    ''' <summary>
    ''' Up goes to NEU_ST3. If stage 3 has no digits, NEU_ST3_Enter sends focus to NEU_ST2, which is
    ''' back on this field.
    ''' </summary>
    Private Sub NEU_ST2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_ST2.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_ST3.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_ST1.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_ST1.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Pads the new stage-2 number to REF_OZST2 digits. An empty field stays empty.
    ''' </summary>
    Private Sub NEU_ST2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST2.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_ST2.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_ST2.Appearance.BackColor = FARBE_ANZ_H
        If NEU_ST2.Value <> "" Then                                                                         'nur auffüllen, wenn gültige Nummer eingegeben wurde
            Do While NEU_ST2.TextLength < REF_OZST2                                                         'Nummer mit Nullen auf gesamte Länge bringen
                NEU_ST2.Value = 0 & NEU_ST2.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' When REF_OZST1 = 0, focus goes to NEU_POS. NEU_POS is the end of the skip chain and is never
    ''' skipped itself.
    ''' </summary>
    Private Sub NEU_ST1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST1.Enter

        If REF_OZST1 = 0 Then                                                                               'Stufe 1 nicht größer 0 -> also nicht vorhanden -> weiter zur nächsten Stufe
            NEU_POS.Focus()
        Else
            akt_feld = "NEU_ST1"                                                                            'aktuelles Feld merken
            iBS_SetStatusText("Positionsnummer")                                                            'in Statuszeile sichtbar machen 
            NEU_ST1.Appearance.ForeColor = FARBE_AKT_V                                                      'Farben aktualisieren
            NEU_ST1.Appearance.BackColor = FARBE_AKT_H
            ' Caps input at REF_OZST1 characters.
            NEU_ST1.MaxLength = REF_OZST1
        End If

    End Sub

    ''' <summary>
    ''' Up goes to NEU_ST2. If stage 2 has no digits, NEU_ST2_Enter sends focus to NEU_ST1, which is
    ''' back on this field.
    ''' </summary>
    Private Sub NEU_ST1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_ST1.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_ST2.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_POS.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_POS.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Pads the new stage-1 number to REF_OZST1 digits. An empty field stays empty.
    ''' </summary>
    Private Sub NEU_ST1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_ST1.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_ST1.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_ST1.Appearance.BackColor = FARBE_ANZ_H
        If NEU_ST1.Value <> "" Then                                                                         'nur auffüllen, wenn gültige Nummer eingegeben wurde
            Do While NEU_ST1.TextLength < REF_OZST1                                                         'Nummer mit Nullen auf gesamte Länge bringen
                NEU_ST1.Value = 0 & NEU_ST1.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Entering the position number. Unlike the stage fields this one is always active, and its
    ''' length always follows REF_OZPOS.
    ''' </summary>
    Private Sub NEU_POS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_POS.Enter

        akt_feld = "NEU_POS"                                                                                'aktuelles Feld merken
        iBS_SetStatusText("Positionsnummer")                                                                'in Statuszeile sichtbar machen 
        NEU_POS.Appearance.ForeColor = FARBE_AKT_V                                                          'Farben aktualisieren
        NEU_POS.Appearance.BackColor = FARBE_AKT_H
        NEU_POS.MaxLength = REF_OZPOS                                                                       'Länge der Positionsnummer

    End Sub

    ''' <summary>
    ''' Up goes to NEU_ST1. If stage 1 has no digits, NEU_ST1_Enter sends focus straight back to
    ''' NEU_POS.
    ''' </summary>
    Private Sub NEU_POS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_POS.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_ST1.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                NEU_IND.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                NEU_IND.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' Pads the position number to REF_OZPOS digits. Example: with REF_OZPOS = 4, "12" becomes
    ''' "0012". An empty position number stays empty.
    ''' </summary>
    Private Sub NEU_POS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_POS.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_POS.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_POS.Appearance.BackColor = FARBE_ANZ_H
        If NEU_POS.Value <> "" Then                                                                         'nur auffüllen, wenn gültige Nummer eingegeben wurde
            Do While NEU_POS.TextLength < REF_OZPOS                                                         'Nummer mit Nullen auf gesamte Länge bringen
                NEU_POS.Value = 0 & NEU_POS.Value
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Entering the index. MaxLength follows REF_OZIND, but NEU_IND_Leave does no padding, so the
    ''' index keeps the text as typed.
    ''' </summary>
    Private Sub NEU_IND_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_IND.Enter

        akt_feld = "NEU_IND"                                                                                'aktuelles Feld merken
        iBS_SetStatusText("Index der Position")                                                             'in Statuszeile sichtbar machen 
        NEU_IND.Appearance.ForeColor = FARBE_AKT_V                                                          'Farben aktualisieren
        NEU_IND.Appearance.BackColor = FARBE_AKT_H
        NEU_IND.MaxLength = REF_OZIND

    End Sub

    ''' <summary>
    ''' Up goes to NEU_POS. Down and Enter go to PO_LVME.
    ''' </summary>
    Private Sub NEU_IND_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NEU_IND.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_POS.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                PO_LVME.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                PO_LVME.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    ''' <summary>
    ''' No zero padding here, unlike the stage and position numbers.
    ''' </summary>
    Private Sub NEU_IND_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEU_IND.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        NEU_IND.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        NEU_IND.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Entering the quantity. No MaxLength is set and nothing is padded, so the control's own
    ''' settings decide what can be entered.
    ''' </summary>
    Private Sub PO_LVME_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO_LVME.Enter

        akt_feld = "PO_LVME"                                                                                'aktuelles Feld merken
        iBS_SetStatusText("LV-Menge der Position")                                                          'in Statuszeile sichtbar machen 
        PO_LVME.Appearance.ForeColor = FARBE_AKT_V                                                          'Farben aktualisieren
        PO_LVME.Appearance.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes to NEU_IND. Down and Enter go to PO_DIM_.
    ''' </summary>
    Private Sub PO_LVME_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PO_LVME.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                NEU_IND.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                PO_DIM_.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                PO_DIM_.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    Private Sub PO_LVME_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO_LVME.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        PO_LVME.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        PO_LVME.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Entering the unit. This follows the same pattern, with no length limit and no padding.
    ''' </summary>
    Private Sub PO_DIM__Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO_DIM_.Enter

        akt_feld = "PO_DIM_"                                                                                'aktuelles Feld merken
        iBS_SetStatusText("Mengeneinheit der Position")                                                     'in Statuszeile sichtbar machen 
        PO_DIM_.Appearance.ForeColor = FARBE_AKT_V                                                          'Farben aktualisieren
        PO_DIM_.Appearance.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes to PO_LVME. Down and Enter go to PO_TEXT.
    ''' </summary>
    Private Sub PO_DIM__KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PO_DIM_.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                PO_LVME.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                PO_TEXT.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                PO_TEXT.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    Private Sub PO_DIM__Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO_DIM_.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        PO_DIM_.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        PO_DIM_.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Entering the short text. This follows the same pattern, with no length limit and no padding.
    ''' </summary>
    Private Sub PO_TEXT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO_TEXT.Enter

        akt_feld = "PO_TEXT"                                                                                'aktuelles Feld merken
        iBS_SetStatusText("Kurztext der Position")                                                          'in Statuszeile sichtbar machen 
        PO_TEXT.Appearance.ForeColor = FARBE_AKT_V                                                          'Farben aktualisieren
        PO_TEXT.Appearance.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes to PO_DIM_. Down and Enter move focus on to PO_LANG.
    ''' </summary>
    Private Sub PO_TEXT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PO_TEXT.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up                                                               'Taste Cursor-Hoch

                PO_DIM_.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Down                                                             'Taste Cursor-Runter

                PO_LANG.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case System.Windows.Forms.Keys.Right                                                            'Taste Cursor-Rechts

            Case System.Windows.Forms.Keys.Left                                                             'Taste Cursor-Links

            Case System.Windows.Forms.Keys.PageDown                                                         'Taste Bild-Runter

            Case System.Windows.Forms.Keys.Home                                                             'Taste Pos1

            Case System.Windows.Forms.Keys.End                                                              'Taste Ende

            Case System.Windows.Forms.Keys.Enter                                                            'Taste Enter 

                PO_LANG.Focus()                                                                             'nächstes aktives Feld suchen und Focus setzen

            Case 127                                                                                        'Taste Entf 

                F7.PerformClick()                                                                           'Forderung löschen

        End Select

    End Sub

    Private Sub PO_TEXT_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO_TEXT.Leave

        akt_feld = ""                                                                                       'aktuelles Feld löschen
        iBS_SetStatusText("")                                                                               'in Statuszeile sichtbar machen 
        PO_TEXT.Appearance.ForeColor = FARBE_ANZ_V                                                          'Farben aktualisieren
        PO_TEXT.Appearance.BackColor = FARBE_ANZ_H

    End Sub

#End Region

End Class
