' Sets up two Infragistics grids on this form and loads their data over ODBC. The PAANZ layout
' handler leaves one editable checkbox column (MAR) and four read-only columns (PNR, KUR, BEZ,
' NEP) and hides everything else. L_HOLE_GR reads the KABKOA rows for the current firm and project
' into dtKABKOA and binds the distinct GRUPPE values to DD_GR as a one-column table named KEY,
' which is the only column DD_GR's layout handler shows. L_HOLE_AR reads the KAVOR settings row,
' prepares daKAVOR for writing back, and extracts the ARCHIV item into ArchivVerzeichnis, warning
' the user when no row exists. Each routine reports exceptions through GL.Fehlermeldung and then
' stops.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever PAANZ builds its layout. It applies defaults first, then any saved user
    ''' layout, then translation, and only then shows the grid.
    ''' </summary>
    Private Sub PAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PAANZ.InitializeLayout

        Dim k As Integer

        ' With ZEBRA_EIN the colours come from iBSuGrid_InitFarben, so the per-column colour
        ' assignments below are skipped. Without it the grid gets solid borders and fixed column
        ' colours.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(PAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Band 0 becomes a single-level band whose columns all sit in one group, T1, with its
            ' header hidden.
            With e.Layout.Bands(0)
                .LevelCount = 1
                ' Clearing first means the Add below always starts from an empty group collection
                ' when the layout is initialised again.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                CType(e.Layout.GroupByBox, Infragistics.Win.UltraWinGrid.SpecialBoxBase).Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' Zeileselektoren
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Only one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                Me.PAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                Me.PAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue


                ' zunächst alle Spalten anpassen
                ' ( im nächsten Schritt werden die nicht benötigten Felder versteckt )
                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                ' Accessing MAR here throws if the data source has no such column. The Catch then
                ' aborts the whole layout. The loop below assigns the group and level again.
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                Dim k1 As UltraGridColumn
                ' Every column is first disabled and put into T1. Only MAR is switched back to
                ' editable in its case. Keys are compared in lower case, so the casing of the data
                ' column names does not matter to the Select.
                Dim clmListe As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator
                While clmListe.MoveNext()

                    k1 = clmListe.Current
                    k1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    k1.Group = .Groups("T1")

                    Select Case k1.Key.ToLower
                        Case "mar"

                            ' The header shows only the forward image; the tooltip carries the
                            ' meaning of the column.
                            k1.Header.Caption = ""
                            k1.Header.Appearance.Image = My.Resources.forwd_16
                            k1.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            k1.Header.ToolTipText = "Aktiviert: Positionsart ist markiert zum Übernehmen in die markierten Positionen."
                            k1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            k1.Header.Appearance.BackColor = HeaderFarbe

                            k1.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            k1.Width = 20

                            ' MAR is the only column the user can edit. Every other visible column
                            ' stays Disabled from the loop's first step.
                            k1.CellActivation = Activation.AllowEdit

                            k1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' Without zebra colours, MAR gets the TLANZ colour pair while the
                            ' other visible columns get the OZANZ pair.
                            If Not ZEBRA_EIN Then
                                k1.CellAppearance.ForeColor = TLANZ_FARBE_V
                                k1.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            k1.AllowRowFiltering = DefaultableBoolean.False
                            k1.Level = 0
                            k1.TabStop = True

                        Case "pnr"

                            k1.Header.Caption = "Nr"
                            k1.Width = 30

                            k1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            k1.Header.Appearance.BackColor = HeaderFarbe

                            k1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                k1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k1.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            k1.AllowRowFiltering = DefaultableBoolean.False
                            k1.Level = 0

                        Case "kur"

                            k1.Header.Caption = "Kürzel"
                            k1.Width = 50

                            k1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            k1.Header.Appearance.BackColor = HeaderFarbe

                            k1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                k1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k1.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            k1.AllowRowFiltering = DefaultableBoolean.False
                            k1.Level = 0

                        Case "bez"
                            k1.Header.Caption = "Bezeichnung"

                            k1.Width = 180

                            k1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            k1.Header.Appearance.BackColor = HeaderFarbe

                            k1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                k1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k1.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            k1.AllowRowFiltering = DefaultableBoolean.False
                            k1.Level = 0

                        Case "nep"
                            k1.Header.Caption = "Typ"

                            k1.Width = 50

                            k1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            k1.Header.Appearance.BackColor = HeaderFarbe

                            k1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                k1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k1.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            k1.AllowRowFiltering = DefaultableBoolean.False
                            k1.Level = 0

                        ' Any column outside the five handled keys is hidden and also removed from
                        ' the column chooser, so the user cannot bring it back. DD_GR's handler
                        ' only hides such columns.
                        Case Else
                            k1.Hidden = True
                            k1.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                End While

                ' Fixes the order MAR, PNR, KUR, BEZ, NEP as positions 0 to 4. Each key must exist
                ' or the Catch aborts the layout. The last increment is not used afterwards.
                k = 0
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = k
                k += 1
                e.Layout.Bands(0).Columns("PNR").Header.VisiblePosition = k
                k += 1
                e.Layout.Bands(0).Columns("KUR").Header.VisiblePosition = k
                k += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = k
                k += 1
                e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = k
                k += 1

            End With

        Catch ex As Exception
            ' Exit Sub here skips the active-row colours, loading the saved layout, translation
            ' and Show(), so the grid keeps whatever part of the layout was already applied.
            Dim st As New StackTrace()
            Dim f3 As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set on every band, but only in zebra mode.
        If ZEBRA_EIN Then
            Try
                For Each b As UltraGridBand In Me.PAANZ.DisplayLayout.Bands
                    With b.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f3 As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded after the defaults so the stored user layout overrides them.
        ' Translation comes afterwards so it applies to the final captions.
        If Me.PAANZ.iBSLayoutVerwalten Then Me.PAANZ.iBSLayoutLaden()
        GL.iBSTranslate.iBSTranslateGrid(PAANZ)
        PAANZ.Show()

    End Sub

    ''' <summary>
    ''' Loads KABKOA for PR_FIRMA and PROJEKT_NR into dtKABKOA and fills DD_GR with the list of
    ''' distinct groups found in it.
    ''' </summary>
    Private Sub L_HOLE_GR()
        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                ' Sorting by GRUPPE is what allows the loop below to find the distinct groups by
                ' comparing each row only with the one before it.
                cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmd.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmd
                ' A new DataTable is created on each call, so the earlier rows are replaced rather
                ' than added to.
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                Dim OPS As String                              ' alte Suchposition
                Dim NPS As String                              ' neue Suchposition
                Dim tabGR As DataTable                         ' Tabelle Gruppen
                tabGR = New DataTable                          ' Tabellenobjekt instanzieren
                tabGR.Columns.Add("KEY", GetType(String))
                ' Example of the loop: trimmed groups A, A, B, C, C produce the rows A, B, C in
                ' tabGR.
                OPS = "" : NPS = ""
                For i As Integer = 0 To dtKABKOA.Rows.Count - 1
                    NPS = GLModule.iBSStr(dtKABKOA.Rows(i)("GRUPPE")).Trim()
                    If NPS = "" Then NPS = GLModule.iBSStr(dtKABKOA.Rows(i)("GRUPPE")).Trim()
                    ' OPS starts as an empty string, so rows whose trimmed GRUPPE is empty and
                    ' come before any non-empty group are never added to the list.
                    If NPS <> OPS Then                   ' Suchposition ausgewechselt
                        tabGR.Rows.Add(NPS)
                        OPS = NPS
                    End If
                Next i
                ' DD_GR is bound to the single KEY column, and group A is preselected.
                DD_GR.DataSource = tabGR
                DD_GR.Value = "A"
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f1 As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        End Using
        Exit Sub
    End Sub

    ''' <summary>
    ''' Lays out DD_GR. Only the KEY column built by L_HOLE_GR is shown, with the caption Gruppe.
    ''' </summary>
    Private Sub DD_GR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GR.InitializeLayout

        Dim k As Integer

        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' The group-by box is hidden and the columns are resized to fill the width of the
                ' dropdown.
                CType(e.Layout.GroupByBox, Infragistics.Win.UltraWinGrid.SpecialBoxBase).Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                Dim k1 As UltraGridColumn
                Dim clmListe As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator
                While clmListe.MoveNext()

                    k1 = clmListe.Current
                    k1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    k1.Group = .Groups("T1")

                    Select Case k1.Key.ToLower
                        Case "key"
                            k1.Header.Caption = "Gruppe"
                            k1.Header.ToolTipText = "Zuschlagsgruppe A,B,...,Z der Positionen."
                            k1.Width = 40
                            k1.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            k1.Header.Appearance.BackColor = HeaderFarbe
                            k1.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            k1.AllowRowFiltering = DefaultableBoolean.False
                            k1.Level = 0

                        Case Else
                            ' Hidden here, but unlike in PAANZ these columns are not removed from
                            ' the column chooser.
                            k1.Hidden = True
                    End Select

                End While
                k = 0 ' neu 18.6
                ' Puts KEY at the first visible position. If no KEY column exists, this throws and
                ' the Catch reports the error.
                e.Layout.Bands(0).Columns("KEY").Header.VisiblePosition = k
                k += 1

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f3 As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reads the KAVOR settings row selected by the fixed values GLOBAL and ALLE and takes the
    ''' archive directory from it.
    ''' </summary>
    Private Sub L_HOLE_AR()

        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                cmd.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmd
                ' dtKAVOR is cleared and refilled rather than recreated, so it must already exist.
                ' Rows from an earlier call do not accumulate.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim bld As Odbc.OdbcCommandBuilder

                ' The command builder derives the insert, update and delete commands from the
                ' select command, so later Update calls on daKAVOR can write changes back. Passing
                ' True names the parameters after the columns.
                bld = New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = bld.GetInsertCommand(True)
                daKAVOR.UpdateCommand = bld.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = bld.GetDeleteCommand(True)

                Dim DrVor As String = ""
                ' With no settings row, a one-line message with a single OK button is composed as
                ' an item string (T0 to T5 for text lines, B0 to B5 for buttons) and shown through
                ' ASK. DollarStatus is reset to 0 before the call.
                If dtKAVOR.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In den Globaleinstellungen fehlt das Verzeichnis für die Archivierung!")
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

                Else
                    ' Only the first row's DRVOR is used; any further rows are ignored.
                    DrVor = GLModule.iBSStr(dtKAVOR.Rows(0)("DRVOR"))
                End If

                ' This runs in both branches, so after the warning ArchivVerzeichnis is read from
                ' the DrVor that was never filled.
                ArchivVerzeichnis = GLModule.iBSStr(GetItemID(DrVor, "ARCHIV"))

            Catch ex As Exception
                ' Errors, for example from the query or the command builder, are reported, and
                ' ArchivVerzeichnis then keeps its previous value.
                Dim st As New StackTrace()
                Dim f1 As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End Using

    End Sub

End Class
