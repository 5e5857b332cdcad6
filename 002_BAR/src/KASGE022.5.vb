' Deletes KASGER records, switches the form between its two input levels, and runs field-by-field
' entry of a record. Pressing Enter or Tab in H_NUMMER looks the number up in KASGER for GE_FIRMA
' and the catalogue in DD_KAT, then calls L_ANL_NEU or L_ANZ and moves focus to BEZ. Entering an
' edit field while ebene is 1 sets ebene to 2 and calls L_SCHALTEN, which locks the number field,
' the list grid and the navigation keys and turns F7 into a cancel key. The handlers share
' AKT_FELD, the FARBE_* colour pairs and the ASKText/DollarStatus pair behind every ASK dialog,
' and Enter moves focus BEZ, H_ME, LO_STD, DD_KA_LO, LO_GRU, MA_EP.
Imports GL
Imports Infragistics.Win

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Löschen"
    ''' <summary>
    ''' Asks for confirmation, deletes the record keyed by company, catalogue and the number in
    ''' H_NUMMER, then removes the matching row from the GEANZ list so the grid agrees with the
    ''' table without a full reload.
    ''' </summary>
    Private Sub L_LOESCHEN()
        Dim DELNR As String

        ' The number is copied before the dialog so that the prompt, the DELETE and the grid
        ' search all use the same value.
        DELNR = H_NUMMER.Value

        ' ASKText is rebuilt from empty for each dialog. Each unused text (T) and button (B) slot
        ' is still set to an empty string, and BI holds a one-character code passed to ASK.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
        PutItemID(ASKText, "T1", "'" & DELNR & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Satz löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK and read afterwards to learn the user's choice.
        DollarStatus = 0
        ASK()

        ' A DollarStatus of 1 after the dialog ends the method before anything is deleted.
        If DollarStatus = 1 Then Exit Sub

        Using Cmd As New Odbc.OdbcCommand
            Try
                Cmd.Connection = cnnPGMKAIBS

                Cmd.Parameters.Clear()

                ' Parameters are bound by position to the three ? markers, so the Add calls must
                ' stay in the same order as FIRMA, KATALOG, NUMMER in the SQL text.
                Cmd.CommandText = "DELETE FROM KASGER WHERE FIRMA = ?  AND KATALOG = ? AND NUMMER = ?"
                Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
                Cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                Cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = DELNR

                Cmd.CommandType = CommandType.Text

                If Cmd.ExecuteNonQuery = 0 Then
                End If

            Catch ex As Exception
                ' Any exception from the delete shows a failure dialog and returns, so the grid is
                ' only updated after a delete that did not throw.
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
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
                Exit Sub
            End Try
        End Using

        ' F5 is clicked only when the first grid row is not the deleted number. In both cases the
        ' loop below then removes the matching row.
        If iBSStr(GEANZ.Rows(0).Cells("GNR").Value).Trim = DELNR Then
        Else
            F5.PerformClick()
        End If
        For Each MyRow As UltraWinGrid.UltraGridRow In GEANZ.Rows
            If iBSStr(MyRow.Cells("GNR").Value).Trim = DELNR Then
                ' Delete(False) removes the row without the grid's own confirmation prompt,
                ' because the user already confirmed above. Only the first matching row is
                ' removed.
                MyRow.Delete(False)
                Exit For
            End If
        Next
        ' Focus returns to the number field, ready for the next entry.
        H_NUMMER.Focus()

    End Sub

#End Region
#Region "L_SCHALTEN"
    ''' <summary>
    ''' Applies the control state for the current ebene: level 1 is browsing and choosing a number,
    ''' level 2 is editing a record. The callers change ebene first and then call this method.
    ''' </summary>
    Private Sub L_SCHALTEN()
        ' While F2 shows "Struktur Aus", the method only warns and returns. Both ebene and the
        ' control states then stay as they were.
        If F2.Text = "F2: Struktur Aus" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben noch den 'Strukturtest' aktiviert!")
            PutItemID(ASKText, "T1", "Bitte 'F2' zum Ausschalten drücken.")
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
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        H_NUMMER.Enabled = True
        GEANZ.Enabled = True
        ' Level 1 turns on navigation (F5, F6), F2, F11, F12 and the copy and delete options, and
        ' turns off F8. F7 becomes "Ende".
        If ebene = 1 Then
            F7.Text = "F7: Ende"
            F2.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
            GEANZ.Show()
            LOANZ.Hide()
            MAANZ.Hide()
            If F2.Text = "F2: Struktur Aus" Then
                XXANZ.Show()
            End If
            If F2.Text = "F2: Struktur Ein" Then
                GEANZ.Show()
            End If

            H_COPY.Enabled = True
            CB_LOE.Enabled = True
            H_COPY_KAT.Enabled = True
        Else ' Ebene 2
            ' Level 2 first calls L_ANZ, then disables the grids, the number field and every
            ' navigation key, so the user can only edit fields, press F8, or cancel with F7
            ' "Abbruch".
            L_ANZ()
            GEANZ.Enabled = False
            XXANZ.Enabled = False
            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            H_COPY.Enabled = False
            CB_LOE.Enabled = False
            H_COPY_KAT.Enabled = False
            F2.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False
        End If
    End Sub
#End Region
#Region "H_NUMMER"
    Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
        ' Clearing DollarStatus on entry stops a leftover dialog result from affecting the Enter
        ' handling below.
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Refresh()
        ' The copy and delete options are hidden while a number is being entered.
        H_COPY.Visible = False
        H_COPY_KAT.Visible = False
        CB_LOE.Visible = False
    End Sub
    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown


        Select Case e.KeyValue
            Case Keys.End
            Case Keys.Home
        End Select
        ' Escape and F7 both go through the F7 button, so its handler alone decides whether to
        ' exit or cancel.
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then
            F7.PerformClick()
        End If
        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Tab Then
            ' An empty number brings up an error and restores NummerAlt. DollarStatus is set to -1
            ' after the dialog, which marks the input as rejected.
            If H_NUMMER.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Gerätenummer eingegeben!")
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
                DollarStatus = -1
                H_NUMMER.Value = NummerAlt
                H_NUMMER.Focus()
            Else
                Dim HNummer As String

                ' HNummer takes NummerAlt before the query runs, and that value is what L_ANL_NEU
                ' receives when no record exists.
                HNummer = NummerAlt
                Using Cmd As New Odbc.OdbcCommand
                    Cmd.Parameters.Clear()
                    Try
                        Cmd.Connection = cnnPGMKAIBS
                        Cmd.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                        Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
                        Cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                        Cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                        Cmd.CommandType = CommandType.Text
                        daKASGER.SelectCommand = Cmd
                        ' A fresh DataTable is created for each lookup, so dtKASGER holds only the
                        ' rows for this firm, catalogue and number.
                        dtKASGER = New DataTable
                        dtKASGER.Clear()
                        daKASGER.Fill(dtKASGER)
                        ' No matching row means a new record is created through L_ANL_NEU. A match
                        ' shows the existing record through L_ANZ.
                        If dtKASGER.Rows.Count = 0 Then
                            L_ANL_NEU(HNummer)
                        Else
                            L_ANZ()
                        End If

                    Catch ex As Exception
                        ' Errors are only handed to Fehlermeldung. Focus still moves to BEZ
                        ' afterwards.
                        Dim ex2 As New Fehlermeldung(New StackTrace, ex, False, "")
                    End Try
                End Using
                ' Moving focus to BEZ fires BEZ_Enter, which switches to level 2 when ebene is
                ' still 1.
                BEZ.Focus()
            End If
        End If

        ' Arrow keys step through records with F5 (Up) and F6 (Down). Handled is set so the editor
        ' does not also act on the key.
        If e.KeyValue = Keys.Up Then


            F5.PerformClick()
            e.Handled = True
        End If
        If e.KeyValue = Keys.PageUp Then
            ' The loop runs from 0 to 5, so PageUp clicks F5 six times. PageDown below does the
            ' same with F6.
            For i As Integer = 0 To 5
                F5.PerformClick()
            Next
            e.Handled = True
        End If
        If e.KeyValue = Keys.Down Then


            F6.PerformClick()
            e.Handled = True
        End If
        If e.KeyValue = Keys.PageDown Then
            For i As Integer = 0 To 5
                F6.PerformClick()
            Next
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Leaving the number field uses the FARBE_WIF colours, unlike the other fields, which use
    ''' FARBE_ANZ.
    ''' </summary>
    Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Refresh()

    End Sub
#End Region



#Region "BEZ"
    ''' <summary>
    ''' Shows the GEANZ grid and hides the wage and material grids. Entering BEZ from level 1
    ''' switches to level 2.
    ''' </summary>
    Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records which field is active, for code that acts on the current field.
        AKT_FELD = "BEZ"


        BEZ.Appearance.ForeColor = FARBE_AKT_V
        BEZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up keeps focus on BEZ because it is the first field in the chain.
                BEZ.Focus()
            Case Keys.Down
                H_ME.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_ME.Focus()
            Case Keys.Delete
                ' Delete in an edit field triggers F7, which is "Abbruch" at level 2.
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
#End Region
#Region "H_MEX"
    Private Sub H_ME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "H_ME"


        H_ME.Appearance.ForeColor = FARBE_AKT_V
        H_ME.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter

                LO_STD.Focus()
            Case Keys.Delete
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Converts a typed unit code into its unit text. For example, typing 3 when a row of the H_ME
    ''' list has KZ_ME = 3 and ME "Std" replaces the text with "Std".
    ''' </summary>
    Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Dim intME As Integer
        intME = iBSInt(H_ME.Text)
        ' When the text converts to 0 the field is left unchanged, so a unit name that is already
        ' shown is not checked again.
        If intME = 0 Then Exit Sub
        For Each MyRow As UltraWinGrid.UltraGridRow In H_ME.Rows
            If iBSInt(MyRow.Cells("KZ_ME").Value) = intME Then
                H_ME.Text = iBSStr(MyRow.Cells("ME").Value).Trim
                Exit Sub
            End If
        Next

        ' Reached only when no list row matches the code. After the warning the value is cleared
        ' and focus returns to H_ME.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Nummer für die Mengeneinheit ist nicht vorhanden!")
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
        DollarStatus = 0
        ASK()

        H_ME.Value = Nothing
        H_ME.Focus()
    End Sub
#End Region
#Region "LO_STD"
    Private Sub LO_STD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LO_STD.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD here is "H_LO", not the control's name.
        AKT_FELD = "H_LO"


        LO_STD.Appearance.ForeColor = FARBE_AKT_V
        LO_STD.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub LO_STD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LO_STD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_ME.Focus()
            Case Keys.Down
                DD_KA_LO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_KA_LO.Focus()
            Case Keys.Delete
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub LO_STD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LO_STD.Leave
        LO_STD.Appearance.ForeColor = FARBE_ANZ_V
        LO_STD.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
#End Region
#Region "DD_KAT_LO"
    ''' <summary>
    ''' Unlike the earlier fields, entering this field and DD_KT_LO does not change which grid is
    ''' shown.
    ''' </summary>
    Private Sub DD_KA_LO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_LO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_LO"

        DD_KA_LO.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_LO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub DD_KA_LO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_LO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Enter moves to LO_GRU. Up and Down do nothing in this field.
            Case Keys.Enter
                LO_GRU.Focus()
            Case Keys.Delete
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub DD_KA_LO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KA_LO.Leave
        DD_KA_LO.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_LO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
#End Region
#Region "DD_KT_LO"
    Private Sub DD_KT_LO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KT_LO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KT_LO"


        DD_KT_LO.Appearance.ForeColor = FARBE_AKT_V
        DD_KT_LO.Appearance.BackColor = FARBE_AKT_H
        ' This is the only field that shows a status hint ("Lohnkatalog") when it gets focus.
        iBS_SetStatusText("Lohnkatalog")
        Refresh()
    End Sub
    Private Sub DD_KT_LO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KT_LO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                LO_GRU.Focus()
            Case Keys.Delete
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub DD_KT_LO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KT_LO.Leave
        DD_KT_LO.Appearance.ForeColor = FARBE_ANZ_V
        DD_KT_LO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
#End Region
#Region "B_LO"
    ''' <summary>
    ''' Nothing happens while StartMerker is True. Otherwise the click puts LOANZ in place of GEANZ
    ''' at the same size and moves focus into it.
    ''' </summary>
    Private Sub B_LO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_LO.Click
        If StartMerker = True Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "B_LO"
        GEANZ.Hide()
        ' LOANZ takes GEANZ's height and width, so both grids fill the same area.
        LOANZ.Height = GEANZ.Height
        LOANZ.Width = GEANZ.Width
        LOANZ.Show()
        LOANZ.Focus()

    End Sub
#End Region
#Region "LO_GRU"
    ''' <summary>
    ''' Shows the LOANZ wage list in place of the other grids and selects the row for the wage group
    ''' already entered.
    ''' </summary>
    Private Sub LO_GRU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LO_GRU.Enter
        LOANZ.Show()
        GEANZ.Hide()
        MAANZ.Hide()
        XXANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "LO_GRU"


        LO_GRU.Appearance.ForeColor = FARBE_AKT_V
        LO_GRU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stammnummer der Lohngruppe")
        Refresh()

        GEANZ.Hide()
        ' The size is copied from GEANZ again, so LOANZ fills the same area however the field was
        ' reached.
        LOANZ.Height = GEANZ.Height
        LOANZ.Width = GEANZ.Width
        LOANZ.Show()

        ' A row is only selected when LO_GRU already has a value. The first row whose trimmed LNR
        ' equals it becomes the active, selected row.
        If iBSStr(LO_GRU.Value) <> "" Then
            For Each MyRow As UltraWinGrid.UltraGridRow In LOANZ.Rows
                If iBSStr(MyRow.Cells("LNR").Value).Trim = LO_GRU.Value Then
                    MyRow.Activated = True
                    MyRow.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub
    Private Sub LO_GRU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LO_GRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DD_KA_LO.Focus()
            Case Keys.Down
                ' Down and Enter both move on to MA_EP. Up goes back to DD_KA_LO.
                MA_EP.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                MA_EP.Focus()
            Case Keys.Delete
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
#End Region
End Class
