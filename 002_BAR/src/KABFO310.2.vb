' Event handlers for the input fields of the KABFO310 form: ADRESSE, the CB_REB check box, FNR,
' KZ, KOM_9, FAKTOR, E01 and R01. On Enter, most fields switch to the active colours from
' BAR_Global and put a hint in the status bar, and on Leave they restore the display colours and
' clear that hint. KeyDown handlers route focus along the sequence CB_REB → FNR → KZ → KOM_9 →
' FAKTOR → E01 → R01/E02. The Leave handlers validate the input and report problems through one
' shared pattern: they reset BAR_Global.ASKText, fill its T0–T5 text slots, B0–B5 button slots and
' the BI slot with PutItemID, set DollarStatus to 0, then call ASK().
#Region "Imports"
Imports GL.FNR
Imports GL.GLModule
Imports Infragistics.Win
#End Region
Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private WithEvents rechner1 As rechnen

#Region "Adresse"
    ''' <summary>
    ''' Only the colours change on entry; the status text is cleared rather than given a hint.
    ''' </summary>
    Private Sub ADRESSE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADRESSE.Enter
        ADRESSE.ForeColor = BAR_Global.FARBE_AKT_V
        ADRESSE.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Up, Down and Enter all move focus to FNR; the other listed keys, and any key not listed,
    ''' leave focus where it is.
    ''' </summary>
    Private Sub ADRESSE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ADRESSE.KeyDown

        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                FNR.Focus()
            Case System.Windows.Forms.Keys.Down
                FNR.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.Enter
                FNR.Focus()
            Case System.Windows.Forms.Keys.F16
        End Select

    End Sub

    ''' <summary>
    ''' Checks that the address is not already used for the current firm and project, and if it is,
    ''' shows a message and puts focus back on ADRESSE.
    ''' </summary>
    Private Sub ADRESSE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADRESSE.Leave
        ' 06.03.13 Prüfung für Adresse im Kopfsatz
        If ADRESSE.Value = "" Then
            ' An empty address skips both the lookup and the colour reset below, so the field
            ' keeps its active colours.
            Exit Sub
        End If
        ' normalisieren
        L_ADR_NORM()
        ' L_ADR_NORM runs just before this, so the lookup sees the field after that call has
        ' processed it.
        Dim dbcmd As New Odbc.OdbcCommand()
        dbcmd.Parameters.Clear()
        Try
            dbcmd.Connection = cnnPGMKAIBS
            ' Parameters are bound in order to the three placeholders, with firm as an integer and
            ' project and address as character values.
            dbcmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            dbcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            dbcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            dbcmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADRESSE.Value
            dbcmd.CommandType = CommandType.Text
            daKABMED.SelectCommand = dbcmd
            ' A new table is created for each check, so no rows from an earlier lookup can count
            ' as a match.
            dtKABMED = New DataTable
            dtKABMED.Clear()
            daKABMED.Fill(dtKABMED)
            ' Any returned row, even one, counts as a duplicate; zero rows means the address is
            ' free and nothing is shown.
            If dtKABMED.Rows.Count > 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die eingegebene Adresse '" & ADRESSE.Value & "' ist schon vergeben!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                ' The message has one line of text and a single OK button; after it closes, focus
                ' is sent back to ADRESSE so the user stays on the field.
                BAR_Global.DollarStatus = 0
                ASK()
                ' keine Änderung zulassen
                ADRESSE.Focus()
            End If
        Catch ex As Exception
            ' Any failure in the query or fill is handed to GL.Fehlermeldung with the current
            ' stack trace, and the form carries on; the command is still disposed in Finally.
            Dim ST As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(ST, ex, False, "")
        Finally
            dbcmd.Dispose()
        End Try
        ' The colour reset runs whether or not a duplicate was found or an error was caught.
        ADRESSE.ForeColor = BAR_Global.FARBE_WIF_V
        ADRESSE.BackColor = BAR_Global.FARBE_WIF_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "CB_REB"
    ''' <summary>
    ''' Only a status hint is set here; the check box itself is not recoloured.
    ''' </summary>
    Private Sub CB_REB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_REB.Enter

        iBS_SetStatusText("Aktiviert: Bei Eingabe einer Formelnummer werden die REB Formeln aktiviert. Deaktiviert: Die eigene Formelsammlung.")
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Down, Enter and Tab all move focus to FNR.
    ''' </summary>
    Private Sub CB_REB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_REB.KeyDown

        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' Up sets focus to CB_REB itself, so the box stays focused.
                CB_REB.Focus()
            Case System.Windows.Forms.Keys.Down
                FNR.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                FNR.Focus()
            Case System.Windows.Forms.Keys.Tab
                FNR.Focus()
            Case System.Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Clears the hint set on entry and repaints so the status bar updates at once.
    ''' </summary>
    Private Sub CB_REB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_REB.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "FNR"
    ''' <summary>
    ''' L_EIN_INI runs every time FNR gains focus, before the field is highlighted.
    ''' </summary>
    Private Sub FNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FNR.Enter
        L_EIN_INI()
        FNR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        FNR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Wählen Sie die Formel")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down calls L_FO_AUF before moving to KZ, while Enter moves to KZ without that call.
    ''' </summary>
    Private Sub FNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNR.KeyDown

        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                CB_REB.Focus()
            Case System.Windows.Forms.Keys.Down
                L_FO_AUF()
                KZ.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                KZ.Focus()
            Case System.Windows.Forms.Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Looks up the typed formula number in one of two grids, depending on CB_REB, and selects the
    ''' matching row.
    ''' </summary>
    Private Sub FNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FNR.Leave
        ' REB
        If CB_REB.Checked = True Then
            ' REB mode: rows in RBANZ are matched on their RNR cell, comparing both sides as
            ' integers.
            Dim mr1 As UltraWinGrid.UltraGridRow
            For Each mr1 In RBANZ.Rows
                If GL.iBSInt(mr1.Cells("RNR").Value) = GL.iBSInt(FNR.Value) Then
                    mr1.Activated = True
                    mr1.Selected = True
                    ' On the first match the row is activated and selected, L_FO_ANZ gets the
                    ' number as an integer, and the search stops.
                    L_FO_ANZ(GL.iBSInt(FNR.Value))
                    Exit For
                End If
            Next
            ' The warning depends only on whether E01 is visible after the loop, not on whether a
            ' row matched.
            If E01.Visible = False Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Formel '" & GL.iBSInt(FNR.Value) & "' existiert (als REB Formel) nicht!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                ASK()
            End If
        Else
            ' Own-formula mode: rows in FOANZ are matched on their FNR cell; if nothing matches,
            ' no message is shown.
            Dim mr As UltraWinGrid.UltraGridRow
            For Each mr In FOANZ.Rows
                If GL.iBSInt(mr.Cells("FNR").Value) = GL.iBSInt(FNR.Value) Then
                    mr.Activated = True
                    mr.Selected = True
                    ' Here L_FO_ANZ receives the trimmed text of FNR, not the integer used in the
                    ' REB branch.
                    L_FO_ANZ(GL.iBSStr(FNR.Value).Trim)
                    Exit For
                End If
            Next
        End If

        ' FNR ends up with the display colours in both modes.
        FNR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FNR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "KZ"
    ''' <summary>
    ''' The hint lists the accepted codes: empty, *, H and Z.
    ''' </summary>
    Private Sub KZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KZ.Enter
        KZ.ForeColor = BAR_Global.FARBE_AKT_V
        KZ.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Kennzeichen der Rechenzeile: Keine Eingabe=Normale Rechenzeile, *=Kommentar, H=Hilfsrechnung, Z=Zwischensumme")
    End Sub


    ''' <summary>
    ''' Down and Enter go on to KOM_9, and Up goes back to FNR.
    ''' </summary>
    Private Sub KZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KZ.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                FNR.Focus()

            Case System.Windows.Forms.Keys.Down
                KOM_9.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.Enter
                KOM_9.Focus()
            Case System.Windows.Forms.Keys.F16
        End Select

    End Sub

    ''' <summary>
    ''' Colours and status text are reset first, so they are restored whatever the value turns out
    ''' to be.
    ''' </summary>
    Private Sub KZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KZ.Leave
        KZ.ForeColor = BAR_Global.FARBE_ANZ_V
        KZ.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Empty, H and Z exit at once, and * falls through to the end, so none of the four shows a
        ' message.
        If KZ.Value = "" Then
            Exit Sub
        ElseIf KZ.Value = "*" Then
            ' Kommentar
        ElseIf KZ.Value = "H" Then
            ' Hilfsrechnung
            Exit Sub
        ElseIf KZ.Value = "Z" Then
            Exit Sub
        Else

            ' Any other value gets a single-button message and is then cleared.
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das eingegebene Kennzeichen '" & KZ.Value & "' ist nicht vorhanden!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")

            BAR_Global.DollarStatus = 0
            ASK()
            KZ.Value = ""
            Exit Sub
        End If

    End Sub

