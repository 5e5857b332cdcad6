' A color picker dialog. On load it fills a grid with one row per KnownColor name except
' Transparent, plus a leading row that clears the choice, sorted by name. Before showing the form,
' the caller sets ReinMitOriginal to show the extra button and RausFarbname to preselect a row.
' After OK, RausFarbname holds the chosen name, an empty string for the clear row, or "EMPTY" from
' the extra button. InitializeLayout paints each swatch cell from its name, and InitializeRow pins
' the clear row.
Imports Infragistics.Win

Partial Public Class FarbAuswahl
    ''' <summary>
    ''' Read only in Load, so it has to be set before the form is shown.
    ''' </summary>
    Public ReinMitOriginal As Boolean = False
    ''' <summary>
    ''' Matched trimmed and case-insensitively on load. Only OK or the extra button overwrite it, so
    ''' Cancel hands back the caller's value unchanged.
    ''' </summary>
    Public RausFarbname As String = ""

    Private Sub FarbAuswahl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim DT As New DataTable
        Dim wert As String

        Me.iBS_SetStatusTextWidth(300)

        If Me.ReinMitOriginal Then
            Me.btnOriginal.Visible = True
        Else
            Me.btnOriginal.Visible = False
        End If

        DT.Columns.Add("FARBNAME", GetType(String))
        DT.Columns.Add("FARBE", GetType(String))

        ' Only FARBNAME is filled. FARBE stays empty and exists only to show the color as a cell
        ' background.
        DT.Rows.Add("bisherige Farbauswahl löschen")
        For Each colorenum As String In System.Enum.GetNames(GetType(KnownColor))
            If Not colorenum = "Transparent" Then DT.Rows.Add(colorenum)
        Next
        ' Sorting mixes the clear text in among the color names. Fixing that row in InitializeRow
        ' keeps it pinned in the grid.
        DT.DefaultView.Sort = "FARBNAME asc"

        Me.ugFarbe.DataSource = DT

        If Not Me.RausFarbname.Trim = "" Then
            For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.ugFarbe.Rows
                wert = GLModule.iBSStr(dr.Cells("FARBNAME").Value).ToLower
                If wert = Me.RausFarbname.Trim.ToLower Then
                    Me.ugFarbe.ActiveRow = dr
                    Exit For
                End If
            Next
        End If
        ' Falls back to the first row when no name was given or none matched, so OK always finds
        ' an active row.
        If Me.ugFarbe.ActiveRow Is Nothing Then Me.ugFarbe.ActiveRow = Me.ugFarbe.Rows(0)
    End Sub
    Private Sub ugFarbe_AfterRowActivate(sender As Object, e As System.EventArgs) Handles ugFarbe.AfterRowActivate
        Try
            Me.iBS_SetStatusText("ausgewählte Farbe: " & Me.ugFarbe.ActiveRow.Cells("FARBNAME").Value.ToString)
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub
    Private Sub ugFarbe_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugFarbe.DoubleClickRow
        Try
            ' Double-click goes through the OK handler, so RausFarbname is set the same way.
            Me.btnOK.PerformClick()
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub
    Private Sub ugFarbe_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugFarbe.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

        e.Layout.Bands(0).ColHeadersVisible = False

        For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.ugFarbe.Rows
            dr.ToolTipText = dr.Cells("FARBNAME").Value.ToString
            ' Color.FromName turns the KnownColor name back into its color. The selected
            ' appearance gets the same color so the swatch still shows when the cell is selected.
            dr.Cells("FARBE").Appearance.BackColor = Color.FromName(dr.Cells("FARBNAME").Value.ToString)
            dr.Cells("FARBE").SelectedAppearance.BackColor = Color.FromName(dr.Cells("FARBNAME").Value.ToString)
        Next
    End Sub
    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        If Not Me.ugFarbe.ActiveRow Is Nothing Then
            ' Compares against the same literal that Load and InitializeRow use, so changing that
            ' text means changing all three.
            If GLModule.iBSStr(Me.ugFarbe.ActiveRow.Cells("FARBNAME").Value) = "bisherige Farbauswahl löschen" Then
                Me.RausFarbname = ""
            Else
                Me.RausFarbname = Me.ugFarbe.ActiveRow.Cells("FARBNAME").Value.ToString
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub btnOriginal_Click(sender As Object, e As System.EventArgs) Handles btnOriginal.Click
        ' "EMPTY" differs from the empty string returned for the clear row, which lets the caller
        ' tell the two choices apart.
        Me.RausFarbname = "EMPTY"
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnEnde_Click(sender As Object, e As System.EventArgs) Handles btnEnde.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ugFarbe_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugFarbe.InitializeRow
        Try
            If GLModule.iBSStr(e.Row.Cells("FARBNAME").Value) = "bisherige Farbauswahl löschen" Then
                e.Row.Fixed = True
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub
End Class
