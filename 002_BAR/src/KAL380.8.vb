' Builds and runs the print-selection view of the KAL380 form. RKANZ lists documents, each with a
' DRUK check box marking whether it is printed, and a click on the DRUK header flips every box
' instead of sorting. L_HOLE_DV collects the KAL380*.LST print templates from the DRUCKVORLAGEN
' directory into dtAnzeige and binds it to the DD_DV dropdown. The template comment is shown in
' DRUVOR_KOM, both after loading and whenever DD_DV changes, unless StartMerker is set. L_PB_ANZ
' swaps the progress bar UPB in and out at the place of F5 while a long run is in progress.
Imports CYLARIA.ENTW.iBS.iBSVariable
Imports CYLARIA.ENTW.iBS.iBSFunctions
Imports CYLARIA.ENTW.iBS.iBSDBFunctions

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraMessageBox
Imports Infragistics.Win.UltraWinMaskedEdit

Imports GL.UFModule

Imports GL.LLKommentar
Imports GL.LLParameter
Imports GL.iBSLaufzeitVariable

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Intercepts header clicks on RKANZ before the grid sorts, so that the DRUK header can act as
    ''' a select-all toggle rather than a sort key.
    ''' </summary>
    Private Sub RKANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles RKANZ.BeforeSortChange
        Try
            ' Only the top band is handled; a sort change in any child band passes through
            ' untouched.
            If e.Band.Index > 0 Then Exit Sub

            Dim Grid As UltraGrid = CType(sender, UltraGrid)

            ' With HeaderClickAction set to SortSingle in the layout, at most one column is
            ' sorted, so only SortedColumns(0) is inspected.
            If e.SortedColumns.Count > 0 Then
                Dim Sortierung As String = ""

                ' A DRUK header click inverts each row's box on its own rather than setting all to
                ' one value: checked, unchecked, checked becomes unchecked, checked, unchecked.
                ' Cancelling afterwards keeps the current row order.
                If e.SortedColumns(0).Key.ToUpper = "DRUK" Then
                    For Each Zeile As UltraGridRow In RKANZ.Rows
                        If Zeile.Cells("DRUK").Value = True Then
                            Zeile.Cells("DRUK").Value = False
                        Else
                            Zeile.Cells("DRUK").Value = True
                        End If
                    Next
                    e.Cancel = True
                Else
                    ' For any other column the sort goes ahead, and a text such as "RENR asc" or
                    ' "AG01 desc" is composed from the upper-cased key and the sort indicator.
                    Sortierung &= e.SortedColumns(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        Sortierung &= " desc"
                    Else
                        Sortierung &= " asc"
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung with the current stack trace and are
            ' not rethrown.
            Dim st As New StackTrace()
            Dim ibsErmeldung As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Configures RKANZ whenever the grid builds its layout: colours, selection look, one group
    ''' holding all visible columns, the fixed column order, and finally any stored user layout and
    ''' translation.
    ''' </summary>
    Private Sub RKANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RKANZ.InitializeLayout
        Me.iBS_SetStatusText("Aufbereiten Anzeige...")
        Me.Refresh()

        ' With ZEBRA_EIN the colour scheme comes from iBSuGrid_InitFarben. Otherwise cells get
        ' solid borders, and each visible column sets its own fore and back colours further down.
        If BAR_Global.ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(RKANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            RKANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            RKANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            RKANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim band As UltraGridBand
        Dim Spalte As Integer
        Dim Column As UltraGridColumn

        Try
            band = e.Layout.Bands(0)
            ' One level and a single hidden-header group T1 make the grouped layout behave like a
            ' plain row; every column is placed in T1 at level 0.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            band.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' A selection is capped at 1000 rows.
            e.Layout.Override.MaxSelectedRows = 1000
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

            RKANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            RKANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            RKANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            RKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            RKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            RKANZ.DisplayLayout.Override.DefaultRowHeight = 25

            band.Columns("DRUK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            band.Columns("DRUK").Group = band.Groups("T1")
            band.Columns("DRUK").Level = 0

            'Sichtbare Spalten zuordnen...............................
            For Each Column In band.Columns
                ' Every column starts read-only. Only DRUK switches back to AllowEdit below, so
                ' the check box is the only editable cell in the grid.
                Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Column.Group = band.Groups("T1")

                ' Keys are compared in lower case, so any casing of the bound column names
                ' matches. Columns not listed fall to Case Else, where they are hidden and kept
                ' out of the column chooser.
                Select Case Column.Key.ToLower
                    Case "druk"
                        Column.Header.Caption = ""
                        Column.Header.Appearance.Image = My.Resources.opts_16
                        Column.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Header.ToolTipText = "Aktiviert: Diese Rechnung/Angebot wird gedruckt."
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        Column.Width = 20
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.TabStop = True

                    Case "renr"
                        ' The number caption carries BAR_Global.TLAktuell in brackets, e.g.
                        ' "Nummer [X]" when that value is X.
                        Column.Header.Caption = "Nummer [" & BAR_Global.TLAktuell & "]"
                        Column.Width = 50
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    Case "ag01"
                        Column.Header.Caption = "Auftraggeber"
                        Column.Width = 100
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    Case "te01"
                        Column.Header.Caption = "Betreff"
                        Column.Width = 100
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    Case "kz__"
                        Column.Header.Caption = "KZ"
                        Column.Width = 20
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    Case "mail"
                        ' CB_EMAIL is read only while the layout is built. The MAIL column's
                        ' visibility therefore follows the check box state at that moment, and the
                        ' position block below must use the same test.
                        If CB_EMAIL.Checked = True Then
                            Column.Header.Caption = "Mailadresse"
                            Column.Width = 100
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0
                        Else
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                        End If

                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next

            ' The visible order is fixed as DRUK 0, RENR 1, AG01 2, TE01 3, KZ__ 4, and MAIL 5
            ' when shown. If any of these columns is missing from the data, the lookup throws and
            ' the catch below ends the method.
            Spalte = 0
            e.Layout.Bands(0).Columns("DRUK").Header.VisiblePosition = Spalte
            Spalte = Spalte + 1
            e.Layout.Bands(0).Columns("RENR").Header.VisiblePosition = Spalte
            Spalte = Spalte + 1
            e.Layout.Bands(0).Columns("AG01").Header.VisiblePosition = Spalte
            Spalte = Spalte + 1
            e.Layout.Bands(0).Columns("TE01").Header.VisiblePosition = Spalte
            Spalte = Spalte + 1
            e.Layout.Bands(0).Columns("KZ__").Header.VisiblePosition = Spalte
            Spalte = Spalte + 1
            If CB_EMAIL.Checked = True Then
                e.Layout.Bands(0).Columns("MAIL").Header.VisiblePosition = Spalte
                Spalte = Spalte + 1
            End If

        Catch ex As Exception
            ' Exiting here also skips clearing the status text, the active-row colours, loading
            ' the stored layout and translating the grid.
            Dim st As New StackTrace()
            Dim ibsErmeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        If BAR_Global.ZEBRA_EIN = True Then
            Try
                ' Under the zebra scheme the active-row colours are applied to every band, not
                ' just band 0.
                For Each Bnd As UltraGridBand In RKANZ.DisplayLayout.Bands
                    With Bnd.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ibsErmeldung As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' The stored layout is loaded after all defaults are set, so a layout the user saved
        ' overrides the settings made above.
        If RKANZ.iBSLayoutVerwalten = True Then RKANZ.iBSLayoutLaden()

        GL.iBSTranslate.iBSTranslateGrid(RKANZ)
    End Sub

#Region " Druckvorlagen "

    ''' <summary>
    ''' Fills the DD_DV template dropdown from the KAL380*.LST files in DRUCKVORLAGEN, picks a
    ''' default if nothing is selected, and shows that template's comment. With no directory setting
    ''' or no matching file it shows a message instead.
    ''' </summary>
    Private Sub L_HOLE_DV()
        Dim DRUCKPFAD As String
        Dim STANDARDDRUCKVORLAGE As String
        Dim DV_IN_WORK As String
        Dim DV_ACTION As String
        Dim ANZAHL As Integer
        Dim ListLabel As GL.LLKommentar
        Dim vCMD As String

        Me.iBS_SetStatusText("Einlesen Druckvorlagen aktiv...")

        ' The message box is described through ASKText: PutItemID stores text lines T0 to T5 and
        ' buttons B0 to B5, with blanks for unused slots, and BI is set to "F". DollarStatus is
        ' reset before ASK is called.
        If DRUCKVORLAGEN = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den Globaleinstellungen fehlt das Verzeichnis der Druckvorlagen!")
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
        Else

            'STANDARDDruckvorlage ermitteln--------------
            STANDARDDRUCKVORLAGE = ""


            ' LINE Aufrufen für Tabellen von LINE--------------------------
            dtAnzeige = New DataTable
            ' Each row holds KEY_ (file name without extension, used as the value), TEXT (fixed
            ' description), PFAD (full path), VERZ (directory) and KOMM (the display text).
            dtAnzeige.Columns.Add("KEY_", GetType(System.String))
            dtAnzeige.Columns.Add("TEXT", GetType(System.String))
            dtAnzeige.Columns.Add("PFAD", GetType(System.String))
            dtAnzeige.Columns.Add("VERZ", GetType(System.String))
            dtAnzeige.Columns.Add("KOMM", GetType(System.String))

            DRUCKPFAD = ""
            DV_IN_WORK = ""
            DV_ACTION = ""
            ANZAHL = 0
            ListLabel = New GL.LLKommentar
            ' A missing directory adds no rows, leaves ANZAHL at 0 and leads to the "no template
            ' yet" message below.
            If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
                ' Only the top directory is searched. A file KAL380_A.LST, for example, yields the
                ' key KAL380_A.
                For Each DV_IN_WORK In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL380*.LST")

                    drAnzeige = dtAnzeige.NewRow
                    drAnzeige.Item("KEY_") = GL.GLModule.iBSStr(System.IO.Path.GetFileNameWithoutExtension(DV_IN_WORK)).Trim
                    drAnzeige.Item("TEXT") = "Drucken von LV Positionen"
                    drAnzeige.Item("PFAD") = GL.GLModule.iBSStr(DV_IN_WORK).Trim
                    drAnzeige.Item("VERZ") = System.IO.Path.GetDirectoryName(DV_IN_WORK)

                    ' KOMM is the bare file name, or the file name followed by "-->" and DV_ACTION
                    ' when that is not blank. The later split on "-->" recovers the file name from
                    ' either form.
                    If GL.GLModule.iBSStr(DV_ACTION).Trim = "" Then
                        drAnzeige.Item("KOMM") = GL.GLModule.iBSStr(System.IO.Path.GetFileNameWithoutExtension(DV_IN_WORK)).Trim
                    Else
                        drAnzeige.Item("KOMM") = GL.GLModule.iBSStr(System.IO.Path.GetFileNameWithoutExtension(DV_IN_WORK)).Trim & "-->" & GL.GLModule.iBSStr(DV_ACTION).Trim
                    End If

                    dtAnzeige.Rows.Add(drAnzeige)
                    ANZAHL = ANZAHL + 1

                    ' The first file handed back by GetFiles becomes the default template.
                    If STANDARDDRUCKVORLAGE = "" Then STANDARDDRUCKVORLAGE = drAnzeige.Item("KOMM")

                    Me.iBS_SetStatusText("Lesen der Druckvorlagen...(" & GL.GLModule.iBSStr(DV_IN_WORK).Trim & ")")
                    Me.Refresh()

                Next

            End If
            If ANZAHL = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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
            Else
                ' ANZAHL greater than zero means dtAnzeige has rows, so the dropdown is bound only
                ' when there is something to show.
                DD_DV.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                DD_DV.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

                DD_DV.DataSource = dtAnzeige
                DD_DV.ValueMember = "KEY_"
                DD_DV.DisplayMember = "KOMM"

                ' The default is applied only while DD_DV is empty, so a selection made earlier
                ' survives a reload.
                If DD_DV.Value = "" Then DD_DV.Value = STANDARDDRUCKVORLAGE

                'Anzeige im Kommentarfenster--Kopfdaten
                Try
                    ' The part before "-->" is the file name, so the template path becomes
                    ' DRUCKVORLAGEN plus "\" plus that name plus ".LST". Any error while reading
                    ' the comment is swallowed, leaving the comment box as it was.
                    vCMD = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)(0)

                    ListLabel.LeseKommentar(DRUCKVORLAGEN & "\" & vCMD & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
                Catch ex As Exception

                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reduces the DD_DV drop-down list to a single headerless KOMM column, 500 wide, in the
    ''' display colours, with all other columns hidden.
    ''' </summary>
    Private Sub DD_DV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Dim band As UltraGridBand

        Try
            band = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            'Sichtbare Spalten zuordnen...............................
            Dim Column As UltraGridColumn
            Dim Spalte As Integer

            For Each Column In band.Columns
                Column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                Column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case Column.Key.ToLower
                    Case "komm"
                        Column.Header.Caption = "Kommentar"
                        Column.Width = 500
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        Column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        Column.Hidden = True
                End Select
            Next

            ' Starting at -1 and incrementing puts KOMM at visible position 0. Further columns
            ' would follow the same increment-then-assign pattern.
            Spalte = -1

            Spalte = Spalte + 1
            e.Layout.Bands(0).Columns.Item("KOMM").Header.VisiblePosition = Spalte

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ibsErmeldung As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the comment of the newly chosen template and closes the list.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        'Anzeige im Kommentarfenster--NUR Kopfdaten
        Dim ListLabel As GL.LLKommentar
        Dim vCMD As String

        ' While StartMerker is set, changes caused by filling the form are ignored, so no comment
        ' is read and the dropdown is not toggled.
        If StartMerker = True Then Exit Sub

        ' The comment box is cleared first, so a template whose comment cannot be read leaves it
        ' empty rather than showing the previous template's text.
        DRUVOR_KOM.Text = ""
        ListLabel = New GL.LLKommentar

        'Anzeige im Kommentarfenster--Kopfdaten
        Try
            ' The same split and path rule as in L_HOLE_DV applies. Errors are ignored.
            vCMD = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)(0)

            ListLabel.LeseKommentar(DRUCKVORLAGEN & "\" & vCMD & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)

        Catch ex As Exception

        End Try

        'GridDropDown einklappen
        DD_DV.ToggleDropdown()
    End Sub

#End Region


    ''' <summary>
    ''' Toggles between the progress bar UPB and F5, which share the same place. ART "AUS" hides the
    ''' bar and shows F5 again. Any other value resets and shows the bar with V_MAX steps of 1; for
    ''' example, ("EIN", 40) needs 40 steps to fill it.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Value = 0
            UPB.Show()
            ' UPB takes F5's width so that it fills the space F5 leaves when hidden.
            UPB.Width = F5.Width
            F5.Hide()

            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed fill. Otherwise the theme is made transparent so that
            ' UPB_FARBE_V and UPB_FARBE_H show.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

End Class
