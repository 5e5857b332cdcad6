' Sets up the EKEIN grid whenever its InitializeLayout event fires. One single-level group holds
' the columns that are shown, and each gets a caption, a width, an input mask and its edit rights;
' every other column is hidden. The ART and KA_ columns get drop-down value lists, fetched after
' L_HOLE_SDA and L_HOLE_KOA run, though ART gets its list only when DollarStatus is 0. The shared
' ZEBRA_EIN flag chooses between striped grid colours and fixed TLANZ colours per column, and the
' menu items tsm_GRID_FIX and tsm_EKT_NUM choose the fit mode and row numbering. If the main setup
' fails, Fehlermeldung reports it and the handler ends before the saved layout is loaded and the
' grid is translated and shown.
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles the grid's layout setup event and rebuilds every setting from scratch each time it
    ''' fires. The code works through both e.Layout and EKEIN.DisplayLayout, so grid-wide and band
    ''' settings are set in the same pass.
    ''' </summary>
    Private Sub EKEIN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EKEIN.InitializeLayout
        ' In zebra mode, iBSuGrid_InitFarben gets the V1/H1 and V3/H3 colour pairs. Otherwise the
        ' grid gets solid cell and row borders with text centred vertically, and the column loop
        ' below then gives each shown column the TLANZ colours.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(EKEIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            EKEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            EKEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            EKEIN.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Any exception between here and the end of the With block goes to the outer catch. That
        ' catch reports the error and exits, which skips the active-row colours, the layout load,
        ' the translation and EKEIN.Show.
        Try
            With e.Layout.Bands(0)
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridGroup
                Dim cPos As Integer
                Dim objColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

                ' One level and hidden group headers make the single group look like a plain
                ' one-line header row; every column below is placed at Level 0 of that group.
                .LevelCount = 1
                .GroupHeadersVisible = False

                ' Clearing first means a repeated layout setup ends with exactly one group keyed
                ' "T1", which every later .Groups("T1") lookup refers to.
                .Groups.Clear()
                col = .Groups.Add("T1")

                ' L_HOLE_SDA runs before DollarStatus is tested. If DollarStatus is not 0, ART
                ' keeps its default editor but still gets its caption, edit rights and position in
                ' the loop below.
                Call L_HOLE_SDA()

                If DollarStatus = 0 Then
                    ' DropDownList style limits the cell to entries from the value list keyed
                    ' "art" in the layout's ValueLists.
                    .Columns("ART").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    .Columns("ART").ValueList = EKEIN.DisplayLayout.ValueLists("art")
                    .Columns("ART").Group = .Groups("T1")
                    .Columns("ART").Level = 0
                End If

                ' L_HOLE_KOA runs just before the KA_ drop-down is wired. That wiring has its own
                ' Try, so a failure shows a message and setup carries on instead of ending the
                ' handler.
                Call L_HOLE_KOA()
                Try
                    .Columns("KA_").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    .Columns("KA_").ValueList = EKEIN.DisplayLayout.ValueLists("ka_")
                    .Columns("KA_").Group = .Groups("T1")
                    .Columns("KA_").Level = 0
                Catch ex As Exception
                    ' The message is rebuilt from an empty ASKText. T0 holds the error text, T1 to
                    ' T5 are blank, B0 "OK" is the only labelled button and BI is set to "F".
                    ' DollarStatus is set back to 0 before ASK shows the message, and setup then
                    ' continues with the remaining columns.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Aufbereiten der Kostenarten [-->EKEIN Datenraster]!")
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
                    Call ASK()
                End Try

                ' Upper casing applies while the user types, so SNR values entered here are always
                ' stored in capitals.
                .Columns("SNR").CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
                e.Layout.GroupByBox.Hidden = True

                ' When tsm_GRID_FIX is checked, columns keep the widths set below. Otherwise all
                ' columns are resized to fill the grid's width, so those widths act as relative
                ' proportions.
                If tsm_GRID_FIX.Checked Then
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                End If
                ' Empty rows fill the unused part of the grid area below the data rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' If an entry fails the column's type or mask, the cell goes back to its old value
                ' and keeps focus, so the user stays on that cell.
                EKEIN.DisplayLayout.Override.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RevertValueAndRetainFocus

                ' Only permits dropping onto the grid; this handler attaches no drag or drop
                ' logic.
                EKEIN.AllowDrop = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors always show; with tsm_EKT_NUM checked they also show the row
                ' index, otherwise no number.
                If tsm_EKT_NUM.Checked Then
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                Else
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                End If
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default

                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most 100 rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 100

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                ' Both active appearances are reset before the border thickness and colour are
                ' set. The Azure back colour and the zebra active-row colours are applied after
                ' this reset near the end, so they are not wiped.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                ' The selection overlay uses the same border thickness as the active cell, so both
                ' outlines match.
                EKEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                EKEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                EKEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                EKEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                EKEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' MAR gets the checkbox style in its own Try with an empty catch, so an error here
                ' is ignored and the remaining setup runs on.
                Try
                    .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    .Columns("MAR").Group = .Groups("T1")
                    .Columns("MAR").Level = 0
                Catch ex As Exception

                End Try

                ' Every column starts disabled and inside group T1. Only keys named in the Select
                ' Case get edit or activate rights back, and any other key falls to Case Else and
                ' is hidden. Keys are compared in lower case, so a column keyed "ART" matches
                ' "art".
                For Each objColumn In .Columns
                    objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    objColumn.Group = .Groups("T1")

                    Select Case objColumn.Key.ToLower
                        Case "art"
                            ' Captions are copied from the tst_MT_EK_* items' Text at the moment
                            ' the layout is set up, so they show whatever those items hold then.
                            objColumn.Header.Caption = tst_MT_EK_ART.Text
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 55
                            ' Each shown column follows the same pattern: no sort indicator, no
                            ' row filter and Level 0. It also gets the TLANZ foreground and
                            ' background colours unless zebra mode is on.
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            objColumn.Level = 0
                        Case "snr"
                            objColumn.Header.Caption = tst_MT_EK_SNR.Text
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 50
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            ' MaxLength caps typed characters per column: SNR 15, BEZ 80, ME_ 4,
                            ' KA_ 10, RAF 80 and RAL 80.
                            objColumn.MaxLength = 15
                        Case "bez"
                            objColumn.Header.Caption = tst_MT_EK_BEZ.Text
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 100
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.MaxLength = 80
                        Case "me_"
                            objColumn.Header.Caption = tst_MT_EK_ME_.Text
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.MaxLength = 4
                        Case "ka_"
                            objColumn.Header.Caption = tst_MT_EK_KA_.Text
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 50
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.MaxLength = 10
                        Case "std"
                            objColumn.Header.Caption = tst_MT_EK_EIS.Text
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            ' The mask allows a sign, up to nine integer digits and four decimals,
                            ' and N4 displays four decimals. For example, 12.5 shows as 12.5000
                            ' with the culture's separators.
                            objColumn.Format = "N4"
                            objColumn.MaskInput = "-nnn,nnn,nnn.nnnn"
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                        Case "kos"
                            objColumn.Header.Caption = tst_MT_EK_EIB.Text
                            objColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            ' KOS uses the same nine-digit mask but with two decimals, and N2
                            ' matches it, so 7.456 cannot be typed and 7.45 shows as 7.45.
                            objColumn.Format = "N2"
                            objColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0

                        Case "kof"
                            objColumn.Header.Caption = tst_MT_EK_KOF.Text
                            objColumn.Header.ToolTipText = "Korrekturfaktor"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 30
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            ' The KOF mask takes up to four integer and four decimal digits with
                            ' no sign, but N2 displays only two decimals. Entering 1.2345
                            ' therefore shows 1.23 outside editing, while the cell value keeps all
                            ' four decimals.
                            objColumn.Format = "N2"
                            objColumn.MaskInput = "nnnn.nnnn"
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                        Case "raf"
                            objColumn.Header.Caption = tst_MT_EK_RAF.Text
                            objColumn.Header.ToolTipText = "Rechenansatz für den Faktor"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 55
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.MaxLength = 80
                        Case "ral"
                            objColumn.Header.Caption = tst_MT_EK_RAL.Text
                            objColumn.Header.ToolTipText = "Rechenansatz für die Leistung = Divisor"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 55
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.MaxLength = 80
                        Case "stx"
                            objColumn.Header.Caption = tst_MT_EK_STD.Text
                            objColumn.Header.ToolTipText = "Stunden unter Berücksichtiung der Faktoren"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.Format = "N4"
                            objColumn.MaskInput = "-nnn,nnn,nnn.nnnn"
                            ' ActivateOnly lets STX cells take focus and be selected or copied,
                            ' but not edited; KOX, ZFA, EP_ and KAT use the same setting.
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                        Case "kox"
                            objColumn.Header.Caption = tst_MT_EK_KOS.Text
                            objColumn.Header.ToolTipText = "Kosten unter Berücksichtiung der Faktoren ohne BGK+AGK+W+G, aber mit Zuschlagsfaktor!"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.Format = "N2"
                            objColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                        Case "zfa"
                            objColumn.Header.Caption = tst_MT_EK_ZUL.Text
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.ToolTipText = "Gesamtzuschlagsfaktor [=BGK x AGK x W+G] oder Kalkulatorischer Mittellohn oder Zuschlag in € [siehe Optionen!]"
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            ' ZFA gets no Format or MaskInput, so its values show in the grid's
                            ' default formatting.
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                        Case "ep_"
                            objColumn.Header.Caption = tst_MT_EK_EP_.Text
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.ToolTipText = "Preis"
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 45
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' EP_ always uses the FARBE_WIF colours, whatever ZEBRA_EIN is set to,
                            ' so this column stands out in both colour schemes.
                            objColumn.CellAppearance.ForeColor = FARBE_WIF_V
                            objColumn.CellAppearance.BackColor = FARBE_WIF_H
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.Format = "N2"
                            objColumn.MaskInput = "-nnn,nnn,nnn.nn"
                        Case "kat"
                            ' KAT is the only shown column whose caption is fixed text rather than
                            ' taken from a tst_MT_EK_* item, and its tooltip is empty.
                            objColumn.Header.Caption = "KAT"
                            objColumn.Header.ToolTipText = ""
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Width = 40
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                        Case "mar"
                            ' MAR's header shows the opts_16 image instead of a caption. With the
                            ' checkbox style set above and AllowEdit, its cells can be toggled and
                            ' reached with Tab.
                            objColumn.Header.Caption = ""
                            objColumn.Header.Appearance.Image = My.Resources.opts_16
                            objColumn.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            objColumn.Header.Appearance.BackColor = HeaderFarbe
                            objColumn.Header.ToolTipText = "Markieren zum Aktivieren/Deaktivieren des EKT"
                            objColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            objColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            objColumn.Width = 20
                            objColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                            objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                objColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                objColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            objColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            objColumn.Level = 0
                            objColumn.TabStop = True
                        Case Else
                            ' Hidden columns are also left out of the column chooser, so users
                            ' cannot show them again from there.
                            objColumn.Hidden = True
                            objColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Visible positions are handed out from 0 in a fixed order. ART gets 0, KA_ gets
                ' 4, KOF gets 7, EP_ gets 13 and MAR ends at 15, whatever the data source's column
                ' order. A failed key lookup here goes to the outer catch.
                cPos = 0

                ' e.Layout.Bands(0) is the band the surrounding With already refers to, so these
                ' lines and the .Columns lookups below change the same columns.
                e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("SNR").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = cPos

                cPos = cPos + 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("KOF").Header.VisiblePosition = cPos

                cPos = cPos + 1
                e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = cPos

                cPos = cPos + 1
                e.Layout.Bands(0).Columns("STX").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("KOX").Header.VisiblePosition = cPos

                cPos = cPos + 1
                e.Layout.Bands(0).Columns("ZFA").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = cPos
                cPos = cPos + 1
                e.Layout.Bands(0).Columns("KAT").Header.VisiblePosition = cPos

                cPos = cPos + 1
                .Columns("MAR").Header.VisiblePosition = cPos
                cPos = cPos + 1


            End With

        Catch ex As Exception
            ' A stack trace of the current call point and the exception are passed to
            ' Fehlermeldung, and constructing it is the whole report. Exit Sub then skips
            ' everything after this block.
            Dim SF = New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(SF, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode, every band, not only band 0, gets the AKT_ZEILE colours for its active
        ' row. They are applied after the appearance reset above, so they stay in effect.
        If ZEBRA_EIN Then
            Try
                Dim ban As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each ban In EKEIN.DisplayLayout.Bands
                    With ban.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                Next
            Catch ex As Exception
                ' Same report-and-exit handling as the main block, so a failure here also skips
                ' the layout load, the translation and Show.
                Dim SF = New System.Diagnostics.StackTrace()
                Dim Fehler As New Fehlermeldung(SF, ex, False, "")
                Exit Sub
            End Try

        End If

        ' Set last so it stands after the active-cell reset; as a layout-wide override it applies
        ' to the active cell in every band.
        With e.Layout.Override
            .ActiveCellAppearance.BackColor = Color.Azure
            .ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
        End With

        ' The saved layout is loaded only when iBSLayoutVerwalten is true. Because it runs after
        ' all the defaults above, anything it applies replaces them.
        If EKEIN.iBSLayoutVerwalten Then
            Call EKEIN.iBSLayoutLaden()
        End If

        ' Translation runs after the layout load, so it also covers captions set above or brought
        ' in by the loaded layout.
        Call iBSTranslate.iBSTranslateGrid(EKEIN)

        ' The grid is shown only when the whole handler completes; either catch block exits before
        ' this line.
        EKEIN.Show()
    End Sub

End Class
