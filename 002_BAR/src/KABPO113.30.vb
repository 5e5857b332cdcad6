' Handles the focus, key and leave events for the entry fields of a hierarchical number: the stage
' fields H_ST2 and H_ST1, the position H_POS and the index H_IND, plus the SCHRITT field and the
' tsdd_RF menu items. Each Enter handler paints its field in the FARBE_AKT colours and shows the
' required digit count as status text. Each Leave handler restores the FARBE_WIF colours, clears
' the status text and checks the entry: short numbers get leading zeros, and dots or excess length
' are reported through ASKText and ASK. Arrow and Enter keys move focus along the chain H_ST2,
' H_ST1, H_POS, H_IND. The shared DollarStatus flag is left at -1 after a message or a backward
' move, so that the next H_IND_Leave skips its checks once; the H_ST1 and H_POS Enter handlers and
' H_IND_Leave reset it to 0. Leaving H_IND with valid data passes all seven values (five stages,
' position, index) to KAS113.KAS113_RSHIFT, shows the result with L_ANZ_OZ and moves on to H_TEXT
' or LV_MENGE.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPO113
    Inherits iBSForm

#Region "Ereignis H_ST2_Leave"
    Private Sub H_ST2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST2.Leave
        ' Colours and status text are reset before any check, so they are restored even when the
        ' entry is rejected, and Refresh repaints them before the validation below runs.
        H_ST2.Appearance.ForeColor = FARBE_WIF_V
        H_ST2.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        If H_ST2.Value = "" Then Exit Sub  'Leere Eingabe ist zulaessig.
        Dim n As Integer = 0
        ' A dot anywhere in the text is rejected before the length check; the field keeps its text
        ' and gets focus back, so the user has to correct it.
        n = H_ST2.Text.IndexOf(".")
        If n >= 0 Then
            ' Builds the message for ASK: T0 carries the text and B0 is the only labelled button,
            ' while the remaining T and B slots are set empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            ' The -1 stays until an H_ST1 or H_POS Enter handler or H_IND_Leave resets it, so a
            ' following H_IND_Leave skips its checks once.
            DollarStatus = -1
            H_ST2.Focus()
        Else
            'Jetzt wird geprueft, ob die Eingabe in H_ST2 die richtige Anzahl von Stellen hat
            n = H_ST2.Text.Length
            ' Short entries are padded on the left up to G_OZST2: with G_OZST2 = 3, "7" becomes
            ' "07" and then "007", and n ends at 3, so the length check below passes.
            If n < G_OZST2 Then
                'evtl. fehlende "0"en voranstellen!
                While n < G_OZST2
                    H_ST2.Text = "0" & H_ST2.Text  '"0" vorstellen
                    n = n + 1
                End While
            End If
            ' Only entries longer than G_OZST2 reach this branch. For example, "12345" with
            ' G_OZST2 = 3 is rejected, and unlike the dot case the field is cleared before focus
            ' returns. If G_OZST2 is 0, every non-empty entry lands here.
            If n > G_OZST2 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST2 & "' Stellen lang sein!")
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
                DollarStatus = -1
                H_ST2.Value = ""
                H_ST2.Focus()
            Else
                'Eingabe war richtig OK...
            End If
        End If

    End Sub
#End Region

#Region "Ereignis H_ST1_Enter"
    Private Sub H_ST1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST1.Enter
        ' Entering H_ST1 clears any pending -1 in DollarStatus, so a later H_IND_Leave validates
        ' again.
        DollarStatus = 0
        H_ST1.Appearance.ForeColor = FARBE_AKT_V
        H_ST1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 1 [z.B. Titel]: Stellenanzahl=" & G_OZST1 & " Stelle(n)")
        Me.Refresh()
    End Sub
#End Region

#Region "Ereignis H_ST1_KeyDown"

    Private Sub H_ST1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST1.KeyDown
        Select Case e.KeyValue
            Case 38        '[Pfeil auf]
                ' Clearing the field before moving back means H_ST1_Leave finds it empty and exits
                ' without padding or messages.
                H_ST1.Value = ""
                H_ST2.Focus()
            Case 40        '[Pfeil ab]
                H_POS.Focus()
            Case 39        '[Pfeil rechts]
            Case 37        '[Pfeil links]
            Case 34        '[Bild ab]
            Case 36        '[Pos 1]
            ' Enter moves forward the same way as arrow down.
            Case 13        '[ENTER]
                H_POS.Focus()
            Case 35        '[ENDE]
        End Select
    End Sub
