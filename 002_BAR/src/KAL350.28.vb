' Part of the KAL350 form: sets up the FFANZ grid, which lists requests with a single editable
' check-box column, and loads the KABPRA rows for the current firm and project into the REANZ
' grid. L_HOLE_RN reads KABPRA through daKABPRA, keeps only the cost centre chosen in DD_KTR,
' builds a separate string table from the rows and binds it to REANZ. It sets Hole_RN_Merker only
' when that binding succeeds. While reading, rows of type A or T whose ABNR is zero can raise an
' ASK dialog; the answer comes back in DollarStatus and may copy AZNR into ABNR and write the row
' to the database at once. Errors in either routine are reported through Fehlermeldung and end
' that routine early.
Imports GL
Imports GL.GLModule
Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports iBSProtokollGenerator

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm


    'Die Größe des GRID anpassen
    Private Sub FFANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FFANZ.InitializeLayout
        ' With zebra striping on, colours come from iBSuGrid_InitFarben and the per-column colour
        ' settings below are skipped; without it, solid cell and row borders are drawn and each
        ' column gets its own fixed colours.
        If BAR_Global.ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(FFANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            FFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            FFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            FFANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            ' Only the first band is configured; all columns go into one group T1 with a hidden
            ' header on a single level, so the grid shows one flat row per record.
            Dim NBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            NBand.LevelCount = 1
            'Grouping Ebenen
            NBand.Groups.Clear()
            NBand.GroupHeadersVisible = False
            NBand.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the rest of the grid area, and with MaxSelectedRows at 1 the user
            ' can select at most one row at a time.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            FFANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            FFANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' MARK__ is looked up by key before the loop; if the bound data has no such column the
            ' lookup throws, and the catch ends the routine before the active-row colours, the
            ' saved layout and the translation are applied.
            NBand.Columns("MARK__").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            NBand.Columns("MARK__").Group = NBand.Groups("T1")
            NBand.Columns("MARK__").Level = 0
            Dim aColumn As UltraGridColumn
            Dim colEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = NBand.Columns.GetEnumerator()
            ' Every column is first disabled for input and put into group T1; the Select Case then
            ' re-enables only the mark column and gives the five known columns their captions,
            ' widths and alignment.
            While colEnum.MoveNext()
                aColumn = colEnum.Current

                'Objekte/Attribute
                'nicht veränderlich
                aColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                aColumn.Group = NBand.Groups("T1")
                ' Keys are compared in lower case, so a column keyed Anf_Nr still matches anf_nr.
                Select Case aColumn.Key.ToLower
                    Case "mark__"
                        aColumn.Header.Caption = ""
                        aColumn.Header.Appearance.Image = My.Resources.opts_16
                        aColumn.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.Header.ToolTipText = "Es werden nur markierte Anforderungen berücksichtigt!"
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        aColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        aColumn.Width = 20
                        ' This is the only column left editable, so ticking a request is the only
                        ' change the user can make in FFANZ.
                        aColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            aColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            aColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0
                        aColumn.TabStop = True
                    Case "anf_nr"
                        aColumn.Header.Caption = "Anf-Nr."
                        aColumn.Width = 35
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.Header.ToolTipText = ""
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            aColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            aColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0
                    Case "anz_nr"
                        aColumn.Header.Caption = "Anz-Nr."
                        aColumn.Width = 35
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.Header.ToolTipText = ""
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            aColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            aColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0
                    Case "gew_nr"
                        aColumn.Header.Caption = "Gew."
                        aColumn.Width = 35
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        aColumn.Header.ToolTipText = ""

                        If BAR_Global.ZEBRA_EIN = False Then
                            aColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            aColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0

                    Case "anf_eu"
                        aColumn.Header.Caption = "Forderung €"
                        aColumn.Width = 100
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.Header.ToolTipText = ""
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' This is a three-section .NET format (positive; negative; zero): 1234.5
                        ' shows as 1,234.50, -1234.5 as -1,234.50, and 0 as an empty cell because
                        ' the zero section is a lone #.
                        aColumn.Format = "###,###,##0.00;-###,###,##0.00;#"
                        aColumn.MaskInput = "-nnn,nnn,nnn.nn"
                        If BAR_Global.ZEBRA_EIN = False Then
                            aColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            aColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0
                    Case "bel_da"
                        aColumn.Header.Caption = "Vom"
                        aColumn.Width = 80
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.Header.ToolTipText = ""
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If BAR_Global.ZEBRA_EIN = False Then
                            aColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            aColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0
                    ' Any column not named above is hidden and cannot be brought back through the
                    ' column chooser.
                    Case Else
                        aColumn.Hidden = True
                        aColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End While
            ' Positions follow the order of these lines, from MARK__ at 0 to BEL_DA at 5; a
            ' missing key throws here as well and ends up in the catch.
            Dim zLfd As Integer = 0 'für die Reihenfolge der Column
            e.Layout.Bands(0).Columns("MARK__").Header.VisiblePosition = zLfd : zLfd += 1
            e.Layout.Bands(0).Columns("ANF_NR").Header.VisiblePosition = zLfd : zLfd += 1
            e.Layout.Bands(0).Columns("ANZ_NR").Header.VisiblePosition = zLfd : zLfd += 1
            e.Layout.Bands(0).Columns("GEW_NR").Header.VisiblePosition = zLfd : zLfd += 1
            e.Layout.Bands(0).Columns("ANF_EU").Header.VisiblePosition = zLfd : zLfd += 1
            e.Layout.Bands(0).Columns("BEL_DA").Header.VisiblePosition = zLfd : zLfd += 1


            ' Summaries go into a captionless footer below the rows; this only sets the footer's
            ' look, and no summary is added in this routine.
            e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = Farbe_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = Farbe_WIF_H

        Catch ex As Exception
            ' The error is reported and the routine returns, leaving the grid only partly
            ' configured.
            Dim st As New StackTrace()
            Dim frage As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try


        ' Active-row colours are set only in zebra mode, on every band of the layout.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                Dim aBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each aBand In FFANZ.DisplayLayout.Bands
                    With aBand.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex2 As Exception
                Dim st As New StackTrace()
                Dim frage As Fehlermeldung = New Fehlermeldung(st, ex2, False, "")
                Exit Sub
            End Try
        End If

        ' Loading the saved layout and translating the grid run after all the settings above, so
        ' whatever they apply is not overwritten by them.
        If FFANZ.iBSLayoutVerwalten = True Then FFANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(FFANZ)

    End Sub

    Private Sub L_HOLE_RN()

        Dim Eingabe_Kostenstelle As String = ""
        If DD_KTR.Value = "" Then
            Eingabe_Kostenstelle = "0"
        Else
            Eingabe_Kostenstelle = DD_KTR.Value
        End If

        ' REANZ is unbound first, so it stays empty when the read fails or finds no rows.
        REANZ.DataSource = Nothing

        Dim cmdKABPRA As New OdbcCommand
        Try
            cmdKABPRA.Connection = cnnPGMKAIBS
            ' Rows come sorted by KTR ascending and, within one cost centre, by AZNR descending,
            ' so the highest AZNR of each KTR is listed first.
            cmdKABPRA.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY KTR ASC, AZNR DESC"
            cmdKABPRA.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPRA.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdKABPRA.CommandType = CommandType.Text
            daKABPRA.SelectCommand = cmdKABPRA
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
            ' With no rows the routine returns before Hole_RN_Merker is set.
            If dtKABPRA.Rows.Count = 0 Then
                cmdKABPRA.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frage As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            cmdKABPRA.Dispose()
            Exit Sub
        Finally
        End Try

        ' The builder derives insert, update and delete commands from the SELECT, passing True so
        ' that parameters are named after columns; the loop below relies on the update command to
        ' write synced ABNR values back.
        Dim cmB As OdbcCommandBuilder = New OdbcCommandBuilder(daKABPRA)
        daKABPRA.InsertCommand = cmB.GetInsertCommand(True)
        daKABPRA.UpdateCommand = cmB.GetUpdateCommand(True)
        daKABPRA.DeleteCommand = cmB.GetDeleteCommand(True)

        ' This display table for REANZ is separate from dtKABPRA, so edits in REANZ are not
        ' written back through daKABPRA; all six columns are strings, so numbers such as AZNR are
        ' stored as text.
        Dim daTableRE As New DataTable
        With daTableRE
            .Columns.Add("AZNR", GetType(System.String))
            .Columns.Add("BNR", GetType(System.String))
            .Columns.Add("TEXT", GetType(System.String))
            .Columns.Add("BUCH", GetType(System.String))
            .Columns.Add("KTR", GetType(System.String))
            .Columns.Add("ABNR", GetType(System.String))
        End With

        Dim NextNummer As Boolean = False
        Dim NewNummer As Integer = 0

        Dim IdxAZNR As Integer = 0
        Dim IdxBNR As String = ""
        Dim IdxABNR_Anzeige As String = ""
        Dim IdxABNR As String = ""
        Dim FIBUCHMerkerZ As Boolean = False
        ' The flag is a local copy, so an answer given in this run does not change FIBUCHMerker;
        ' the dialog is skipped from the first row only when FIBUCHMerker is already True.
        If FIBUCHMerker = True Then FIBUCHMerkerZ = True
        Dim ToOn As Boolean = True


        Try
            For i As Integer = 0 To dtKABPRA.Rows.Count - 1

                ToOn = True
                ' With a cost centre chosen, rows with another KTR are skipped: DD_KTR 20 lists
                ' only rows whose trimmed KTR is 20, and an empty DD_KTR lists every row.
                If DD_KTR.Value <> "" And iBSStr(dtKABPRA.Rows(i)("KTR")).Trim <> DD_KTR.Value Then ToOn = False

                If ToOn = True Then
                    If IdxAZNR = 0 Then IdxAZNR = iBSInt(dtKABPRA.Rows(i)("AZNR"))
                    NewNummer = iBSInt(dtKABPRA.Rows(i)("AZNR"))
                    IdxBNR = iBSStr(dtKABPRA.Rows(i)("BNR")).Trim
                    Eingabe_Kostenstelle = iBSStr(dtKABPRA.Rows(i)("KTR")).Trim
                    IdxABNR = iBSStr(dtKABPRA.Rows(i)("ABNR")).Trim
                    ' H_ABNR is only ever raised here and never reset, so it holds the largest
                    ' ABNR of the listed rows and of any earlier call.
                    If iBSInt(IdxABNR) > H_ABNR Then H_ABNR = iBSInt(IdxABNR)
                    ' Display text: ABNR 0 shows only TEXT, while ABNR 3 with TEXT Abschlag shows
                    ' as 3. Abschlag.
                    If iBSInt(dtKABPRA.Rows(i)("ABNR")) = 0 Then
                        IdxABNR_Anzeige = iBSStr(dtKABPRA.Rows(i)("TEXT")).Trim
                    Else
                        IdxABNR_Anzeige = iBSInt(dtKABPRA.Rows(i)("ABNR")) & ". " & iBSStr(dtKABPRA.Rows(i)("TEXT")).Trim
                    End If
                    If iBSInt(dtKABPRA.Rows(i)("ABNR")) = 0 Then
                        ' Only rows of ART A or T with ABNR 0 are checked; IdxABNR and the display
                        ' text were read before this point, so a row synced below is still listed
                        ' with 0 and its plain TEXT.
                        If iBSStr(dtKABPRA.Rows(i)("ART")).Trim = "A" Or iBSStr(dtKABPRA.Rows(i)("ART")).Trim = "T" Then
                            ' Once the user picks "Nicht mehr Warnen" (status 2) or sync (status
                            ' 3), later zero-number rows in this run are not asked about again.
                            ' With sync chosen, they are only synced while DollarStatus still
                            ' holds 3. The 999 warning below keeps a chosen sync status, so it
                            ' does not end the automatic sync.
                            If FIBUCHMerkerZ = True Then
                                ' Each synced row gets AZNR copied into ABNR, and Update writes
                                ' that pending change to KABPRA immediately, one row at a time.
                                If DollarStatus = 3 Then
                                    dtKABPRA.Rows(i)("ABNR") = dtKABPRA.Rows(i)("AZNR")
                                    daKABPRA.Update(dtKABPRA)
                                End If
                            Else
                                ASKText = ""
                                PutItemID(ASKText, "T0", "In der 'Abschlagsrechnung' oder 'Teilschlußrechnung' mit der Belegnummer:")
                                PutItemID(ASKText, "T1", IdxBNR)
                                PutItemID(ASKText, "T2", "ist die Abschlagsnummer = 0!")
                                PutItemID(ASKText, "T3", "")
                                PutItemID(ASKText, "T4", "")
                                PutItemID(ASKText, "T5", "")
                                PutItemID(ASKText, "B0", "OK")
                                PutItemID(ASKText, "B1", "Nicht mehr Warnen")
                                PutItemID(ASKText, "B2", "'Abschlagsnummer' mit 'AZ Nummer' [=Lfd.Nummer] synchronisieren")
                                PutItemID(ASKText, "B3", "")
                                PutItemID(ASKText, "B4", "")
                                PutItemID(ASKText, "B5", "")
                                PutItemID(ASKText, "BI", "W")
                                ' DollarStatus is cleared before ASK so that the value read
                                ' afterwards is the answer to this dialog: 2 means Nicht mehr
                                ' Warnen and 3 means the sync button.
                                DollarStatus = 0
                                ASK()
                                If DollarStatus = 2 Then
                                    FIBUCHMerkerZ = True
                                ElseIf DollarStatus = 3 Then
                                    FIBUCHMerkerZ = True
                                    ' After the copy, the 999 check below sees the new ABNR, so an
                                    ' ART A row with AZNR 999 raises the 999 warning right after
                                    ' being synced.
                                    dtKABPRA.Rows(i)("ABNR") = dtKABPRA.Rows(i)("AZNR")
                                    daKABPRA.Update(dtKABPRA)
                                End If
                            End If
                        End If
                    End If

                    ' This warning appears for each listed ART A row whose ABNR is 999; it offers
                    ' only OK and cannot be silenced for later rows.
                    If iBSStr(dtKABPRA.Rows(i)("ART")).Trim = "A" And iBSInt(dtKABPRA.Rows(i)("ABNR")) = 999 Then
                        ASKText = ""
                        Dim SyncAktiv As Boolean = (DollarStatus = 3)
                        PutItemID(ASKText, "T0", "In der 'Abschlagsrechnung' mit der Belegnummer '" & IdxBNR & "' ist die Abschlagsnummer = 999 [999=Schlußrechnungen]!")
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
                        If SyncAktiv Then DollarStatus = 3
                    End If

                    ' BUCH is always left empty; KTR and ABNR are the trimmed values read from
                    ' this row.
                    daTableRE.Rows.Add(New Object() {NewNummer, IdxBNR, IdxABNR_Anzeige, "", Eingabe_Kostenstelle, IdxABNR})
                End If

            Next

        Catch ex As Exception
            ' A failure in the middle of the loop ends the routine without binding REANZ, but ABNR
            ' values already synced stay written to KABPRA.
            Dim st As New StackTrace()
            Dim frage As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            cmdKABPRA.Dispose()
            Exit Sub
        End Try

        If Not cmdKABPRA Is Nothing Then cmdKABPRA.Dispose()

        ' Hole_RN_Merker is set only on this path, after REANZ has been shown and bound.
        REANZ.Show()
        REANZ.DataSource = daTableRE
        Hole_RN_Merker = True
    End Sub

    Private Sub REANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles REANZ.AfterRowRegionScroll
        ' Any scroll of REANZ sets ScrollenAktiv, and this handler only ever sets it to True.
        ScrollenAktiv = True
    End Sub


End Class
