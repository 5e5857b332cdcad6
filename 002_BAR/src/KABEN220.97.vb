' Handlers of one form cover three features: per-unit figures for the current position, a dropdown
' of trades ("Gewerk") loaded over ODBC, and a live search across the positions. OZAktuell is the
' state they share: the calculation button reads it, and a chosen search hit writes it. A hit is
' then applied in a fixed order: every OZANZ row is deselected, the rows are passed to L_HOLE_OZ
' until it returns True, and L_ANZ_OZ runs. The search box, FIANZ and OZANZ are swapped in and out
' together. The trade dropdown is only filled while tsm_OZ2 is checked.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menüleiste"


#Region "Speichern - Löschen"


#End Region

#Region "KALKULATION"


    ''' <summary>
    ''' The per-unit labels are hidden first, so they stay hidden when the quantity is 0 or 1 and
    ''' the block below is skipped.
    ''' </summary>
    Private Sub tsb_POSU_Click(sender As Object, e As EventArgs) Handles tsb_POSU.Click
        KAANZ_ES1.Visible = False
        KAANZ_EK1.Visible = False
        KAANZ_EK2.Visible = False
        KAANZ_EK3.Visible = False
        KAANZ_EK4.Visible = False
        KAANZ_EK5.Visible = False
        KAANZ_EK6.Visible = False
        KAANZ_EK7.Visible = False
        KAANZ_EK8.Visible = False
        KAANZ_EK9.Visible = False
        KAANZ_EKS.Visible = False

        ' MyOZ keeps OZAktuell as it was before KAS113_RSHIFT, so L_ANZ_ST gets both that value
        ' and whatever OZAktuell holds afterwards.
        Dim MyOZ As String = OZAktuell

        Call KAS113_RSHIFT(OZAktuell, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1,
                                 G_POS, G_IND)

        ' Levels are tested from G_ST1 upward, and only the first filled one counts: the level
        ' just below it is set to its highest value. For example, with only G_ST5 and G_ST4
        ' filled, G_ST3 becomes "999"; with G_ST1 filled, G_POS becomes "99999999".
        If G_ST1 <> Nothing Then
            G_POS = "99999999"
        ElseIf G_ST2 <> Nothing Then
            G_ST1 = "999"
        ElseIf G_ST3 <> Nothing Then
            G_ST2 = "999"
        ElseIf G_ST4 <> Nothing Then
            G_ST3 = "999"
        ElseIf G_ST5 <> Nothing Then
            G_ST4 = "999"
        End If

        Call L_ANZ_ST(MyOZ, OZAktuell)

        ' A quantity of 0 is skipped to avoid dividing by zero, and 1 is skipped because each
        ' value would equal its total. The unit suffix is stripped before parsing. Example: a
        ' total of 250 € with LV_MENGE 4 shows "62.50 €", with separators taken from the current
        ' culture.
        If iBSDec(LV_MENGE.Value) <> 0 And iBSDec(LV_MENGE.Value) <> 1 Then
            KAANZ_ES1.Text = (iBSDec(KAANZ_ST1.Text.Replace(" h", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " h"
            KAANZ_ES1.Visible = True

            KAANZ_EK1.Text = (iBSDec(KAANZ_SU1.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK1.Visible = True
            KAANZ_EK2.Text = (iBSDec(KAANZ_SU2.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK2.Visible = True
            KAANZ_EK3.Text = (iBSDec(KAANZ_SU3.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK3.Visible = True
            KAANZ_EK4.Text = (iBSDec(KAANZ_SU4.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK4.Visible = True
            KAANZ_EK5.Text = (iBSDec(KAANZ_SU5.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK5.Visible = True
            KAANZ_EK6.Text = (iBSDec(KAANZ_SU6.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK6.Visible = True
            KAANZ_EK7.Text = (iBSDec(KAANZ_SU7.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK7.Visible = True
            KAANZ_EK8.Text = (iBSDec(KAANZ_SU8.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK8.Visible = True
            KAANZ_EK9.Text = (iBSDec(KAANZ_SU9.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EK9.Visible = True
            KAANZ_EKS.Text = (iBSDec(KAANZ_SUM.Text.Replace(" €", "")) / iBSDec(LV_MENGE.Value)).ToString("###,###,##0.00") & " €"
            KAANZ_EKS.Visible = True
        End If

        ' Unchecking the button after each run makes it act as a push button, not a toggle.
        tsb_POSU.Checked = False
    End Sub


#End Region
#End Region

#Region "Optionen"
#Region "OZ2"

    ''' <summary>
    ''' When checked, H_PA shrinks to the width of the ST5 to ST3 headers, and the dropdown sits
    ''' right after it, spanning ST2, ST1, POS, IND and B_EFB. When unchecked, the current H_PA
    ''' width is doubled.
    ''' </summary>
    Private Sub tsm_OZ2_MGW_Click(sender As Object, e As EventArgs) Handles tsm_OZ2_MGW.Click
        If tsm_OZ2_MGW.Checked Then
            H_PA.Width = H_ST5.Width + H_ST4.Width + H_ST3.Width
            DD_GW.Location = New Point(H_PA.Location.X + H_PA.Width, H_PA.Location.Y)
            DD_GW.Width = H_ST2.Width + H_ST1.Width + H_POS.Width + H_IND.Width + B_EFB.Width
            DD_GW.Visible = True

            L_HOLE_GW()
        Else
            DD_GW.Visible = False
            H_PA.Width = H_PA.Width * 2
        End If
        ' Both menus are reopened, so the options menu stays open after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_OZ2.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Exits at once unless tsm_OZ2 is checked, so the dropdown is only filled while that option is
    ''' on.
    ''' </summary>
    Private Sub L_HOLE_GW()
        If tsm_OZ2.Checked = False Then Exit Sub

        ' The binding is cleared first. If the query below returns no rows, the method leaves the
        ' dropdown unbound.
        DD_GW.DataSource = Nothing
        DD_GW.DisplayLayout.ValueLists.Clear()

        Dim mySQL_Cmd As New OdbcCommand
        Try
            mySQL_Cmd.Connection = cnnPGMKAIBS
            ' NUMMER is bound as Char, so "> ?" with "0" compares text, not numbers.
            mySQL_Cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? " & _
            " AND NUMMER > ? ORDER BY BEZ1"

            mySQL_Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            mySQL_Cmd.Parameters.Add("TYP", OdbcType.Char).Value = "P"
            mySQL_Cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            mySQL_Cmd.CommandType = CommandType.Text

            daKASGEW.SelectCommand = mySQL_Cmd
            dtKASGEW = New DataTable
            dtKASGEW.Clear()

            daKASGEW.Fill(dtKASGEW)

            ' Exiting here still runs the Finally block, so the command is disposed on every path.
            If dtKASGEW.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace
            ' Errors are reported through Fehlermeldung and not rethrown, so execution continues
            ' with the list build below.
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            If Not mySQL_Cmd Is Nothing Then
                mySQL_Cmd.Dispose()
            End If
        End Try

        dtGW.Clear()
        dtGW.Columns.Clear()
        dtGW.Columns.Add("KEY", GetType(String))
        dtGW.Columns.Add("TEX", GetType(String))

        drGW = dtGW.NewRow()
        ' A blank first row lets the user pick "no trade".
        dtGW.Rows.Add("", "")

        For I = 0 To dtKASGEW.Rows.Count - 1
            ' Entries whose trimmed NUMMER is "0" are skipped again here, on top of the SQL
            ' filter.
            If iBSStr(dtKASGEW.Rows(I).Item("NUMMER")).Trim = "0" Then Continue For
            drGW = dtGW.NewRow
            ' The display text joins description and number. For example, BEZ1 "Abc" with NUMMER
            ' "12" shows "Abc · 12", and "12" is the stored key.
            dtGW.Rows.Add(iBSStr(dtKASGEW.Rows(I).Item("NUMMER")).Trim, iBSStr(dtKASGEW.Rows(I).Item("BEZ1")).Trim & " · " & iBSStr(dtKASGEW.Rows(I).Item("NUMMER")).Trim)
        Next

        DD_GW.DataSource = dtGW
        DD_GW.DisplayMember = "TEX"
        DD_GW.ValueMember = "KEY"

        DD_GW.Appearance.ForeColor = FARBE_ANZ_V
        DD_GW.Appearance.BackColor = HeaderFarbe
    End Sub

    ''' <summary>
    ''' NichtsMachen_GW is a one-shot flag: if set, the next text change is ignored and the flag is
    ''' reset. Otherwise the user must confirm before the trade is applied.
    ''' </summary>
    Private Sub DD_GW_TextChanged(sender As Object, e As EventArgs) Handles DD_GW.TextChanged
        If NichtsMachen_GW Then
            NichtsMachen_GW = False
            Exit Sub
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll das Gewerk '" & DD_GW.Value & "' in diese Position übernommen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK, so a leftover value cannot count as a confirmation.
        ' Only a result of 1 continues.
        DollarStatus = 0
        ASK()

        If DollarStatus <> 1 Then Exit Sub

        ' AKT_FELD is set to "GEWERK" before L_UP_OZ is called.
        AKT_FELD = "GEWERK"
        L_UP_OZ()
    End Sub

    ''' <summary>
    ''' Only the TEX column stays visible, sized to the full dropdown width. Every other column,
    ''' including KEY, is hidden.
    ''' </summary>
    Private Sub DD_GW_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GW.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)

            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False
            For Each C As UltraGridColumn In band.Columns
                C.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                C.Header.Appearance.BackColor = HeaderFarbe
                C.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case C.Key.ToLower
                    Case "tex"
                        C.Header.Caption = "Gewerk"

                        C.Width = DD_GW.Width
                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.CellAppearance.ForeColor = FARBE_ANZ_V
                        C.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        C.Hidden = True

                End Select

            Next

            Dim Index As Integer = -1

            ' The running index puts TEX in visible position 0.
            Index += 1 : e.Layout.Bands(0).Columns.Item("TEX").Header.VisiblePosition = Index

        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
#End Region
#Region "formlare"
    ''' <summary>
    ''' Swaps the position grid for the hit grid and places the search box over UPB. Input is forced
    ''' to lower case. FIANZ first shows all of dtPOS, until typing binds it to the filtered dvPOS.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        SUPOS.Visible = True
        SUPOS.Width = SPLITTER_HL2.Width

        OZANZ.Hide()
        FIANZ.Show()
        FIANZ.Dock = DockStyle.Fill

        SUPOS.Location = New Point(UPB.Location.X, UPB.Location.Y)
        SUPOS.Appearance.ForeColor = Color.Black
        SUPOS.Appearance.BackColor = Color.Wheat
        SUPOS.CharacterCasing = CharacterCasing.Lower

        FIANZ.DataSource = dtPOS
        SUPOS.Focus()
    End Sub
#End Region
#Region "SUCHEN"
    Private Sub SUPOS_Enter(sender As Object, e As EventArgs) Handles SUPOS.Enter
        iBS_SetStatusText("Dynamisches Suchen im LV. Nach Eingabe des Suchbegriffes die gewünschte Position anklicken und anzeigen o" &
                         "der mit 'Enter' in die Trefferliste verzweigen. 'ESC' oder 'F7' beendet diese Funktion.")
        Refresh()

    End Sub

    ''' <summary>
    ''' Enter and Tab both confirm. F7 and Escape close the search and bring OZANZ back. Down exits
    ''' without further handling.
    ''' </summary>
    Private Sub SUPOS_KeyDown(sender As Object, e As KeyEventArgs) Handles SUPOS.KeyDown
        Dim KeyEnter As Boolean = False
        Try
            Select Case e.KeyValue
                Case Keys.Delete
                Case Keys.Down
                    Exit Sub
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.Home
                Case Keys.Enter
                    KeyEnter = True
                Case Keys.Tab
                    KeyEnter = True
                Case Keys.F7
                    SUPOS.Visible = False
                    SUPOS.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Exit Sub
                Case Keys.Escape
                    SUPOS.Visible = False
                    SUPOS.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Exit Sub
                Case Else
            End Select

            If KeyEnter Then
                ' With exactly one hit, the search closes and jumps straight to it. If reading OZ_
                ' fails, nothing further happens.
                If dvPOS.Count = 1 Then
                    SUPOS.Visible = False
                    SUPOS.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Try
                        OZAktuell = iBSStr(FIANZ.Rows(0).Cells("OZ_").Value)
                    Catch Ex As Exception
                        Exit Sub
                    End Try
                    For Each R As UltraGridRow In OZANZ.Rows
                        R.Activated = False
                        R.Selected = False
                    Next
                    For Each O As UltraGridRow In OZANZ.Rows
                        If L_HOLE_OZ(O) Then Exit For
                    Next
                    L_ANZ_OZ()
                    Exit Sub
                End If
                ' With several hits, every row is selected for 100 ms as a visual flash. Then only
                ' the first row stays selected, so the arrow keys start from there.
                If SUPOS.TextLength > 0 AndAlso FIANZ.Rows.Count > 0 Then
                    FIANZ.Focus()

                    For Each R As UltraGridRow In FIANZ.Rows
                        R.Activated = True
                        R.Selected = True
                    Next
                    Threading.Thread.Sleep(100)
                    For Each R As UltraGridRow In FIANZ.Rows
                        R.Activated = False
                        R.Selected = False
                    Next
                    FIANZ.Rows(0).Activated = True
                    FIANZ.Rows(0).Selected = True

                    iBS_SetStatusText("Mit den Pfeiltasten die gewünschte Position wählen, dann mit 'Enter' anzeigen. Mit 'ESC' oder 'F7' " & _
                                 " abbrechen.")
                    Refresh()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A leading "#" is stripped and sets the flag passed to SUCHEN. For example, "#abc" searches
    ''' "abc" with True, while "abc" searches with False. Empty input, or "#" alone, changes
    ''' nothing.
    ''' </summary>
    Private Sub SUPOS_TextChanged(sender As Object, e As EventArgs) Handles SUPOS.TextChanged
        Dim mySUCH As String = iBSStr(SUPOS.Text).Trim
        Dim mySUCH1 As Boolean = True
        If mySUCH = "" Then Exit Sub

        If mySUCH.Substring(0, 1) = "#" Then
            Dim MyLen As Integer = mySUCH.Length

            If MyLen = 1 Then
                Exit Sub
            Else
                mySUCH1 = True
                mySUCH = mySUCH.Substring(1, MyLen - 1)
            End If
        Else
            mySUCH1 = False
        End If

        SUCHEN(dvPOS, mySUCH, mySUCH1)

        FIANZ.DataSource = dvPOS
    End Sub

    ''' <summary>
    ''' On leaving, the text is added to the box's item list unless an item with exactly that string
    ''' already exists. This is skipped while StartMerker is set.
    ''' </summary>
    Private Sub SUPOS_Leave(sender As Object, e As EventArgs) Handles SUPOS.Leave
        If StartMerker = True Then Exit Sub
        Dim txt As String = SUPOS.Value
        Dim fnd As Boolean = False
        For i As Integer = 0 To SUPOS.Items.Count - 1
            If SUPOS.Items.All(i).ToString = txt Then
                fnd = True
                Exit For
            End If
        Next
        If fnd = False Then
            SUPOS.Items.Add(txt)
        End If
    End Sub

    ''' <summary>
    ''' Clicking a hit jumps to the active row, the same way as a single hit confirmed with Enter.
    ''' The click is ignored during startup or when the search box is hidden.
    ''' </summary>
    Private Sub FIANZ_Click(sender As Object, e As MouseEventArgs) Handles FIANZ.Click
        If StartMerker = True Or SUPOS.Visible = False Then Exit Sub
        If FIANZ.ActiveRow Is Nothing Then Exit Sub
        SUPOS.Visible = False
        SUPOS.Value = ""
        OZANZ.Show()
        FIANZ.Hide()
        Try
            OZAktuell = iBSStr(FIANZ.ActiveRow.Cells("OZ_").Value)
        Catch Ex As Exception
            Exit Sub
        End Try
        For Each R As UltraGridRow In OZANZ.Rows
            R.Activated = False
            R.Selected = False
        Next
        For Each O As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(O) Then Exit For
        Next
        L_ANZ_OZ()
    End Sub
#End Region
#End Region
#Region "Status"


#End Region
End Class
