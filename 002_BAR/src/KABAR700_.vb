' Configures the project grid PRANZ when it initializes, drives the progress bar UPB, and loads
' two tables over ODBC: status rows from KASPST and the global settings row from KAVOR. The grid
' setup reads form state such as ZEBRA_EIN, the colour pairs, HeaderFarbe and HITS, so these must
' be set before the grid is bound. L_HOLE_ST opens and disposes its own connection, while
' L_HOLE_AR runs on the form's cnnPGMKAIBS as it stands and never opens or closes it. L_HOLE_AR
' also parses the keyed DRVOR string into the window position and the archive directory in ARCHIV.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on the grid's InitializeLayout. It applies colours, builds one group T1, configures
    ''' each column by key, sets the column order and zebra active-row colours, then loads a saved
    ''' layout and translates the grid. An exception in either Try block shows an error and leaves
    ''' the method before the saved layout, Show and translation steps.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout

        '.....................................................................................
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        ' Repaints the form so the status text is visible before the layout work starts.
        Refresh()

        ' In zebra mode the colours come from iBSuGrid_InitFarben with the V1/H1 and V3/H3 pairs.
        ' Otherwise the columns get their own colours in the loop below, and only the border and
        ' alignment settings are changed here.
        If ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Zellen-Markierung bei Aktivierung deutlicher machen 
            PRANZ.DisplayLayout.Override.BorderStyleCell = 4 ' ohne Funkrion bei Transparenz 
            PRANZ.DisplayLayout.Override.BorderStyleRow = 4 '.. dito
            PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = 2  ' oben-- -> Mitte 
        End If

        '                                                                                           
        Try
            ' Band 0 gets a single level and a single group T1. Every column is placed in T1
            ' later, so the band shows as one row of columns with no visible group header.
            With e.Layout.Bands(0)
                .LevelCount = 1

                ' Clearing first means a repeated InitializeLayout starts with no groups, so T1 is
                ' not added a second time.
                .Groups.Clear()
                .GroupHeadersVisible = False ' unterdrückt die Anzeige des Bandnamens 

                .Groups.Add("T1")
            End With

            ' nur vorgesehene Columns anzeigen, restliche unterdrücken 
            ' das gilt auch für eine "prog.-gesteuerte Column-Chooser" 
            e.Layout.GroupByBox.Hidden = True       ' Group-By-Area nicht anzeigen 
            ' With ResizeAllColumns the Width values set below are scaled to fill the grid. They
            ' act as relative widths, for example KUBEZ1 at 200 is four times NUMMER at 50.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Row selectors are switched off, so the row selector settings that follow only show
            ' if RowSelectors is switched back on.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.opts_16
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' A click selects the cell. MaxSelectedRows caps a selection at 10000 rows.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            e.Layout.Override.MaxSelectedRows = 10000
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenSiteOrCellActive


            '............................................................................
            ' Colors when the Cell is active 
            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            ' Active cell colours. The selection overlay below uses the same BAR_Global thickness,
            ' so both borders have the same width.
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PRANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            PRANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            ' Colors when it is hot tracking
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            '.............................................................................


            With e.Layout.Bands(0)
                '-------------------------------------------------------------------------------
                .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox ' nur die CheckBox sichtbar
                .Columns("MARK").Group = .Groups("T1")
                .Columns("MARK").Level = 0

                '-------------------------------------------------------------------------------
                Dim Column As UltraWinGrid.UltraGridColumn
                Dim ColumnEnumerator As UltraWinGrid.ColumnEnumerator

                ' Walks every column of band 0. First each column is made read-only and put into
                ' T1, then the lower-cased key selects the settings for the nine known columns.
                ' Any other key is hidden and kept out of the column chooser, so users cannot show
                ' it.
                ColumnEnumerator = .Columns.GetEnumerator
                While (ColumnEnumerator.MoveNext() = True)

                    Column = ColumnEnumerator.Current

                    ' NoEdit is the default for all columns. Only MARK switches back to AllowEdit,
                    ' which makes its checkbox the only editable cell in the grid.
                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    Column.Group = .Groups("T1")

                    ' The key is compared in lower case, so "MARK", "Mark" and "mark" all reach
                    ' the same Case.
                    Select Case Column.Key.ToLower
                        Case "mark"
                            Column.Header.Caption = ""
                            Column.Header.Appearance.Image = My.Resources.opts_16
                            Column.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.ToolTipText = "Aktiviert: Dieses Projekt wird zum Archivieren markiert."

                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe

                            Column.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            Column.Width = 20

                            Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' Without zebra mode, MARK uses the TLANZ colour pair and every other
                            ' shown column uses OZANZ. In zebra mode the colours from
                            ' iBSuGrid_InitFarben apply instead.
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            ' Row filtering is off for MARK, NUMMER, KUBEZ1, ASUMME and ANLAGE. It
                            ' is on for STATUS, KALKULATOR, SUBMISSION and KOSTENSTELLE.
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0
                            ' MARK is the only column whose TabStop is set here.
                            Column.TabStop = True

                            '================================================================================
                        Case "nummer"
                            ' The header shows the value HITS has when the layout is initialized,
                            ' for example HITS = 37 gives "[37]". It does not change later unless
                            ' the layout is initialized again.
                            Column.Header.Caption = "[" & HITS & "]"
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0

                            '================================================================================
                        Case "status"
                            Column.Header.Caption = "Status"
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Column.Level = 0

                            '================================================================================
                        Case "kubez1"
                            Column.Header.Caption = "Baumaßnahme"
                            Column.Width = 200
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0

                            '================================================================================
                        Case "kalkulator"
                            Column.Header.Caption = "Kalkulator"
                            Column.Width = 80
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Column.Level = 0
                            '================================================================================
                        Case "submission"
                            Column.Header.Caption = "Submission"
                            Column.Width = 60
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Column.Level = 0

                            '================================================================================
                        Case "kostenstelle"
                            Column.Header.Caption = "Kostenstelle"
                            Column.Width = 60
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Column.Level = 0

                            '================================================================================
                        Case "asumme"
                            ' Amount columns: the header text is centred and the cell values are
                            ' right-aligned so the digits line up.
                            Column.Header.Caption = "Summe €"
                            Column.Width = 60
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0

                            '================================================================================
                        Case "anlage"
                            ' ANLAGE uses the same alignment as ASUMME.
                            Column.Header.Caption = "Anlage"
                            Column.Width = 60
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Column.Level = 0

                            '================================================================================
                        Case Else
                            ' Every column not listed above is hidden, including columns the data
                            ' source adds later under new keys.
                            Column.Hidden = True '==> siehe auch column.chooser
                            Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                End While

                ' Definition VisiblePosition 
                Dim iPos As Integer = 0

                ' Sets the display order 0 to 8, where KOSTENSTELLE comes before SUBMISSION even
                ' though the Select handles them the other way round. If band 0 lacks any of these
                ' keys, the lookup throws and the Catch below ends the method.
                .Columns("MARK").Header.VisiblePosition = iPos : iPos += 1
                .Columns("NUMMER").Header.VisiblePosition = iPos : iPos += 1
                .Columns("STATUS").Header.VisiblePosition = iPos : iPos += 1
                .Columns("KUBEZ1").Header.VisiblePosition = iPos : iPos += 1
                .Columns("KALKULATOR").Header.VisiblePosition = iPos : iPos += 1
                .Columns("KOSTENSTELLE").Header.VisiblePosition = iPos : iPos += 1
                .Columns("SUBMISSION").Header.VisiblePosition = iPos : iPos += 1
                .Columns("ASUMME").Header.VisiblePosition = iPos : iPos += 1
                .Columns("ANLAGE").Header.VisiblePosition = iPos : iPos += 1

            End With

        Catch ex As Exception
            ' The error is shown through Fehlermeldung with the current stack trace. Exit Sub then
            ' skips the active-row colours, the saved layout, Show and the translation.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active row of every band, child bands included, gets the AKT_ZEILE
        ' colour pair.
        If ZEBRA_EIN = True Then
            ''Farbänderung der Zeile, wo es hinprintet    
            Try
                Dim Band As UltraWinGrid.UltraGridBand
                Dim BandEnumerator As UltraWinGrid.BandEnumerator

                BandEnumerator = PRANZ.DisplayLayout.Bands.GetEnumerator
                While (BandEnumerator.MoveNext() = True)
                    Band = BandEnumerator.Current

                    With Band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        '................................................................................

        If PRANZ.iBSLayoutVerwalten = True Then PRANZ.iBSLayoutLaden()
        ' The grid is shown only after the settings above and any saved layout have been applied.
        PRANZ.Show()
        ' Translation runs last, so it works on the final header captions and tooltips.
        GL.iBSTranslate.iBSTranslateGrid(PRANZ)
    End Sub
    ''' <summary>
    ''' ART "AUS" hides the bar. Any other value resets it, shows it at 250 pixels wide and scales
    ''' V_MAX down by range to get Maximum. Step is 1, so the bar is full after Maximum steps.
    ''' Examples: 75 gives 75/10-1 = 6.5, rounded away from zero to 7; 250 gives 4; 1500 gives 6.5,
    ''' so 7; 10000 gives 9. Values under 50 pass through unchanged. The ranges are not continuous:
    ''' 499 gives 8.98, so 9, while 500 gives 500/100-1 = 4.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 250
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                ' Math.Round returns a Double, and the implicit assignment converts it to the
                ' Integer V_MAX.
                V_MAX = System.Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = System.Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = System.Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = System.Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = System.Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = System.Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = System.Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = System.Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If
            UPB.Maximum = V_MAX 'unter 50 keine Anzeige ) 
            ' With UPB_WiN set, the themed fill is used as it is. Otherwise the alpha level is
            ' used with the custom UPB_FARBE colour pair.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1 'ist eigentlich default 
        End If
    End Sub
    ''' <summary>
    ''' Loads the status rows of company ST_FIRMA from KASPST, sorted by STATUS, into dtKASPST
    ''' through its own ODBC connection. Open is called before the Try, so a failed connect goes to
    ''' the caller instead of Fehlermeldung.
    ''' </summary>
    Private Sub L_HOLE_ST()
        Dim cnnKAIBS As New Odbc.OdbcConnection
        cnnKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
        cnnKAIBS.Open()

        Dim cmdDB As New Odbc.OdbcCommand

        Try
            With cmdDB
                .Connection = cnnKAIBS
                .CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"

                ' ODBC binds the ? markers by position, so the order of Parameters.Add calls
                ' matters, not the names.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA

                .CommandType = CommandType.Text
            End With
            daKASPST.SelectCommand = cmdDB
            ' Each call replaces dtKASPST with a new table rather than clearing it. Code still
            ' holding the old table keeps the old rows.
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
        Catch ex As Exception
            Dim gl_fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
            ' The command and the connection are disposed on every path, whether the fill
            ' succeeded or not.
            cnnKAIBS.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the settings row with PROGRAMM "GLOBAL" and BENUTZER "ALLE" from KAVOR over the form's
    ''' cnnPGMKAIBS. It prepares daKAVOR to write changes back, then takes the window position and
    ''' the archive directory from DRVOR. Both warnings are shown without stopping the method.
    ''' </summary>
    Private Sub L_HOLE_AR()
        'Allgemeine Einstellungen

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            With cmdDB
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdDB
            ' Clearing keeps the same dtKAVOR instance, so anything bound to it sees the new rows.
            ' This differs from L_HOLE_ST, which creates a new table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Update und Insert 
            Dim cmdbKAVOR As Odbc.OdbcCommandBuilder
            ' The command builder derives insert, update and delete commands from the select, so a
            ' later daKAVOR.Update can write dtKAVOR back. Passing True names the parameters after
            ' the columns.
            cmdbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbKAVOR.GetDeleteCommand(True)

            '-------------------------------------------------------------------------------
            Dim strXXXX As String = ""

            ' No settings row: ASKText is built as keyed items with message text T0, one button B0
            ' "OK" and BI "W", then shown by ASK. Execution continues afterwards with strXXXX
            ' unchanged.
            If dtKAVOR.Rows.Count = 0 Then
                'Nachricht, wenn kein Eintrag vorhanden
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globaleinstellungen ist kein Eintrag für die Archivierung vorhanden!")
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
                ASK() 'Function und Sub

            Else
                ' Only the DRVOR value of the first row is used if several rows match.
                strXXXX = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' DRVOR holds keyed values that GetItemID reads by name. If X_POS is 0, the form is
            ' centred and Y_POS is ignored. Otherwise, for example X_POS = 100 and Y_POS = 50, the
            ' form moves to (100, 50) and keeps its current width and height.
            X_POS = iBSInt(GetItemID(strXXXX, "X_POS"))
            Y_POS = iBSInt(GetItemID(strXXXX, "Y_POS"))

            If X_POS = 0 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                SetDesktopBounds(X_POS, Y_POS, Width, Height)
            End If

            ' The archive directory goes straight into the ARCHIV field. An empty value only
            ' triggers the warning below and is not replaced.
            ARCHIV.Value = iBSStr(GetItemID(strXXXX, "ARCHIV"))

            If ARCHIV.Value = "" Then
                'Nachricht, wenn kein Eintrag vorhanden
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Archivierungsverzeichnis in den Globaldaten vorhanden!")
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
                ASK() 'Function und Sub
            End If

        Catch ex As Exception
            ' Errors are reported, not rethrown. Finally disposes only the command and leaves the
            ' shared cnnPGMKAIBS as it was.
            Dim gl_fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub
End Class
