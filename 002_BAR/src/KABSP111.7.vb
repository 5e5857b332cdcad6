' Sets up the bidder grid BIANZ when its layout initializes, opens an info window after reading a
' global settings row, and runs the options menu and the print panel. Option changes (sort order,
' the tst_INI value, CB_SUB) each end by calling L_ANZ to rebuild the display. The toolbar print
' button and F11 both go through L_DRUCKEN: the first call slides PANEL_DRUCK open and fills the
' printer list, and a call while GB_DRUCK is visible confirms through DRUCK_OK, which runs
' L_AUSGABE. State such as ZEBRA_EIN, HITS, StartMerker and BAUAKTE comes from the rest of the
' class.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Drawing.Printing
Imports combit.ListLabel27

Partial Friend Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Lowest value allowed in tst_INI; smaller entries are replaced by 20 in tst_INI_TextChanged.
    ''' </summary>
    Private Const fy As Integer = 20

#Region "Form"

    Private Sub BIANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BIANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Bieteranzeige...")
        Me.Refresh()

        ' With zebra colouring the helper sets alternating row colours; without it, solid cell and
        ' row borders are drawn and per-column colours are set in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BIANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BIANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            BIANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            BIANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' One level and one hidden group "T1" put all visible columns side by side in a single
            ' row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
            BIANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            BIANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            BIANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            '12.04.2017
            BIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            BIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Every column is made read-only and placed in T1. Keys are compared in lower case, so
            ' only bieter, kommentar and projekt stay visible, whatever their case; all others are
            ' hidden and kept out of the column chooser.
            For Each SPALTE As UltraGridColumn In e.Layout.Bands(0).Columns
                SPALTE.CellActivation = Activation.Disabled
                SPALTE.Group = e.Layout.Bands(0).Groups.Item("T1")
                Select Case SPALTE.Key.ToLower
                    Case "bieter"
                        ' The header shows the HITS count, e.g. "Bieter [12]".
                        SPALTE.Header.Caption = "Bieter [" & HITS & "]"
                        SPALTE.Width = 200
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "kommentar"
                        SPALTE.Header.Caption = "Kommentar"
                        ' The comment column takes its width from ypix rather than a fixed value.
                        SPALTE.Width = ypix
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case "projekt"
                        SPALTE.Header.Caption = "Projekt"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SPALTE.Level = 0

                    Case Else
                        SPALTE.Hidden = True
                        SPALTE.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next

            ' Fixes the order Bieter, Kommentar, Projekt at positions 0, 1, 2. If one of these
            ' keys is not in the band, the lookup throws, the catch reports it and the method
            ' exits before the saved layout and translation are applied.
            Dim POS As Integer = 0
            e.Layout.Bands(0).Columns.Item("BIETER").Header.VisiblePosition = POS : POS += 1
            e.Layout.Bands(0).Columns.Item("KOMMENTAR").Header.VisiblePosition = POS : POS += 1
            e.Layout.Bands(0).Columns.Item("PROJEKT").Header.VisiblePosition = POS : POS += 1

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' Active-row colours are applied to every band, not just band 0, and only in zebra mode.
        If ZEBRA_EIN Then
            Try
                For Each LEVEL As UltraGridBand In BIANZ.DisplayLayout.Bands
                    With LEVEL.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next LEVEL
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

        End If

        ' A saved user layout is loaded after the defaults above, so it overrides them.
        If BIANZ.iBSLayoutVerwalten Then BIANZ.iBSLayoutLaden()
        iBS_SetStatusText("")
        Me.Refresh()

        ' Translation runs last, so the captions set above are the ones translated.
        Call iBSTranslateGrid(BIANZ)
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmd As New OdbcCommand
        Dim ANZINFO As ANZINFO

        ' ODBC binds "?" markers by position, so PROGRAMM must be added before BENUTZER.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim wert As String = ""
            ' Without a GLOBAL/ALLE row the user gets a one-button message and no info window is
            ' opened.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
            End If
            ' DRVOR holds the item list; its INFO entry, trimmed, plus "\Bieterliste" becomes
            ' PROGRAMM_INFO.
            wert = dtKAVOR.Rows(0).Item("DRVOR")
            PROGRAMM_INFO = iBSStr(GetItemID(wert, "INFO")).Trim & "\Bieterliste"
        Catch ex As Exception

        Finally
            ' The command is disposed whether or not the lookup succeeded.
            cmd.Dispose()
        End Try

        ' The window is also opened after an exception in the lookup, because that catch is empty;
        ' PROGRAMM_INFO then keeps whatever value it had before.
        ANZINFO = New ANZINFO
        ' As an owned form it stays in front of this form and is closed along with it.
        Me.AddOwnedForm(ANZINFO)

        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = "Bieterliste"
        Try
            ANZINFO.Show()
            ANZINFO.Activate()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        Call KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' Reopening both dropdowns keeps the menu open after the click, so the user can keep
        ' choosing.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SORT_ASU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_ASU.Click
        ' The two sort entries act like radio buttons: the clicked one is forced on and the other
        ' off, then the menu is reopened and the list rebuilt.
        If tsm_SORT_ASU.Checked = False Then tsm_SORT_ASU.Checked = True
        tsm_SORT_BIE.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_SORT.ShowDropDown()
        Call L_ANZ()
    End Sub

    Private Sub tsm_SORT_BIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_BIE.Click
        ' Same radio behaviour as the other sort entry, with the roles swapped.
        If tsm_SORT_BIE.Checked = False Then tsm_SORT_BIE.Checked = True
        tsm_SORT_ASU.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_SORT.ShowDropDown()
        Call L_ANZ()
    End Sub

    Private Sub tst_INI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tst_INI.TextChanged

        ' Changes made while StartMerker is set, e.g. when the value is filled in during start-up,
        ' are ignored.
        If StartMerker = True Then Exit Sub
        If tst_INI.TextLength < 2 Then Exit Sub 'erst nach 2 Stellen auslösen!!!

        ' Example: typing "15" gives 15 < 20, so the text becomes "20". That assignment raises
        ' this event again; the inner call finds 20 not below fy and runs L_ANZ, then the outer
        ' call goes on and runs L_ANZ a second time.
        If iBSInt(tst_INI.Text) < fy Then
            tst_INI.Text = fy
        End If

        tsm_OPTIONEN.HideDropDown()
        Call L_ANZ()
        ' Focus leaves the text box once the list is rebuilt.
        SPEIN.Focus()
    End Sub

    Private Sub CB_SUB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SUB.CheckedChanged
        ' F5 is shown only while CB_SUB is unchecked, and every toggle rebuilds the list.
        If CB_SUB.Checked = True Then
            F5.Visible = False
        Else
            F5.Visible = True
        End If

        Call L_ANZ()
    End Sub
#End Region

#Region "Drucken"

    Private Sub tsb_DRUCK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_DRUCK.Click
        Call L_DRUCKEN()
    End Sub

    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        Call L_DRUCKEN()
    End Sub

    ''' <summary>
    ''' Toggles between opening the print panel and confirming it; see the first check.
    ''' </summary>
    Private Sub L_DRUCKEN()
        ' A second print command while the print group is visible acts as the OK button.
        If GB_DRUCK.Visible = True Then
            DRUCK_OK.PerformClick()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' The panel grows from width 0 to 600 in steps of 30, 21 redraws in all, as a slide-in
        ' effect.
        PANEL_DRUCK.Location = New Point(0, 0)
        PANEL_DRUCK.Width = 0
        PANEL_DRUCK.Show()

        For P As Integer = 0 To 600 Step 30
            PANEL_DRUCK.Width = P
            Me.Refresh()
        Next

        ' F7 is relabelled as cancel while the panel is open.
        F7.Text = "F7: " & "Abbruch"

        ' PDF output is preselected each time the panel opens.
        CB_PDF.Checked = True
        Call L_HOLE_DV()

        Dim PRINTDOCUMENT As New PrintDocument

        ' PrinterName of a new PrintDocument is the system default printer.
        Dim STD_DRUCKER As String = PRINTDOCUMENT.PrinterSettings.PrinterName

        ' STD_DRUCKER is the system default printer, else the first installed one.
        For Each INSTALLIERTE_DRUCKER As String In PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(INSTALLIERTE_DRUCKER)
            If STD_DRUCKER = "" Then STD_DRUCKER = INSTALLIERTE_DRUCKER
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' A printer already chosen in the box is kept; only an empty box gets the default.
        If DD_DRU.Text = "" Then DD_DRU.Text = STD_DRUCKER

        ' The BA option stays available only when BAUAKTE has a value.
        If BAUAKTE = "" Then CB_BA.Enabled = False

        CB_PDF.Focus()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' All confirmation paths, including mouse clicks, the keyboard and L_DRUCKEN, end here in
    ''' L_AUSGABE.
    ''' </summary>
    Private Sub DRUCK_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DRUCK_OK.Click
        Call L_AUSGABE()

    End Sub

    ''' <summary>
    ''' A right click, which would not raise Click by itself, sets LLDesignerAufrufen to True, and a
    ''' left click sets it to False, before the same click path, so L_AUSGABE runs with the flag set
    ''' for that button.
    ''' </summary>
    Private Sub DRUCK_OK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DRUCK_OK.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                DRUCK_OK.PerformClick()

            Case Windows.Forms.MouseButtons.Right
                LLDesignerAufrufen = True
                DRUCK_OK.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Cancel only hides the panel and clears the status text; the printer list and checkbox
    ''' settings stay as they were.
    ''' </summary>
    Private Sub DRUCK_AB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUCK_AB.Click
        PANEL_DRUCK.Hide()
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

End Class
