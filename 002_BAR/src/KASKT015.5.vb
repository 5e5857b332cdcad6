' Handles the catalog form's field-level work: deleting a catalog's dependent KASTL and KASEKT
' rows, switching the screen between the overview (ebene = 1) and edit mode, and loading or
' creating a catalog when a number is typed into H_NUMMER. Entering any edit field moves ebene
' from 1 to 2 and calls L_SCHALTEN, which locks the grid, search and number field while ebene is
' not 1. The KeyDown handlers pass focus along BEZ, DD_TYP, UK_MA, UK_GE, UK_LO and UK_TL, skip
' disabled fields after BEZ and DD_TYP, and route Delete to F7. The UK_* Leave handlers accept a
' value only if it matches a KNR cell in the KTANZ grid; otherwise they report it and put focus
' back on the field. Errors are shown either through the shared ASKText/ASK dialog or through
' Fehlermeldung.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Deletes all KASTL rows and then all KASEKT rows for firm TL_FIRMA and the catalog number in
    ''' the first row of dtKASKAT. Each DELETE has its own Try, so a failure of the first does not
    ''' stop the second. dtKASKAT must hold at least one row; if it is empty, Rows(0) throws inside
    ''' the Try and is reported as a failed delete. A failure shows an OK dialog and sets anz_kat to
    ''' -1.
    ''' </summary>
    Private Sub L_TL_LOESCH()
        Dim cmm As New OdbcCommand()

        Try
            cmm.Connection = cnnPGMKAIBS
            cmm.Parameters.Clear()

            cmm.CommandText = "DELETE FROM KASTL WHERE FIRMA = ? AND KATALOG = ?"

            cmm.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            ' The bound catalog key is trimmed, so a NUMMER of "15  " is sent as "15".
            cmm.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim

            cmm.CommandType = CommandType.Text
            ' Zero affected rows means there was nothing to delete, and this falls through
            ' silently without being treated as an error.
            If cmm.ExecuteNonQuery = 0 Then

            End If
        Catch ex As Exception
            ' ASKText is rebuilt from empty. T0 holds the message, the other text and button slots
            ' are set blank, and only B0 is labelled, giving a single OK choice.
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen 'KASTL' fehlgeschlagen!")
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
            PutItemID(ASKText, "BI", "F")

            DollarStatus = 0

            ASK()
            ' The failure is recorded in anz_kat, but the KASEKT delete below still runs.
            anz_kat = -1
        Finally
            If Not cmm Is Nothing Then
                cmm.Dispose()
            End If
        End Try

        ' The second delete uses the same firm and catalog parameters on its own command, which is
        ' disposed in Finally like the first.
        Dim cmm2 As New OdbcCommand()

        Try
            cmm2.Connection = cnnPGMKAIBS
            cmm2.Parameters.Clear()

            cmm2.CommandText = "DELETE FROM KASEKT WHERE FIRMA = ? AND KATALOG = ?"

            cmm2.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            cmm2.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim

            cmm2.CommandType = CommandType.Text
            If cmm2.ExecuteNonQuery = 0 Then

            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen 'KASEKT' fehlgeschlagen!")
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
            PutItemID(ASKText, "BI", "F")

            DollarStatus = 0

            ASK()
            anz_kat = -1
        Finally
            If Not cmm2 Is Nothing Then
                cmm2.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Sets which controls are available from ebene. At level 1 (the overview), the grid, search,
    ''' Excel export and F1/F5/F6/F11/F12 are enabled, F8 is disabled and F7 reads Ende. Any other
    ''' level first refreshes the detail display through L_ANZ. It then disables all of these plus
    ''' H_NUMMER, leaving only F7 (now Abbruch) and F8. H_NUMMER and KTANZ are re-enabled at the
    ''' start, so the overview branch inherits them.
    ''' </summary>
    Private Sub L_SCHALTEN()
        H_NUMMER.Enabled = True
        KTANZ.Enabled = True

        If ebene = 1 Then ' Übersicht

            F1.Enabled = True
            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
            KTANZ.Show()

            SUEIN.Enabled = True
            B_SUCH.Enabled = True
            B_EXCEL.Enabled = True

        Else

            L_ANZ()
            KTANZ.Enabled = False
            SUEIN.Enabled = False
            B_SUCH.Enabled = False
            B_EXCEL.Enabled = False
            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False

        End If
    End Sub


    Private Sub H_NUMMER_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter

        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Katalognummer: Neuanlage Katalog: Nummer eingeben, dann mit Enter auslösen.")

        Refresh()

    End Sub

    ''' <summary>
    ''' Escape or F7 cancels through the F7 button. Enter or Tab loads the typed catalog. The arrow
    ''' and page keys repeat the F5 (Up) or F6 (Down) button and mark the key handled.
    ''' </summary>
    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown

        If e.KeyValue = System.Windows.Forms.Keys.Escape Or e.KeyValue = System.Windows.Forms.Keys.F7 Then
            F7.PerformClick()
        Else

            If e.KeyValue = System.Windows.Forms.Keys.Enter Or e.KeyValue = System.Windows.Forms.Keys.Tab Then

                ' When nothing is loaded yet, L_ANL_NEU runs first with the typed number, because
                ' the next statement reads dtKASKAT.Rows(0) and needs at least one row.
                If dtKASKAT.Rows.Count = 0 Then
                    L_ANL_NEU(iBSStr(H_NUMMER.Value).Trim)
                End If

                ' NUMMER is taken from the table before the re-query below. If the lookup finds
                ' nothing, this earlier value, not the newly typed one, is what goes to L_ANL_NEU.
                Dim NUMMER As String = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim

                Dim cmm As New OdbcCommand()

                cmm.Parameters.Clear()

                Try
                    cmm.Connection = cnnPGMKAIBS
                    ' The typed number is looked up under KT_FIRMA, unlike the deletes, which use
                    ' TL_FIRMA. dtKASKAT is replaced by a freshly filled table.
                    cmm.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
                    cmm.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
                    cmm.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
                    cmm.CommandType = CommandType.Text
                    daKASKAT.SelectCommand = cmm
                    dtKASKAT = New DataTable
                    dtKASKAT.Clear()
                    daKASKAT.Fill(dtKASKAT)

                    ' No match leads to L_ANL_NEU; otherwise L_ANZ shows the catalog that was
                    ' found.
                    If dtKASKAT.Rows.Count = 0 Then

                        L_ANL_NEU(NUMMER)

                    Else

                        L_ANZ()

                    End If

                Catch ex As Exception
                    ' Errors are reported through Fehlermeldung with the current stack trace, and
                    ' execution still continues to BEZ.Focus().
                    Dim st As New StackTrace
                    Dim o As New Fehlermeldung(st, ex, False, "")
                Finally
                    If Not cmm Is Nothing Then
                        cmm.Dispose()
                    End If
                End Try

                ' Moving focus to BEZ fires BEZ_Enter, which switches ebene to 2 and locks the
                ' overview.
                BEZ.Focus()

            Else

                Select Case e.KeyValue

                    Case 38 ' Up
                        F5.PerformClick()
                        e.Handled = True
                    Case 33 ' Page Up
                        ' The loop 0 To 5 runs six times, so one Page Up equals six F5 presses
                        ' (Page Down below does the same with F6).
                        For i As Integer = 0 To 5
                            F5.PerformClick()
                        Next
                        e.Handled = True
                    Case 40 ' Down
                        F6.PerformClick()
                        e.Handled = True
                    Case 34 ' Page Down
                        For i As Integer = 0 To 5
                            F6.PerformClick()
                        Next
                        e.Handled = True

                End Select

            End If

        End If

    End Sub

    Private Sub H_NUMMER_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")

        Refresh()

    End Sub

    ''' <summary>
    ''' Entering an edit field from the overview is what switches the form to level 2. The check
    ''' means L_SCHALTEN runs only on the first field entered, not on each later move. AKT_FELD
    ''' records which field has focus.
    ''' </summary>
    Private Sub BEZ_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEZ.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZ"
        BEZ.Appearance.ForeColor = FARBE_AKT_V
        BEZ.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")

        Refresh()

    End Sub

    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown


        ' Up stays on BEZ, the first field. Down and Return go to DD_TYP, to UK_MA when DD_TYP is
        ' disabled, or to KOM when both are disabled. Delete (127) triggers F7. The other listed
        ' keys are caught with no action.
        Select Case e.KeyValue

            Case 38
                BEZ.Focus()
            Case 40 ' Down
                If DD_TYP.Enabled = False And UK_MA.Enabled = False Then
                    KOM.Focus()
                Else
                    If DD_TYP.Enabled = False Then
                        UK_MA.Focus()
                    Else
                        DD_TYP.Focus()
                    End If
                End If
            Case 39
            Case 37
            Case 34 ' Page Down
            Case 36 ' Pos1
            Case 13 ' Return
                If DD_TYP.Enabled = False And UK_MA.Enabled = False Then
                    KOM.Focus()
                Else
                    If DD_TYP.Enabled = False Then
                        UK_MA.Focus()
                    Else
                        DD_TYP.Focus()
                    End If
                End If
            Case 127
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select

    End Sub

    Private Sub BEZ_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEZ.Leave

        ' On leaving, the field takes the display colours FARBE_ANZ, not the FARBE_WIF colours
        ' that H_NUMMER uses.
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

    End Sub

    Private Sub DD_TYP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_TYP.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_TYP"
        DD_TYP.Appearance.ForeColor = FARBE_AKT_V
        DD_TYP.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Katalogtyp")

        Refresh()
    End Sub

    Private Sub DD_TYP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_TYP.KeyDown


        ' Up returns to BEZ. Down and Return go to UK_MA, or straight to KOM when UK_MA is
        ' disabled.
        Select Case e.KeyValue

            Case 38
                BEZ.Focus()
            Case 40 ' Down
                If UK_MA.Enabled = False Then
                    KOM.Focus()
                Else
                    UK_MA.Focus()
                End If
            Case 39
            Case 37
            Case 34 ' Page Down
            Case 36 ' Pos1
            Case 13 ' Return
                If UK_MA.Enabled = False Then
                    KOM.Focus()
                Else
                    UK_MA.Focus()
                End If
            Case 127
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select

    End Sub

    Private Sub DD_TYP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_TYP.Leave

        DD_TYP.Appearance.ForeColor = FARBE_ANZ_V
        DD_TYP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub UK_MA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_MA.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "UK_MA"
        UK_MA.Appearance.ForeColor = FARBE_AKT_V
        UK_MA.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kennung des Materialkataloges")

        Refresh()
    End Sub

    Private Sub UK_MA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UK_MA.KeyDown


        ' Up goes to DD_TYP. Down and Return go to UK_GE, and Delete triggers F7.
        Select Case e.KeyValue

            Case 38
                DD_TYP.Focus()
            Case 40 ' Down
                UK_GE.Focus()
            Case 39
            Case 37
            Case 34 ' Page Down
            Case 36 ' Pos1
            Case 13 ' Return
                UK_GE.Focus()
            Case 127
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Checks the entered catalog key against the KNR column of the KTANZ grid. An empty value is
    ''' accepted, a match activates that grid row, and anything else shows a not-found dialog,
    ''' clears the field and puts focus back on it.
    ''' </summary>
    Private Sub UK_MA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_MA.Leave

        UK_MA.Appearance.ForeColor = FARBE_ANZ_V
        UK_MA.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        ' If comparing the value with Nothing throws, the field is cleared and left without
        ' further checks.
        Try
            If UK_MA.Value = Nothing Then Exit Sub
        Catch ex As Exception
            UK_MA.Value = Nothing
            Exit Sub
        End Try

        ' The match compares string forms: a value of 7 matches a KNR cell holding "7" but not
        ' "07". Only the first matching row is activated.
        For Each ROW As UltraGridRow In KTANZ.Rows
            If ROW.Cells("KNR").Value.ToString = UK_MA.Value.ToString Then
                ROW.Activated = True
                Exit Sub
            End If
        Next


        ASKText = ""

        PutItemID(ASKText, "T0", "Der eingegebene Katalog '" & UK_MA.Value & "' ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")

        DollarStatus = 0

        ASK()

        ' Clearing and refocusing keeps the user in UK_MA until the value is empty or matches a
        ' grid row.
        UK_MA.Value = Nothing
        UK_MA.Focus()

    End Sub

    Private Sub UK_GE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_GE.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "UK_GE"
        UK_GE.Appearance.ForeColor = FARBE_AKT_V
        UK_GE.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kennung des Gerätekataloges")

        Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to UK_MA. Down and Return go on to UK_LO.
    ''' </summary>
    Private Sub UK_GE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UK_GE.KeyDown

        Select Case e.KeyValue

            Case 38
                UK_MA.Focus()
            Case 40 ' Down
                UK_LO.Focus()
            Case 39
            Case 37
            Case 34 ' Page Down
            Case 36 ' Pos1
            Case 13 ' Return
                UK_LO.Focus()
            Case 127
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Runs the same grid lookup as UK_MA_Leave for UK_GE: empty passes, a KNR match activates its
    ''' row, and otherwise the field is cleared and refocused.
    ''' </summary>
    Private Sub UK_GE_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_GE.Leave

        UK_GE.Appearance.ForeColor = FARBE_ANZ_V
        UK_GE.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        Try
            If UK_GE.Value = Nothing Then Exit Sub
        Catch ex As Exception
            UK_GE.Value = Nothing
            Exit Sub
        End Try

        For Each ROW As UltraGridRow In KTANZ.Rows
            If ROW.Cells("KNR").Value.ToString = UK_GE.Value.ToString Then
                ROW.Activated = True
                Exit Sub
            End If
        Next


        ASKText = ""

        PutItemID(ASKText, "T0", "Der eingegebene Katalog '" & UK_GE.Value & "' ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")

        DollarStatus = 0

        ASK()

        UK_GE.Value = Nothing
        UK_GE.Focus()

    End Sub

    Private Sub UK_LO_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_LO.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "UK_LO"
        UK_LO.Appearance.ForeColor = FARBE_AKT_V
        UK_LO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kennung des Lohnkataloges")

        Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to UK_GE. Down and Return go on to UK_TL.
    ''' </summary>
    Private Sub UK_LO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UK_LO.KeyDown


        Select Case e.KeyValue

            Case 38
                UK_GE.Focus()
            Case 40 ' Down
                UK_TL.Focus()
            Case 39
            Case 37
            Case 34 ' Page Down
            Case 36 ' Pos1
            Case 13 ' Return
                UK_TL.Focus()
            Case 127
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Runs the same validation as UK_MA_Leave for UK_LO, including clearing the field and
    ''' refocusing it when no KNR cell matches.
    ''' </summary>
    Private Sub UK_LO_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_LO.Leave

        UK_LO.Appearance.ForeColor = FARBE_ANZ_V
        UK_LO.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        Try
            If UK_LO.Value = Nothing Then Exit Sub
        Catch ex As Exception
            UK_LO.Value = Nothing
            Exit Sub
        End Try

        For Each ROW As UltraGridRow In KTANZ.Rows
            If ROW.Cells("KNR").Value.ToString = UK_LO.Value.ToString Then
                ROW.Activated = True
                Exit Sub
            End If
        Next


        ASKText = ""

        PutItemID(ASKText, "T0", "Der eingegebene Katalog '" & UK_LO.Value & "' ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")

        DollarStatus = 0

        ASK()

        UK_LO.Value = Nothing
        UK_LO.Focus()

    End Sub

    ''' <summary>
    ''' UK_TL is the last field in the chain. As with the others, entering it from the overview
    ''' switches the form to level 2.
    ''' </summary>
    Private Sub UK_TL_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UK_TL.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "UK_TL"
        UK_TL.Appearance.ForeColor = FARBE_AKT_V
        UK_TL.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kennung des Stammteilleistungskataloges")

        Refresh()

    End Sub

End Class
