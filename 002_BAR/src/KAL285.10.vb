' Handles keyboard navigation and focus hints for a print-options form, along with two data loads
' the form uses. Each option check box shows a hint in the status bar and a highlight background
' while it has focus, and clears both when focus leaves. Enter or Down moves forward and Up moves
' back along a fixed chain that ends at the F8 button. The two 'Mengenherkunft' menu entries
' switch the checked entry and relabel a status button. L_HOLE_KA fills the drop-down DD_KA, whose
' layout handler then shows only its description column, and L_LESE_TL returns a factor pair with
' 1 as fallback; both queries filter on PR_FIRMA and PROJEKT_NR, so those must be set first.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL285
    Inherits iBSForm

    ''' <summary>
    ''' Enter (13) and Down (40) move focus forward to CB_WUG, and Up (38) moves back to CB_BGK; the
    ''' other listed key codes are matched but do nothing here.
    ''' </summary>
    Private Sub CB_AGK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_AGK.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_WUG.Focus()
            Case 38
                CB_BGK.Focus()
            Case 39

            Case 40
                CB_WUG.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    ''' <summary>
    ''' Clears the status hint and sets the background to the light gray (240,240,240) that every
    ''' Leave handler in this file uses.
    ''' </summary>
    Private Sub CB_AGK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_AGK.Leave
        Me.iBS_SetStatusText("")
        CB_AGK.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Shows this option's hint in the status bar and marks the focused box with FARBE_AKT_H; the
    ''' paired Leave handler reverses both, so the two must stay in step.
    ''' </summary>
    Private Sub CB_WUG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_WUG.Enter
        Me.iBS_SetStatusText("Aktiviert: Bei den Eigenen Preisen wird der W+G Faktor berücksichtigt.")
        CB_WUG.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Enter and Down go forward to CB_EP0; Up returns to CB_AGK.
    ''' </summary>
    Private Sub CB_WUG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_WUG.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_EP0.Focus()
            Case 38
                CB_AGK.Focus()
            Case 39

            Case 40
                CB_EP0.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_WUG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_WUG.Leave
        Me.iBS_SetStatusText("")
        CB_WUG.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_EP0_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EP0.Enter
        Me.iBS_SetStatusText("Aktiviert: Wenn alle EP's der Bieter bei dieser Position = '0' sind, diese Position nicht drucken.")
        CB_EP0.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up jumps to CB_EP_MA rather than CB_WUG, so the backward path is not a mirror of the forward
    ''' one; Enter and Down continue to CB_ZUS.
    ''' </summary>
    Private Sub CB_EP0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EP0.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_ZUS.Focus()
            Case 38
                CB_EP_MA.Focus()
            Case 39

            Case 40
                CB_ZUS.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_EP0_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EP0.Leave
        Me.iBS_SetStatusText("")
        CB_EP0.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_ZUS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZUS.Enter
        Me.iBS_SetStatusText("Aktiviert: Am Ende der Liste wird eine Titelzusammenstellung ausgegeben.")
        CB_ZUS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Enter and Down go to CB_PDF; Up goes back to CB_EP0.
    ''' </summary>
    Private Sub CB_ZUS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ZUS.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_PDF.Focus()
            Case 38
                CB_EP0.Focus()
            Case 39

            Case 40
                CB_PDF.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_ZUS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZUS.Leave
        Me.iBS_SetStatusText("")
        CB_ZUS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_PDF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Enter
        Me.iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Enter and Down go to CB_DRD; Up goes back to CB_ZUS.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_DRD.Focus()
            Case 38
                CB_ZUS.Focus()
            Case 39

            Case 40
                CB_DRD.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_PDF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Leave
        Me.iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_DRD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Enter
        Me.iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Enter and Down go to CB_VOR; Up goes back to CB_PDF.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_VOR.Focus()
            Case 38
                CB_PDF.Focus()
            Case 39

            Case 40
                CB_VOR.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_DRD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Leave
        Me.iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_DRW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRW.Enter
        Me.iBS_SetStatusText("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.")
        CB_DRW.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' CB_DRW shares its neighbours with CB_DRD: it also moves forward to CB_VOR, and Up goes to
    ''' CB_DRD.
    ''' </summary>
    Private Sub CB_DRW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_DRW.KeyDown
        Select Case e.KeyValue
            Case 13
                CB_VOR.Focus()
            Case 38
                CB_DRD.Focus()
            Case 39

            Case 40
                CB_VOR.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_DRW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRW.Leave
        Me.iBS_SetStatusText("")
        CB_DRW.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_VOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Enter
        Me.iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Last box in the main chain: Enter and Down hand focus to the F8 button, and Up goes to
    ''' CB_DRD, so CB_DRW is skipped going backwards.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case 13
                F8.Focus()
            Case 38
                CB_DRD.Focus()
            Case 39

            Case 40
                F8.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_VOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Leave
        Me.iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_BA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BA.Enter
        ' The hint includes the current BAUAKTE value, which is read each time the box gains
        ' focus, so it reflects changes made after the form opened.
        Me.iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Enter and Down go to F8, as from CB_VOR; Up returns to CB_VOR.
    ''' </summary>
    Private Sub CB_BA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case 13
                F8.Focus()
            Case 38
                CB_VOR.Focus()
            Case 39

            Case 40
                F8.Focus()
            Case 37

            Case 34

            Case 36

            Case 35

            Case 127

        End Select
    End Sub
    Private Sub CB_BA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BA.Leave
        Me.iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' If the entry is unchecked when this runs, it is only checked and the handler returns,
    ''' leaving tsm_MH_VA and tssb_MH untouched. Otherwise it stays checked, the VA entry is
    ''' cleared, and tssb_MH shows "Mengenherkunft: LV" in blue on HeaderFarbe.
    ''' </summary>
    Private Sub tsm_MH_LV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MH_LV.Click
        If tsm_MH_LV.Checked = False Then tsm_MH_LV.Checked = True : Exit Sub
        tsm_MH_LV.Checked = True
        tsm_MH_VA.Checked = False
        tssb_MH.ForeColor = Color.Blue
        tssb_MH.BackColor = HeaderFarbe
        tssb_MH.Text = "Mengenherkunft: LV"
    End Sub
    ''' <summary>
    ''' Mirror of the LV handler: it has the same early return when unchecked; otherwise VA is
    ''' checked, LV is cleared, and tssb_MH is relabelled for VA.
    ''' </summary>
    Private Sub tsm_MH_VA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MH_VA.Click
        If tsm_MH_VA.Checked = False Then tsm_MH_VA.Checked = True : Exit Sub
        tsm_MH_VA.Checked = True
        tsm_MH_LV.Checked = False
        tssb_MH.ForeColor = Color.Blue
        tssb_MH.BackColor = HeaderFarbe
        tssb_MH.Text = "Mengenherkunft: VA"
    End Sub
    ''' <summary>
    ''' Builds the lookup table for DD_KA from the project's KABKOA rows in group "A", sorted by
    ''' NUMMER, and binds it with KEY as the value and BEZ as the displayed text.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim dtKA As New DataTable
        dtKA.TableName = "KA"
        dtKA.Columns.Add("KEY", GetType(System.String))
        dtKA.Columns.Add("BEZ", GetType(System.String))

        ' ODBC parameters are positional, so the order of the Add calls must match the three ?
        ' markers in the SQL.
        Dim OdbcCmd As New Odbc.OdbcCommand
        Try
            OdbcCmd.Connection = Me.cnnPGMKAIBS
            OdbcCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            OdbcCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            OdbcCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            OdbcCmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            OdbcCmd.CommandType = CommandType.Text
            ' The fetched rows go into the shared dtKABKOA field, replacing its earlier content,
            ' and the loop below reads from that field.
            daKABKOA.SelectCommand = OdbcCmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not OdbcCmd Is Nothing Then OdbcCmd.Dispose()
        End Try

        Dim _key As String = ""
        Dim _nr As String = ""
        Dim _bez As String = ""

        ' The first row has an empty key and a display of a single space, which gives the
        ' drop-down a blank choice ahead of the real entries.
        dtKA.Rows.Add(_key, _key & " " & _bez)
        ' Each entry uses the trimmed NUMMER as key and "NUMMER KBEZ" as display text; for
        ' example, NUMMER "12 " and KBEZ "Beton " give key "12" and text "12 Beton".
        For n As Integer = 0 To dtKABKOA.Rows.Count - 1
            _nr = iBSStr(dtKABKOA.Rows(n).Item("NUMMER")).Trim
            _bez = iBSStr(dtKABKOA.Rows(n).Item("KBEZ")).Trim
            dtKA.Rows.Add(_nr, _nr & " " & _bez)
        Next

        Me.DD_KA.DataSource = dtKA
        Me.DD_KA.DisplayMember = "BEZ"
        Me.DD_KA.ValueMember = "KEY"
        Me.DD_KA.Appearance.ForeColor = FARBE_ANZ_V
        Me.DD_KA.Appearance.BackColor = FARBE_ANZ_H

    End Sub
    ''' <summary>
    ''' Runs when DD_KA's layout is set up after binding. Column headers are hidden, every column
    ''' except BEZ is hidden, and BEZ is shown 100 wide at the first visible position in the display
    ''' colours.
    ''' </summary>
    Private Sub KA_UEB_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout
        Try
            Dim band = e.Layout.Bands(0)
            Me.DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            band.ColHeadersVisible = False
            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Matching uses the lower-cased key, so the table's "BEZ" column hits the "bez"
                ' case.
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 100
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' _pos starts at -1 and is incremented before use, so BEZ gets visible position 0.
            Dim _pos As Integer = -1
            _pos += 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = _pos
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Moves keyboard focus into GWANZ, then activates and selects its first row; the grid needs at
    ''' least one row for Rows(0) to exist.
    ''' </summary>
    Private Sub tsm_GWANZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GWANZ.Click
        Me.GWANZ.Focus()
        Me.GWANZ.Rows(0).Activated = True
        Me.GWANZ.Rows(0).Selected = True
    End Sub
    ''' <summary>
    ''' Centers the form in the screen's working area, but only while the menu entry is checked. For
    ''' example, a working height of 1040 and a form height of 600 give Top = (1040 - 600) / 2 =
    ''' 220; an odd difference gives a .5 result, which CInt rounds to the nearest even integer.
    ''' </summary>
    Private Sub tsm_CENTER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked Then
            Me.Top = CInt(((My.Computer.Screen.WorkingArea.Height - Me.Height) / 2))
            Me.Left = CInt(((My.Computer.Screen.WorkingArea.Width - Me.Width) / 2))
        End If
    End Sub
    ''' <summary>
    ''' On hover the function button gets FTAbs and a bold 8-point FTAfx font, and it also takes
    ''' focus, so Enter then acts on the hovered button; F7 and F8 behave the same way.
    ''' </summary>
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub
    ''' <summary>
    ''' Restores the idle colour and font, but the button keeps focus after the pointer leaves.
    ''' </summary>
    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Returns, through _tlf and _tll, the FAK and LEI values of the KABTL row that matches the
    ''' project, OZ and NR. Both start at 1, so the caller gets 1 and 1 when no row exists or the
    ''' query fails; a row holding FAK 1.15 and LEI 0.8 returns those two values.
    ''' </summary>
    Private Sub L_LESE_TL(ByVal _oz As String, ByVal _tl As Integer, ByRef _tlf As Decimal, ByRef _tll As Decimal)
        _tlf = 1 : _tll = 1
        Dim OdbcCmd As New Odbc.OdbcCommand
        Try
            OdbcCmd.Connection = Me.cnnPGMKAIBS
            OdbcCmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            OdbcCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            OdbcCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            OdbcCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            OdbcCmd.Parameters.Add("NR", Odbc.OdbcType.Int).Value = _tl
            OdbcCmd.CommandType = CommandType.Text
            Me.daKABTL.SelectCommand = OdbcCmd
            Me.dtKABTL = New DataTable
            Me.daKABTL.Fill(Me.dtKABTL)
            ' Exit Sub inside Try still runs the Finally block, so the command is disposed on this
            ' early return as well.
            If Me.dtKABTL.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
            If Not OdbcCmd Is Nothing Then OdbcCmd.Dispose()
        End Try
        ' If several rows share the key, only the first is used; CDec needs FAK and LEI to be
        ' convertible to Decimal.
        _tlf = CDec(dtKABTL.Rows(0).Item("FAK"))
        _tll = CDec(dtKABTL.Rows(0).Item("LEI"))
    End Sub
    ''' <summary>
    ''' Raises tsm_INFO's Click event, so both menu entries run the same handler.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub
    ''' <summary>
    ''' Each info entry below opens the same web address through Process.Start, which passes it to
    ''' the system's default handler.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_I_Valnolio.Click
        Process.Start("http://www.softwarepartner.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.softwarepartner.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.softwarepartner.example/")
    End Sub
    Private Sub tsm_I_Beck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_I_Galdavel.Click
        Process.Start("http://www.softwarepartner.example/")
    End Sub
    Private Sub tsm_I_Breukel_Click(sender As Object, e As EventArgs) Handles tsm_I_Breukel.Click
        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")
    End Sub
    Private Sub tsm_I_Bumb_Click(sender As Object, e As EventArgs) Handles tsm_I_Bumb.Click
        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")
    End Sub
    Private Sub tsm_I_Höhne_Click(sender As Object, e As EventArgs) Handles tsm_I_Höhne.Click
        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")
    End Sub
End Class
