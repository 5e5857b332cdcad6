' Sets up the search-option dropdown DD_SUNA and a second grid's layout, reads cost types over
' ODBC into the search-option table, and switches the form between a progress bar and its
' selection buttons. L_HOLE_KA adds to dtSUNA a heading row and then one row per cost type of
' group "A". DD_SUNA_InitializeLayout shows only the TYP column, and from the first row whose TYP
' text contains "Kostenart" after its start it colours that row and every later row red. L_PB_ANZ
' turns a requested count into a small progress-bar maximum with a step of 1. The two layout
' handlers and L_HOLE_KA pass exceptions to Fehlermeldung instead of rethrowing them.
Imports GL
Imports Infragistics.Win

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "KA"

    Private Sub DD_SUNA_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_SUNA.InitializeLayout
        Try
            ' Keeps the band on one row level and puts every column into group T1, so the dropdown
            ' shows as a one-column list without headers.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                .ColHeadersVisible = False
            End With
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            DD_SUNA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_SUNA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            For Each GridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                With GridColumn
                    ' Disabled cells keep every dropdown value from being edited.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    .Group = e.Layout.Bands(0).Groups("T1")
                    ' Keys are lower-cased before matching, so "TYP" and "Typ" both reach the
                    ' visible branch; every other column is hidden.
                    Select Case GridColumn.Key.ToLower
                        Case "typ"

                            With .Header
                                .Caption = "Wählen Sie ein Suchkriterium:"
                                .ToolTipText = "Wahl der Suchoption... ."
                            End With

                            .Width = 140
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            .Level = 0
                        Case Else
                            GridColumn.Hidden = True
                    End Select
                End With
            Next

            Dim Z As Integer = 0
            ' TYP is looked up by key; if the band has no such column, this line throws, the Catch
            ' takes over and the row colouring below is skipped.
            e.Layout.Bands(0).Columns("TYP").Header.VisiblePosition = Z
            Z = Z + 1

            Dim KaSpalteGefunden As Boolean = False
            Dim vonKaFarbe As Color = Color.Red

            ' KaSpalteGefunden never resets, so the first TYP text containing "Kostenart" at an
            ' index above 0 turns that row and every later row red, even rows without the word.
            ' Text that starts with "Kostenart" (index 0) does not trigger it. For example, rows
            ' "Artikel", "Suchen nach … Kostenart:" and "KA 10" leave the first unchanged and
            ' colour the last two.
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In DD_SUNA.Rows
                If iBSStr(zeile.Cells("TYP").Value).IndexOf("Kostenart") > 0 Then KaSpalteGefunden = True
                If KaSpalteGefunden Then zeile.Cells("TYP").Appearance.ForeColor = vonKaFarbe
            Next
        Catch Ex As Exception
            ' The exception and the current stack trace go to Fehlermeldung and are not rethrown,
            ' so the layout may be only partly applied.
            Dim st As New StackTrace()
            Dim aa As New Fehlermeldung(st, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' ART "AUS" hides the bar and shows the buttons again. Any other value hides the buttons and
    ''' SUEIN, shows the bar, and treats V_MAX as a count to scale into the bar's Maximum.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            B_MARK.Show()
            B_SELECT.Show()
        Else
            B_MARK.Hide()
            B_SELECT.Hide()
            SUEIN.Hide()
            UPB.Show()

            ' Width is F2's X coordinate minus 5, so a bar placed at X = 0 ends 5 pixels short of
            ' F2.
            UPB.Width = F2.Location.X - 5
            ' Each band divides by a fixed size, subtracts 1 and rounds halves away from zero. For
            ' example, 30 gives 1, 75 gives 7.5−1=6.5 and so 7, 250 gives 4, 1500 gives 6.5 and so
            ' 7, and 10000 gives 9. At a band edge the result drops: 99 gives 8.9, which rounds to
            ' 9, but 100 gives 1.
            If V_MAX < 50 Then
                V_MAX = 1
            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If

            UPB.Maximum = V_MAX
            ' With UPB_Win set, the themed fill is kept; otherwise alpha levels are used and the
            ' fill takes its colours from BAR_Global.
            If UPB_Win = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
    Private Sub L_HOLE_KA()
        Dim strKA As String
        Dim strKBEZ As String

        Dim myCommand As New System.Data.Odbc.OdbcCommand
        myCommand.Parameters.Clear()
        Try
            myCommand.Connection = Me.cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the parameters must be added in the order
            ' FIRMA, PROJEKT, GRUPPE; their names play no part in matching.
            myCommand.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"

            myCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            myCommand.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"

            myCommand.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = myCommand

            ' A new table is created on each call, so earlier results are dropped. KABKOA_I holds
            ' the last row index and is −1 when nothing matches, in which case the loop does not
            ' run.
            dtKABKOA_ALLE = New System.Data.DataTable()
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

            ' The heading row is added even when no cost type is found, but not when Fill throws,
            ' because Fill runs first.
            Me.dtSUNA.Rows.Add("KA", "Suchen nach Positionen mit der Kostenart:")

            For i As Integer = 0 To KABKOA_I
                strKA = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
                strKBEZ = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim

                ' The key is "KA " plus the trimmed NUMMER, and the text is NUMMER and KBEZ joined
                ' by a space. For example, NUMMER "10 " and KBEZ "Lohn" give the key "KA 10" and
                ' the text "10 Lohn".
                Me.dtSUNA.Rows.Add("KA " & strKA, strKA & " " & strKBEZ)
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim aa As New Fehlermeldung(st, ex)
        Finally
            ' Runs whether the query succeeded or failed.
            If Not myCommand Is Nothing Then myCommand.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Hides the column headers and shows only NUMMER, BEZEICHNUNG, NEP and KURZ, with fixed widths
    ''' and BAR_Global colours, hiding every other column. It then orders the visible columns
    ''' BEZEICHNUNG, NUMMER, KURZ, NEP.
    ''' </summary>
    Private Sub PART_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        Try
            With e.Layout.Bands(0)
                .ColHeadersVisible = False
            End With
            For Each GridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                With GridColumn
                    ' Middle vertical alignment is applied to every column, hidden ones included,
                    ' before the key decides whether the column is visible.
                    .Header.Appearance.TextVAlign = VAlign.Middle
                    .CellAppearance.TextVAlign = VAlign.Middle
                    Select Case GridColumn.Key.ToLower
                        Case "nummer"
                            GridColumn.Header.Caption = "Format"
                            GridColumn.Width = 30
                            GridColumn.CellAppearance.TextHAlign = HAlign.Left
                            GridColumn.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                            GridColumn.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                        Case "bezeichnung"
                            GridColumn.Header.Caption = "Beschreibung"
                            GridColumn.Width = 150
                            GridColumn.CellAppearance.TextHAlign = HAlign.Left
                            GridColumn.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                            GridColumn.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                        Case "nep"
                            GridColumn.Header.Caption = "NEP"
                            GridColumn.Width = 20
                            GridColumn.CellAppearance.TextHAlign = HAlign.Left
                            GridColumn.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                            GridColumn.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                        Case "kurz"
                            GridColumn.Header.Caption = "KURZ"
                            GridColumn.Width = 40
                            GridColumn.CellAppearance.TextHAlign = HAlign.Left
                            GridColumn.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                            GridColumn.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                        Case Else
                            GridColumn.Hidden = True
                    End Select
                End With
            Next

            ' Z starts at −1 and is raised before each use, giving positions 0 to 3. A missing key
            ' throws and leaves the later positions unset.
            Dim Z As Integer = -1
            Z = Z + 1
            e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = Z
            Z = Z + 1
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = Z
            Z = Z + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = Z
            Z = Z + 1
            e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = Z
        Catch Ex As Exception
            Dim st As New StackTrace()
            Dim aa As New Fehlermeldung(st, Ex)
        End Try


    End Sub


#End Region

End Class
