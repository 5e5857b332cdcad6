' Fills a sheet-picking grid (BLANZ) with the KABMEK rows of the current company and project, and
' pre-fills the sheet range fields H_BLVON and H_BLBIS with the last and first sheet returned.
' Clicking a grid cell opens an ASK prompt, and the answer copies that sheet number into the from
' field, the to field, or both. BLANZ_InitializeLayout formats the bound table and shows only the
' sheet number and description columns, with a header count taken from dtKABMEK, so L_HOLE_BL must
' fill dtKABMEK before it binds the grid. The remaining handlers copy the current st5_akt to
' ind_akt values into the VON or BIS fields, enable and focus the outline-level fields according
' to G_OZST5 to G_OZST1, and load KABPOS rows.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL373
    Inherits iBSForm

    Private Sub L_HOLE_BL()

        ' The grid is unbound first so that assigning the rebuilt table at the end binds it
        ' afresh.
        BLANZ.DataSource = Nothing

        ' The four string columns are added in the order BNR, TEX, T02, T03, which is the
        ' positional order that Rows.Add relies on further down.
        Dim MyDTBL As New DataTable
        Dim Spx As Integer
        For Spx = 0 To 3
            Select Case Spx
                Case 0
                    MyDTBL.Columns.Add("BNR", GetType(System.String))
                Case 1
                    MyDTBL.Columns.Add("TEX", GetType(System.String))
                Case 2
                    MyDTBL.Columns.Add("T02", GetType(System.String))
                Case 3
                    MyDTBL.Columns.Add("T03", GetType(System.String))
            End Select
        Next Spx

        Try

            Dim cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMKAIBS
            ' ODBC uses positional ? placeholders, so the parameters must be added in the order
            ' FIRMA, PROJEKT, FA_MENGE. Sorting by BLATT descending is what makes the first row
            ' the highest sheet.
            cmdDB.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND FA_MENGE = ? ORDER BY BLATT DESC"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' The third placeholder is supplied by DBZugriff.MacheCmdParameterBool, which is given
            ' the name FA_MENGE and True.
            DBZugriff.MacheCmdParameterBool(cmdDB, "FA_MENGE", True)
            cmdDB.CommandType = CommandType.Text

            daKABMEK.SelectCommand = cmdDB
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' With no matching rows, both range fields are cleared and disabled and the empty
            ' table is bound. The Return skips the range logic below.
            If (dtKABMEK.Rows.Count = 0) Then
                H_BLBIS.Value = ""
                H_BLBIS.Enabled = False
                H_BLVON.Value = ""
                H_BLVON.Enabled = False
                BLANZ.Show()
                BLANZ.DataSource = MyDTBL
                Return
            End If
        Catch ex As Exception
            ' If the query throws, the error is reported and execution continues below with
            ' whatever dtKABMEK holds.
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

        Dim BNR_1 As String = ""
        Dim TEX_1 As String = ""
        Dim T02_1 As String = ""
        Dim T03_1 As String = ""
        Dim BNR_VON As String = ""
        Dim BNR_BIS As String = ""
        Dim Spy As Integer
        ' Example with BLATT values 12, 7, 3 in that order: Spy 0 sets BNR_BIS to 12, Spy 1 sets
        ' BNR_VON to 7, and Spy 2 overwrites BNR_VON with 3, giving the range 3 to 12. Every row
        ' is also copied into MyDTBL.
        For Spy = 0 To dtKABMEK.Rows.Count - 1
            If (Spy = 0) Then
                BNR_BIS = iBSStr(dtKABMEK.Rows(Spy).Item("BLATT")).Trim
            Else
                BNR_VON = iBSStr(dtKABMEK.Rows(Spy).Item("BLATT")).Trim
            End If
            BNR_1 = iBSStr(dtKABMEK.Rows(Spy).Item("BLATT")).Trim
            TEX_1 = iBSStr(dtKABMEK.Rows(Spy).Item("TEXT_01")).Trim
            T02_1 = iBSStr(dtKABMEK.Rows(Spy).Item("TEXT_02")).Trim
            T03_1 = iBSStr(dtKABMEK.Rows(Spy).Item("TEXT_03")).Trim
            MyDTBL.Rows.Add(BNR_1, TEX_1, T02_1, T03_1)
        Next Spy

        H_BLVON.Value = BNR_VON
        H_BLBIS.Value = BNR_BIS

        ' With exactly one row only BNR_BIS gets set, so the from field is copied from the to
        ' field and the range covers that single sheet.
        If ((H_BLVON.Value = "") And (H_BLBIS.Value <> "")) Then H_BLVON.Value = H_BLBIS.Value

        BLANZ.Show()
        BLANZ.DataSource = MyDTBL

    End Sub
    Private Sub BLANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BLANZ.ClickCell

        ASKText = ""
        ' While StartMerker is True, clicks are ignored and no prompt is shown.
        If (StartMerker = True) Then Exit Sub
        If (BLANZ.ActiveCell Is Nothing) Then Exit Sub
        Dim ANRW As String = BLANZ.ActiveCell.Value
        Dim MyWert As String = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim

        Dim BNR_AKT As String = ""
        ' If the BNR cell cannot be read, BNR_AKT stays empty and the prompt shows empty quotes.
        Try
            BNR_AKT = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
        Catch ex As Exception
        End Try

        ASKText = ""
        ' ASKText is built as keyed items: T0 to T5 are text lines and B0 to B5 are button
        ' captions. Empty values leave those lines and buttons blank.
        PutItemID(ASKText, "T0", "Übernahme des Aufmaßblattes: '" & BNR_AKT & "'")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "In Blatt Von und Bis")
        PutItemID(ASKText, "B1", "In Blatt Von")
        PutItemID(ASKText, "B2", "In Blatt Bis")
        PutItemID(ASKText, "B3", "Abbruch")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK and read afterwards as the user's choice. The checks
        ' below map statuses 1, 2 and 3 to the actions named by captions B0, B1 and B2.
        DollarStatus = 0
        ASK()

        ' Statuses above 3, and a status still at 0, leave both range fields unchanged.
        If (DollarStatus > 3) Then Exit Sub

        If (DollarStatus = 1) Then
            H_BLVON.Value = BNR_AKT
            H_BLBIS.Value = BNR_AKT
            Exit Sub
        End If
        If (DollarStatus = 2) Then
            H_BLVON.Value = BNR_AKT
            Exit Sub
        End If
        If (DollarStatus = 3) Then
            H_BLBIS.Value = BNR_AKT
            Exit Sub
        End If

    End Sub
    Private Sub BLANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout

        ' The form is refreshed so that the status text is painted before the layout work starts.
        iBS_SetStatusText("Aufbereiten ...")
        Me.Refresh()

        ' ZEBRA_EIN chooses between the shared colour helper and plain solid borders. The same
        ' flag also decides the per-column colours and the active-row colours set further down.
        If (ZEBRA_EIN = True) Then
            Call iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            ' The layout uses a single band with one level and one hidden group "T1", and every
            ' column is placed into that group.
            Dim band1 As UltraGridBand = e.Layout.Bands(0)

            band1.LevelCount = 1

            band1.Groups.Clear()
            band1.GroupHeadersVisible = False
            band1.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' At most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            BLANZ.DisplayLayout.Override.DefaultRowHeight = 25

            Dim col As UltraGridColumn
            For Each col In band1.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                col.Group = band1.Groups("T1")

                Dim MyKey As String = col.Key.ToLower

                Select Case MyKey
                    Case "bnr"
                        ' The header shows the row count of dtKABMEK, for example "Blatt [3]", or
                        ' "Blatt [0]" when the empty table is bound.
                        col.Header.Caption = "Blatt [" & CStr(dtKABMEK.Rows.Count) & "]"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If (ZEBRA_EIN = False) Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "tex"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If (ZEBRA_EIN = False) Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    ' T02 and T03 stay in the table but are hidden and kept out of the column
                    ' chooser.
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' The visible positions are set explicitly, BNR at 0 and TEX at 1.
            Dim SP As Integer = 0

            e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = SP
            SP += 1
            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = SP
            SP += 1

        Catch ex As Exception
            ' On an error the handler exits, which also skips the active-row colours, the saved
            ' layout and the translation.
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        If (ZEBRA_EIN = True) Then
            Try
                Dim ultraBand As UltraGridBand
                For Each ultraBand In BLANZ.DisplayLayout.Bands
                    Dim vOverride As UltraGridOverride = ultraBand.Override
                    vOverride.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    vOverride.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                Next ultraBand
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A stored layout is loaded after the defaults, so its settings override them. Translation
        ' of the grid texts runs last.
        If (BLANZ.iBSLayoutVerwalten = True) Then BLANZ.iBSLayoutLaden()
        Call iBSTranslate.iBSTranslateGrid(BLANZ)

    End Sub
    Private Sub B_VON_Click(sender As Object, e As EventArgs) Handles B_VON.Click

        ' Each current value, from the st5_akt level down to ind_akt, is copied into the matching
        ' from field.
        ST5_VON.Value = st5_akt
        ST4_VON.Value = st4_akt
        ST3_VON.Value = st3_akt
        ST2_VON.Value = st2_akt
        ST1_VON.Value = st1_akt
        POS_VON.Value = pos_akt
        IND_VON.Value = ind_akt

    End Sub
    Private Sub B_BIS_Click(sender As Object, e As EventArgs) Handles B_BIS.Click

        ' Same as the from button, but each current value goes into the matching to field.
        ST5_BIS.Value = st5_akt
        ST4_BIS.Value = st4_akt
        ST3_BIS.Value = st3_akt
        ST2_BIS.Value = st2_akt
        ST1_BIS.Value = st1_akt
        POS_BIS.Value = pos_akt
        IND_BIS.Value = ind_akt

    End Sub
    Private Sub L_HOLE_OZ()

        ' L_OZ_TREE runs before the fields are coloured and enabled.
        Call L_OZ_TREE()

        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H

        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' The levels are checked from 5 down to 1. The first level with a G_OZST value above 0
        ' gets focus, and the fields of all higher levels are disabled. Example: G_OZST5 = 0,
        ' G_OZST4 = 0 and G_OZST3 = 2 disable ST5 and ST4 and focus ST3_VON.
        If (G_OZST5 > 0) Then
            ST5_VON.Focus()
            Exit Sub
        End If

        If (G_OZST4 > 0) Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Focus()
            Exit Sub
        End If

        If (G_OZST3 > 0) Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Focus()
            Exit Sub
        End If

        If (G_OZST2 > 0) Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Focus()
            Exit Sub
        End If

        If (G_OZST1 > 0) Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Focus()
            Exit Sub
        End If

        ' When no level is above 0, all five level field pairs are disabled and focus moves to
        ' POS_VON.
        ST5_VON.Enabled = False
        ST5_BIS.Enabled = False
        ST4_VON.Enabled = False
        ST4_BIS.Enabled = False
        ST3_VON.Enabled = False
        ST3_BIS.Enabled = False
        ST2_VON.Enabled = False
        ST2_BIS.Enabled = False
        ST1_VON.Enabled = False
        ST1_BIS.Enabled = False

        POS_VON.Focus()

    End Sub
    Private Sub L_OZ_LESEN()

        ' The grid is hidden and the wait cursor is shown while reading. Neither is restored in
        ' this method.
        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor

        Dim Spx As Integer
        Dim daDB As OdbcCommand

        ' The loop covers a single pass with Spx = 0.
        For Spx = 0 To 0

            daDB = New OdbcCommand
            daDB.Parameters.Clear()

            Try

                daDB.Connection = cnnPGMKAIBS
                daDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                daDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                daDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' OZ is compared as a character string against a fixed literal, and the rows come
                ' back ordered by OZ.
                daDB.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                daDB.CommandType = CommandType.Text

                daKABPOS.SelectCommand = daDB
                dtKABPOS = New DataTable

                daKABPOS.Fill(dtKABPOS)

                ' L_PB_ANZ receives "EIN" and the number of rows read. It is not reached if Fill
                ' throws.
                Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Finally
                ' The command is disposed in Finally on both success and error, although daKABPOS
                ' still holds it as its SelectCommand.
                If (Not daDB Is Nothing) Then
                    daDB.Dispose()
                End If
            End Try

        Next

    End Sub
End Class
