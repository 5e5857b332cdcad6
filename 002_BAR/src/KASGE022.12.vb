' Loads one device catalog from the KASGER table into a three-column grid and loads a device's
' detail when the user picks a grid row. L_HOLE_GE queries the table for the company and the
' catalog chosen in DD_KAT, and copies the rows into a local table whose view feeds GEANZ. Binding
' that view raises GEANZ_InitializeLayout, which styles the columns and reads dtKASGER's row count
' for a header, so dtKASGER must be filled before the view is bound. Key, click and row-activation
' handlers copy the active row's GNR into H_NUMMER and call L_ANZ. The region helpers move values
' between DataRow fields and numeric or combo editors, treating zero as empty.
Imports System.Data.Odbc
Imports System.Diagnostics
Imports System.Net.Mail
Imports System.Windows.Forms

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinToolTip

Imports GL
Imports GL.iBSVariable
Imports CYLARIA.ENTW.iBS

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " --> BIMTG"

   ''' <summary>
   ''' DBNull.ToString yields "", so a null field skips the conversion and the editor gets 0. A
   ''' stored 12.5 shows as 12.5, and a stored 0 also lands in the Else branch.
   ''' </summary>
   Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

      If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then    ' Date liefert bei Vergleich auch  0 bei Null  :-((
         ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
      Else
         ue_UNE.Value = 0
      End If

   End Sub

   ''' <summary>
   ''' Unlike the Double variant, null or zero leaves the editor empty (Nothing) rather than showing
   ''' 0. Values that do not fit an Integer make CInt throw.
   ''' </summary>
   Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

      If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then    ' Date liefert bei Vergleich auch  0 bei Null  :-((
         ue_UNE.Value = CInt(ue_dr(ue_FeldName))
      Else
         ue_UNE.Value = Nothing
      End If

   End Sub

   ''' <summary>
   ''' Same as DB2UNEInteger but for Long fields, so values beyond the Integer range load without
   ''' overflow.
   ''' </summary>
   Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

      If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then    ' Date liefert bei Vergleich auch  0 bei Null  :-((
         ue_UNE.Value = CLng(ue_dr(ue_FeldName))
      Else
         ue_UNE.Value = Nothing
      End If

   End Sub

   ''' <summary>
   ''' A selected combo value is written as Integer. With no selection, ue_DBNull chooses between
   ''' writing DBNull and writing the fallback ue_Wert.
   ''' </summary>
   Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

      If ue_UCBO.Value IsNot Nothing Then
         ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
      Else
         If ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
         Else
            ue_dr(ue_FeldName) = ue_Wert
         End If
      End If

   End Sub

   ''' <summary>
   ''' Zero counts as no entry: an editor showing 0 writes DBNull or ue_Wert, never 0, unless
   ''' ue_Wert itself is 0.
   ''' </summary>
   Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

      If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
         ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
      Else
         If ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
         Else
            ue_dr(ue_FeldName) = ue_Wert
         End If
      End If

   End Sub

   ''' <summary>
   ''' The zero test uses CDbl, but the stored value goes through CInt, which rounds. An entry of
   ''' 0.4 passes the test and is written as CInt(0.4) = 0, and CInt(2.5) gives 2.
   ''' </summary>
   Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

      If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
         ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
      Else
         If ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
         Else
            ue_dr(ue_FeldName) = ue_Wert
         End If
      End If

   End Sub

   ''' <summary>
   ''' Both the zero test and the stored value use CLng, so a fractional entry is rounded before it
   ''' is compared with zero.
   ''' </summary>
   Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

      If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
         ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
      Else
         If ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
         Else
            ue_dr(ue_FeldName) = ue_Wert
         End If
      End If

   End Sub

