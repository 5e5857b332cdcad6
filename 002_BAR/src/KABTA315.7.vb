' Configures the MEEIN grid whenever its layout is initialized: borders, one group for all
' columns, autofit, row selectors, a single selectable row and highlighting for the active cell.
' Each column in band 0 is then set up by key. The position-number parts, the flag column and the
' entry column are editable. The result, auxiliary and price columns can only be activated. Any
' column with another key is hidden. The position-part columns read the G_OZ* digit counts: a
' count of zero disables the column, and for some parts the count also caps the input length.
' After the loop a fixed left-to-right order is applied. Any exception is reported through
' GL.Fehlermeldung and ends the handler early, which skips loading the saved layout and calling
' the translation step.
Imports iBS = CYLARIA.ENTW.iBS

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.Misc


Partial Public Class KABTA315

    Inherits iBS.iBSForm

    ''' <summary>
    ''' Runs on the grid's InitializeLayout event, so everything here is reapplied each time the
    ''' grid rebuilds its layout. This includes the group reset and the column order.
    ''' </summary>
    Private Sub MEEIN_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MEEIN.InitializeLayout

        '------------------------
        'Aussehen des Grids 
        '------------------------

        ' Set layout so everything will fit
        MEEIN.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
        MEEIN.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
        MEEIN.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle


        ' Everything from here to the column order is inside one Try. If any step throws, the
        ' column settings after that point stay unapplied, and so do the layout load and
        ' translation at the end.
        Try

            'Bandbezug
            With e.Layout.Bands(0)

                'Ebenen
                .LevelCount = 1

                'Kopfzeilengruppen
                .GroupHeadersVisible = False

                'alte Gruppe löschen
                .Groups.Clear()

                'Eine Gruppe sollte immer neu angelegt werden
                .Groups.Add("T1")

                'Groupierfeld ausblenden
                e.Layout.GroupByBox.Hidden = True

                'Anpassung der Spaltenbreite = Autofit
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                'Verhalten bei ungültigen Eingaben
                MEEIN.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainSelection

                'Kennzeichner/Zeilenmarkierer (zum direkten Selektionieren) auf dem Raster anzeigen
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                ' Row selectors show the row index rather than a record number from the data.
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                'Maximale Anzahl selektierbarer Zeilen (Einzelselektion)
                e.Layout.Override.MaxSelectedRows = 1

                'AktiveZelle einrichten
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                ' Both active appearances are reset before the border colors below are set. This
                ' drops any active-row or active-cell styling from a previous initialization.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()

                'Rand um aktive Zelle 
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                'ausgewählte Zelle 
                Me.MEEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.MEEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.MEEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                MEEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MEEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                '------------------------
                'Aufbau einer Spalte je Feld
                '------------------------
                Dim Spalte As UltraGridColumn
                Dim Zaehler As Integer
                ' Every column first becomes ActivateOnly and joins group T1. The Select Case then
                ' raises editable columns to AllowEdit or hides unknown ones. Because the key is
                ' lowercased before matching, a column keyed "ST5" or "st5" hits the same case.
                For Each Spalte In .Columns

                    '* Eingabefarbe der Zellen 
                    '* Gruppierung
                    Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                    Spalte.Group = .Groups("T1")

                    'Spalte einrichten 
                    Select Case Spalte.Key.ToLower

                        ' St5 is editable and forced to upper case. Its tooltip shows the
                        ' configured digit count; for example, G_OZST5 = 2 gives "(Stellenanzahl=
                        ' 2)", a MaxLength of 2, and typed "ab" is shown as "AB".
                        Case "st5"
                            Spalte.Header.Caption = "St5"
                            Spalte.Header.ToolTipText = "Positionsnummer: Stufe 5 (Stellenanzahl= " & G_OZST5 & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper
                            ' This check comes after AllowEdit was set. A count of zero therefore
                            ' overrides editing with Disabled, and MaxLength is only set when the
                            ' count is non-zero.
                            If G_OZST5 = 0 Then
                                Spalte.CellActivation = Activation.Disabled
                            Else
                                Spalte.MaxLength = G_OZST5
                            End If

                        ' Same pattern as St5, using G_OZST4 for the tooltip, the disable check
                        ' and MaxLength.
                        Case "st4"
                            Spalte.Header.Caption = "St4"
                            Spalte.Header.ToolTipText = "Positionsnummer: Stufe 4 (Stellenanzahl= " & G_OZST4 & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper
                            If G_OZST4 = 0 Then
                                Spalte.CellActivation = Activation.Disabled
                            Else
                                Spalte.MaxLength = G_OZST4
                            End If

                        ' Same pattern as St5, using G_OZST3.
                        Case "st3"
                            Spalte.Header.Caption = "St3"
                            Spalte.Header.ToolTipText = "Positionsnummer: Stufe 3 (Stellenanzahl= " & G_OZST3 & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper
                            If G_OZST3 = 0 Then
                                Spalte.CellActivation = Activation.Disabled
                            Else
                                Spalte.MaxLength = G_OZST3
                            End If

                        ' St2 follows the St5 pattern for the tooltip and the zero check. No
                        ' MaxLength is set here, so this handler does not cap its input length.
                        Case "st2"
                            Spalte.Header.Caption = "St2"
                            Spalte.Header.ToolTipText = "Positionsnummer: Stufe 2 (Stellenanzahl= " & G_OZST2 & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper
                            If G_OZST2 = 0 Then
                                Spalte.CellActivation = Activation.Disabled
                            End If

                        ' Like St2: G_OZST1 drives the tooltip and a zero count disables the
                        ' column, but no MaxLength is set here.
                        Case "st1"
                            Spalte.Header.Caption = "St1"
                            Spalte.Header.ToolTipText = "Positionsnummer: Stufe 1 (Stellenanzahl= " & G_OZST1 & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper
                            If G_OZST1 = 0 Then
                                Spalte.CellActivation = Activation.Disabled
                            End If

                        ' The Position column is always editable and upper case. There is no zero
                        ' check and no MaxLength here, and its width of 25 makes it wider than the
                        ' position-part columns.
                        Case "pos"
                            Spalte.Header.Caption = "Position"
                            Spalte.Header.ToolTipText = "Positionsnummer: Positionsnummer (Stellenanzahl= " & G_OZPOS & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 25
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper

                        ' The Index column is disabled when G_OZIND is zero and editable
                        ' otherwise. No MaxLength is set.
                        Case "ind"
                            Spalte.Header.Caption = "Ind"
                            Spalte.Header.ToolTipText = "Positionsnummer: Index (Stellenanzahl= " & G_OZIND & ")"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper
                            If G_OZIND = 0 Then
                                Spalte.CellActivation = Activation.Disabled
                            End If

                        ' Flag column. Chr(42) is the asterisk, so the tooltip lists "*", H and Z
                        ' as flags. Upper casing turns a typed "h" or "z" into the letters the
                        ' tooltip names, and the text is centered because it is a single
                        ' character.
                        Case "kz_"
                            Spalte.Header.Caption = "Kz"
                            Spalte.Header.ToolTipText = "Kennzeichen: " & Chr(42) & "=Kommentar, H=Hilfsrechnung, Z=Zwischensumme"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 10
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Center
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.CharacterCasing = CharacterCasing.Upper

                        ' The entry column, for a calculation or a comment line, gets by far the
                        ' largest width (200) and keeps the user's letter case, unlike the
                        ' position and flag columns.
                        Case "ein"
                            Spalte.Header.Caption = "Ansatz|Kommentar"
                            Spalte.Header.ToolTipText = "Rechenansatz oder Kommentarzeile"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 200
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            ' Kommentar enthält jetzt auch Kleinbuchstaben
                            Spalte.CharacterCasing = CharacterCasing.Normal

                        ' The result can be activated and selected but not edited. It is
                        ' right-aligned and bold to stand out as the computed value.
                        Case "erg"
                            Spalte.Header.Caption = "Ergebnis"
                            Spalte.Header.ToolTipText = "Ergebnis"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 30
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Spalte.CellAppearance.TextHAlign = HAlign.Right
                            Spalte.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                        ' Also activate-only. IndianRed italic text sets the auxiliary value apart
                        ' from the result, matching its tooltip that it is not counted in the
                        ' calculation.
                        Case "hil"
                            Spalte.Header.Caption = "Hilfswert"
                            Spalte.Header.ToolTipText = "Hilfswert, keine Berücksichtigung in der Rechnung!"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 30
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Activation.ActivateOnly
                            Spalte.CellAppearance.TextHAlign = HAlign.Right
                            Spalte.CellAppearance.ForeColor = Color.IndianRed
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.CellAppearance.FontData.Italic = DefaultableBoolean.True
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                        ' The unit price column is activate-only and right-aligned like the other
                        ' numeric columns.
                        Case "ep_"
                            Spalte.Header.Caption = "EP €"
                            Spalte.Header.ToolTipText = "Einheitspreis"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 30
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Activation.ActivateOnly
                            Spalte.CellAppearance.TextHAlign = HAlign.Right
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                        ' The total price column is activate-only, and its tooltip describes it as
                        ' unit price times result.
                        Case "gp_"
                            Spalte.Header.Caption = "GP €"
                            Spalte.Header.ToolTipText = "Einheitspreis x Ergebnis"
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 30
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Activation.ActivateOnly
                            Spalte.CellAppearance.TextHAlign = HAlign.Right
                            Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                            Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                        ' Any column without one of the thirteen keys above is hidden and removed
                        ' from the column chooser, so the user cannot show it again from there.
                        Case Else

                            Spalte.Hidden = True
                            Spalte.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                Next

                'Reihenfolge vordefinieren
                Zaehler = 0
                ' Positions are assigned by a running counter, from ST5 = 0 through GP_ = 12, so
                ' inserting a line here shifts every later column by one. These lookups use
                ' upper-case keys, while the loop matched lowercased keys. If a lookup throws, the
                ' Catch below ends the handler.
                e.Layout.Bands(0).Columns("ST5").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("ST4").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("ST3").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("ST2").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("ST1").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("POS").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("IND").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("EIN").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("HIL").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1
                e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = Zaehler : Zaehler = Zaehler + 1

            End With

        Catch ex As Exception
            ' GL.Fehlermeldung receives the current stack trace and the exception. Exit Sub then
            ' skips the layout load and the translation below.
            Dim msg As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try

        'Aktionen mit Buttons auf dem Grid
        e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

        ' The saved layout is applied only when layout management is enabled for this grid.
        ' Because it runs after all defaults above, whatever it sets takes precedence over them.
        If MEEIN.iBSLayoutVerwalten Then
            MEEIN.iBSLayoutLaden()
        End If

        ' Runs last, after captions, tooltips and any saved layout are in place, so it works on
        ' the grid's final state.
        GL.iBSTranslate.iBSTranslateGrid(MEEIN)

    End Sub

End Class
