' Handles keyboard navigation and field highlighting for the detail fields of the KABPA111
' Positionsart form. Pressing Enter, Tab or Down in H_NUMMER looks the number up in KABPOA for the
' current FIRMA and PROJEKT. A found row is passed to L_ANZ. A missing one brings up a Ja/Nein
' prompt that either restores the previous number or calls L_ANL_NEU with it. The detail fields
' form a fixed Up/Down/Enter focus chain from BEZEICHNUNG to GAEB, and DRNEP is part of it only
' when the loaded row's NEP column is "T". Each Enter handler raises ebene from 1 to 2 through
' L_SCHALTEN and records the field in AKT_FELD, and the Leave handlers clear the status text and
' restore display colours.
Option Strict Off
Option Explicit On

Imports GL.UFModule
Imports CK.DBModule
Imports GL.clsglobal
Imports GL.GLModule
Imports iBSGLModule
Imports GL
Imports iBSWindowsControls2.clsGlobal
Imports System.Data.Odbc


Imports combit.ListLabel27

Partial Friend Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Escape or F7 clicks the F7 button. Enter, Tab or Down validate the number, then load the
    ''' matching KABPOA row or offer to create it, and finally move focus to BEZEICHNUNG unless the
    ''' user chose to keep the previous number.
    ''' </summary>
    Private Sub H_NUMMER_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown

        ' Number of the row currently held in dtKABPOA. It is read before dtKABPOA is replaced, so
        ' it can still be offered as the source for a new record or restored afterwards.
        Dim PA_NR_Alt As Integer

        Select Case e.KeyValue

            ' End is matched here but has no action.
            Case Keys.End

        End Select

        ' Both keys go through the F7 button's click handling, so they behave exactly like
        ' clicking it.
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then

            F7.PerformClick()

        End If

        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Tab Or e.KeyValue = Keys.Down Then

            ' Any input that iBSInt turns into 0 gets a single OK message. Nothing is loaded and
            ' focus stays where it is.
            If iBSInt(H_NUMMER.Value) = 0 Then

                ' ASKText is cleared and then built one keyed entry at a time: T0 to T5 are text
                ' lines and B0 to B5 are button captions. Unused lines and buttons are set to
                ' empty strings.
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine -oder keine nummerische- Positionsartennummer [1,2,...,999] eingegeben!")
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
                PutItemID(ASKText, "BI", "W")
                ' Reset before ASK so that a result left over from an earlier prompt cannot be
                ' mistaken for this one.
                DollarStatus = 0
                ASK()

            Else

                ' If dtKABPOA has no row or is not set, reading Rows(0) throws and the previous
                ' number falls back to 1.
                Try
                    PA_NR_Alt = iBSInt(dtKABPOA.Rows(0).Item("NUMMER"))
                Catch ex As Exception
                    PA_NR_Alt = 1
                End Try

                ' Declared outside the Try so that the Finally block can dispose it.
                Dim cmd As New System.Data.Odbc.OdbcCommand

                Try

                    cmd.Connection = cnnPGMKAIBS
                    ' ODBC binds the ? markers by position, not by name. The parameters must
                    ' therefore be added in the order FIRMA, PROJEKT, NUMMER.
                    cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                    cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PROJEKT_AKT
                    ' The integer value of the input is bound, so text like "007" is looked up as
                    ' 7.
                    cmd.Parameters.Add("NUMMER", Data.Odbc.OdbcType.Char).Value = iBSInt(H_NUMMER.Value)
                    cmd.CommandType = CommandType.Text
                    daKABPOA.SelectCommand = cmd


                    ' A new DataTable replaces the old one before Fill. From here on dtKABPOA
                    ' holds only this lookup's result. When the number is missing it is empty
                    ' while the prompt and L_ANL_NEU run, and the old row survives only as
                    ' PA_NR_Alt.
                    dtKABPOA = New DataTable
                    daKABPOA.Fill(dtKABPOA)

                    ' No row means this number does not exist for the current FIRMA and PROJEKT.
                    If dtKABPOA.Rows.Count = 0 Then


                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Positionsart '" & H_NUMMER.Value & "' ist nicht vorhanden!")
                        PutItemID(ASKText, "T1", "")
                        ' The prompt names PA_NR_Alt as the record the new one would be created
                        ' from.
                        PutItemID(ASKText, "T2", "Soll sie aus der momentan angezeigten Positionsart '" & PA_NR_Alt & "'erzeugt werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()

                        ' Only DollarStatus = 2 takes the restore path: H_NUMMER is reset, L_ANZ
                        ' shows the old number, focus returns to H_NUMMER and the method exits
                        ' before BEZEICHNUNG gets focus. Any other value, including an unchanged
                        ' 0, falls through to L_ANL_NEU.
                        If DollarStatus = 2 Then
                            ' Example: with 5 loaded and 12 typed but not found, choosing this
                            ' path puts 5 back into H_NUMMER.
                            H_NUMMER.Value = PA_NR_Alt

                            L_ANZ(PA_NR_Alt)
                            H_NUMMER.Focus()
                            Exit Sub
                        Else
                            ' Receives the previous number, not the typed one. H_NUMMER still
                            ' shows the typed number at this point.
                            L_ANL_NEU(PA_NR_Alt)
                        End If
                    Else

                        ' The typed number exists, so it is shown directly.
                        L_ANZ(iBSInt(H_NUMMER.Value))
                    End If

                Catch ex As Exception

                    ' Any exception from the query, the Fill or the L_ calls goes to Fehlermeldung
                    ' together with the current stack trace. Execution then continues through
                    ' Finally to the focus change below.
                    Dim stack As New System.Diagnostics.StackTrace()
                    Dim err As New Fehlermeldung(stack, ex, False, "")

                Finally

                    ' Runs on every path out of the Try, including the Exit Sub above.
                    If Not cmd Is Nothing Then cmd.Dispose()

                End Try

                ' Reached after a found row, after L_ANL_NEU, and after a caught exception.
                BEZEICHNUNG.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    ''' H_NUMMER returns to the FARBE_WIF colours, whereas the detail text fields return to
    ''' FARBE_ANZ.
    ''' </summary>
    Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each detail field's Enter handler begins this way. While ebene is 1, it is set to 2 and
    ''' L_SCHALTEN is called, so L_SCHALTEN runs once, whichever field the user reaches first. It
    ''' runs again only after ebene is set back to 1 elsewhere.
    ''' </summary>
    Private Sub BEZEICHNUNG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZEICHNUNG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' The focused field is stored by its name as a string literal, so renaming a control does
        ' not update this value.
        AKT_FELD = "BEZEICHNUNG"

        ' Text fields are highlighted through Appearance, with both the fore and back colour
        ' changed.
        With BEZEICHNUNG
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up keeps focus here because BEZEICHNUNG is the first field of the chain. Down and Enter go
    ''' to CB_DRUCKBEZ, and F16 clicks F7. Right, Left, PageDown, Home and End are matched without
    ''' action, which is the same in every KeyDown handler below.
    ''' </summary>
    Private Sub BEZEICHNUNG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZEICHNUNG.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                BEZEICHNUNG.Focus()
            Case Keys.Down
                CB_DRUCKBEZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_DRUCKBEZ.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Text fields return to the FARBE_ANZ display colours.
    ''' </summary>
    Private Sub BEZEICHNUNG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZEICHNUNG.Leave
        BEZEICHNUNG.Appearance.ForeColor = FARBE_ANZ_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Checkbox Enter handlers follow the same ebene and AKT_FELD steps as the text fields. They
    ''' highlight by setting BackColor directly, after Me.Refresh.
    ''' </summary>
    Private Sub CB_DRUCKBEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRUCKBEZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_DRUCKBEZ"

        ' Checkbox fields use the status bar to explain what a ticked box means.
        iBS_SetStatusText("Aktiviert: Die Bezeichnung der Positionsart wird in den Listen angedruckt.")

        Me.Refresh()
        CB_DRUCKBEZ.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes back to BEZEICHNUNG; Down and Enter go on to CB_NEP.
    ''' </summary>
    Private Sub CB_DRUCKBEZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_DRUCKBEZ.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                BEZEICHNUNG.Focus()
            Case Keys.Down
                CB_NEP.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_NEP.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Checkboxes return to a fixed colour, fully opaque with red, green and blue all 240, rather
    ''' than to a FARBE_ constant.
    ''' </summary>
    Private Sub CB_DRUCKBEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRUCKBEZ.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_DRUCKBEZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same entry steps as the other checkboxes. AKT_FELD becomes "CB_NEP".
    ''' </summary>
    Private Sub CB_NEP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NEP.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NEP"

        iBS_SetStatusText("Aktiviert: NEP Positionsart")

        Me.Refresh()
        CB_NEP.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down and Enter from CB_NEP are the only branch in the chain.
    ''' </summary>
    Private Sub CB_NEP_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_NEP.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_DRUCKBEZ.Focus()
            Case Keys.Down
                ' The branch depends on the NEP column of the first row of dtKABPOA, not on the
                ' checkbox's current state. If the trimmed value is "T" (so "T " also counts),
                ' focus goes to DRNEP; otherwise DRNEP is skipped. dtKABPOA must hold a row here,
                ' because Rows(0) throws on an empty table.
                If iBSStr(dtKABPOA.Rows(0).Item("NEP")).Trim = "T" Then
                    DRNEP.Focus()
                Else
                    CB_NACHTRAG.Focus()
                End If

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                ' Enter repeats the Down test, so both keys always land on the same field.
                If iBSStr(dtKABPOA.Rows(0).Item("NEP")).Trim = "T" Then
                    DRNEP.Focus()
                Else
                    CB_NACHTRAG.Focus()
                End If

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Restores the fixed checkbox colour and clears the status hint.
    ''' </summary>
    Private Sub CB_NEP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NEP.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NEP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' DRNEP is a text field, so it is highlighted through Appearance like BEZEICHNUNG and KURZ.
    ''' </summary>
    Private Sub DRNEP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRNEP.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DRNEP"

        With DRNEP
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        ' The status hint says that this text is printed in place of the GP.
        iBS_SetStatusText("Der hier eingegebene Text, z.B. ***NEP,wird anstelle des GP's angedruckt")

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to CB_NEP; Down and Enter go on to CB_NACHTRAG.
    ''' </summary>
    Private Sub DRNEP_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRNEP.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NEP.Focus()
            Case Keys.Down
                CB_NACHTRAG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_NACHTRAG.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Returns to the FARBE_ANZ display colours, like BEZEICHNUNG.
    ''' </summary>
    Private Sub DRNEP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRNEP.Leave
        DRNEP.Appearance.ForeColor = FARBE_ANZ_V
        DRNEP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_NACHTRAG".
    ''' </summary>
    Private Sub CB_NACHTRAG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NACHTRAG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NACHTRAG"

        iBS_SetStatusText("Aktiviert: Nachtragsposition")

        Me.Refresh()
        CB_NACHTRAG.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes straight to CB_NEP, so moving upward always skips DRNEP, even when NEP is "T". Down
    ''' and Enter go to CB_ENTFAELLT.
    ''' </summary>
    Private Sub CB_NACHTRAG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_NACHTRAG.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NEP.Focus()
            Case Keys.Down
                CB_ENTFAELLT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_ENTFAELLT.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_NACHTRAG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NACHTRAG.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NACHTRAG.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_ENTFAELLT".
    ''' </summary>
    Private Sub CB_ENTFAELLT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ENTFAELLT.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_ENTFAELLT"

        iBS_SetStatusText("Aktiviert: Position entfällt")

        Me.Refresh()
        CB_ENTFAELLT.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_NACHTRAG; Down and Enter go to CB_ZULAGE.
    ''' </summary>
    Private Sub CB_ENTFAELLT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ENTFAELLT.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NACHTRAG.Focus()
            Case Keys.Down
                CB_ZULAGE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_ZULAGE.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_ENTFAELLT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ENTFAELLT.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_ENTFAELLT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_ZULAGE".
    ''' </summary>
    Private Sub CB_ZULAGE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZULAGE.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_ZULAGE"

        iBS_SetStatusText("Aktiviert: Zulagenposition")

        Me.Refresh()
        CB_ZULAGE.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_ENTFAELLT; Down and Enter go to CB_NURTEXT.
    ''' </summary>
    Private Sub CB_ZULAGE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ZULAGE.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_ENTFAELLT.Focus()
            Case Keys.Down
                CB_NURTEXT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_NURTEXT.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_ZULAGE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZULAGE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_ZULAGE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_NURTEXT".
    ''' </summary>
    Private Sub CB_NURTEXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NURTEXT.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NURTEXT"

        iBS_SetStatusText("Aktiviert: Textposition")

        Me.Refresh()
        CB_NURTEXT.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_ZULAGE; Down and Enter go to CB_REGIE.
    ''' </summary>
    Private Sub CB_NURTEXT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_NURTEXT.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_ZULAGE.Focus()
            Case Keys.Down
                CB_REGIE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_REGIE.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_NURTEXT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NURTEXT.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NURTEXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_REGIE"; the status hint describes the position as
    ''' VAT-free.
    ''' </summary>
    Private Sub CB_REGIE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_REGIE.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_REGIE"

        iBS_SetStatusText("Aktiviert: Mehrwertsteuerfreie Position")

        Me.Refresh()
        CB_REGIE.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_NURTEXT; Down and Enter go to CB_NICHT_UM.
    ''' </summary>
    Private Sub CB_REGIE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_REGIE.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NURTEXT.Focus()
            Case Keys.Down
                CB_NICHT_UM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_NICHT_UM.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_REGIE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_REGIE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_REGIE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_NICHT_UM".
    ''' </summary>
    Private Sub CB_NICHT_UM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NICHT_UM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_NICHT_UM"

        iBS_SetStatusText("Aktiviert: Nicht in der Umlage")

        Me.Refresh()
        CB_NICHT_UM.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_REGIE; Down and Enter go to CB_FIKTIV.
    ''' </summary>
    Private Sub CB_NICHT_UM_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_NICHT_UM.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_REGIE.Focus()
            Case Keys.Down
                CB_FIKTIV.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_FIKTIV.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_NICHT_UM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NICHT_UM.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NICHT_UM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Checkbox entry. AKT_FELD becomes "CB_FIKTIV".
    ''' </summary>
    Private Sub CB_FIKTIV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_FIKTIV.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_FIKTIV"

        iBS_SetStatusText("Aktiviert: Fiktivposition, kein Andruck in Angebot und Rechnung...")

        Me.Refresh()
        CB_FIKTIV.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_NICHT_UM; Down and Enter go to CB_PAUSCHAL.
    ''' </summary>
    Private Sub CB_FIKTIV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_FIKTIV.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NICHT_UM.Focus()
            Case Keys.Down
                CB_PAUSCHAL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_PAUSCHAL.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_FIKTIV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_FIKTIV.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_FIKTIV.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Last checkbox of the chain. AKT_FELD becomes "CB_PAUSCHAL".
    ''' </summary>
    Private Sub CB_PAUSCHAL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PAUSCHAL.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_PAUSCHAL"

        iBS_SetStatusText("Aktiviert: Pauschalposition")

        Me.Refresh()
        CB_PAUSCHAL.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_FIKTIV. Down and Enter leave the checkbox group for the KURZ text field.
    ''' </summary>
    Private Sub CB_PAUSCHAL_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_PAUSCHAL.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_FIKTIV.Focus()
            Case Keys.Down
                KURZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                KURZ.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Restores the fixed checkbox colour before focus moves on to KURZ or elsewhere.
    ''' </summary>
    Private Sub CB_PAUSCHAL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PAUSCHAL.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_PAUSCHAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Text-field entry with Appearance colours. The status bar shows the meaning of the field.
    ''' </summary>
    Private Sub KURZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KURZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KURZ"

        With KURZ
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Kürzel für diese Positionsart")

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to CB_PAUSCHAL. Down and Enter go to GAEB, the last field in this chain, whose
    ''' own handlers decide where focus goes next.
    ''' </summary>
    Private Sub KURZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KURZ.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_PAUSCHAL.Focus()
            Case Keys.Down
                GAEB.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                GAEB.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

End Class