#End Region

#Region "KOM_9"
    ''' <summary>
    ''' The hint mentions a nine-character limit; this handler does not enforce it.
    ''' </summary>
    Private Sub KOM_9_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOM_9.Enter
        KOM_9.ForeColor = BAR_Global.FARBE_AKT_V
        KOM_9.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Kurzkommentar [Maximal 9 Stellen]")
    End Sub


    ''' <summary>
    ''' Only Enter moves focus, to FAKTOR; Up, Down and every other key do nothing here.
    ''' </summary>
    Private Sub KOM_9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOM_9.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
            Case System.Windows.Forms.Keys.Down
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.Enter
                FAKTOR.Focus()
            Case System.Windows.Forms.Keys.F16
        End Select

    End Sub

    ''' <summary>
    ''' Besides resetting colours, it adds the entered text to the combo box list when that text is
    ''' not already there.
    ''' </summary>
    Private Sub KOM_9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOM_9.Leave
        KOM_9.ForeColor = BAR_Global.FARBE_ANZ_V
        KOM_9.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")

        ' Neueintrag in die combobox
        Dim tmpText As String = CStr(KOM_9.Value)
        ' The flag is set to True when an existing item's text equals the entry, so True means the
        ' text is already listed.
        Dim neueintrag As Boolean = False
        ' nachsehen ob schon eingetragen
        For i As Integer = 0 To KOM_9.Items.Count - 1
            If KOM_9.Items.All(i).ToString = tmpText Then
                neueintrag = True
                Exit For
            End If
        Next
        ' Only text that matched no item is added, so leaving the field twice with the same text
        ' adds it just once.
        If Not neueintrag Then
            KOM_9.Items.Add(tmpText)
        End If
    End Sub

