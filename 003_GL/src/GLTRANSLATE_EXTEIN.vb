' A dialog that shows rows in a read-only grid and tells the caller whether the user confirmed or
' cancelled. The caller sets u_Variante before the grid is laid out, to choose between two column
' sets, and reads u_Abbruch after the form closes. The save and cancel buttons differ only in the
' value they leave in u_Abbruch. F8, F7 and Escape act through those same buttons in
' ProcessDialogKey, so keyboard and mouse give the same result.
Partial Public Class GLTRANSLATE_EXTEIN
    ''' <summary>
    ''' Starts True, so closing the form any way other than the save button reports a cancel; only
    ''' btnSpeichern_Click sets it to False.
    ''' </summary>
    Public u_Abbruch As Boolean = True
    ''' <summary>
    ''' Compared only with "UF" in the grid layout; Nothing or any other value selects the
    ''' six-column layout.
    ''' </summary>
    Public u_Variante As String = Nothing

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnAbbruch.Click
        Try
            u_Abbruch = True
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Try
            ' Nothing is stored here; setting u_Abbruch to False before closing is the whole
            ' result the caller sees.
            u_Abbruch = False
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The variant is read only here, so u_Variante must be set before the grid builds its layout.
    ''' Every column is first made disabled and non-filterable, and only the value column gets
    ''' filtering back.
    ''' </summary>
    Private Sub udgExtEin_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles udgExtEin.InitializeLayout
        Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        ' Keys are lowercased before matching, so "MFT_ID" and "mft_id" both match; any column not
        ' named below is hidden.
        If u_Variante = "UF" Then
            For Each col In b.Columns
                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Select Case col.Key.ToLower
                    Case "mft_id"
                        col.Header.Caption = "Nr."
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "mft_key"
                        col.Header.Caption = "ID"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "mft_f"
                        col.Header.Caption = "Wert (französisch)"
                        col.Width = 250
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' The French value column is the only one in this variant that accepts row
                        ' filters.
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' Starts at -1 so the first increment gives 0, and the columns get positions 0, 1, 2
            ' in the listed order; the band must contain these keys, since the lookups have no
            ' check.
            Dim vis As Integer = -1
            vis += 1 : b.Columns("MFT_ID").Header.VisiblePosition = vis
            vis += 1 : b.Columns("MFT_KEY").Header.VisiblePosition = vis
            vis += 1 : b.Columns("MFT_F").Header.VisiblePosition = vis
        Else
            ' Any other variant shows six columns and hides every other one.
            For Each col In b.Columns
                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Select Case col.Key.ToLower
                    Case "art"
                        col.Header.Caption = "Art"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "programm"
                        col.Header.Caption = "Programm"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "id"
                        col.Header.Caption = "ID"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "sprache"
                        col.Header.Caption = "Sprache"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "ebene"
                        col.Header.Caption = "Ebene"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "wert"
                        col.Header.Caption = "Wert"
                        col.Width = 200
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' Same counting as above, giving ART through WERT the positions 0 to 5.
            Dim vis As Integer = -1
            vis += 1 : b.Columns("ART").Header.VisiblePosition = vis
            vis += 1 : b.Columns("PROGRAMM").Header.VisiblePosition = vis
            vis += 1 : b.Columns("ID").Header.VisiblePosition = vis
            vis += 1 : b.Columns("SPRACHE").Header.VisiblePosition = vis
            vis += 1 : b.Columns("EBENE").Header.VisiblePosition = vis
            vis += 1 : b.Columns("WERT").Header.VisiblePosition = vis

        End If

        ' Applies to both variants; ResizeAllColumns scales the columns to fill the grid's width,
        ' so the Width values above act as relative shares, not fixed pixels.
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        ' The row selector header becomes the column chooser button and shows the filter icon.
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
    End Sub

    Private Sub GLTRANSLATE_EXTEIN_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The tooltips name the keys that ProcessDialogKey maps to these buttons.
            Me.tipFTaste.SetToolTip(Me.btnAbbruch, "F7")
            Me.tipFTaste.SetToolTip(Me.btnSpeichern, "F8")
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles keys before the default dialog handling. keyData carries modifier flags, so these
    ''' equality tests match only the bare keys; Shift+F8, for example, falls through to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        Try
            If keyData = Keys.F1 Then
                Dim objHelp As New telleRioGlobal
                ' Opens help with this form's name as the topic.
                objHelp.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
                Return True
            End If

            ' While save is disabled, F8 is not consumed and goes on to the base handling.
            If keyData = Keys.F8 And Me.btnSpeichern.Enabled Then
                btnSpeichern.PerformClick()
                Return True
            End If

            If keyData = Keys.F7 Then
                btnAbbruch.PerformClick()
                Return True
            End If

            ' Escape cancels just as F7 does, leaving u_Abbruch True.
            If keyData = Keys.Escape Then
                Me.btnAbbruch.PerformClick()
                Return True
            End If

            Return MyBase.ProcessDialogKey(keyData)
        Catch ex As Exception
            ' After an exception the function ends without a Return, so it returns the default
            ' False and the key counts as unhandled.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Function
End Class