#End Region

#Region "Ereignis H_ST1_Leave"
    ''' <summary>
    ''' Applies the same dot check, zero padding and length check as H_ST2_Leave, measured against
    ''' G_OZST1.
    ''' </summary>
    Private Sub H_ST1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST1.Leave
        H_ST1.Appearance.ForeColor = FARBE_WIF_V
        H_ST1.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        If H_ST1.Value = "" Then Exit Sub  'Leere Eingaben sind zulaessig.
        Dim n As Integer = 0
        n = H_ST1.Text.IndexOf(".")
        If n >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            DollarStatus = -1
            H_ST1.Focus()
        Else
            'Jetzt wird geprueft, ob die Eingabe in H_ST1 die richtige Anzahl von Stellen hat
            n = H_ST1.Text.Length
            If n < G_OZST1 Then
                'evtl. fehlende "0"en voranstellen!
                While n < G_OZST1
                    H_ST1.Text = "0" & H_ST1.Text  '"0" vorstellen
                    n = n + 1
                End While
            End If
            If n > G_OZST1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST1 & "' Stellen lang sein!")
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
                DollarStatus = -1
                H_ST1.Value = ""
                H_ST1.Focus()
            Else
                'Eingabe war richtig OK...
            End If
        End If
    End Sub
#End Region

#Region "Ereignis H_POS_Enter"
    Private Sub H_POS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_POS.Enter
        ' Like H_ST1_Enter, this discards a pending -1 in DollarStatus.
        DollarStatus = 0
        H_POS.Appearance.ForeColor = FARBE_AKT_V
        H_POS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Positionsnummer: Stellenanzahl=" & G_OZPOS & " Stelle(n)")
        Me.Refresh()
    End Sub
#End Region

#Region "Ereignis H_POS_KeyDown"
    Private Sub H_POS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_POS.KeyDown
        Select Case e.KeyValue
            Case 38        '[Pfeil auf]
                ' The position is cleared before focus moves back, so H_POS_Leave exits early
                ' instead of padding or complaining.
                H_POS.Value = ""
                H_ST1.Focus()
            Case 40        '[Pfeil ab]
                H_IND.Focus()
            Case 39        '[Pfeil rechts]
            Case 37        '[Pfeil links]
            Case 34        '[Bild ab]
                ' Moving focus to the button first fires H_POS_Leave, so the position is padded
                ' and checked before the click runs; focus is then put back on H_POS.
                F6.Focus()
                F6.PerformClick()
                H_POS.Focus()
            Case 33        '[Bild auf]
                ' Same sequence as for page down, using F5.
                F5.Focus()
                F5.PerformClick()
                H_POS.Focus()
            Case 36        '[Pos 1]
            Case 13        '[ENTER]
                H_IND.Focus()
            Case 35        '[ENDE]
        End Select
    End Sub
#End Region

#Region "Ereignis H_POS_Leave"
    ''' <summary>
    ''' Same checks as the stage fields, measured against G_OZPOS, with a default of 4 digits when
    ''' G_OZPOS is 0.
    ''' </summary>
    Private Sub H_POS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_POS.Leave
        H_POS.Appearance.ForeColor = FARBE_WIF_V
        H_POS.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        If H_POS.Value = "" Then Exit Sub  'Leere Eingaben sind zulaessig.
        Dim n As Integer = 0
        n = H_POS.Text.IndexOf(".")
        If n >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsnummer darf keinen '.' enthalten.")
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
            DollarStatus = -1
            H_POS.Focus()
        Else
            'Jetzt wird geprueft, ob die Eingabe in H_POS die richtige Anzahl von Stellen hat
            n = H_POS.Text.Length
            'Falls fuer OZPOS nichts eingetragen ist, immer 4-stellig anzeigen
            If G_OZPOS = 0 Then G_OZPOS = 4
            ' G_OZPOS is the shared setting itself, so a 0 replaced by 4 stays 4 for later calls
            ' and for the status text in H_POS_Enter. For example, with G_OZPOS unset and input
            ' "12", padding gives "0012".
            If n < G_OZPOS Then
                'evtl. fehlende "0"en voranstellen!
                While n < G_OZPOS
                    H_POS.Text = "0" & H_POS.Text  '"0" vorstellen
                    n = n + 1
                End While
            End If
            ' With G_OZPOS = 4, an entry such as "12345" is rejected and the field is cleared.
            If n > G_OZPOS Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Positionsnummer muß genau '" & G_OZPOS & "' Stellen lang sein!")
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
                DollarStatus = -1
                H_POS.Value = ""
                H_POS.Focus()
            Else
                'Eingabe war richtig OK...
            End If
        End If
    End Sub
