' Sets up the WGANZ grid so it shows only a read-only number column and a description column, and
' builds the caption of the LB_Nummer label from stored settings. WGANZ_InitializeLayout runs when
' the grid binds its data. It applies colours, grouping and column rules, then loads any saved
' layout and translates the grid. L_HOLE_SM reads the shared KAVOR settings row for program
' "STAUF" and user "ALLE", creating it with defaults if it is missing. It then turns the LO_ST1 to
' LO_ST5 digit counts into a sample number pattern for the label. Both methods report failures
' through Fehlermeldung and stop early.
Imports System.Data.Odbc
Imports System.Drawing.Imaging
Imports Infragistics.Win
Imports GL


Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm



    Private Sub WGANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles WGANZ.InitializeLayout
        Dim BND As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim COL As Infragistics.Win.UltraWinGrid.UltraGridColumn

        iBS_SetStatusText("Aufbereiten Lohngruppenanzeige...")
        Me.Refresh()

        ' With zebra colouring on, iBSuGrid_InitFarben supplies the row colours. Otherwise plain
        ' solid cell and row borders are set here, and the two visible columns get their own
        ' colours in the loop below.
        If BAR_Global.ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(WGANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            WGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            WGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            WGANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim Kopf_pos As Integer

        Try
            BND = e.Layout.Bands(0)
            ' The band uses one level and one hidden group "T1" that every column is put into. The
            ' grid therefore renders as a flat list without group headers.
            BND.LevelCount = 1      'Hierarchie-Level

            BND.Groups.Clear()
            BND.GroupHeadersVisible = False
            BND.Groups.Add("T1")             'T1
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Only one row can be selected at a time, and row selectors show the row index as a
            ' number.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            WGANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            WGANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each COL In BND.Columns

                ' ActivateOnly lets a cell take focus but not be edited, so the whole grid is
                ' display-only.
                COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

                COL.Group = BND.Groups("T1")

                Select Case COL.Key.ToLower

                    Case "nummer"

                        ' The caption carries the row count of dtKASGEW, not of the grid itself;
                        ' with 12 rows it reads "Nr. [12]". It is only refreshed when the layout
                        ' is initialized again.
                        COL.Header.Caption = "Nr. " & "[" & dtKASGEW.Rows.Count & "]"

                        COL.Width = 50
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        COL.Header.Appearance.BackColor = HeaderFarbe
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If BAR_Global.ZEBRA_EIN = False Then
                            COL.CellAppearance.ForeColor = OZANZ_FARBE_V
                            COL.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = DefaultableBoolean.False
                        COL.Level = 0     'Hierarchie-Level

                    Case "bez1"
                        COL.Header.Caption = "Bezeichnung"

                        COL.Width = 200
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        COL.Header.Appearance.BackColor = HeaderFarbe
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            COL.CellAppearance.ForeColor = OZANZ_FARBE_V
                            COL.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = DefaultableBoolean.False
                        COL.Level = 0     'Hierarchie-Level

                    ' Any column other than nummer and bez1 is hidden and cannot be brought back
                    ' through the column chooser.
                    Case Else
                        COL.Hidden = True
                        COL.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next


            ' These assignments fix the order as number first, then description, whatever order
            ' the data source delivers the columns in.
            Kopf_pos = 0

            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = Kopf_pos
            Kopf_pos = Kopf_pos + 1
            e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = Kopf_pos
            Kopf_pos = Kopf_pos + 1



        Catch ex As Exception
            ' On any layout error the message is shown and the method returns. Active-row colours,
            ' saved-layout loading and translation are then skipped for this initialization.
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub

        End Try

        ' The active-row colours are only overridden in zebra mode, for every band of the grid.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                For Each BND In WGANZ.DisplayLayout.Bands
                    With BND.Override

                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub

            End Try
        End If

        ' A saved user layout is loaded after all defaults are set, so it takes precedence over
        ' them. Translation runs last, so it applies to the final captions.
        If WGANZ.iBSLayoutVerwalten = True Then
            WGANZ.iBSLayoutLaden()
        End If
        iBSTranslateGrid(WGANZ)


    End Sub

    ''' <summary>
    ''' Fills dtKAVOR through daKAVOR and keeps the command builder's insert, update and delete
    ''' commands on the adapter, so later daKAVOR.Update calls can write changes back. Only the
    ''' first matching row's DRVOR string is used.
    ''' </summary>
    Public Sub L_HOLE_SM()

        Dim KVcmd As New System.Data.Odbc.OdbcCommand
        KVcmd.Parameters.Clear()


        Try
            KVcmd.Connection = cnnPGMKAIBS
            KVcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KVcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "STAUF"
            KVcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            KVcmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = KVcmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim KVbuild As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KVbuild.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KVbuild.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KVbuild.GetDeleteCommand(True)

            Dim st As String = ""

            Dim strASs, strInd, strMon, strQua As String
            Dim strOZ As String


            ' With no settings row yet, a default DRVOR string is built: the four *_GRU flags are
            ' set to "F", and all *_ST digit counts and X_POS/Y_POS are set to "0". This row is
            ' inserted into the database right away, so the next call finds it.
            If dtKAVOR.Rows.Count = 0 Then
                Dim rowKAVOR As DataRow = dtKAVOR.NewRow
                PutItemID(st, "TL_GRU", "F")
                PutItemID(st, "MA_GRU", "F")
                PutItemID(st, "GE_GRU", "F")
                PutItemID(st, "LO_GRU", "F")
                PutItemID(st, "TL_ST5", "0")
                PutItemID(st, "TL_ST4", "0")
                PutItemID(st, "TL_ST3", "0")
                PutItemID(st, "TL_ST2", "0")
                PutItemID(st, "TL_ST1", "0")

                PutItemID(st, "MA_ST5", "0")
                PutItemID(st, "MA_ST4", "0")
                PutItemID(st, "MA_ST3", "0")
                PutItemID(st, "MA_ST2", "0")
                PutItemID(st, "MA_ST1", "0")

                PutItemID(st, "GE_ST5", "0")
                PutItemID(st, "GE_ST4", "0")
                PutItemID(st, "GE_ST3", "0")
                PutItemID(st, "GE_ST2", "0")
                PutItemID(st, "GE_ST1", "0")

                PutItemID(st, "LO_ST5", "0")
                PutItemID(st, "LO_ST4", "0")
                PutItemID(st, "LO_ST3", "0")
                PutItemID(st, "LO_ST2", "0")
                PutItemID(st, "LO_ST1", "0")
                PutItemID(st, "X_POS", "0")
                PutItemID(st, "Y_POS", "0")

                rowKAVOR.Item("DRVOR") = st
                rowKAVOR.Item("PROGRAMM") = "STAUF"
                rowKAVOR.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(rowKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                st = dtKAVOR.Rows(0).Item("DRVOR") 'Einstellungsstring

            End If

            ' The five LO_ST values are digit counts per number segment, from LO_ST5 (highest)
            ' down to LO_ST1 (lowest).
            lost5 = iBSInt(GetItemID(st, "LO_ST5"))
            lost4 = iBSInt(GetItemID(st, "LO_ST4"))
            lost3 = iBSInt(GetItemID(st, "LO_ST3"))
            lost2 = iBSInt(GetItemID(st, "LO_ST2"))
            lost1 = iBSInt(GetItemID(st, "LO_ST1"))

            strOZ = "..."

            strASs = ""
            strInd = ""
            strMon = ""
            strQua = ""
            strOZ = ""

            ' The highest non-zero count decides which segments appear. Segments get placeholder
            ' digits "111", "222" and so on, counting from that segment down, and each is cut to
            ' its count. Example: LO_ST5=0, LO_ST4=0, LO_ST3=2, LO_ST2=1, LO_ST1=3 gives "11" &
            ' "2" & "333" & "..." = "112333...". A count of 0 for a lower segment yields an empty
            ' piece. A count above 3 or below 0 makes Substring throw, and that lands in the
            ' Catch.
            If lost5 > 0 Then

                strASs = "111"
                strInd = "222"
                strMon = "333"
                strQua = "444"
                strOZ = "555"
                ozmas = strASs.Substring(0, lost5) & strInd.Substring(0, lost4) & strMon.Substring(0, lost3) & strQua.Substring(0, lost2) & strOZ.Substring(0, lost1) & "..."
            ElseIf lost4 > 0 Then

                strInd = "111"
                strMon = "222"
                strQua = "333"
                strOZ = "444"
                ozmas = strInd.Substring(0, lost4) & strMon.Substring(0, lost3) & strQua.Substring(0, lost2) & strOZ.Substring(0, lost1) & "..."
            ElseIf lost3 > 0 Then

                strMon = "111"
                strQua = "222"
                strOZ = "333"
                ozmas = strMon.Substring(0, lost3) & strQua.Substring(0, lost2) & strOZ.Substring(0, lost1) & "..."
            ElseIf lost2 > 0 Then

                strQua = "111"
                strOZ = "222"
                ozmas = strQua.Substring(0, lost2) & strOZ.Substring(0, lost1) & "..."
            ElseIf lost1 > 0 Then

                strOZ = "111"
                ozmas = strOZ.Substring(0, lost1) & "..."
            Else

                ozmas = "..."
            End If

            ' LO_GRU = "T" always gives the plain caption. With the default settings ("F" and all
            ' zeros) the caption is also plain "Nummer", because LO_ST1 is 0.
            If iBSStr(GetItemID(st, "LO_GRU")) = "T" Then
                LB_Nummer.Text = "Nummer"
            Else
                If lost1 = 0 Then
                    LB_Nummer.Text = "Nummer"
                Else
                    ' Example: with the counts above, the label reads "Nummer  [112333...]".
                    LB_Nummer.Text = "Nummer  [" & ozmas & "]"
                End If

            End If



        Catch ex2 As Exception

            ' Any database or Substring error is reported and the label keeps its previous text.
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex2, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path. The adapter still holds it as its
            ' SelectCommand.
            If Not KVcmd Is Nothing Then KVcmd.Dispose()

        End Try

    End Sub


End Class