#End Region

#Region "FAKTOR"

    ''' <summary>
    ''' The hint says the calculation result is multiplied by this factor and that it may be
    ''' positive or negative.
    ''' </summary>
    Private Sub FAKTOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAKTOR.Enter
        FAKTOR.ForeColor = BAR_Global.FARBE_AKT_V
        FAKTOR.BackColor = BAR_Global.FARBE_AKT_H

        iBS_SetStatusText("Mit diesem Faktor [+/-] wird das Ergebnis der Berechnung multipliziert.")
    End Sub

    ''' <summary>
    ''' Down and Enter go to E01, and Up goes back to KOM_9.
    ''' </summary>
    Private Sub FAKTOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                KOM_9.Focus()
            Case System.Windows.Forms.Keys.Down
                E01.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End

            Case System.Windows.Forms.Keys.Enter
                E01.Focus()
            Case System.Windows.Forms.Keys.F16
        End Select

    End Sub

    ''' <summary>
    ''' Rounds the factor to three decimals by formatting and parsing it again, and clears it if the
    ''' rounded value is zero.
    ''' </summary>
    Private Sub FAKTOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAKTOR.Leave
        FAKTOR.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Lösche Faktor bei 0 Eingabe
        Dim test As Decimal = CDec(iBSDec(FAKTOR.Value).ToString("##0.000"))
        ' For example, 1.23456 becomes "1.235" and stays as 1.235, -2.5 becomes -2.5, and 0.0004
        ' rounds to 0 and empties the field.
        If test = 0 Then
            FAKTOR.Value = ""
            Exit Sub
        Else
            FAKTOR.Value = test
            Exit Sub
        End If
    End Sub

#End Region

#Region "E01"
    ''' <summary>
    ''' Every entry into E01 sets the F7 caption to "F7: Abbruch" and shows V01's value in the
    ''' status bar.
    ''' </summary>
    Private Sub E01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E01.Enter
        F7.Text = "F7: Abbruch"
        E01.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        E01.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Wert der Variablen: " & V01.Value)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter behave the same: both call L_FO_AUF and then pick the next field.
    ''' </summary>
    Private Sub E01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E01.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' Up returns to FAKTOR, the field above E01 in this sequence.
                FAKTOR.Focus()
            Case System.Windows.Forms.Keys.Down
                L_FO_AUF()
                ' With no formula number (FNR reads as 0) the next field is the operator R01; with
                ' a formula it is E02.
                If GL.iBSInt(FNR.Value) = 0 Then
                    R01.Focus()
                Else
                    ' wechsel auf spalte E02
                    If E02.Visible = False Then
                        ' When E02 is hidden, F8 is enabled before PerformClick, because
                        ' PerformClick does nothing on a disabled button.
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E02.Focus()
                    End If
                End If
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home

            Case System.Windows.Forms.Keys.Enter
                L_FO_AUF()
                If GL.iBSInt(FNR.Value) = 0 Then
                    R01.Focus()
                Else
                    ' wechsel auf spalte E02
                    If E02.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E02.Focus()
                    End If
                End If
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and clears the status text set on entry.
    ''' </summary>
    Private Sub E01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E01.Leave
        E01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region
#Region "R01"
    ''' <summary>
    ''' The status bar names the field as the operator ("Rechenzeichen").
    ''' </summary>
    Private Sub R01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R01.Enter
        R01.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        R01.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to E01, and Down or Enter calls L_FO_AUF and then moves to E02 without checking
    ''' whether it is visible.
    ''' </summary>
    Private Sub R01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R01.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                E01.Focus()
            Case System.Windows.Forms.Keys.Down
                L_FO_AUF()
                E02.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home

            Case System.Windows.Forms.Keys.Enter
                L_FO_AUF()
                E02.Focus()
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub


#End Region

End Class