#End Region

#Region "Ereignis H_IND_Enter"
    ''' <summary>
    ''' The index is neither padded nor length-checked on leave. Instead MaxLength is set to G_OZIND
    ''' on every entry, which limits typed input. DollarStatus is not reset here.
    ''' </summary>
    Private Sub H_IND_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_IND.Enter
        H_IND.Appearance.ForeColor = FARBE_AKT_V
        H_IND.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Index der Position: Stellenanzahl=" & G_OZIND & " Stelle(n)")
        Me.Refresh()
        'Begrenzung auf OZIND
        H_IND.MaxLength = G_OZIND
    End Sub
#End Region

#Region "Ereignis H_IND_KeyDown"
    Private Sub H_IND_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_IND.KeyDown
        ' Setting -1 makes the H_IND_Leave that follows skip validation and the forward switch, so
        ' Shift+Tab can move back without being blocked.
        If e.KeyCode = System.Windows.Forms.Keys.Tab AndAlso e.Modifiers = System.Windows.Forms.Keys.Shift Then
            ' Kein eigener TAB-Event. Siehe Me.KeyPreview=True und Ereignis Me.KeyUp!
            DollarStatus = -1
            Exit Sub
        End If
        Select Case e.KeyValue
            Case 38        '[Pfeil auf]
                ' Moving up is also exempt from the checks in H_IND_Leave.
                DollarStatus = -1
                H_POS.Focus()
            Case 40        '[Pfeil ab]
                ' Without a position, L_SCHALTEN_EA gets "AUS" and H_TEXT is next; with a position
                ' it gets "EIN" and LV_MENGE is next. The focus change fires H_IND_Leave, which
                ' repeats its checks and this same switch unless DollarStatus is negative.
                If H_POS.Value = "" Then
                    L_SCHALTEN_EA("AUS")
                    H_TEXT.Focus()
                Else
                    L_SCHALTEN_EA("EIN")
                    LV_MENGE.Focus()
                End If

            Case 39        '[Pfeil rechts]
            Case 37        '[Pfeil links]
            Case 34        '[Bild ab]
            Case 36        '[Pos 1]
            Case 13        '[ENTER]
                ' Enter chooses the next field exactly as arrow down does.
                If H_POS.Value = "" Then
                    L_SCHALTEN_EA("AUS")
                    H_TEXT.Focus()
                Else
                    L_SCHALTEN_EA("EIN")
                    LV_MENGE.Focus()
                End If
            Case 35        '[ENDE]
        End Select
    End Sub
#End Region

#Region "Ereignis H_IND_Leave"
    Private Sub H_IND_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_IND.Leave
        H_IND.Appearance.ForeColor = FARBE_WIF_V
        H_IND.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' A negative flag comes from a backward key move or a preceding message. The flag is
        ' consumed here by resetting it to 0, and nothing is checked.
        If DollarStatus < 0 Then
            DollarStatus = 0
            Exit Sub
        End If
        'Nach der Eingabe eines Indexes duerfen in allen Stufen keine Werte eingegeben werden!
        If H_POS.Value = "" And H_IND.Value <> "" And (H_ST1.Value <> "" Or H_ST2.Value <> "" Or H_ST3.Value <> "" Or H_ST4.Value <> "" Or H_ST5.Value <> "") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In Stufen (Los, Titel...) dürfen keine Indexwerte eingegeben werden!")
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
            H_IND.Focus()
            Exit Sub
        End If

        ' The concatenation only tests whether all seven fields are empty; in that case the user
        ' is sent back to H_POS.
        Dim tmpUZ As String = H_ST5.Value & H_ST4.Value & H_ST3.Value & H_ST2.Value & H_ST1.Value & H_POS.Value & H_IND.Value
        If tmpUZ = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben nichts eingegeben!")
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
            H_POS.Focus()
            Exit Sub
        End If

        ' Wenn Du in diesen Subs Änderungen durchführst, dann bitte die KAS036 auch aktualisieren
        Dim tmpOZ As String = ""
        Dim tmpAC As String = ""
        ' tmpOZ and tmpAC start empty and are passed together with the seven values converted by
        ' CStr, in order from stage 5 down to the index; tmpOZ is then handed to L_ANZ_OZ.
        KAS113.KAS113_RSHIFT(tmpOZ, tmpAC, CStr(H_ST5.Value), CStr(H_ST4.Value), CStr(H_ST3.Value), CStr(H_ST2.Value), CStr(H_ST1.Value), CStr(H_POS.Value), CStr(H_IND.Value))
        L_ANZ_OZ(tmpOZ)
        ' Same choice of next field as in H_IND_KeyDown, made after the result is shown.
        If H_POS.Value = "" Then
            L_SCHALTEN_EA("AUS")
            H_TEXT.Focus()
        Else
            L_SCHALTEN_EA("EIN")
            LV_MENGE.Focus()
        End If
    End Sub
