' Sets up and fills the grids of the KABTK215 form. PVANZ's InitializeLayout handler styles the
' grid, shows only the VNR, VWE and BEZ columns, then applies any saved layout and translation
' last. L_ZEIGE_PV reads KABTL rows into a summary table, keeps one row per distinct STAMM and
' shows it in SUANZ in place of POANZ. L_HOLE_PS reads KABPOS positions, counts them by price
' category and totals hours and costs into the form's display fields and the PR_GES_H and PR_GES_B
' fields. L_TLINI and L_TLINI_TLEKT bind blank, default-filled tables to TLEIN and TLEKT;
' StartMerker is True while they run and is also read by L_ZEIGE_PV.
Option Strict Off
Option Explicit On

Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub PVANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PVANZ.InitializeLayout

        ' With ZEBRA_EIN the grid's colours come from iBSuGrid_InitFarben and the POANZ colour
        ' settings. Otherwise solid borders and centred text are set here, and the column loop
        ' below also gives each visible column the TLANZ colours.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(PVANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PVANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PVANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PVANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim i As Integer
        Dim columnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator

        Try
            band = e.Layout.Bands(0)
            ' One level and a single group T1 with hidden headers. Every column is put into T1 at
            ' Level 0 in the loop below, so all columns form one row under one header band.
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 100
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness

            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            PVANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PVANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            PVANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            ' set appearance for cell elements that have been marked as 'Hot' for tracking
            PVANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PVANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            PVANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' Each column is first made editable and put into T1, then chosen by its lower-cased
            ' key, so "VNR" and "vnr" match alike. Any column other than vnr, vwe and bez is
            ' hidden and removed from the column chooser, so the user cannot show it again.
            columnEnumerator = band.Columns.GetEnumerator
            Do While columnEnumerator.MoveNext
                With columnEnumerator.Current
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    .Group = band.Groups("T1")
                    Select Case .Key.ToLower
                        Case "vnr"
                            .Header.Caption = "Variable"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 80
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .MaxLength = 10
                            If Not BAR_Global.ZEBRA_EIN Then
                                .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                            .TabStop = True
                        Case "vwe"
                            .Header.Caption = "Wert"
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 80
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' N3 shows three decimals in the current culture's separators, e.g.
                            ' 1234.5 appears as 1,234.500 where the comma groups thousands. The
                            ' mask matches it: an optional sign, up to nine integer digits and
                            ' three decimals.
                            .Format = "N3"
                            .MaskInput = "-nnn,nnn,nnn.nnn"
                            If Not BAR_Global.ZEBRA_EIN Then
                                .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                            .TabStop = True
                        Case "bez"
                            .Header.Caption = "Bezeichnung"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 400
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .MaxLength = 80
                            If Not BAR_Global.ZEBRA_EIN Then
                                .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                            .TabStop = True
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                End With
            Loop

            ' Fixes the visible order VNR, VWE, BEZ at positions 0, 1 and 2. If the bound table
            ' lacks one of these keys, the lookup throws and the Catch below ends the handler.
            Dim X As Int32
            X = 0
            e.Layout.Bands(0).Columns("VNR").Header.VisiblePosition = X
            X = X + 1
            e.Layout.Bands(0).Columns("VWE").Header.VisiblePosition = X
            X = X + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = X
            X = X + 1

        Catch ex As Exception
            ' On any error, the exception and stack trace are passed to Fehlermeldung and the
            ' handler returns. The active-row colours, saved layout and translation further down
            ' are then not applied.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try


        ' Only in zebra mode does every band get the BAR_Global active-row colours. The
        ' active-cell back colour set after this block applies in both modes.
        If ZEBRA_EIN Then
            'Grid
            Try
                Dim GBEnum = PVANZ.DisplayLayout.Bands.GetEnumerator
                While GBEnum.MoveNext
                    Dim GB As Infragistics.Win.UltraWinGrid.UltraGridBand = GBEnum.Current
                    With GB.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                End While
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try
        End If
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        'Layout laden
        If PVANZ.iBSLayoutVerwalten Then
            PVANZ.iBSLayoutLaden()
        End If

        'Grid übersetzen
        iBSTranslate.iBSTranslateGrid(PVANZ)

    End Sub

    Private Sub L_ZEIGE_PV()

        ' SUANZ is bound to an empty four-column table first. If the method leaves early, the grid
        ' shows the columns and no rows.
        SUANZ.DataSource = Nothing
        SUANZ.DisplayLayout.ValueLists.Clear()

        ' Table definieren
        Dim dt As New DataTable

        dt.Columns.Add("POV", GetType(String))
        dt.Columns.Add("BEZ", GetType(String))
        dt.Columns.Add("ANS", GetType(String))
        dt.Columns.Add("ART", GetType(String))

        SUANZ.DataSource = dt

        '---------------------------------------

        Dim cmd As New Odbc.OdbcCommand
        Dim Stamm As String

        'Aus Kabtl lesen
        '----------------
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' LIKE '%#%' selects only STAMM values that contain '#'. Sorting by STAMM puts equal
            ' values next to each other, which the de-duplicating loop below relies on.
            cmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND STAMM LIKE ? ORDER BY STAMM ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = "%#%"

            cmd.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmd
            ' dtKABTL is replaced by a fresh DataTable, so Fill builds its schema and rows from
            ' this query alone.
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            ' An empty result shows a one-button information box through ASKText and ASK, then
            ' returns, leaving SUANZ empty. While StartMerker is True no box appears, and the
            ' method goes on to bind an empty table and switch the grids.
            If dtKABTL.Rows.Count = 0 Then
                If Not StartMerker Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es sind keine Projektvariablen vorhanden!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    Call ASK()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub calls above, so the command is
            ' always disposed here.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' /Aus Kabtl lesen
        '-----------------

        SUANZ.DataSource = Nothing
        SUANZ.DisplayLayout.ValueLists.Clear()

        'Table füllen
        '-------------
        Stamm = ""

        Try
            For I As Integer = 0 To dtKABTL.Rows.Count - 1

                ' Skips a row whose trimmed STAMM equals the last one added. Because rows arrive
                ' sorted, each distinct STAMM gives exactly one row, taken from the first record.
                ' For example, STAMM values A#1, A#1 and B#2 yield two rows.
                If Stamm = iBSStr(dtKABTL.Rows(I).Item("STAMM")).Trim Then
                    Continue For
                End If

                Dim DT_DAT As DataRow = dt.NewRow
                Dim AnsatzKOS As String
                AnsatzKOS = ""
                ' KOS is shown with four decimals and thousands grouping plus " €". For example,
                ' 1234.5 gives "1,234.5000 €" and 0 gives "0.0000 €", because the last integer
                ' digit is a 0 placeholder.
                AnsatzKOS = iBSDec(dtKABTL.Rows(I).Item("KOS")).ToString("###,###,###,##0.0000")
                AnsatzKOS += " €"
                DT_DAT.Item("POV") = iBSStr(dtKABTL.Rows(I).Item("STAMM")).Trim
                DT_DAT.Item("BEZ") = iBSStr(dtKABTL.Rows(I).Item("BEZ")).Trim
                DT_DAT.Item("ANS") = AnsatzKOS
                DT_DAT.Item("ART") = "PV"
                dt.Rows.Add(DT_DAT)

                Stamm = iBSStr(dtKABTL.Rows(I).Item("STAMM")).Trim
            Next

            'Table zuweisen
            '---------------
            POANZ.Hide()
            SUANZ.Show()
            SUANZ.DataSource = dt

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

    End Sub

    Public Sub L_HOLE_PS()

        Dim cmdCmd As Odbc.OdbcCommand
        Dim I As Int32
        Dim ANZ_O As Int32 = 0
        Dim ANZ_M As Int32 = 0
        Dim ANZ_Z As Int32 = 0
        ' ANZ_O counts every position that is not skipped, and each of them adds to exactly one of
        ' ANZ_P, ANZ_M or ANZ_Z, so ANZ_O = ANZ_P + ANZ_M + ANZ_Z.
        Dim ANZ_P As Int32 = 0    'Positionen ohne EP-Kalk und EP-Ziel
        Dim WKAL_GP_H As Double

        'Alle oberen Zahlen zunächst löschen
        cmdCmd = New Odbc.OdbcCommand

        Try
            cmdCmd.Connection = cnnPGMKAIBS
            cmdCmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? ORDER BY OZ"
            cmdCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' KZ_STUFE is bound as False through DBZugriff.MacheCmdParameterBool. Only rows whose
            ' OZ sorts after the fixed comparison string are read, in OZ order.
            DBZugriff.MacheCmdParameterBool(cmdCmd, "KZ_STUFE", False)
            cmdCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            cmdCmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdCmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' These are class-level totals. Resetting them here keeps repeated calls from adding
            ' onto the previous result.
            PR_GES_H = 0
            PR_GES_B = 0


            For I = 0 To dtKABPOS.Rows.Count - 1

                ' After KAS113_LSHIFT is called with the row's OZ, G_IND is tested. Rows where it
                ' equals "HT" are neither counted nor summed.
                Call KAS113.KAS113_LSHIFT(iBSStr(dtKABPOS.Rows(I).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                If G_IND = "HT" Then
                    Continue For
                End If

                ANZ_O += 1

                ' Both EP_KAL and EP_ZIEL zero counts as ANZ_P; only EP_ZIEL zero counts as ANZ_M;
                ' any non-zero EP_ZIEL counts as ANZ_Z whatever EP_KAL is. For example, EP_KAL 0
                ' with EP_ZIEL 5 counts as ANZ_Z.
                If iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")) = 0 And iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")) = 0 Then
                    ANZ_P += 1
                ElseIf iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")) = 0 Then
                    ANZ_M += 1
                Else
                    ANZ_Z += 1
                End If

                ' A position with zero GP_KAL adds no hours. Otherwise hours are STD_VOR ×
                ' LV_MENGE, rounded to two decimals with halves away from zero. For example, 1.25
                ' × 3 = 3.75, and 0.125 × 1 becomes 0.13.
                If iBSDec(dtKABPOS.Rows(I).Item("GP_KAL")) = 0 Then
                    WKAL_GP_H = 0
                Else
                    WKAL_GP_H = Math.Round(iBSDec(dtKABPOS.Rows(I).Item("STD_VOR")) * iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)

                End If

                PR_GES_H += WKAL_GP_H
                ' Costs are added unrounded; only the display below rounds them to two decimals.
                PR_GES_B += iBSDec(dtKABPOS.Rows(I).Item("GP_KAL"))

            Next

            GESAMT_H.Value = PR_GES_H.ToString("###,###,###,##0.00") & " h"
            GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") & " €"
            ANZ_OZ.Value = ANZ_O
            ANZ_PM.Value = ANZ_M
            ANZ_PZ.Value = ANZ_Z
            ANZ_PO.Value = ANZ_P

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not cmdCmd Is Nothing Then
                cmdCmd.Dispose()
            End If
        End Try

        ' Reached only when no exception occurred, since the Catch returns first.
        OZANZ.Focus()

    End Sub
    Private Sub L_TLINI()

        ' StartMerker stays True while the table is built, which keeps L_ZEIGE_PV from showing its
        ' empty-result box. It is reset at the end of the normal path only; the Catch returns
        ' before that line.
        StartMerker = True

        TLEIN.DisplayLayout.ValueLists.Clear()

        ' Table definieren
        Dim dt As New DataTable

        dt.Columns.Add("NR_", GetType(String))
        dt.Columns.Add("ART", GetType(String))
        dt.Columns.Add("SNR", GetType(String))
        dt.Columns.Add("BEZ", GetType(String))
        dt.Columns.Add("ME_", GetType(String))
        dt.Columns.Add("KA1", GetType(String))
        dt.Columns.Add("KA2", GetType(String))
        dt.Columns.Add("KA3", GetType(String))
        dt.Columns.Add("KA4", GetType(String))
        dt.Columns.Add("KA5", GetType(String))
        dt.Columns.Add("KA6", GetType(String))
        dt.Columns.Add("KA7", GetType(String))
        dt.Columns.Add("KA8", GetType(String))
        dt.Columns.Add("KA9", GetType(String))
        dt.Columns.Add("RAF", GetType(String))
        dt.Columns.Add("RAL", GetType(String))
        dt.Columns.Add("STD", GetType(String))
        dt.Columns.Add("EPS", GetType(String))
        dt.Columns.Add("KOX", GetType(String))
        dt.Columns.Add("ZUL", GetType(String))
        dt.Columns.Add("EP_", GetType(String))
        dt.Columns.Add("FAK", GetType(Decimal))
        dt.Columns.Add("LEI", GetType(Decimal))
        dt.Columns.Add("K1B", GetType(Decimal))
        dt.Columns.Add("K2B", GetType(Decimal))
        dt.Columns.Add("K3B", GetType(Decimal))
        dt.Columns.Add("K4B", GetType(Decimal))
        dt.Columns.Add("K5B", GetType(Decimal))
        dt.Columns.Add("K6B", GetType(Decimal))
        dt.Columns.Add("K7B", GetType(Decimal))
        dt.Columns.Add("K8B", GetType(Decimal))
        dt.Columns.Add("K9B", GetType(Decimal))

        'Table füllen
        '-------------

        If TLVorgabe = 0 Then
            ' TLVorgabe of zero is replaced by 99 in the field itself, so later calls also use 99.
            ' Any other value gives that many rows, numbered from 1, and a negative value gives
            ' none.
            TLVorgabe = 99
        End If
        Try
            For I As Integer = 1 To TLVorgabe
                Dim DT_DAT As DataRow = dt.NewRow
                ' NR_ holds the running number as text, e.g. "1", "2", … "99".
                DT_DAT.Item("NR_") = I.ToString("###")

                DT_DAT.Item("ART") = ""
                DT_DAT.Item("SNR") = ""
                DT_DAT.Item("BEZ") = vbNullString
                DT_DAT.Item("ME_") = ""
                DT_DAT.Item("KA1") = ""
                DT_DAT.Item("KA2") = ""
                DT_DAT.Item("KA3") = ""
                DT_DAT.Item("KA4") = ""
                DT_DAT.Item("KA5") = ""
                DT_DAT.Item("KA6") = ""
                DT_DAT.Item("KA7") = ""
                DT_DAT.Item("KA8") = ""
                DT_DAT.Item("KA9") = ""
                DT_DAT.Item("RAF") = ""
                DT_DAT.Item("RAL") = ""
                DT_DAT.Item("STD") = ""
                DT_DAT.Item("EPS") = ""
                DT_DAT.Item("KOX") = ""
                DT_DAT.Item("ZUL") = ""
                DT_DAT.Item("EP_") = ""
                ' FAK and LEI start at 1 and K1B–K9B at 0. The integers are stored as Decimal
                ' because of their column types.
                DT_DAT.Item("FAK") = 1
                DT_DAT.Item("LEI") = 1
                DT_DAT.Item("K1B") = 0
                DT_DAT.Item("K2B") = 0
                DT_DAT.Item("K3B") = 0
                DT_DAT.Item("K4B") = 0
                DT_DAT.Item("K5B") = 0
                DT_DAT.Item("K6B") = 0
                DT_DAT.Item("K7B") = 0
                DT_DAT.Item("K8B") = 0
                DT_DAT.Item("K9B") = 0

                dt.Rows.Add(DT_DAT)
            Next


            TLEIN.DataSource = dt

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
        End Try  '31.08.2020

        StartMerker = False

    End Sub
    Private Sub L_TLINI_TLEKT()

        ' Uses the same StartMerker rule as L_TLINI: True during the build, reset only on the
        ' normal path.
        StartMerker = True

        TLEKT.DisplayLayout.ValueLists.Clear()

        ' Table definieren
        Dim dt As New DataTable

        dt.Columns.Add("TNR", GetType(String))
        dt.Columns.Add("SNR", GetType(String))
        dt.Columns.Add("BEZ", GetType(String))
        dt.Columns.Add("ME_", GetType(String))
        dt.Columns.Add("RAF", GetType(String))
        dt.Columns.Add("RAL", GetType(String))
        dt.Columns.Add("F8_", GetType(String))
        dt.Columns.Add("STD", GetType(Decimal))
        dt.Columns.Add("EP_", GetType(Decimal))
        dt.Columns.Add("FAK", GetType(Decimal))
        dt.Columns.Add("LEI", GetType(Decimal))

        'Table füllen
        '-------------
        Try
            ' Always builds 99 rows, whatever TLVorgabe is. TNR steps by ten (10, 20, … 990) and
            ' is stored as text in its string column.
            For I As Integer = 1 To 99
                Dim DT_DAT As DataRow = dt.NewRow
                DT_DAT.Item("TNR") = (I * 10)
                DT_DAT.Item("SNR") = ""
                DT_DAT.Item("BEZ") = vbNullString
                DT_DAT.Item("ME_") = ""
                DT_DAT.Item("RAF") = ""
                DT_DAT.Item("RAL") = ""
                DT_DAT.Item("F8_") = ""
                ' STD and EP_ start at 0 and FAK and LEI at 1, matching the defaults used for
                ' TLEIN.
                DT_DAT.Item("STD") = 0
                DT_DAT.Item("EP_") = 0
                DT_DAT.Item("FAK") = 1
                DT_DAT.Item("LEI") = 1

                dt.Rows.Add(DT_DAT)
            Next

            TLEKT.DataSource = dt

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
        End Try  '31.08.2020

        StartMerker = False

    End Sub

End Class
