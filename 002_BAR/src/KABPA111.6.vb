' Sets up and drives the KABPA111 form. L_START opens both ODBC connections, runs the loaders, and
' builds dtKABPOA and its adapter with generated insert, update and delete commands before it
' calls L_ANZ. L_ANL_PA relies on that adapter: it copies every KASPOA row of firm PA_FIRMA into
' dtKABPOA for the current project and saves each row on its own, dropping any row the database
' rejects. The PAANZ layout handler shows four columns, hides the rest, and takes its font size
' from the tsm_09 to tsm_12 menu checks. Key overrides route function keys and Escape to the
' matching buttons.
Imports System.Collections.Generic
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.IO.Path
Imports combit.ListLabel27
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPA111

    Inherits iBSForm

#Region "Grid1"

    ''' <summary>
    ''' Runs when PAANZ binds its data. With ZEBRA_EIN off, solid cell and row borders replace the
    ''' colour setup, and each visible column gets the OZANZ colours further down.
    ''' </summary>
    Private Sub PAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PAANZ.InitializeLayout
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(PAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            ' Every column is put into the single group T1 at level 0. A missing NUMMER, KURZ,
            ' BEZEICHNUNG or NEPA column throws here, so the handler leaves through the Catch
            ' before the layout is loaded and the grid is shown.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True '04.03.2024
                .Columns("NEPA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("NEPA").Group = .Groups("T1")
                .Columns("NEPA").Level = 0
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                ' Only one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
                PAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                PAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
                PAANZ.DisplayLayout.Override.DefaultRowHeight = paanz_zh
                ' The first checked size item wins, in the order 9, 10, 11, 12 points; with none
                ' checked the cells use 8 points.
                If tsm_09.Checked = True Then
                    PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked = True Then
                    PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked = True Then
                    PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked = True Then
                    PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If
                Dim enumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
                enumerator = .Columns.GetEnumerator
                While enumerator.MoveNext
                    column = enumerator.Current
                    ' Every column is read-only, including the NEPA check box, so the grid only
                    ' displays data.
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    column.Group = .Groups("T1")
                    ' Keys are compared in lower case, so "NUMMER" and "Nummer" both match. Any
                    ' column outside these four is hidden and also kept out of the column chooser.
                    Select Case column.Key.ToLower
                        Case "nummer"
                            ' The header of the number column shows the row count of dtKABPOA
                            ' instead of a title. For example, 0 rows give "0" and 1234 rows give
                            ' "1234", since the "#####0" format always keeps at least one digit.
                            column.Header.Caption = iBSInt(dtKABPOA.Rows.Count).ToString("#####0")
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "kurz"
                            column.Header.Caption = "Kürzel"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "bezeichnung"
                            column.Header.Caption = "Bezeichnung"
                            column.Width = 200
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "nepa"
                            column.Header.Caption = "NEP"
                            column.Width = 30
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                End While

                ' Fixes the left-to-right order as NUMMER, KURZ, BEZEICHNUNG, NEPA, whatever order
                ' the columns have in the data.
                Dim VPos As Integer = 0
                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = VPos
                VPos = VPos + 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = VPos
                VPos = VPos + 1
                e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = VPos
                VPos = VPos + 1
                e.Layout.Bands(0).Columns("NEPA").Header.VisiblePosition = VPos
                VPos = VPos + 1
            End With
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode only the active row gets its own colours. This is applied to every band,
        ' not just band 0.
        If ZEBRA_EIN = True Then
            Try
                For Each Band As UltraGridBand In PAANZ.DisplayLayout.Bands
                    With Band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A saved layout is loaded after the defaults above, so its settings override them.
        ' Translation runs after that.
        If PAANZ.iBSLayoutVerwalten = True Then
            PAANZ.iBSLayoutLaden()
        End If
        iBSTranslate.iBSTranslateGrid(PAANZ)
        PAANZ.Show()
    End Sub
#End Region

#Region "Pflegeanlass"

    ''' <summary>
    ''' Copies firm PA_FIRMA's KASPOA rows, in NUMMER order, into dtKABPOA under PR_FIRMA and
    ''' PROJEKT_AKT. dtKABPOA and daKABPOA must already be prepared by L_START. When KASPOA returns
    ''' no rows, the method returns without adding anything.
    ''' </summary>
    Private Sub L_ANL_PA()
        Dim Cmd As New OdbcCommand
        Dim dr As DataRow
        Cmd.Parameters.Clear()
        Try
            Cmd.Connection = cnnPGMKAIBS
            Cmd.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"

            Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PA_FIRMA
            Cmd.CommandType = CommandType.Text
            daKASPOA.SelectCommand = Cmd
            dtKASPOA = New System.Data.DataTable
            dtKASPOA.Clear()
            daKASPOA.Fill(dtKASPOA)
            If dtKASPOA.Rows.Count = 0 Then
                Exit Sub
            Else
                ' Each source value goes through iBSStr and Trim, so it is stored as a trimmed
                ' string whatever its source type.
                For i As Integer = 0 To dtKASPOA.Rows.Count - 1
                    dr = dtKABPOA.NewRow
                    dr.Item("FIRMA") = PR_FIRMA
                    dr.Item("PROJEKT") = PROJEKT_AKT
                    dr.Item("NUMMER") = iBSStr(dtKASPOA.Rows(i).Item("NUMMER")).Trim
                    dr.Item("BEZEICHNUNG") = iBSStr(dtKASPOA.Rows(i).Item("BEZEICHNUNG")).Trim
                    dr.Item("KURZ") = iBSStr(dtKASPOA.Rows(i).Item("KURZ")).Trim
                    dr.Item("DRUCKBEZ") = iBSStr(dtKASPOA.Rows(i).Item("DRUCKBEZ")).Trim
                    dr.Item("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(i).Item("DRBEZ_MAS")).Trim
                    dr.Item("DRNEP") = iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
                    dr.Item("DRNEP") = iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
                    dr.Item("NEP") = iBSStr(dtKASPOA.Rows(i).Item("NEP")).Trim
                    dr.Item("NACHTRAG") = iBSStr(dtKASPOA.Rows(i).Item("NACHTRAG")).Trim
                    dr.Item("ENTFAELLT") = iBSStr(dtKASPOA.Rows(i).Item("ENTFAELLT")).Trim
                    dr.Item("ZULAGE") = iBSStr(dtKASPOA.Rows(i).Item("ZULAGE")).Trim
                    dr.Item("STAFFEL") = iBSStr(dtKASPOA.Rows(i).Item("STAFFEL")).Trim
                    dr.Item("FIKTIV") = iBSStr(dtKASPOA.Rows(i).Item("FIKTIV")).Trim
                    dr.Item("NICHT_UM") = iBSStr(dtKASPOA.Rows(i).Item("NICHT_UM")).Trim
                    dr.Item("NEP_UM") = iBSStr(dtKASPOA.Rows(i).Item("NEP_UM")).Trim
                    dr.Item("VORUMLAGE") = iBSStr(dtKASPOA.Rows(i).Item("VORUMLAGE")).Trim
                    dr.Item("NURTEXT") = iBSStr(dtKASPOA.Rows(i).Item("NURTEXT")).Trim
                    dr.Item("PAUSCHAL") = iBSStr(dtKASPOA.Rows(i).Item("PAUSCHAL")).Trim
                    dr.Item("REGIE") = iBSStr(dtKASPOA.Rows(i).Item("REGIE")).Trim
                    dr.Item("GAEB") = iBSStr(dtKASPOA.Rows(i).Item("GAEB")).Trim
                    dr.Item("ASTRA") = iBSStr(dtKASPOA.Rows(i).Item("ASTRA")).Trim
                    dr.Item("KOMMENTAR") = iBSStr(dtKASPOA.Rows(i).Item("KOMMENTAR")).Trim
                    ' The row is saved right after it is added. A successful Update accepts the
                    ' changes, so the next pass only sends the new row. For example, with three
                    ' source rows each Update writes one row.
                    dtKABPOA.Rows.Add(dr)
                    Try
                        daKABPOA.Update(dtKABPOA)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Positionsart '" & iBSStr(dr.Item("NUMMER")).Trim & "' ist bereits im Projekt '" & iBSStr(dr.Item("PROJEKT")).Trim & "'vorhanden!")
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
                        DollarStatus = 0 'normal
                        ASK()
                        ' After a failed Update the row is still in the Added state. Removing it
                        ' keeps it from being sent again with each later Update in this loop.
                        If dr.RowState = DataRowState.Added Then
                            dtKABPOA.Rows.Remove(dr)
                        End If
                    End Try
                Next i
            End If
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
        Finally
            If Cmd IsNot Nothing Then
                Cmd.Dispose()
            End If
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Startup sequence: menu and font setup, then the database connections, then the form's
    ''' appearance, then the loaders, then the KABPOA adapter, and last the first display through
    ''' L_ANZ("1"). StartMerker is True while this runs.
    ''' </summary>
    Private Sub L_START()
        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)

        StartMerker = True

        ' A failure opening either connection only sets DollarStatus to -999; startup carries on.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try
        PAANZ.Hide()
        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi '12102020

        ' On screens with a vertical size below 750, the form is made 50 units shorter than the
        ' screen, and Panel1 is anchored so it stretches with the width.
        If SCREEN_VER < 750 Then
            Me.Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If
        L_HOLE_VG() ''22.08.2022
        L_HOLE_PR()
        L_HOLE_PA()

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS

            ' Fills dtKABPOA only with rows whose FIRMA is -1. This gives the table's columns,
            ' which L_ANL_PA needs for NewRow and the command builder needs for its commands.
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = -1"

            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            ' The builder reads the adapter's SelectCommand set above, so it must come after the
            ' Fill. Passing True makes the generated parameters use the column names.
            cbKABPOA = New OdbcCommandBuilder(daKABPOA)
            daKABPOA.InsertCommand = cbKABPOA.GetInsertCommand(True)
            daKABPOA.UpdateCommand = cbKABPOA.GetUpdateCommand(True)
            daKABPOA.DeleteCommand = cbKABPOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' With TOOLTIP_EIN off, tooltips stay off and the menu check is cleared. With it on, they
        ' still stay off if the tsm_TT item is unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            Me.tsm_TT.Checked = False
            Me.UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                Me.UTOOLTIP.Enabled = False
            End If
        End If

        L_ANZ("1")
        StartMerker = False
    End Sub

#Region "SCHRIFT"
    ''' <summary>
    ''' A SCHRIST value of "Bold" wins first, then a checked tsm_SCHRIST item, then "Regular". With
    ''' any other value and the item unchecked, fonts are left unchanged. Only the form's direct
    ''' child controls are changed.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each CTRL As Windows.Forms.Control In Me.Controls
                CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then
            For Each CTRL As Windows.Forms.Control In Me.Controls
                CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then ''20.07.2020
            For Each CTRL As Windows.Forms.Control In Me.Controls
                CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
        End If
    End Sub
#End Region

    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        ' The message only appears when the click has left the item checked. Unchecking it shows
        ' nothing.
        If tsm_SW.Checked Then
            ASKText = "" ''01.09.2020
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
            DollarStatus = 0 'normal
            ASK()
        End If
        ' Reopens the options menu so it stays open after the item is clicked.
        tsm_OPTIONEN.ShowDropDown() ''13.09.2019
    End Sub

    ''' <summary>
    ''' Each mapped key moves focus to its button and clicks it, then returns True so the key goes
    ''' no further. Escape acts the same as F7. Ctrl+F, End and all other keys go to the base
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean '13.09.2019
        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter is turned into a Tab only when LParam holds this exact value. Every other
            ' Enter goes to the base handling.
            If CType(msg.LParam, Integer) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Copies an integer field from the row into the combo. A field whose text is empty, which
    ''' includes DBNull, clears the combo. Any other text goes through CInt, which throws if it is
    ''' not numeric.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, _
                            ue_FeldName As String, _
                            ByRef ue_UCBO As iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

End Class