#End Region

#Region "Ereignis SCHRITT_Enter"
    Private Sub SCHRITT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SCHRITT.Enter
        ' Only the status text is set here; unlike the number fields, SCHRITT gets no colour
        ' change.
        iBS_SetStatusText("Um diese Zahl wird die Positionsnummer nach dem Speichern automatisch erhöht")
        Me.Refresh()
    End Sub
#End Region

#Region "Ereignis SCHRITT_KeyDown"
    Private Sub SCHRITT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCHRITT.KeyDown
        Select Case e.KeyValue
            Case 38        '[Pfeil auf]
            Case 40        '[Pfeil ab]
            Case 39        '[Pfeil rechts]
            Case 37        '[Pfeil links]
            Case 34        '[Bild ab]
            Case 36        '[Pos 1]
            ' Enter and Tab both return to H_POS.
            Case 13        '[ENTER]
                H_POS.Focus()
            Case 9         '[TAB]
                H_POS.Focus()
            Case 35        '[ENDE]
        End Select
    End Sub
#End Region

#Region "Ereignis SCHRITT_Leave"
    Private Sub SCHRITT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SCHRITT.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        ' However SCHRITT is left, focus is requested on H_POS.
        H_POS.Focus()
    End Sub
#End Region

#Region "Ereignis tsm_RF_Click"
    Private Sub tsm_RF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_RF.Click
        ' Clicking the menu entry opens its drop-down list.
        tsdd_RF.ShowDropDown()
    End Sub
#End Region

#Region "Ereignis tsdd_RF_0_Click"
    Private Sub tsdd_RF_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsdd_RF_0.Click
        ' The three tsdd_RF items act as one choice. An item found unchecked is only checked here.
        ' An item found checked clears the other two, calls L_TAB and reopens the drop-down.
        If tsdd_RF_0.Checked = False Then
            tsdd_RF_0.Checked = True
        Else
            tsdd_RF_1.Checked = False
            tsdd_RF_2.Checked = False
            L_TAB()
            tsdd_RF.ShowDropDown()
        End If
    End Sub
#End Region

#Region "Ereignis tsdd_RF_1_Click"
    Private Sub tsdd_RF_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsdd_RF_1.Click
        ' Same pattern as tsdd_RF_0_Click, with tsdd_RF_1 as the kept item.
        If tsdd_RF_1.Checked = False Then
            tsdd_RF_1.Checked = True
        Else
            tsdd_RF_0.Checked = False
            tsdd_RF_2.Checked = False
            L_TAB()
            tsdd_RF.ShowDropDown()
        End If
    End Sub
#End Region

#Region "Ereignis tsdd_RF_2_Click"
    Private Sub tsdd_RF_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsdd_RF_2.Click
        ' Same pattern as tsdd_RF_0_Click, with tsdd_RF_2 as the kept item.
        If tsdd_RF_2.Checked = False Then
            tsdd_RF_2.Checked = True
        Else
            tsdd_RF_0.Checked = False
            tsdd_RF_1.Checked = False
            L_TAB()
            tsdd_RF.ShowDropDown()
        End If
    End Sub
#End Region

End Class
