' Sets up the BLANZ grid and loads KABPOS positions into OZANZ, either as a flat list or as a tree
' grouped by the first outline level. L_OZ_LESEN queries KABPOS over ODBC into dtKABPOS and sets
' DollarStatus to -1 when there is nothing to show, so the callers stop. L_OZ_LIST then adds
' formatted display columns to dtKABPOS, and L_OZ_TREE1 copies the rows into a two-table DataSet.
' Both split each OZ with KAS113_LSHIFT into the shared G_ globals, drive the UPB progress bar and
' the status text, and rely on L_PB_ANZ to start and stop the progress display.
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '2020-04-01 Aufmaßblatt-Auswahl
    '-------------------------------------------------------------------------
    ' POS-ANZEIGE -
    '-------------------------------------------------------------------------

    '*****************************************************************************************************************************
    ' LAYOUT VON BLANZ - INITIALISIEREN
    '*****************************************************************************************************************************
    Private Sub BLANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout

        ' SPALTEN ALS ZEBRA DARSTELLEN
        iBS_SetStatusText("")
        Me.Refresh()
        ' In zebra mode iBSuGrid_InitFarben supplies alternating colours; otherwise solid cell and
        ' row borders are used, and each visible column gets the TLANZ colours further down.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(Me.BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.BLANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid    'WIE IN ALTEN VERSIONEN
            Me.BLANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            Me.BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Dim band As UltraGridBand

        Try

            ' Only band 0 is styled, as one level with one hidden-header group T1, so every
            ' visible column sits on a single row line.
            band = e.Layout.Bands(0)
            band.LevelCount = 1     'BAUMSTRUKTUR

            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Shows empty filler rows, so a grid with few or no rows still looks like a list.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True                          'AUCH EINE LEERE ZEILE WIRD ALS ZEILE DARGESTELLT
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            '***** MIT BILD
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' NUR EINE ZEILE SELEKTIEREN
            e.Layout.Override.MaxSelectedRows = 1

            '2020-04-01
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            ' AKT is made a checkbox before the column loop, which later re-enables it as the only
            ' editable cell.
            band.Columns("AKT").Style = ColumnStyle.CheckBox
            band.Columns("AKT").Group = band.Groups("T1")
            band.Columns("AKT").Level = 0

            'ZEILE MIT KLICK FARBIG MARKIEREN
            BLANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            BLANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            BLANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            'ZEILE MIT MAUS FARBIG MARKIEREN
            'HOTTRACK
            Me.BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue  'NUR HINTERGRUNDFARBE WIRD GEÄNDERT !!!
            Me.BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Me.BLANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' Every column is first disabled and moved into T1. Only BNR, TEX and AKT are then
            ' configured; every other key is hidden and removed from the column chooser.
            For Each col As UltraGridColumn In band.Columns
                col.CellActivation = Activation.Disabled
                col.Group = band.Groups("T1")

                Select Case col.Key.ToLower
                    Case "bnr"
                        ' The BNR header shows the row count of dtKABMEK, not of the grid's own
                        ' rows, so dtKABMEK must already be filled when the layout initialises;
                        ' for example, 4 rows gives the caption "4".
                        col.Header.Caption = dtKABMEK.Rows.Count
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "tex"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "akt"
                        col.Header.Caption = ""
                        col.Header.Appearance.Image = My.Resources.opts_16
                        col.Header.Appearance.ImageHAlign = HAlign.Center
                        col.Header.ToolTipText = "Aktiviert: Dieses Aufmaßblatt wird in der Mengenermittlung berücksichtigt."
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.Width = 20
                        ' Overrides the Disabled set at the top of the loop, so the checkbox can
                        ' be toggled while BNR and TEX stay read-only.
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = True
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            ' Positions are set in order BNR, TEX, AKT as 0, 1, 2, so the visible order does not
            ' depend on the column order of the data source.
            Dim _visiblepos As Integer = 0      'DEN GANZE SPALTEN MÜSSEN LÜCKENLOS POSITIONIERT WERDEN VisiblePos = 0,1,2,3....ANFANGEN

            e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = _visiblepos
            _visiblepos += 1
            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = _visiblepos
            _visiblepos += 1
            e.Layout.Bands(0).Columns("AKT").Header.VisiblePosition = _visiblepos
            _visiblepos += 1

        Catch ex As Exception
            ' Any layout error is logged and ends the handler, which also skips the active-row
            ' colours, the layout loading and the grid translation below.
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub

        End Try

        ' Active-row colours are applied to every band, but only in zebra mode; the non-zebra path
        ' keeps the grid's default active-row look.
        If ZEBRA_EIN = True Then

            'FARBIGE ZEILEN (ZEBRA)

            Try

                For Each _band As UltraGridBand In BLANZ.DisplayLayout.Bands
                    With _band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next _band

            Catch ex As Exception
                Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub

            End Try

        End If


        '''''''''''''''''''''''''''''
        ' LAYOUT WIRD GELADEN
        If BLANZ.iBSLayoutVerwalten = True Then BLANZ.iBSLayoutLaden()
        ' Layout loading and translation come last, so anything they apply is set after all the
        ' defaults above.
        iBSTranslateGrid(BLANZ)


    End Sub


    '******************************************************************
    ' OZ + POSITIONEN ALS LISTE ANZEIGEN (OHNE MENGENERMITTLUNGSTEXTE)
    '******************************************************************
    Private Sub L_OZ_LESEN()

        ' Cleared at the start so an abort left over from an earlier call does not stop the
        ' callers' DollarStatus check.
        DollarStatus = 0    '2008-05-09

        Me.OZANZ.Hide() ' 2020-01-31
        Cursor.Current = Cursors.WaitCursor

        Dim _SQL As New Odbc.OdbcCommand

        _SQL.Parameters.Clear()

        Try

            _SQL.Connection = cnnPGMKAIBS
            ' Reads the project's positions sorted by OZ. A row counts when KZ_MAS_AUS is "F" or
            ' NULL, and its OZ must compare greater than the fixed padded value bound below.
            _SQL.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) ORDER BY OZ"
            _SQL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            _SQL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            _SQL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            _SQL.Parameters.Add("KZ_MAS_AUS", Odbc.OdbcType.Char).Value = "F"
            _SQL.CommandType = CommandType.Text
            daKABPOS.SelectCommand = _SQL
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' With no positions the user gets an OK-only message and the form closes.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
                DollarStatus = 0    '2008-05-09
                ASK()
                ' Set after ASK returns, so the callers' DollarStatus < 0 check ends their work on
                ' a form that is already closing.
                DollarStatus = -1
                Me.Close()
                Exit Sub
            End If

            ' Starts the progress display sized to the number of rows read.
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Catch exSQL As Exception
            ' Errors are only logged, and DollarStatus stays 0. Callers therefore go on with
            ' whatever dtKABPOS holds, which may be the newly created empty table.
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, exSQL)

        Finally
            If Not _SQL Is Nothing Then _SQL.Dispose()

        End Try

    End Sub


    '******************************************************************
    ' OZ + POSITIONEN ALS LISTE ANZEIGEN (OHNE MENGENERMITTLUNGSTEXTE)
    '******************************************************************
    Private Sub L_OZ_LIST()

        ' OZ LESEN
        Call L_OZ_LESEN()
        ' Stops here when L_OZ_LESEN found no positions and closed the form.
        If DollarStatus < 0 Then Exit Sub


        ' CURSOR WAIT
        Cursor.Current = Cursors.WaitCursor

        ' These display-only string columns are added after every fresh read; L_OZ_LESEN always
        ' creates a new table, so they are never added twice.
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("PART", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))
        dtKABPOS.Columns.Add("GP__", GetType(String))


        Dim index As Integer = 0
        Dim nep As String = ""

        ' The loop runs to HITS rather than the table's row count, and each index addresses
        ' dtKABPOS.Rows directly, so HITS must not exceed the number of rows read.
        For indexrow = 0 To HITS - 1

            'UPM
            UPB.PerformStep()
            Dim anzahl As Integer = dtKABPOS.Rows.Count

            ' OZ SPLITTEN
            Call KAS113_LSHIFT(dtKABPOS.Rows(indexrow).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)      '2013-11-21

            ' The status text is refreshed every 100 rows; with 350 rows it appears at rows 100,
            ' 200 and 300. The progress bar still steps on every row.
            index = indexrow Mod 100

            If index = 0 And indexrow > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(indexrow) & "' von'" & CStr(anzahl) & "'] aktiv...")
                Me.Refresh()
            End If

            With dtKABPOS.Rows(indexrow)
                .Item("DROZ") = G_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(indexrow).Item("TEXT")).Trim.Replace(vbCrLf, " ")   'KURZ

                ' Level (KZ_STUFE) rows get blank quantity, unit and price texts, and PART and
                ' GP__ stay DBNull for them.
                If iBSBool(dtKABPOS.Rows(indexrow).Item("KZ_STUFE")) = True Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""  'EP_FAK
                Else
                    'POSARTEN VORHANDEN?
                    nep = ""
                    ' A POSART of "N" or 1 skips the KABPOA lookup, so PART stays empty.
                    If iBSStr(dtKABPOS.Rows(indexrow).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(indexrow).Item("POSART")) = 1 Then
                        'kein POSART-Neupreiseinsatz
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(indexrow).Item("POSART")).Trim, nep)
                    End If
                    .Item("PART") = nep
                    ' Formatting follows the current culture; with comma decimals, 1234.5 becomes
                    ' "1.234,500".
                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(indexrow).Item("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(indexrow).Item("DIM")).Trim
                    .Item("EP__") = iBSDec(dtKABPOS.Rows(indexrow).Item("EP_FAK")).ToString("###,###,##0.00")  'EP_FAK
                    ' A zero price is blanked by comparing the formatted text with "0,00", which
                    ' only matches under a comma-decimal culture. GP__ is never blanked this way.
                    If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    ' GP__ is rounded away from zero; for example, EP_FAK 2.5 × LV_MENGE 0.05 =
                    ' 0.125 gives 0,13, where banker's rounding would give 0,12.
                    .Item("GP__") = System.Math.Round((iBSDec(dtKABPOS.Rows(indexrow).Item("EP_FAK")) * iBSDec(dtKABPOS.Rows(indexrow).Item("LV_MENGE"))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") '2020-03-31
                End If
            End With

        Next   'Beleg

        'LISTENANSICHT
        P_TREE = False

        'Anzeige
        dvKABPOS = New DataView(dtKABPOS)
        ' The data view starts unfiltered and becomes OZANZ's data source, replacing any earlier
        ' list or tree binding.
        dvKABPOS.RowFilter = ""
        Me.OZANZ.DataSource = dvKABPOS

        ' STATUSTEXT
        iBS_SetStatusText("Fertig")
        Me.Refresh()
        Me.OZANZ.Focus()

        ' CURSOR
        Cursor.Current = Cursors.Arrow

        'PROGRESSBAR  (PAUSE EIN)
        Call L_PB_ANZ("AUS", 0)


    End Sub

    ''' <summary>
    ''' Looks up a position type by code and returns "Text", "NEP" or "" through _nep.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _nep As String)
        Dim _SQL As New Odbc.OdbcCommand
        ' Reset first, so any early exit, whether on no match or on an error, leaves "".
        _nep = ""
        Try

            _SQL.Connection = cnnPGMKAIBS
            _SQL.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            _SQL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            _SQL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The same code is matched either as a number against NUMMER or as text against KURZ;
            ' a non-numeric code goes through iBSInt for the NUMMER test.
            _SQL.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            _SQL.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
            _SQL.CommandType = CommandType.Text
            daKABPOA1.SelectCommand = _SQL
            dtKABPOA1 = New DataTable
            daKABPOA1.Fill(dtKABPOA1)
            If dtKABPOA1.Rows.Count = 0 Then Exit Sub

        Catch exSQL As Exception
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, exSQL)
            Exit Sub

        Finally
            If Not _SQL Is Nothing Then _SQL.Dispose()

        End Try
        ' Only the first matching row counts, and NURTEXT wins over NEP when both are set.
        If iBSBool(dtKABPOA1.Rows(0).Item("NURTEXT")) = True Then
            _nep = "Text"
        ElseIf iBSBool(dtKABPOA1.Rows(0).Item("NEP")) = True Then
            _nep = "NEP"
        End If
    End Sub

    Private Sub L_OZ_TREE()

        ' The list view is built directly when the tree view is off; L_OZ_LIST does its own read.
        If P_TREE = False Then
            Call L_OZ_LIST()
        Else
            ' 2006-09-18 ANFANG
            ' OZ LESEN
            Call L_OZ_LESEN()
            ' After a successful read, the builder is chosen from the G_OZST level values as they
            ' stand at this point.
            If DollarStatus < 0 Then Exit Sub

            '2009-06-01
            If G_OZST5 > 0 Then
                ' The first positive value from G_OZST5 down to G_OZST1 picks the builder, so the
                ' deepest configured level decides the tree depth.
                Call L_OZ_TREE5()
            ElseIf G_OZST4 > 0 Then
                Call L_OZ_TREE4()
            ElseIf G_OZST3 > 0 Then
                Call L_OZ_TREE3()
            ElseIf G_OZST2 > 0 Then             '06.09.2016
                Call L_OZ_TREE2()
            ElseIf G_OZST1 > 0 Then
                Call L_OZ_TREE1()
            Else
                ' With no level configured the flat list is built, and it reads KABPOS a second
                ' time.
                Call L_OZ_LIST()            '06.05.2019
            End If

            ' 2006-09-18 ENDE
            Call L_PB_ANZ("AUS", 0)

            ' When the expand toggle is checked, all tree rows start expanded and the button shows
            ' the up icon.
            If tsb_EXPAND.CheckState = CheckState.Checked Then
                OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.Image = My.Resources.up_16
                Me.Refresh()
            End If

        End If

    End Sub

    '***************************************************************
    '
    '***************************************************************

    Private Sub L_OZ_TREE1()

        ' QUELLDATEN FÜR DIE GRUPPENÜBERSCHRIFT
        Try

            ' DS UND RELATION ERZEUGEN
            Dim ds As New DataSet

            ' Parent table st1 holds one row per level-1 group, keyed by S1.
            Dim dt1 As New DataTable
            dt1.TableName = "st1"
            dt1.Columns.Add("S1", GetType(String))
            dt1.Columns.Add("TX", GetType(String))
            dt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt1)

            ' Child table pos holds the positions; S1 points to their group and S0 holds the
            ' position number, plus the index if there is one.
            Dim dt As New DataTable
            dt.TableName = "pos"
            dt.Columns.Add("S1", GetType(String))
            dt.Columns.Add("S0", GetType(String))
            dt.Columns.Add("TX", GetType(String))
            dt.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt)

            ' ANZAHL DER POSITIONEN
            Dim index As Integer    '2013-11-11
            Dim hasext As Integer = 0

            Dim _oz As String = ""
            Dim _tx As String = ""
            Dim _Link As String = ""


            For iPos As Integer = 0 To Me.dtKABPOS.Rows.Count - 1

                ' The progress interval grows with the row count. With 750 rows, Mod 100 gives
                ' updates at 100 through 700. Below 50 rows index is always 0, so every row after
                ' the first updates the bar.
                If Me.dtKABPOS.Rows.Count < 50 Then
                    index = 0
                ElseIf Me.dtKABPOS.Rows.Count < 100 Then
                    index = iPos Mod 10          '2015-01-09
                ElseIf Me.dtKABPOS.Rows.Count < 500 Then
                    index = iPos Mod 50          '2015-01-09
                ElseIf Me.dtKABPOS.Rows.Count < 1000 Then
                    index = iPos Mod 100         '2015-01-09
                ElseIf Me.dtKABPOS.Rows.Count < 2000 Then
                    index = iPos Mod 200         '2016-08-11
                ElseIf Me.dtKABPOS.Rows.Count < 3000 Then
                    index = iPos Mod 300         '2016-08-25
                ElseIf Me.dtKABPOS.Rows.Count < 4000 Then
                    index = iPos Mod 400         '2016-08-25
                ElseIf Me.dtKABPOS.Rows.Count < 5000 Then           '2016-08-11
                    index = iPos Mod 500         '2016-08-25
                Else
                    index = iPos Mod 1000        '2016-08-11
                End If

                If index = 0 And iPos > 0 Then
                    UPB.PerformStep()

                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(iPos) & "' von'" & CStr(Me.dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                ' OZ
                _oz = iBSStr(Me.dtKABPOS.Rows(iPos).Item("OZ"))

                ' NUR NUMMERNKREIS
                If iBSBool(Me.dtKABPOS.Rows(iPos).Item("KZ_STUFE")) = True Then
                    ' Level rows show only their text, with line breaks turned into spaces.
                    _tx = iBSStr(Me.dtKABPOS.Rows(iPos).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                Else
                    'POSITIONSDIMENSION
                    If iBSStr(Me.dtKABPOS.Rows(iPos).Item("DIM")).Trim = "" Then
                        _tx = iBSStr(Me.dtKABPOS.Rows(iPos).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    Else
                        ' A unit is shown as a prefix, for example "[m2] · Wand".
                        _tx = "[" & iBSStr(Me.dtKABPOS.Rows(iPos).Item("DIM")).Trim & "] · " & iBSStr(Me.dtKABPOS.Rows(iPos).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    End If
                    'ab Version 7.2 Neupreise darstellen
                    If iBSDec(Me.dtKABPOS.Rows(iPos).Item("EP_FAK")) = 0 Then
                    ElseIf iBSDec(Me.dtKABPOS.Rows(iPos).Item("PROZENT")) = 0 Then
                        ' A non-zero EP_FAK is added in front. With PROZENT 0, EP_FAK 12.5 and
                        ' unit m2 the text reads "[12,50 €] · [m2] · Wand"; a non-zero PROZENT
                        ' inserts "[x %]" after the price.
                        _tx = "[" & iBSDec(Me.dtKABPOS.Rows(iPos).Item("EP_FAK")).ToString("###,###,##0.00") & " €" & "] · " & _tx
                    Else
                        _tx = "[" & iBSDec(Me.dtKABPOS.Rows(iPos).Item("EP_FAK")).ToString("###,###,##0.00") & " €" & "]" & "[" & iBSDec(Me.dtKABPOS.Rows(iPos).Item("PROZENT")).ToString("##0.00") & " %" & "] · " & _tx
                    End If
                End If

                ' OZ SPLITTEN
                Call KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)      '2013-11-21
                ' The display text starts with the printable OZ from KAS113_LSHIFT, which must run
                ' first for this row.
                _Link = G_DROZ & " · " & _tx


                ' POSITION?
                If G_POS <> "" Then
                    ' A Nothing string compares equal to "" in Visual Basic, so an empty index
                    ' yields only G_POS as S0; otherwise S0 becomes POS_IND.
                    If G_IND = Nothing Then '2017-02-17
                        dt.Rows.Add(G_ST1, G_POS, _Link, _oz)    'POS
                    Else                                        '2017-02-17
                        dt.Rows.Add(G_ST1, G_POS + "_" + G_IND, _Link, _oz)    'POS   2017-02-17
                    End If                                      '2017-02-17
                    hasext = 0
                ElseIf G_ST1 <> "" Then
                    ' Rows with a level-1 part but no position become group headers. Rows with
                    ' neither are not shown in the tree.
                    dt1.Rows.Add(G_ST1, _Link, _oz)               ' NORMAL
                    hasext = 0
                End If
            Next iPos


            '2016-07-30
            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' RELATION ERZEUGEN
            Dim parentColumns() As System.Data.DataColumn = {ds.Tables("st1").Columns("S1")}
            ' The relation links each position to its group through S1, so OZANZ shows positions
            ' nested under their group row.
            Dim childColumns() As System.Data.DataColumn = {ds.Tables("pos").Columns("S1")}
            Dim relS1_S0 As System.Data.DataRelation = New DataRelation("S1_S0", parentColumns, childColumns)
            ' Adding the relation to the DataSet creates a unique constraint on st1.S1 and a
            ' foreign key on pos.S1. A duplicate group or a position without its group throws, and
            ' the catch below shows the flat list instead.
            ds.Relations.Add(relS1_S0)

            Me.OZANZ.DataSource = ds

        Catch ex As Exception
            ' Any failure while building the tree falls back to the list view, which reads KABPOS
            ' again.
            Call L_OZ_LIST()

        Finally

        End Try

    End Sub

End Class