#End Region
   ''' <summary>
   ''' L_START runs first so that the controls it sets up exist before their captions are
   ''' translated.
   ''' </summary>
   Private Sub KASGE022_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

      Call L_START() ' muss Public überschrieben werden. entält Initialiserungen etc....

      Call GL.iBSTranslate.iBSTranslateControl(Me)

   End Sub

   ''' <summary>
   ''' Rebuilds dtKASGER and dtGER on every call, so the grid always reflects the catalog currently
   ''' selected in DD_KAT.
   ''' </summary>
   Private Sub L_HOLE_GE()  ' Einlesen GE-Katalog 

      iBS_SetStatusText("Einlesen Geräte aktiv...")

      Me.Refresh()

      ' F8 and F12 are hidden when the selected catalog equals lka_ge and shown for any other
      ' catalog.
      If GLModule.iBSStr(lka_ge).Trim = GLModule.iBSStr(DD_KAT.Value).Trim Then
         F8.Visible = False
         F12.Visible = False
      Else
         F8.Visible = True
         F12.Visible = True
      End If

      Dim cmdvb As New OdbcCommand
      cmdvb.Parameters.Clear()

      Try
         cmdvb.Connection = cnnPGMKAIBS
         ' NUMMER is compared as a Char parameter against "0", so the comparison follows the
         ' database's string ordering rather than numeric ordering. The ODBC placeholders are
         ' positional, so the Parameters.Add calls must stay in the order of the question marks.
         cmdvb.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
         cmdvb.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
         cmdvb.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
         cmdvb.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
         cmdvb.CommandType = CommandType.Text
         daKASGER.SelectCommand = cmdvb

         dtKASGER = New DataTable
         dtKASGER.Clear()
         daKASGER.Fill(dtKASGER)
         ' dtGER is the table the grid actually shows. Its column names GNR, BEZ and ME_ are the
         ' keys that GEANZ_InitializeLayout and the row handlers look up.
         dtGER = New DataTable

         dtGER.Columns.Add("GNR", GetType(System.String))
         dtGER.Columns.Add("BEZ", GetType(System.String))
         dtGER.Columns.Add("ME_", GetType(System.String))
         dtGER.Columns.Add("ALL", GetType(System.String))

         ' With no rows the grid shows the empty device list and the method returns. F8 and F12
         ' have already been toggled for the new catalog.
         If dtKASGER.Rows.Count = 0 Then
            dvKASGER = New DataView(dtGER)
            GEANZ.DataSource = dvKASGER
            Exit Sub
         End If

         ' "EIN" sizes the progress bar to the row count, each loop pass advances it by one step,
         ' and "AUS" closes it after the loop.
         Call L_PB_ANZ("EIN", dtKASGER.Rows.Count)

         Dim l As Integer = 0
         Dim TGNR, TBEZ, TME, TALL As String

         Dim MyDataRow As DataRow

         For x As Integer = 0 To dtKASGER.Rows.Count - 1
            UPB.PerformStep()
            MyDataRow = dtKASGER.Rows(x)
            Dim anz As Integer = dtKASGER.Rows.Count

            TGNR = GLModule.iBSStr(dtKASGER.Rows(x)("NUMMER")).Trim
            TBEZ = GLModule.iBSStr(dtKASGER.Rows(x)("BEZ")).Trim
            TME = GLModule.iBSStr(dtKASGER.Rows(x)("ME")).Trim
            ' ALL joins number and description without a separator, e.g. "4711" and "Pumpe" give
            ' "4711Pumpe". InitializeLayout hides this column.
            TALL = TGNR & TBEZ

            dtGER.Rows.Add(TGNR, TBEZ, TME, TALL)
         Next

         Call L_PB_ANZ("AUS", 0)

         dvKASGER = New DataView(dtGER)
         ' An empty filter makes the view show every copied row.
         dvKASGER.RowFilter = ""

         GEANZ.DataSource = dvKASGER

         ' The grid is brought to the front and XXANZ hidden only on this path. The empty-catalog
         ' exit above leaves their visibility unchanged.
         GEANZ.Show()
         XXANZ.Hide()

      Catch ex As Exception
         Dim st As New StackTrace()
         ' Errors are passed to Fehlermeldung with the current stack trace. The Finally block
         ' disposes the command on every path, including the early Exit Sub.
         Dim f As New Fehlermeldung(st, ex, False, "")
      Finally
         cmdvb.Dispose()
      End Try

   End Sub

   ''' <summary>
   ''' While StartMerker is set, keys reach the grid's default handling untouched. Otherwise
   ''' navigation keys are mapped to grid actions and marked handled so the grid does not process
   ''' them a second time.
   ''' </summary>
   Private Sub GEANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GEANZ.KeyDown

      If StartMerker = True Then
         Exit Sub
      End If

      Select Case e.KeyValue
         Case Keys.Up
            GEANZ.PerformAction(UltraGridAction.AboveCell, False, False) : e.Handled = True
         Case Keys.Down
            GEANZ.PerformAction(UltraGridAction.BelowCell, False, False) : e.Handled = True
         Case Keys.Right
            ' Right and Left move in tab order, so they can wrap into the next or previous row
            ' instead of stopping at the row edge.
            GEANZ.PerformAction(UltraGridAction.NextCellByTab, False, False) : e.Handled = True
         Case Keys.Left
            GEANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False) : e.Handled = True
         Case Keys.PageDown
            GEANZ.PerformAction(UltraGridAction.PageDownCell, False, False) : e.Handled = True
         Case Keys.PageUp
            GEANZ.PerformAction(UltraGridAction.PageUpCell, False, False) : e.Handled = True
         Case Keys.Home
            GEANZ.PerformAction(UltraGridAction.FirstCellInBand, False, False) : e.Handled = True
         Case Keys.Enter
            ' The Catch repeats the same calls once. A second failure propagates out of the
            ' handler. Without an active row the key is consumed and nothing is loaded.
            If GEANZ.ActiveRow Is Nothing Then e.Handled = True : Exit Sub
            Try
               H_NUMMER.Value = GLModule.iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim()
               Call L_ANZ()
            Catch ex As Exception
               H_NUMMER.Value = GLModule.iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim()
               Call L_ANZ()
            End Try
            e.Handled = True
         Case Keys.End
            GEANZ.PerformAction(UltraGridAction.LastCellInBand, False, False) : e.Handled = True
      End Select

   End Sub

   ''' <summary>
   ''' Activating a row does not load a device while StartMerker is set or while F2's caption reads
   ''' "F2: Struktur Aus".
   ''' </summary>
   Private Sub GEANZ_AfterRowActivate(sender As Object, e As System.EventArgs) Handles GEANZ.AfterRowActivate

      If F2.Text = "F2: Struktur Aus" Then
         Exit Sub
      End If
      If StartMerker = True Then
         Exit Sub
      End If

      If GEANZ.ActiveRow Is Nothing Then Exit Sub

      Try
         ' H_NUMMER must be set before L_ANZ, which runs after it, because the retry in the Catch
         ' repeats the same pair in that order.
         H_NUMMER.Value = GLModule.iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim()
         Call L_ANZ()
      Catch ex As Exception
         H_NUMMER.Value = GLModule.iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim()
         Call L_ANZ()
      End Try

   End Sub

   ''' <summary>
   ''' A click loads the device even when F2 shows "F2: Struktur Aus", because this handler has no
   ''' caption check.
   ''' </summary>
   Private Sub GEANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GEANZ.ClickCell

      If StartMerker = True Then
         Exit Sub
      End If

      If GEANZ.ActiveRow Is Nothing Then Exit Sub

      Try
         H_NUMMER.Value = GLModule.iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim()
         Call L_ANZ()
      Catch ex As Exception
         H_NUMMER.Value = GLModule.iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim()
         Call L_ANZ()
      End Try

   End Sub

   ''' <summary>
   ''' Runs when a data source is bound to GEANZ, so it depends on dtKASGER already holding the rows
   ''' loaded by L_HOLE_GE.
   ''' </summary>
   Private Sub GEANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GEANZ.InitializeLayout

      ' Zebra mode applies alternating colors through the shared helper. Otherwise cells get solid
      ' borders, and the per-column colors further down take effect.
      If ZEBRA_EIN = True Then
         BAR_Subs.iBSuGrid_InitFarben(GEANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
      Else
         GEANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
         GEANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
         GEANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
      End If

      Try

         ' Every column is placed in the single group T1 with group headers hidden, giving one
         ' flat header row in one band level.
         With e.Layout.Bands(0)
            .LevelCount = 1
            .Groups.Clear()
            .ClearGroupByColumns()
            .GroupHeadersVisible = False          ' Spaltenüberschriften über GruppierungsTitel werden unterdrückt. 
            .Groups.Add("T1")
         End With

         e.Layout.GroupByBox.Hidden = True
         e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

         e.Layout.EmptyRowSettings.ShowEmptyRows = True

         e.Layout.Override.CellClickAction = CellClickAction.RowSelect
         e.Layout.Override.RowSelectors = DefaultableBoolean.True
         e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
         e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
         e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
         e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
         e.Layout.Override.MaxSelectedRows = 1

         e.Layout.Override.ShowInkButton = ShowInkButton.Always

         GEANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
         GEANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness

         ' Direktsuche
         GEANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
         GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
         GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

         GEANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True
         ' With the search row enabled, the filter row defaults to StartsWith, so typing "47"
         ' keeps devices whose value starts with 47.
         If GLDLLVar.SuchzeileInGrid Then
            GEANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
            GEANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.StartsWith
         Else
            GEANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
            GEANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
         End If

         Dim we As ColumnEnumerator

         Dim colon As String
         we = e.Layout.Bands(0).Columns.GetEnumerator
         Dim ug As UltraGridColumn

         While we.MoveNext
            ug = we.Current

            ug.CellActivation = Activation.NoEdit
            ug.Group = e.Layout.Bands(0).Groups("T1")

            colon = ug.Key.ToLower

            Select Case colon
               Case "gnr"
                  ' The number column's header shows how many devices were loaded, e.g. 37 rows
                  ' give "37" and an empty catalog gives "0". Filtering is disabled on this
                  ' column.
                  ug.Header.Caption = GLModule.iBSInt(dtKASGER.Rows.Count).ToString("#####0")
                  ug.Width = 100
                  ug.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                  ug.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                  ug.Header.Appearance.BackColor = HeaderFarbe
                  ug.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                  ug.AllowRowFiltering = DefaultableBoolean.False
                  If ZEBRA_EIN = False Then
                     ug.CellAppearance.ForeColor = TLANZ_FARBE_V
                     ug.CellAppearance.BackColor = TLANZ_FARBE_H
                  End If
               Case "bez"
                  ug.Header.Caption = "Bezeichnung"
                  ug.Width = 200
                  ug.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                  ug.Header.Appearance.BackColor = HeaderFarbe
                  ug.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                  If ZEBRA_EIN = False Then
                     ug.CellAppearance.ForeColor = TLANZ_FARBE_V
                     ug.CellAppearance.BackColor = TLANZ_FARBE_H
                  End If
               Case "me_"
                  ug.Header.Caption = "ME"
                  ug.Width = 50
                  ug.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                  ug.Header.Appearance.BackColor = HeaderFarbe
                  ug.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                  If ZEBRA_EIN = False Then
                     ug.CellAppearance.ForeColor = TLANZ_FARBE_V
                     ug.CellAppearance.BackColor = TLANZ_FARBE_H
                  End If
               Case Else
                  ' Every other column, including ALL, is hidden from the grid.
                  ug.Hidden = True
            End Select

         End While

         Dim sp As Integer = 0

         ' VisiblePosition fixes the display order GNR, BEZ, ME_ regardless of how the columns
         ' were added.
         e.Layout.Bands(0).Columns("GNR").Header.VisiblePosition = sp
         sp += 1
         e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = sp
         sp += 1
         e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = sp
         sp += 1

      Catch ex As Exception
         Dim st As New StackTrace()
         Dim f As New Fehlermeldung(st, ex, False, "")
         ' Leaving here skips the active-row colors, layout loading and translation for this
         ' binding.
         Exit Sub
      End Try

      Try
         ' Active-row colors are set on every band's override, not only band 0.
         Dim bn As BandEnumerator = GEANZ.DisplayLayout.Bands.GetEnumerator
         While bn.MoveNext
            Dim b As UltraGridBand = bn.Current
            Dim ex1 As UltraGridOverride = b.Override
            ex1.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
            ex1.ActiveRowAppearance.BackColor = AKT_ZEILE_H

            ex1 = Nothing
         End While
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim f As New Fehlermeldung(st, ex, False, "")
         Exit Sub
      End Try

      ' A saved user layout is loaded after the defaults above, so its settings win over them.
      ' Translation runs last so it also covers captions restored from the layout.
      If GEANZ.iBSLayoutVerwalten = True Then
         GEANZ.iBSLayoutLaden()
      End If

      Call GL.iBSTranslate.iBSTranslateGrid(Me.GEANZ)

   End Sub


End Class
