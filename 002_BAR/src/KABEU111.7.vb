' Manages the EXANZ grid on the KABEU111 form: it sets up its columns and colours, deletes
' selected rows after a yes/no dialog, shows the clicked row's OZ value in MUSTER, and sends
' header sort clicks to the L_EIN_ routines. It also maps function keys to the F2, F7 and F8
' buttons. It provides helpers that copy values between DataRow fields and numeric editor or combo
' controls. The shared field DollarStatus is read both after the ASK dialog and after a sort
' routine has run, and ASKText has to be filled before ASK is called.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Marks every selected EXANZ row red and asks one question naming how many rows are marked.
    ''' Depending on DollarStatus afterwards, it either unmarks the rows or deletes them.
    ''' </summary>
    Public Sub L_EX_LOE()
        Dim ACRow As UltraGridRow
        Dim ZEILE As Integer
        Dim TEXT As String

        ' The first pass both counts the selection and paints it red, so the user sees which rows
        ' the question refers to while the dialog is open.
        ZEILE = 0
        For Each ACRow In EXANZ.Rows
            If ACRow.Selected = True Then
                ZEILE = ZEILE + 1
                ACRow.Appearance.BackColor = Color.Red
            End If
        Next

        TEXT = ""
        ' With nothing selected, nothing has been painted, so leaving here leaves the grid
        ' untouched.
        If ZEILE = 0 Then Exit Sub
        ' The count goes into the text; for example, three selected rows give "Sollen die '3'
        ' markierten Zeilen gelöscht werden?".
        If ZEILE = 1 Then
            TEXT = "Soll die markierte Zeile gelöscht werden?"
        Else
            TEXT = "Sollen die '" & ZEILE & "' markierten Zeilen gelöscht werden?"
        End If

        ' ASKText is rebuilt from empty, so no entry from an earlier dialog remains. T0 holds the
        ' question, B0 and B1 label the two buttons, BI is set to "?" and every other slot is set
        ' to an empty string.
        ASKText = ""
        PutItemID(ASKText, "T0", TEXT)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is set to 0 before ASK, so the branch below tests whatever value it holds
        ' once ASK returns.
        DollarStatus = 0
        ASK()

        ' A status of 1 keeps all rows. It only drops the selection and replaces the red with
        ' AKT_ZEILE_H. Any other status deletes the selected rows.
        If DollarStatus = 1 Then
            For Each ACRow In EXANZ.Rows
                If ACRow.Selected = True Then 'dann auch abwählen
                    ACRow.Selected = False
                    ACRow.Appearance.BackColor = AKT_ZEILE_H
                End If
            Next
        Else
            ' ZEILE is reused as an index and runs from the last row down to 0. A deletion then
            ' only shifts rows that have already been visited, and no selected row is skipped.
            For ZEILE = EXANZ.Rows.Count - 1 To 0 Step -1
                ACRow = EXANZ.Rows(ZEILE)
                If ACRow.Selected = True Then
                    ' Passing False deletes the row without the grid showing its own confirmation,
                    ' because the question has already been asked above.
                    ACRow.Delete(False) 'löschen
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the OZ value of the active row into MUSTER, under a line of position digits. It then
    ''' pads the text with spaces to at least 31 characters.
    ''' </summary>
    Private Sub EXANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles EXANZ.MouseClick
        Dim i As Integer
        Try
            ' With no active row, reading Cells throws. That exception, and any other raised by
            ' this test, is caught, and the handler ends without touching MUSTER.
            If EXANZ.ActiveRow.Cells("OZ").Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' Example: OZ " 01.02 " is trimmed to "01.02", giving 15 digits + 1 line feed + 5
        ' characters = 21 characters.
        MUSTER.Text = "123456789012345" & Chr(10) & iBSStr(EXANZ.ActiveRow.Cells("OZ").Value).Trim
        MUSTER.Enabled = False
        i = MUSTER.Text.Length
        ' In the example, 10 spaces are appended to reach 31. A text already 31 characters or
        ' longer is left as it is.
        While i < 31
            Me.MUSTER.Text = MUSTER.Text & " "
            i = i + 1
        End While
    End Sub

    ''' <summary>
    ''' Because the headers use ExternalSortSingle, a header click does not reorder rows itself but
    ''' lands here. The first sorted column's key picks which L_EIN_ routine runs, and keys not
    ''' listed are ignored.
    ''' </summary>
    Private Sub EXANZ_AfterSortChange(sender As Object, e As BandEventArgs) Handles EXANZ.AfterSortChange
        Select Case e.Band.SortedColumns(0).Key
            Case "OZ"
                L_EIN_OZ()
            Case "LV"
                L_EIN_LV()
            Case "ME"
                L_EIN_ME()
            Case "KT"
                L_EIN_KT()
            Case "LT"
                L_EIN_LT()
            Case "EP"
                L_EIN_EP()
            Case "DO"
                L_EIN_DO()
            Case "PA"
                L_EIN_PA()
        End Select
        ' A negative DollarStatus after the routine returns puts the focus back on the grid.
        If DollarStatus < 0 Then
            EXANZ.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets up band 0 of EXANZ: colours, row selectors, and a single group holding all columns. The
    ''' eight known columns get captions, widths and a fixed order, and any other column is hidden.
    ''' Saved layouts and translation are applied after these defaults.
    ''' </summary>
    Private Sub EXANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles EXANZ.InitializeLayout
        Dim band As UltraGridBand
        Dim SPALTE As UltraGridColumn
        Dim Fehl As GL.Fehlermeldung

        ' With ZEBRA_EIN set, the colours come from iBSuGrid_InitFarben, and each column's own
        ' colours below are skipped. Without it, solid cell and row borders with centred text are
        ' used instead.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(EXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            EXANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            EXANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            EXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            band = e.Layout.Bands(0)

            ' One level and one group "T1" with a hidden group header. Each column is put into
            ' this group and on level 0 in the loop below.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            ' ExternalSortSingle makes header clicks fire AfterSortChange, handled above, instead
            ' of sorting the rows in the grid.
            band.Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32 'Verfügbare Spalten
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Up to 999 rows can be selected at once; L_EX_LOE works on that multi-row selection.
            e.Layout.Override.MaxSelectedRows = 999

            e.Layout.Override.ShowInkButton = ShowInkButton.HideAlways
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue

            EXANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            EXANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            EXANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            EXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            EXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each SPALTE In band.Columns
                ' Each column, including the hidden ones, is disabled, so none of its cells can be
                ' activated or edited.
                SPALTE.CellActivation = Activation.Disabled
                SPALTE.Group = band.Groups.Item("T1")

                ' Keys are compared in lower case, so "OZ", "Oz" and "oz" are all configured the
                ' same way.
                Select Case SPALTE.Key.ToLower
                    Case "oz"
                        ' The OZ caption carries the current value of HITS in brackets, taken at
                        ' the moment the layout is initialised.
                        SPALTE.Header.Caption = "OZ [" & HITS & "]"
                        ' This turns off the band header of the band the column belongs to; the
                        ' column headers stay visible.
                        SPALTE.Header.Band.HeaderVisible = False
                        SPALTE.Width = 60
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Center
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "lv"
                        SPALTE.Header.Caption = "Menge"
                        SPALTE.Width = 60
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Center
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "me"
                        SPALTE.Header.Caption = "ME"
                        SPALTE.Width = 30
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "kt"
                        SPALTE.Header.Caption = "Kurztext"
                        SPALTE.Width = 100
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "lt"
                        SPALTE.Header.Caption = "Langtext"
                        SPALTE.Width = 100
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "ep"
                        SPALTE.Header.Caption = "EP €"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Center
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "do"
                        SPALTE.Header.Caption = "Druck OZ"
                        SPALTE.Width = 50
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    Case "pa"
                        SPALTE.Header.Caption = "Art"
                        SPALTE.Width = 40
                        SPALTE.Header.Appearance.TextHAlign = HAlign.Left
                        SPALTE.Header.Appearance.BackColor = HeaderFarbe
                        SPALTE.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                        SPALTE.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            SPALTE.CellAppearance.ForeColor = OZANZ_FARBE_V
                            SPALTE.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        SPALTE.AllowRowFiltering = DefaultableBoolean.False
                        SPALTE.Level = 0
                    ' Any column not among the eight keys is hidden and kept out of the column
                    ' chooser, so users cannot show it again.
                    Case Else
                        SPALTE.Hidden = True
                        SPALTE.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            ' PNDSP counts up from 0, giving the order OZ, LV, ME, KT, LT, EP, DO, PA at positions
            ' 0 to 7. Looking up a key that band 0 lacks throws into the Catch below.
            Dim PNDSP As Integer
            PNDSP = 0
            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("LV").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("KT").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("LT").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("EP").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("DO").Header.VisiblePosition = PNDSP : PNDSP += 1
            e.Layout.Bands(0).Columns("PA").Header.VisiblePosition = PNDSP : PNDSP += 1
        Catch ex As Exception
            ' A GL.Fehlermeldung is built from the stack trace and the exception. The handler then
            ' stops, so the active-row colours, saved layout and translation below are not
            ' applied.
            Fehl = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode, every band's active row uses AKT_ZEILE_V as text colour and AKT_ZEILE_H
        ' as background.
        If ZEBRA_EIN Then
            Try
                For Each Aktband As UltraGridBand In EXANZ.DisplayLayout.Bands
                    With Aktband.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim Fehl2 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded only when iBSLayoutVerwalten is set, and after the defaults
        ' above, so it can override them.
        If Me.EXANZ.iBSLayoutVerwalten Then EXANZ.iBSLayoutLaden()

        ' Translation runs last, after all captions have been assigned above.
        iBSTranslate.iBSTranslateGrid(EXANZ)
    End Sub

    ''' <summary>
    ''' F2, F7 and F8 each press the button of the same name, and Escape also presses F7. Returning
    ''' True marks the key as handled. Moving the focus to the button first makes the previously
    ''' focused control lose focus before the click runs.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' The Ctrl+F and End branches are empty, so these keys, like all others, fall through to
        ' the base class.
        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = (Keys.F2) Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = (Keys.F7) OrElse (keyData = (Keys.Escape)) Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = (Keys.F8) Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = (Keys.End) Then
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function


    ''' <summary>
    ''' Turns Enter into Tab only when the message's LParam equals 20080415 exactly. Every other
    ''' Enter goes to the base handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (Keys.Enter) Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True without doing anything.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True

    End Function

    ''' <summary>
    ''' A DBNull field gives an empty string from ToString and clears the combo to Nothing. Any
    ''' other value is converted with CInt, for example "7" becomes 7.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An empty field and a zero field both end up as 0 in the editor. Unlike the Integer and Long
    ''' versions, the editor is never set to Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0.0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Both an empty field and a field holding 0 clear the editor to Nothing, so a stored 0 is
    ''' shown as a blank editor.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rules as DB2UNEInteger but with CLng: empty or 0 gives Nothing, and anything else is
    ''' stored as a Long.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A combo value of Nothing writes DBNull when ue_DBNull is True, and ue_Wert otherwise. Any
    ''' other value is stored with CInt, and a value of 0 is stored as 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = CInt(ue_Wert)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing, an empty string and 0 all count as "no value". For example, 0 with ue_DBNull False
    ''' and ue_Wert 5 stores 5. A real value is stored with CDbl.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0.0 Then
                    ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr(ue_FeldName) = System.DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = CDbl(ue_Wert)
                    End If
                End If
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = CDbl(ue_Wert)
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = CDbl(ue_Wert)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same three "no value" cases as UNE2DBDouble, each falling back to DBNull or
    ''' ue_Wert. A value that passes is stored with CInt.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                ' The zero test uses CDbl, but the stored value uses CInt. So 0.4 passes the test
                ' and is stored as 0, and 2.5 is stored as 2, because CInt rounds halves to the
                ' even number.
                If CDbl(ue_UNE.Value) <> 0.0 Then
                    ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr(ue_FeldName) = System.DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = CInt(ue_Wert)
                    End If
                End If
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = CInt(ue_Wert)
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = CInt(ue_Wert)
            End If
        End If
    End Sub

End Class
