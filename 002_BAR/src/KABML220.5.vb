' Sets up the ZLEIN grid when its layout initializes and reads two pieces of stored data for the
' form. ZLEIN_InitializeLayout styles the grid from the BAR_Global colour settings and the checked
' font-size menu item. It leaves five columns in a fixed order and hides all others, then applies
' a saved layout and translates the grid. L_HOLE_BA builds BAUAKTE_PROJEKT from the global BAUAKTE
' folder, a value stored in KABPRZ and the optional BAUAKTE_PR subfolder. L_HOLE_VL fills vorlage1
' to vorlage3 from the current user's KAVOR record. Both query methods send their SQL over
' cnnPGMKAIBS and fill form-level adapters and tables.
Imports System.Data.Odbc
Imports GL
Imports GL.UFModule
Imports GL.iBSTranslate
Imports System.Math
Partial Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Declare module level variables

    Private Sub ZLEIN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ZLEIN.InitializeLayout
        'Grid initialisieren
        If BAR_Global.ZEBRA_EIN Then
            ' With the zebra option on, row colours come from iBSuGrid_InitFarben. Otherwise cell
            ' and row borders are removed, and the TLANZ colours set per column further down give
            ' the look instead.
            Call iBSuGrid_InitFarben(ZLEIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ZLEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            ZLEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            ZLEIN.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        End If

        ' Any error in this block is reported through Fehlermeldung and ends the handler. The
        ' active-row colours, saved layout, translation and Show further down are then skipped.
        Try
            With e.Layout.Bands(0)
                ' All columns sit on one level and in the single hidden group T1, so the grid
                ' shows one flat row of headers.
                .LevelCount = 1 'Ebenen
                .GroupHeadersVisible = False
                .Groups.Add("T1")  'Anbau
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows are drawn below the data, and the columns are resized to fill the
                ' grid's width.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' If a cell gets input it cannot convert, the cell goes back to its old value
                ' instead of holding the user in the cell.
                ZLEIN.DisplayLayout.Override.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RevertValue
                ZLEIN.AllowDrop = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32 'nur dann
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                ' Selection is limited to 100 rows at a time.
                e.Layout.Override.MaxSelectedRows = 100
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.RowEditTemplateUIOnly
                ' The active cell border and the selection overlay border share the same thickness
                ' from BAR_Global, so the two outlines match.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ZLEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ZLEIN.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                ZLEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight


                ZLEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ZLEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Row height comes from the form-level mlein_zh and must be set before a saved
                ' layout is loaded, which may change it again.
                ZLEIN.DisplayLayout.Override.DefaultRowHeight = mlein_zh

                ' The menu items are checked in order from 9 to 12 points, and the first checked
                ' one wins. If none is checked, the size falls back to 8 points.
                If tsm_09.Checked Then
                    ZLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    ZLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    ZLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    ZLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    ZLEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each col In .Columns
                    ' Every column starts out disabled and in group T1. Only the keys matched
                    ' below are made editable or activatable again.
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    col.Group = .Groups("T1")
                    ' Keys are compared in lower case, so the match works whatever case the data
                    ' source uses for its column names.
                    Select Case col.Key.ToLower

                        Case "bez"
                            col.Header.Caption = "Lohnzusatzkosten"
                            col.Header.ToolTipText = "Lohnzusatzkosten"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Width = 100
                            col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                            ' The description text can be edited and is limited to 80 characters
                            ' by MaxLength.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.MaxLength = 80
                        Case "anz"
                            col.Header.Caption = "Anzahl"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.ToolTipText = "Anzahl"
                            col.Width = 40
                            col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "fak"
                            col.Header.Caption = "Faktor"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Header.ToolTipText = "Faktor"
                            col.Width = 40
                            col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "pro"
                            col.Header.Caption = "% auf ML"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Prozentsatz in % auf den Mittellohn"
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Width = 40
                            col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "erg"
                            col.Header.Caption = "Ergebnis"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Width = 40
                            col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                            ' The result column can get focus and be tabbed to but cannot be
                            ' edited. Its value comes from outside the grid.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            ' Values show with two decimals and thousands separators, for example
                            ' 1234.5 is shown as 1,234.50. The mask has separate sections for
                            ' positive and negative input.
                            col.Format = "N2"
                            col.MaskInput = "###,###,##0.00;-###,###,##0.00;#"
                            col.TabStop = True
                        ' Any column other than the five known keys is hidden and also removed
                        ' from the column chooser, so users cannot show it again.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Auswahl counts up from 0, which gives the order BEZ, ANZ, FAK, PRO, ERG, left to
                ' right. To move a column, change the order of these assignments.
                Dim Auswahl As Integer = 0

                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Auswahl
                Auswahl = Auswahl + 1
                e.Layout.Bands(0).Columns("ANZ").Header.VisiblePosition = Auswahl
                Auswahl = Auswahl + 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = Auswahl
                Auswahl = Auswahl + 1
                e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = Auswahl
                Auswahl = Auswahl + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = Auswahl
                Auswahl = Auswahl + 1


            End With


        Catch ex As Exception
            ' A StackTrace is built here so Fehlermeldung can report where the error came from.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set for every band, and only in zebra mode, where the per-column
        ' colours were not applied.
        If BAR_Global.ZEBRA_EIN Then
            Try
                Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each Band In ZLEIN.DisplayLayout.Bands
                    With Band.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If
        ' This runs in both modes, after the band loop, so the active cell is always shown in
        ' Azure.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The saved layout is loaded after all default settings so that it can override them. If
        ' layout management is off, the defaults stay.
        If ZLEIN.iBSLayoutVerwalten = True Then ZLEIN.iBSLayoutLaden() 'Layout laden 
        ' Captions are translated after the layout is loaded, so the set captions are what get
        ' translated.
        iBSTranslateGrid(ZLEIN)

        ZLEIN.Show()
    End Sub

    ''' <summary>
    ''' Sets BAUAKTE_PROJEKT for the current company and project. It stays empty when there is no
    ''' stored record or the stored value is shorter than 4 characters.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' When no base folder is set, the method ends before resetting BAUAKTE_PROJEKT, so any
        ' earlier value stays.
        If BAR_Global.BAUAKTE = "" Then Exit Sub
        ' From here on, every early exit or caught error leaves BAUAKTE_PROJEKT empty.
        BAUAKTE_PROJEKT = ""
        Dim strString As String = ""

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the parameters must be added in the
            ' order FIRMA, then PROJEKT.
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmd
            ' A new table is made on each call, so rows from an earlier call are not kept.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Only the first row is used. Its DATEN field is searched for the BAUAKTE entry by
            ' GetItemID.
            strString = iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))

            If strString.Length < 4 Then Exit Sub
            ' Example: with BAUAKTE "D:\Akte" and a stored value "K100", an empty BAUAKTE_PR gives
            ' "D:\Akte\K100". A BAUAKTE_PR of "Plan" gives "D:\Akte\K100\Plan".
            If iBSStr(BAR_Global.BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & strString
            Else
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & strString & "\" & BAR_Global.BAUAKTE_PR
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early Exit Sub calls inside the
            ' Try.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the three template values for the current user from the KAVOR record whose PROGRAMM is
    ''' PRVOR.
    ''' </summary>
    Private Sub L_HOLE_VL()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            'Vorlagen holen eigentlich aus PRFA
            cmd.Connection = cnnPGMKAIBS
            ' As above, the placeholders are bound by position: PROGRAMM first, then BENUTZER.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PRVOR"

            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            ' dtKAVOR is reused rather than recreated, so it is cleared before it is filled.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' If no rows come back, vorlage1 to vorlage3 keep their earlier values.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Exit Sub
            End If
            'es gibt nur einen Datensatz
            Dim buff As String = ""
            buff = dtKAVOR.Rows(0).Item("DRVOR")
            ' Each template value is read from the DRVOR field of the first row under its key,
            ' VOR_1 to VOR_3, and passed through iBSStr.
            vorlage1 = iBSStr(GetItemID(buff, "VOR_1"))
            vorlage2 = iBSStr(GetItemID(buff, "VOR_2"))
            vorlage3 = iBSStr(GetItemID(buff, "VOR_3"))
        Catch ex As Exception
            ' Unlike L_HOLE_BA, errors here are not reported. The method just ends, and any
            ' template values not yet set keep their earlier values.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

End Class
