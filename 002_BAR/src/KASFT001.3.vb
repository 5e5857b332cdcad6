' Implements the company-table form's workflow: creating a KASFIT row for a new company number,
' loading an existing one, and editing the per-area company number fields. The form runs at two
' levels held in ebene: level 1 for choosing a company in H_NUMMER and the FAANZ grid, and level 2
' for editing. L_SCHALTEN enables and disables controls to match the level. Pressing Return or Tab
' in H_NUMMER refills dtKASFIT through daKASFIT and calls L_ANZ, then moves focus to FA_FIRMA_EIN.
' Entering any field from level 1 raises ebene to 2. Each field's Leave handler rejects company
' numbers that are not rows of FAANZ.
Imports GL

Partial Friend Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Inserts a KASFIT row for the number in H_NUMMER, adds that number to dtFA so the FAANZ grid
    ''' lists it, redisplays the form, and selects the new company's row in the grid.
    ''' </summary>
    Public Sub L_ANL_NEU()

        Dim drKASFIT As DataRow = dtKASFIT.NewRow

        Try

            ' A new company points every area column at itself, so for H_NUMMER = 12 the columns
            ' FIRMA, FA_FIRMA, ST_FIRMA and all the other *_FIRMA columns are set to 12.
            drKASFIT("FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("FA_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("ST_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("PA_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("KA_FIRMA") = iBSInt(H_NUMMER.Value) 'C Muß weg, aber vorläufig wg. DB ok.
            drKASFIT("KT_FIRMA") = iBSInt(H_NUMMER.Value) 'C Muß weg, aber vorläufig wg. DB ok.
            drKASFIT("PA_FIRMA") = iBSInt(H_NUMMER.Value) 'C Muß weg, aber vorläufig wg. DB ok.

            drKASFIT("GE_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("LO_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("TL_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("EH_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("ZB_FIRMA") = iBSInt(H_NUMMER.Value)

            drKASFIT("US_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("SD_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("GW_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("UV_FIRMA") = iBSInt(H_NUMMER.Value)
            drKASFIT("PR_FIRMA") = iBSInt(H_NUMMER.Value)

            drKASFIT("KUERZEL_EURO") = "€"

            ' The row is added to dtKASFIT before Update, so the adapter sees it as an added row
            ' and inserts it.
            dtKASFIT.Rows.Add(drKASFIT)
            Try
                'C Hier wird die neue Zeile in der Tabelle 'KASFIT' angelegt.
                daKASFIT.Update(dtKASFIT)
            Catch ex As Exception
                ' If the insert fails, the unsaved row is taken back out of dtKASFIT and the
                ' exception is rethrown to the outer handler.
                dtKASFIT.Rows.Remove(drKASFIT)
                Throw
            End Try

        Catch ex As Exception
            ' Any failure is reported here and the method exits, so dtFA, the grid and the focus
            ' stay as they were.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally

        End Try

        ' Only runs after a successful insert. The second dtFA column is left empty for the new
        ' company.
        dtFA.Rows.Add(iBSInt(H_NUMMER.Value), "")

        FAANZ.DataSource = dtFA

        Call L_ANZ()

        ' The first grid row whose fNR matches H_NUMMER is activated and the loop stops there;
        ' rows checked before it are deactivated.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FAANZ.Rows
            If iBSInt(row.Cells("fNR").Value) = H_NUMMER.Value Then
                row.Activated = True
                Exit For
            Else
                row.Activated = False
            End If
        Next

        StartMerker = False

        H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Sets up the controls for the current ebene. Level 1 allows company selection, navigation
    ''' with F5/F6, search and Excel export. Any other level locks those controls and turns F7 into
    ''' a cancel button with F8 enabled.
    ''' </summary>
    Private Sub L_SCHALTEN()

        H_NUMMER.Enabled = True
        FAANZ.Enabled = True

        If ebene = 1 Then

            F7.Text = "F7: Ende"

            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False

            F11.Enabled = True

            FAANZ.Show()

            SUEIN.Enabled = True

            B_SUCH.Enabled = True

            B_EXCEL.Enabled = True

        Else

            ' L_ANZ redisplays the loaded record before the number field and the grid are locked
            ' for editing.
            Call L_ANZ()
            FAANZ.Enabled = False
            SUEIN.Enabled = False
            B_SUCH.Enabled = False

            B_EXCEL.Enabled = False

            F7.Text = "F7: Abbruch"

            H_NUMMER.Enabled = False

            F5.Enabled = False
            F6.Enabled = False

            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' DollarStatus is reset here, and in the same way before every ASK call in this class.
    ''' </summary>
    Private Sub NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter

        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer")
        Refresh()

    End Sub
    ''' <summary>
    ''' Only Return and Tab load a record. Other keys either page through records by clicking F5/F6
    ''' or are left to the control. Escape and F7 click F7 first, then fall into the same early
    ''' exit.
    ''' </summary>
    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
        Select Case e.KeyValue
            Case 35 'C . Nutzen.

            Case 36 'C Home disable.

        End Select

        'C Esc und F7 dasselbe wie beenden.
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then F7.PerformClick()

        ' Every key other than Return or Tab leaves the method here, so it never reaches the
        ' database query.
        If Not (e.KeyValue = Keys.Return Or e.KeyValue = Keys.Tab) Then
            Select Case e.KeyValue
                Case 38 'C Vorwärtstasten normal über Pfeiltesten und BildHoch-Taste.
                    F5.PerformClick()
                    e.Handled = True
                Case 33
                    ' The loop runs from 0 to 5, which is 6 clicks, so this key moves six records
                    ' per press instead of one.
                    For I As Integer = 0 To 5
                        F5.PerformClick()
                    Next
                    e.Handled = True
                Case 40
                    F6.PerformClick()
                    e.Handled = True
                Case 34
                    For I As Integer = 0 To 5
                        F6.PerformClick()
                    Next
                    e.Handled = True
            End Select
            Exit Sub
        End If


        Dim ODBCKOMMANDO As New Odbc.OdbcCommand
        ODBCKOMMANDO.Parameters.Clear()

        Try

            ODBCKOMMANDO.Connection = cnnPGMKAIBS
            ' The ODBC command uses a positional ? placeholder, and it is filled by the single
            ' parameter added next.
            ODBCKOMMANDO.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"

            ODBCKOMMANDO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(H_NUMMER.Value)

            ODBCKOMMANDO.CommandType = CommandType.Text
            ' The select command on daKASFIT is replaced at every lookup, so later Fill calls on
            ' this adapter use the last company number entered.
            daKASFIT.SelectCommand = ODBCKOMMANDO

            ' A fresh table replaces dtKASFIT, so rows from the previously loaded company cannot
            ' remain.
            dtKASFIT = New DataTable
            dtKASFIT.Clear()
            daKASFIT.Fill(dtKASFIT)

            ' When no row matches, a one-button message box is shown and the method exits. L_ANZ
            ' is not called, and focus does not move to the edit fields.
            If dtKASFIT.Rows.Count = 0 Then
                'C Datensatz existiert nicht.
                ASKText = ""
                ' ASKText is rebuilt from empty: T0 carries the message, B0 the only button label,
                ' and the other text and button slots stay blank.
                PutItemID(ASKText, "T0", "Der Firmentabellensatz mit der Nummer '" & H_NUMMER.Value & "' existiert nicht!")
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

                ' Exiting inside Try still runs Finally, so the command is disposed on this path
                ' too.
                Exit Sub

            End If

            Call L_ANZ()

        Catch ex As Exception
            ' After an error is reported, execution still continues to the focus change below.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex)

        Finally
            If Not ODBCKOMMANDO Is Nothing Then ODBCKOMMANDO.Dispose()
        End Try
        ' Moving focus raises FA_FIRMA_EIN_Enter, which switches the form to level 2 through
        ' L_SCHALTEN.
        FA_FIRMA_EIN.Focus()
    End Sub

    Private Sub NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
#Region "Feldereingabe"
    ''' <summary>
    ''' The first field entered from level 1 switches the form into edit mode. AKT_FELD then records
    ''' the KASFIT column name of the active field.
    ''' </summary>
    Private Sub FA_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FA_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "FA_FIRMA"
        FA_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        FA_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für aktuelle Firma")
        Refresh()
    End Sub
    ''' <summary>
    ''' Return and key 40 move on to ST_FIRMA_EIN and key 38 stays on this field, since it is first
    ''' in the chain FA, ST, PA, KA, KT. Key 127 clicks F7; the other listed keys do nothing.
    ''' </summary>
    Private Sub FA_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FA_FIRMA_EIN.KeyDown

        Select Case e.KeyValue
            Case 38
                FA_FIRMA_EIN.Focus()
            Case 40
                ST_FIRMA_EIN.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case Keys.Return
                ST_FIRMA_EIN.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    ''' <summary>
    ''' On leaving, the entered value must match the FNR of some grid row. The loop exits at the
    ''' first match; an empty grid rejects every value.
    ''' </summary>
    Private Sub FA_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FA_FIRMA_EIN.Leave
        FA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        FA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(FA_FIRMA_EIN.Value) Then Exit Sub
        Next
        ' When no row matched, a message names the value and focus is forced back, so the field
        ' cannot be left with an unknown company.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(FA_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        FA_FIRMA_EIN.Focus()
    End Sub
#End Region
#Region "Feldereingabe"
    ''' <summary>
    ''' Same switch to edit mode as FA_FIRMA_EIN_Enter, with ST_FIRMA as the active column.
    ''' </summary>
    Private Sub ST_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ST_FIRMA"
        ST_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        ST_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für Projektstatusfelder")
        Refresh()
    End Sub
    ''' <summary>
    ''' Key 38 goes back to FA_FIRMA_EIN; Return and key 40 go on to PA_FIRMA_EIN.
    ''' </summary>
    Private Sub ST_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case 38
                FA_FIRMA_EIN.Focus()
            Case 40
                PA_FIRMA_EIN.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case Keys.Return
                PA_FIRMA_EIN.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    ''' <summary>
    ''' Runs the same grid lookup as FA_FIRMA_EIN_Leave and refocuses this field when ST_FIRMA_EIN
    ''' holds no known company number.
    ''' </summary>
    Private Sub ST_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST_FIRMA_EIN.Leave
        ST_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        ST_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(ST_FIRMA_EIN.Value) Then Exit Sub
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(ST_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        ST_FIRMA_EIN.Focus()
    End Sub
#End Region

#Region "Feldereingabe PERSONALARTEN"
    ''' <summary>
    ''' Same switch to edit mode, with PA_FIRMA as the active column.
    ''' </summary>
    Private Sub PA_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "PA_FIRMA"
        PA_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        PA_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für Positionsarten")
        Refresh()
    End Sub
    ''' <summary>
    ''' Key 38 goes back to ST_FIRMA_EIN; Return and key 40 go on to KA_FIRMA_EIN.
    ''' </summary>
    Private Sub PA_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case 38
                ST_FIRMA_EIN.Focus()
            Case 40
                KA_FIRMA_EIN.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case Keys.Return
                KA_FIRMA_EIN.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    ''' <summary>
    ''' Rejects a PA_FIRMA_EIN value that is missing from FAANZ and keeps focus on this field, the
    ''' same way as the other Leave handlers.
    ''' </summary>
    Private Sub PA_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA_FIRMA_EIN.Leave
        PA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        PA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(PA_FIRMA_EIN.Value) Then Exit Sub
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(PA_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        PA_FIRMA_EIN.Focus()
    End Sub
#End Region

#Region "Feldereingabe KOSTENARTEN"
    ''' <summary>
    ''' Same switch to edit mode, with KA_FIRMA as the active column.
    ''' </summary>
    Private Sub KA_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KA_FIRMA"
        KA_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        KA_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für Kostenarten")
        Refresh()
    End Sub
    ''' <summary>
    ''' Key 38 goes back to PA_FIRMA_EIN; Return and key 40 go on to KT_FIRMA_EIN.
    ''' </summary>
    Private Sub KA_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case 38
                PA_FIRMA_EIN.Focus()
            Case 40
                KT_FIRMA_EIN.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case Keys.Return
                KT_FIRMA_EIN.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub

    ''' <summary>
    ''' Validates KA_FIRMA_EIN against the grid the same way. If it fails, focus returns here before
    ''' the KT field can take it.
    ''' </summary>
    Private Sub KA_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA_FIRMA_EIN.Leave
        KA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        KA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(KA_FIRMA_EIN.Value) Then Exit Sub
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(KA_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        ' The refocus follows the message box, so the user is back in the rejected field once the
        ' dialog closes.
        KA_FIRMA_EIN.Focus()

    End Sub
#End Region

End Class
