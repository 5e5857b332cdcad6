' Sets up the BLANZ grid's layout when it initializes, and fills the H_TB text box with a text
' block picked in a dialog. The layout handler styles the grid either with zebra colours or with
' solid borders, depending on ZEBRA_EIN. It then puts every column in the single group T1, shows
' only BNR, TEX, AKT and NEU in a fixed order, and colours the active row per band. Last, it loads
' any saved layout and translates the grid. The button handler clears the shared
' VerbindungsOffizier, opens KAL250TX modally and, if the value is non-empty afterwards, loads RTF
' from GLRTFTEXT or plain text from KASTEX, chosen by RTF_AKTIV.
Imports GL
Imports System.Data.Odbc
Imports telleRio = GL.iBSTranslate
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub BLANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout

        ' The status text is set and the form refreshed so the message paints before the slower
        ' layout work starts.
        Me.iBS_SetStatusText("Aufbereiten ...")
        Me.Refresh()

        ' ZEBRA_EIN also decides the rest of this handler: per-column colours are applied only
        ' when it is off, and active-row colours at the end only when it is on.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            With e.Layout.Bands(0)

                ' One level plus the single hidden group T1 keeps every visible column in one
                ' header row at level 0.
                .LevelCount = 1

                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32  '  Icon
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                ' Together with the RowIndex selector numbers, this limits selection to one row at
                ' a time.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

                ' Indexing Columns by key throws if AKT, NEU, BNR or TEX is absent from the bound
                ' data; the Catch below reports it and leaves the handler, skipping the zebra,
                ' layout-load and translation steps.
                .Columns("AKT").Style = ColumnStyle.CheckBox
                .Columns("AKT").Group = .Groups("T1")
                .Columns("AKT").Level = 0

                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                BLANZ.DisplayLayout.Override.DefaultRowHeight = 25

                .Columns("NEU").Style = ColumnStyle.CheckBox
                .Columns("NEU").Group = .Groups("T1")
                .Columns("NEU").Level = 0

                ' Every column is first made read-only; only the akt and neu cases switch back to
                ' AllowEdit, so the two checkboxes are the only editable cells.
                Dim myColumns As ColumnEnumerator = .Columns.GetEnumerator()
                While myColumns.MoveNext()
                    Dim column As UltraGridColumn = myColumns.Current
                    column.CellActivation = Activation.NoEdit

                    column.Group = .Groups("T1")

                    ' Keys are compared in lower case, so their casing in the data source does not
                    ' matter; any column other than these four is hidden and removed from the
                    ' column chooser.
                    Select Case column.Key.ToLower

                        Case "bnr"
                            ' The count is read from dtKABMEK when the layout initializes, e.g. 12
                            ' rows give the caption "Blatt [12]".
                            column.Header.Caption = "Blatt [" & dtKABMEK.Rows.Count & "]"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "tex"
                            column.Header.Caption = "Bezeichnung"
                            column.Width = 200
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "akt"
                            column.Header.Caption = ""
                            column.Header.Appearance.Image = My.Resources.opts_16
                            column.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center

                            column.Header.ToolTipText = "Aktiviert: Dieses Aufmaßblatt wird in der Rechnung berücksichtigt."
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True

                        Case "neu"
                            column.Header.Caption = ""
                            column.Header.Appearance.Image = My.Resources.new_16
                            column.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center

                            column.Header.ToolTipText = "Aktiviert: Für dieses Aufmaßblatt wird die 'neue' Menge berechnet."
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True

                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                End While

                ' This fixes the visible order BNR = 0, TEX = 1, AKT = 2, NEU = 3, whatever order
                ' the data source delivers.
                Dim VisPos As Integer = 0

                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = VisPos : VisPos = VisPos + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = VisPos : VisPos = VisPos + 1
                e.Layout.Bands(0).Columns("AKT").Header.VisiblePosition = VisPos : VisPos = VisPos + 1
                e.Layout.Bands(0).Columns("NEU").Header.VisiblePosition = VisPos : VisPos = VisPos + 1

            End With

        Catch ex As Exception
            ' Errors are passed to GL.Fehlermeldung and the handler ends, leaving the grid partly
            ' configured.
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN Then

            Try

                ' Each band gets the active-row colours on its own override, so child bands, if
                ' any, are styled too.
                Dim myBandEnumerator As Infragistics.Win.UltraWinGrid.BandEnumerator = BLANZ.DisplayLayout.Bands.GetEnumerator()
                While myBandEnumerator.MoveNext()
                    Dim myBand As Infragistics.Win.UltraWinGrid.UltraGridBand = myBandEnumerator.Current
                    Dim myOverride As Infragistics.Win.UltraWinGrid.UltraGridOverride = myBand.Override

                    myOverride.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    myOverride.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    myOverride = Nothing

                End While

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End If

        ' The saved layout is loaded after the defaults above so that it overrides them;
        ' translation runs last, on the final captions.
        If BLANZ.iBSLayoutVerwalten = True Then
            BLANZ.iBSLayoutLaden()
        End If
        telleRio.iBSTranslateGrid(Me.BLANZ)

    End Sub

    ''' <summary>
    ''' Clears the displayed text and the remembered TBNummer together, so no stale number stays
    ''' with an empty box.
    ''' </summary>
    Private Sub B_TB_LOE_Click(sender As Object, e As EventArgs) Handles B_TB_LOE.Click
        H_TB.Rtf = Nothing
        TBNummer = ""
    End Sub

    Private Sub B_TB_Click(sender As Object, e As EventArgs) Handles B_TB.Click

        Cursor.Current = Cursors.WaitCursor
        ' Cleared before the dialog opens, so only a value set while KAL250TX is open leads to
        ' loading text below.
        VerbindungsOffizier = ""

        Dim TBTX As New BAR.KAL250TX
        TBTX.ShowInTaskbar = False

        Try

            ' The form is disabled during the modal dialog, and Finally re-enables it even if
            ' ShowDialog throws; on an exception the Dispose step is skipped.
            Me.Enabled = False

            TBTX.ShowDialog()

            TBTX.Dispose()
            TBTX = Nothing

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True

        End Try

        ' An empty value means nothing was chosen, and the handler ends without touching H_TB.
        If VerbindungsOffizier <> "" Then

            If RTF_AKTIV Then

                Using cmd As New OdbcCommand

                    Try

                        cmd.Connection = cnnPGMDBIBS
                        ' The program key is the chosen value with a "BAR-" prefix, e.g. "17"
                        ' becomes "BAR-17", and LFDNR is always 0.
                        cmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                        cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & VerbindungsOffizier
                        cmd.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                        cmd.CommandType = CommandType.Text

                        daGLRTFTEXT.SelectCommand = cmd

                        ' A fresh DataTable replaces the old one, so rows from an earlier pick
                        ' cannot carry over into Rows(0).
                        dtGLRTFTEXT = New DataTable

                        daGLRTFTEXT.Fill(dtGLRTFTEXT)

                        ' Leaving here skips the reset at the end, so VerbindungsOffizier keeps
                        ' the chosen value.
                        If dtGLRTFTEXT.Rows.Count = 0 Then
                            Exit Sub
                        End If

                    Catch ex As Exception
                        ' This Catch does not exit, so after a query error execution still reaches
                        ' the RTF assignment below.
                        Dim st As New StackTrace
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try

                End Using

                ' The empty Catch swallows a missing row or a value CStr cannot convert, leaving
                ' H_TB unchanged.
                Try
                    H_TB.Rtf = CStr(dtGLRTFTEXT.Rows(0).Item("RTFTEXT"))
                Catch ex As Exception

                End Try

            Else

                Using cmd As New OdbcCommand

                    Try

                        cmd.Connection = cnnPGMKAIBS
                        ' Plain-text blocks are looked up with FIRMA fixed at 0 and NUMMER equal
                        ' to the chosen value, unprefixed.
                        cmd.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                        cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = VerbindungsOffizier
                        cmd.CommandType = CommandType.Text

                        daKASTEX.SelectCommand = cmd

                        dtKASTEX = New DataTable

                        daKASTEX.Fill(dtKASTEX)

                        If dtKASTEX.Rows.Count = 0 Then
                            Exit Sub
                        End If

                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                        ' Unlike the RTF branch, a query error here ends the handler, so Rows(0)
                        ' below is only read after a successful fill with at least one row.
                        Exit Sub
                    End Try

                End Using

                ' The value goes through iBSStr and is trimmed, and is assigned as plain Text,
                ' replacing any formatting in H_TB.
                H_TB.Text = iBSStr(dtKASTEX.Rows(0).Item("TEXT")).Trim

            End If

            ' Reset only on paths that reach this point, after text was loaded or, in the RTF
            ' branch, after a failed load.
            VerbindungsOffizier = ""

        End If

    End Sub

End Class
