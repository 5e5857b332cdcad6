' Drives keyboard navigation and focus highlighting for a chain of flag checkboxes and text fields
' on a position-type form, and checks two of those fields. Up, Down and Return move focus along a
' fixed order: CB_DRUCKBEZ, CB_NEP, then DRNEP only when the NEP column of dtKASPOA's first row is
' "T", then CB_NACHTRAG through CB_PAUSCHAL, KURZ, GAEB, ASTRA and KOMMENTAR, which ends by
' clicking F8. Every Enter handler raises ebene from 1 to 2 through L_SCHALTEN, records the
' control in AKT_FELD, highlights it and sets a status hint, and each Leave handler undoes the
' highlight. On leaving, KURZ is checked against KASPOA for duplicates, and KOMMENTAR reports its
' 255-character limit while typing.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Up returns to CB_DRUCKBEZ. Down and Return choose between DRNEP and CB_NACHTRAG from the
    ''' stored NEP value, so dtKASPOA must hold at least one row whenever a key is pressed here.
    ''' Cases with no body behave exactly like unlisted keys, and e.Handled is never set, so the
    ''' checkbox still does its default key processing.
    ''' </summary>
    Private Sub CB_NEP_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NEP.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_DRUCKBEZ.Focus()
            Case 40 'DOWN
                ' Example: NEP " T " trims to "T" and focus lands on DRNEP. Any other value,
                ' including an empty one, skips DRNEP and goes straight to CB_NACHTRAG. The
                ' decision uses the stored row value, not the current checkbox state.
                If iBSStr(dtKASPOA.Rows(0).Item("NEP")).Trim = "T" Then
                    DRNEP.Focus()
                Else
                    CB_NACHTRAG.Focus()
                End If
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                ' Return repeats the Down branch, so both keys follow the same NEP-dependent
                ' route.
                If iBSStr(dtKASPOA.Rows(0).Item("NEP")).Trim = "T" Then
                    DRNEP.Focus()
                Else
                    CB_NACHTRAG.Focus()
                End If
            Case 127 'DEL
                ' Key code 127 clicks the F7 button. Every KeyDown handler in this file binds that
                ' same code to F7.
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Clears the hint and repaints. It then resets the checkbox to a fixed colour rather than to a
    ''' FARBE_ANZ_* value, as the text fields do.
    ''' </summary>
    Private Sub CB_NEP_Leave(sender As Object, e As EventArgs) Handles CB_NEP.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        ' The nested CType calls only widen byte literals to Integer. The result is alpha 255 with
        ' red, green and blue all 240, an opaque light grey.
        CB_NEP.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' ebene is raised from 1 to 2 on the first field entered, and L_SCHALTEN runs only at that
    ''' moment. While ebene stays 2, later entries skip the call.
    ''' </summary>
    Private Sub DRNEP_Enter(sender As Object, e As EventArgs) Handles DRNEP.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DRNEP"
        DRNEP.Appearance.ForeColor = FARBE_AKT_V
        DRNEP.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Der hier eingegebene Text, z.B. ***NEP,wird anstelle des GP's angedruckt")
        ' Refresh forces an immediate repaint so the highlight and the status hint show at once.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' DRNEP is reachable from CB_NEP only when NEP is "T". From here, Down and Return both
    ''' continue to CB_NACHTRAG.
    ''' </summary>
    Private Sub DRNEP_KeyDown(sender As Object, e As KeyEventArgs) Handles DRNEP.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_NEP.Focus()
            Case 40 'DOWN
                CB_NACHTRAG.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_NACHTRAG.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours FARBE_ANZ_V/H that replace the active pair FARBE_AKT_V/H set on
    ''' entry.
    ''' </summary>
    Private Sub DRNEP_Leave(sender As Object, e As EventArgs) Handles DRNEP.Leave
        DRNEP.Appearance.ForeColor = FARBE_ANZ_V
        DRNEP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Checkbox version of the Enter pattern: it changes only BackColor, while the text fields
    ''' change both Appearance colours.
    ''' </summary>
    Private Sub CB_NACHTRAG_Enter(sender As Object, e As EventArgs) Handles CB_NACHTRAG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NACHTRAG"
        Me.iBS_SetStatusText("Aktiviert: Nachtragsposition")
        Me.Refresh()
        CB_NACHTRAG.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up from CB_NACHTRAG always returns to CB_NEP and never to DRNEP, even when DRNEP was visited
    ''' on the way down.
    ''' </summary>
    Private Sub CB_NACHTRAG_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NACHTRAG.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_NEP.Focus()
            Case 40 'DOWN
                CB_ENTFAELLT.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_ENTFAELLT.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Same grey reset as CB_NEP, applied when focus leaves this checkbox.
    ''' </summary>
    Private Sub CB_NACHTRAG_Leave(sender As Object, e As EventArgs) Handles CB_NACHTRAG.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NACHTRAG.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' The status hint names the flag this checkbox activates. Apart from that, the handler follows
    ''' the shared Enter pattern.
    ''' </summary>
    Private Sub CB_ENTFAELLT_Enter(sender As Object, e As EventArgs) Handles CB_ENTFAELLT.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_ENTFAELLT"
        Me.iBS_SetStatusText("Aktiviert: Position entfällt")
        Me.Refresh()
        CB_ENTFAELLT.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_NACHTRAG above and CB_ZULAGE below.
    ''' </summary>
    Private Sub CB_ENTFAELLT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ENTFAELLT.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_NACHTRAG.Focus()
            Case 40 'DOWN
                CB_ZULAGE.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_ZULAGE.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Restores the grey background set on entry to FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_ENTFAELLT_Leave(sender As Object, e As EventArgs) Handles CB_ENTFAELLT.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_ENTFAELLT.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern, highlighting CB_ZULAGE.
    ''' </summary>
    Private Sub CB_ZULAGE_Enter(sender As Object, e As EventArgs) Handles CB_ZULAGE.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_ZULAGE"
        Me.iBS_SetStatusText("Aktiviert: Zulagenposition")
        Me.Refresh()
        CB_ZULAGE.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_ENTFAELLT above and CB_NURTEXT below.
    ''' </summary>
    Private Sub CB_ZULAGE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ZULAGE.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_ENTFAELLT.Focus()
            Case 40 'DOWN
                CB_NURTEXT.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_NURTEXT.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub CB_ZULAGE_Leave(sender As Object, e As EventArgs) Handles CB_ZULAGE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_ZULAGE.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern, highlighting CB_NURTEXT.
    ''' </summary>
    Private Sub CB_NURTEXT_Enter(sender As Object, e As EventArgs) Handles CB_NURTEXT.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NURTEXT"
        Me.iBS_SetStatusText("Aktiviert: Textposition")
        Me.Refresh()
        CB_NURTEXT.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_ZULAGE above and CB_REGIE below.
    ''' </summary>
    Private Sub CB_NURTEXT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NURTEXT.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_ZULAGE.Focus()
            Case 40 'DOWN
                CB_REGIE.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_REGIE.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub CB_NURTEXT_Leave(sender As Object, e As EventArgs) Handles CB_NURTEXT.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NURTEXT.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern, highlighting CB_REGIE.
    ''' </summary>
    Private Sub CB_REGIE_Enter(sender As Object, e As EventArgs) Handles CB_REGIE.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_REGIE"
        Me.iBS_SetStatusText("Aktiviert: Mehrwertsteuerfreie Position")
        Me.Refresh()
        CB_REGIE.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_NURTEXT above and CB_NICHT_UM below.
    ''' </summary>
    Private Sub CB_REGIE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_REGIE.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_NURTEXT.Focus()
            Case 40 'DOWN
                CB_NICHT_UM.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_NICHT_UM.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub CB_REGIE_Leave(sender As Object, e As EventArgs) Handles CB_REGIE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_REGIE.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern, highlighting CB_NICHT_UM.
    ''' </summary>
    Private Sub CB_NICHT_UM_Enter(sender As Object, e As EventArgs) Handles CB_NICHT_UM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NICHT_UM"
        Me.iBS_SetStatusText("Aktiviert: Nicht in der Umlage")
        Me.Refresh()
        CB_NICHT_UM.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_REGIE above and CB_FIKTIV below.
    ''' </summary>
    Private Sub CB_NICHT_UM_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NICHT_UM.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_REGIE.Focus()
            Case 40 'DOWN
                CB_FIKTIV.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_FIKTIV.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub CB_NICHT_UM_Leave(sender As Object, e As EventArgs) Handles CB_NICHT_UM.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NICHT_UM.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern, highlighting CB_FIKTIV.
    ''' </summary>
    Private Sub CB_FIKTIV_Enter(sender As Object, e As EventArgs) Handles CB_FIKTIV.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_FIKTIV"
        Me.iBS_SetStatusText("Aktiviert: Fiktivposition, kein Andruck in Angebot und Rechnung...")
        Me.Refresh()
        CB_FIKTIV.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_NICHT_UM above and CB_PAUSCHAL below.
    ''' </summary>
    Private Sub CB_FIKTIV_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_FIKTIV.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_NICHT_UM.Focus()
            Case 40 'DOWN
                CB_PAUSCHAL.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                CB_PAUSCHAL.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub CB_FIKTIV_Leave(sender As Object, e As EventArgs) Handles CB_FIKTIV.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_FIKTIV.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern, highlighting CB_PAUSCHAL.
    ''' </summary>
    Private Sub CB_PAUSCHAL_Enter(sender As Object, e As EventArgs) Handles CB_PAUSCHAL.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_PAUSCHAL"
        Me.iBS_SetStatusText("Aktiviert: Pauschalposition")
        Me.Refresh()
        CB_PAUSCHAL.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Last checkbox in the chain: Down and Return pass focus to the KURZ text field.
    ''' </summary>
    Private Sub CB_PAUSCHAL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PAUSCHAL.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_FIKTIV.Focus()
            Case 40 'DOWN
                KURZ.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                KURZ.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub CB_PAUSCHAL_Leave(sender As Object, e As EventArgs) Handles CB_PAUSCHAL.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_PAUSCHAL.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Text-field version of the Enter pattern: it sets both foreground and background through
    ''' Appearance.
    ''' </summary>
    Private Sub KURZ_Enter(sender As Object, e As EventArgs) Handles KURZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KURZ"
        KURZ.Appearance.ForeColor = FARBE_AKT_V
        KURZ.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kürzel für diese Positionsart")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are CB_PAUSCHAL above and GAEB below.
    ''' </summary>
    Private Sub KURZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KURZ.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                CB_PAUSCHAL.Focus()
            Case 40 'DOWN
                GAEB.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                GAEB.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Validates the abbreviation when focus leaves KURZ, then restores the display colours.
    ''' </summary>
    Private Sub KURZ_Leave(sender As Object, e As EventArgs) Handles KURZ.Leave
        ' An empty abbreviation skips the database lookup entirely, so only the colour and status
        ' reset below run.
        If KURZ.Text <> "" Then
            Dim dbCommand As New OdbcCommand()
            dbCommand.Parameters.Clear()
            ' Any exception raised during the lookup is caught and reported. In that case KURZ
            ' keeps its text, and the colours below are still reset.
            Try
                dbCommand.Connection = cnnPGMKAIBS
                dbCommand.CommandText = "SELECT NUMMER, BEZEICHNUNG, KURZ FROM KASPOA WHERE FIRMA = ? AND KURZ = ?"
                ' ODBC binds "?" placeholders by position, not by name, so FIRMA must be added
                ' before KURZ to match the WHERE clause order.
                dbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PA_FIRMA
                dbCommand.Parameters.Add("KURZ", OdbcType.Char).Value = KURZ.Text
                dbCommand.CommandType = CommandType.Text
                daKASPAP.SelectCommand = dbCommand
                ' Fill appends to an existing table. A fresh DataTable therefore holds only the
                ' rows of this lookup.
                dtKASPAP = New DataTable
                daKASPAP.Fill(dtKASPAP)

                ' Only the first matching row is checked. Example: record 12 holds KURZ "AB".
                ' Leaving KURZ with "AB" while H_NUMMER is 12 finds NUMMER 12 and passes. Doing
                ' the same while H_NUMMER is 15 raises the message.
                If dtKASPAP.Rows.Count > 0 And iBSStr(dtKASPAP.Rows(0).Item("NUMMER")).Trim <> H_NUMMER.Value Then
                    ' ASKText is emptied, then every slot from T0 to T5, B0 to B5 and BI is
                    ' written explicitly, including the empty ones. Only T0, T2, B0 and BI carry
                    ' content.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das eingegebene Kürzel '" & KURZ.Text & "' ist bereits in einer anderen Positionsart vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    ' Names the conflicting record by its NUMMER and BEZEICHNUNG from the first
                    ' result row.
                    PutItemID(ASKText, "T2", "Vorhanden in: " & dtKASPAP.Rows(0).Item("NUMMER") & " " & dtKASPAP.Rows(0).Item("BEZEICHNUNG"))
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
                    ' DollarStatus is set to 0 right before ASK, in the same order used in
                    ' KOMMENTAR_TextChanged.
                    DollarStatus = 0
                    ASK()
                    ' After the dialog the duplicate abbreviation is discarded, so the field is
                    ' left empty and the user must enter another value.
                    KURZ.Value = ""
                End If

            Catch e1 As Exception
                Dim f As New Fehlermeldung(New StackTrace, e1, False, "")

            Finally
                ' The command is disposed on every path through the Try, whether the lookup
                ' succeeded or raised.
                If Not dbCommand Is Nothing Then dbCommand.Dispose()
            End Try
        End If

        ' Runs for every KURZ value, including an empty one that skipped the lookup, so the
        ' highlight is always removed.
        KURZ.Appearance.ForeColor = FARBE_ANZ_V
        KURZ.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern for GAEB. Leaving this field only resets colours and performs no
    ''' validation.
    ''' </summary>
    Private Sub GAEB_Enter(sender As Object, e As EventArgs) Handles GAEB.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "GAEB"
        GAEB.Appearance.ForeColor = FARBE_AKT_V
        GAEB.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("GAEB Muster")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are KURZ above and ASTRA below.
    ''' </summary>
    Private Sub GAEB_KeyDown(sender As Object, e As KeyEventArgs) Handles GAEB.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                KURZ.Focus()
            Case 40 'DOWN
                ASTRA.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                ASTRA.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub GAEB_Leave(sender As Object, e As EventArgs) Handles GAEB.Leave
        GAEB.Appearance.ForeColor = FARBE_ANZ_V
        GAEB.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern for ASTRA.
    ''' </summary>
    Private Sub ASTRA_Enter(sender As Object, e As EventArgs) Handles ASTRA.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ASTRA"
        ASTRA.Appearance.ForeColor = FARBE_AKT_V
        ASTRA.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("ASTRA Muster")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Neighbours in the chain are GAEB above and KOMMENTAR below.
    ''' </summary>
    Private Sub ASTRA_KeyDown(sender As Object, e As KeyEventArgs) Handles ASTRA.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                GAEB.Focus()
            Case 40 'DOWN
                KOMMENTAR.Focus()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                KOMMENTAR.Focus()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    Private Sub ASTRA_Leave(sender As Object, e As EventArgs) Handles ASTRA.Leave
        ASTRA.Appearance.ForeColor = FARBE_ANZ_V
        ASTRA.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern for KOMMENTAR. The hint set here is replaced by the character count as
    ''' soon as the text changes.
    ''' </summary>
    Private Sub KOMMENTAR_Enter(sender As Object, e As EventArgs) Handles KOMMENTAR.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KOMMENTAR"
        KOMMENTAR.Appearance.ForeColor = FARBE_AKT_V
        KOMMENTAR.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Beliebiger Kommentar.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reports the comment length on every text change. It shows a dialog once the text exceeds 255
    ''' characters and otherwise puts the remaining count in the status bar.
    ''' </summary>
    Private Sub KOMMENTAR_TextChanged(sender As Object, e As EventArgs) Handles KOMMENTAR.TextChanged
        ' While StartMerker is True, text changes are ignored, so setting KOMMENTAR under that
        ' flag raises no dialog and no count.
        If StartMerker = True Then Exit Sub
        ' Clearing the field exits early, so the status bar keeps whatever count it showed before.
        If KOMMENTAR.Value = "" Then Exit Sub

        ' The limit is checked but the text is not shortened. Exactly 255 characters passes with 0
        ' remaining, while 256 or more raises the dialog again on every further change.
        If KOMMENTAR.TextLength > 255 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die max. Länge des Kommentares [=255 Stellen] ist erreicht!")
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
            ' Example: 200 characters gives "Es können noch 55 Zeichen eingegeben werden [200
            ' Zeichen bisher]."
            Me.iBS_SetStatusText("Es können noch " & (255 - KOMMENTAR.TextLength) & " Zeichen eingegeben werden [" & KOMMENTAR.TextLength & " Zeichen bisher].")
        End If

    End Sub

    ''' <summary>
    ''' KOMMENTAR is the end of the chain: Down and Return click F8 instead of moving focus, and Up
    ''' goes back to ASTRA.
    ''' </summary>
    Private Sub KOMMENTAR_KeyDown(sender As Object, e As KeyEventArgs) Handles KOMMENTAR.KeyDown
        Select Case e.KeyValue
            Case 38 'UP
                ASTRA.Focus()
            Case 40 'DOWN
                F8.PerformClick()
            Case 39 'RIGHT
            Case 37 'LEFT
            Case 34 'PAGE DOWN
            Case 36 'POS 1
            Case 13 'RETURN
                F8.PerformClick()
            Case 127 'DEL
                F7.PerformClick()
            Case 35 'ENDE
        End Select
    End Sub

    ''' <summary>
    ''' Clearing the status text here also removes the remaining-character count written by
    ''' KOMMENTAR_TextChanged.
    ''' </summary>
    Private Sub KOMMENTAR_Leave(sender As Object, e As EventArgs) Handles KOMMENTAR.Leave
        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
