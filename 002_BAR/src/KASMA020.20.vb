' Manages the material records of table KASMAT for the current firm TL_FIRMA and catalog DD_KAT,
' and the print-range entry of the form. L_COPY takes the number in H_NUMMER and the target number
' in H_COPY. It checks that the target is free, then either renames the record in place or inserts
' a copy under the new number. Afterwards it updates the grid MAANZ and its backing tables, so the
' change shows without a reload, and calls L_ANZ. L_DRUCKEN opens the print panel and fills in
' defaults; the MA_VON and MA_BIS handlers move focus through the range fields. The remaining
' handlers guard against minimising, switch the price-unit level and highlight the function keys
' on hover. User messages are built by filling ASKText through PutItemID, setting DollarStatus to
' 0 and calling ASK.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing
Imports Infragistics.Documents.Excel
Imports System.Drawing.Printing
Imports GL

Partial Friend Class KASMA020
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' Both branches run only after two checks pass: the numbers differ and no KASMAT row already
  ''' holds the target number. Any exception reports through Fehlermeldung and leaves the entry
  ''' fields unchanged.
  ''' </summary>
  Public Sub L_COPY()

    ' The values are compared as they are, without trimming, so numbers that differ only by
    ' padding pass this check.
    If H_NUMMER.Value = H_COPY.Value Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Nummern dürfen nicht identisch sein!")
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
      H_COPY.Focus()
      Exit Sub
    End If

    ' One command object is reused for the existence check and for the rename or copy. ODBC binds
    ' the ? placeholders by position, so the parameters are cleared and then added in exactly the
    ' order the ? marks appear in each SQL text.
    Dim OdbcCom As OdbcCommand = New OdbcCommand
    Dim SelString As String
    OdbcCom.Parameters.Clear()
    Try
      OdbcCom.Connection = cnnPGMKAIBS
      SelString = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

      OdbcCom.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
      OdbcCom.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
      OdbcCom.Parameters.Add("NUMMER", OdbcType.Char).Value = H_COPY.Value

      OdbcCom.CommandType = CommandType.Text
      OdbcCom.CommandText = SelString
      daKASMAT.SelectCommand = OdbcCom
      dtKASMAT = New DataTable
      dtKASMAT.Clear()
      daKASMAT.Fill(dtKASMAT)

      ' Any returned row means the target number is taken in this firm and catalog. The user is
      ' told, focus goes back to H_COPY, and nothing is written.
      If dtKASMAT.Rows.Count > 0 Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Ein Materialsatz mit der Nummer '" & H_COPY.Value & "' existiert bereits!")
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

        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()
        H_COPY.Focus()
        Exit Sub
      End If

    Catch ex As Exception
      Dim FM As Fehlermeldung
      FM = New Fehlermeldung(New StackTrace, ex, False)
      Exit Sub
    Finally

    End Try

    ' Rename path: a single UPDATE moves the existing row to the new NUMMER, so no second row is
    ' created.
    If CB_LOE.Checked = True Then  ' Materialnummer umbenennen (altes DS löschen, Code ändern)
      Try
        OdbcCom.Connection = cnnPGMKAIBS
        OdbcCom.Parameters.Clear()
        OdbcCom.CommandText = "UPDATE KASMAT SET NUMMER = ? WHERE " & _
                                    "FIRMA = ? " & _
                                    "AND KATALOG = ? " & _
                                    "AND NUMMER = ?"
        ' NUMMER is added twice, first as the new value and then as the old one in the WHERE
        ' clause. This works because binding follows position, not parameter names.
        OdbcCom.Parameters.Add("NUMMER", OdbcType.Char).Value = H_COPY.Value
        OdbcCom.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
        OdbcCom.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
        OdbcCom.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
        OdbcCom.CommandType = CommandType.Text
        ' Zero affected rows means no row matched the old number. The method then stops before
        ' touching the grid or the entry fields; the Finally block still disposes the command.
        If OdbcCom.ExecuteNonQuery = 0 Then
          ' nichts geändert
          Exit Sub
        End If

      Catch ex As Exception
        Dim FM As Fehlermeldung
        FM = New Fehlermeldung(New StackTrace, ex, False)
        Exit Sub
      Finally
        If OdbcCom IsNot Nothing Then OdbcCom.Dispose()
      End Try

      ' Only the first grid row whose trimmed MNR equals the old number is relabelled. The rest of
      ' the grid is left as loaded.
      Dim zeile As UltraGridRow
      For Each zeile In MAANZ.Rows
        If iBSStr(zeile.Cells("MNR").Value).Trim = H_NUMMER.Value Then
          zeile.Cells("MNR").Value = H_COPY.Value
          Exit For
        End If
      Next

      ' The new number becomes the current one and the target field is emptied before L_ANZ runs.
      H_NUMMER.Value = H_COPY.Value
      H_COPY.Value = ""
      L_ANZ()
      H_NUMMER.Focus()

    Else ' copy
      '--------------------------
      ' definierten Datensatz in DB suchen und übertragen 
      '--------------------------
      OdbcCom.Parameters.Clear()

      ' Copy path: the source row is read into a fresh dtKASMAT through the same adapter. The
      ' added row can then be written back by that adapter.
      OdbcCom.Connection = cnnPGMKAIBS
      SelString = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
      OdbcCom.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
      OdbcCom.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
      OdbcCom.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value

      OdbcCom.CommandType = CommandType.Text
      OdbcCom.CommandText = SelString
      daKASMAT.SelectCommand = OdbcCom
      dtKASMAT = New DataTable
      dtKASMAT.Clear()
      daKASMAT.Fill(dtKASMAT)
      '------------------------------
      ' und zurücklegen unter neuer Materialnummer
      '-----------------------------
      Dim mnr As String = H_COPY.Value
      ' The display values for the new grid row are captured from the first returned source row
      ' before the copy is added.
      Dim mbez As String = iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
      Dim mme As String = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim
      ' The price is formatted with group separators and two decimals, following the current
      ' culture. For example, 1234.5 becomes "1,234.50" under en-US or "1.234,50" under de-DE. A
      ' zero price is shown as an empty text.
      Dim mepb As String = iBSDec(dtKASMAT.Rows(0).Item("KPREIS")).ToString("###,###,##0.00")
      If iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) = 0 Then mepb = ""
      ' The date is converted to text implicitly. Text beginning with "00" is treated as no date
      ' and stored as Nothing.
      Dim mvom As String = iBSDate(dtKASMAT.Rows(0).Item("KPREIS_VOM")).Date  'als Datum umwandeln..
      If mvom.Substring(0, 2) = "00" Then mvom = Nothing

      ' Every column is copied from the source row into the new row, and then only NUMMER is
      ' overwritten. The copy therefore keeps all other values of the source, including price and
      ' date.
      Dim drzeile As DataRow = dtKASMAT.Rows(0)
      Dim drneu As DataRow = dtKASMAT.NewRow
      For Each column As DataColumn In dtKASMAT.Columns
        drneu(column.ColumnName) = drzeile(column.ColumnName)
      Next

      Try
        drneu("NUMMER") = H_COPY.Value
        dtKASMAT.Rows.Add(drneu)

        Try
          ' For a row in the Added state, DataAdapter.Update runs the adapter's InsertCommand.
          ' That inserts the copy as a separate record.
          daKASMAT.Update(dtKASMAT)
        Catch ex As Exception
          ' A failed insert leaves the display and the entry fields as they were and reports the
          ' error.
          Dim FM As Fehlermeldung
          FM = New Fehlermeldung(New StackTrace, ex, False)
          Exit Sub
        End Try

      Catch ex As Exception
        Dim FM As Fehlermeldung
        FM = New Fehlermeldung(New StackTrace, ex, False)
        Exit Sub
      Finally
      End Try
      '-------------------------
      ' Anzeigedaten fortschreiben
      '------------------------- 
      Try
        ' The new record is added to the display table by hand. Clearing the RowFilter of dvKASMAT
        ' ensures the copy is not hidden by an earlier filter. Errors in this block are ignored,
        ' so the number fields are still updated below.
        Dim NeueZeile As DataRow = dtMAT.NewRow
        NeueZeile.Item("MNR") = mnr
        NeueZeile.Item("BEZ") = mbez
        NeueZeile.Item("EPB") = mepb
        NeueZeile.Item("ME_") = mme
        NeueZeile.Item("VOM") = mvom
        dtMAT.Rows.Add(NeueZeile)
        dvKASMAT.RowFilter = ""
        MAANZ.DataSource = dvKASMAT
      Catch ex As Exception
      End Try
      '--------------
      H_NUMMER.Value = H_COPY.Value
      H_COPY.Value = ""
      L_ANZ()
      H_NUMMER.Focus()
    End If
  End Sub


  ''' <summary>
  ''' Only a modal display of the form is guarded. A minimise attempt shows a message and is then
  ''' undone by restoring the Normal window state.
  ''' </summary>
  Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    If Me.Modal = False Then Exit Sub

    If Me.WindowState = FormWindowState.Minimized Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
      DollarStatus = 0

      ASK()
      Me.WindowState = FormWindowState.Normal
    End If

  End Sub

  Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

    ' While StartMerker is True, changes of the check state do not run L_SCHRIST.
    If StartMerker Then Exit Sub
    L_SCHRIST()
    ' The options drop-down is reopened after the toggle so the menu stays visible for further
    ' choices.
    tsm_OPTIONEN.ShowDropDown()

  End Sub

  ''' <summary>
  ''' Entering any of the four price-unit buttons while ebene is 1 raises it to 2 and calls
  ''' L_SCHALTEN once. Later entries at level 2 only update the status text, here for a price per
  ''' single unit.
  ''' </summary>
  Private Sub RB_1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_1.Enter
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If

    iBS_SetStatusText("Preis für 1 Mengeneinheit")
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Same level switch as RB_1; the status text names the price per 10 units.
  ''' </summary>
  Private Sub RB_10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_10.Enter
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If
    iBS_SetStatusText("Preis für 10 Mengeneinheiten")
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Same level switch; the status text names the price per 100 units.
  ''' </summary>
  Private Sub RB_100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_100.Enter
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If
    iBS_SetStatusText("Preis für 100 Mengeneinheiten")
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Same level switch; the status text names the price per 1000 units.
  ''' </summary>
  Private Sub RB_1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_1000.Enter
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If
    iBS_SetStatusText("Preis für 1000 Mengeneinheiten")
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Hover highlight shared by all function keys: entering sets colour FTAbs and a bold 8-point
  ''' font of FTAfx, and moves focus to the key. A new Font object is created on every entry.
  ''' </summary>
  Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
    F1.ForeColor = FTAbs
    F1.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F1.Focus()
  End Sub

  ''' <summary>
  ''' Leaving restores colour FTAbi and font FTAf0, which undoes the hover highlight.
  ''' </summary>
  Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
    F1.ForeColor = FTAbi
    F1.Font = FTAf0
  End Sub

  Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter

    F2.ForeColor = FTAbs
    F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F2.Focus()

  End Sub

  Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
    F2.ForeColor = FTAbi
    F2.Font = FTAf0
  End Sub

  Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter

    F5.ForeColor = FTAbs
    F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F5.Focus()

  End Sub

  Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave

    F5.ForeColor = FTAbi
    F5.Font = FTAf0

  End Sub

  Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter

    F6.ForeColor = FTAbs
    F6.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F6.Focus()

  End Sub

  Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave

    F6.ForeColor = FTAbi
    F6.Font = FTAf0

  End Sub

  Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter

    F7.ForeColor = FTAbs
    F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F7.Focus()

  End Sub

  Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
    F7.ForeColor = FTAbi
    F7.Font = FTAf0
  End Sub

  Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter

    F8.ForeColor = FTAbs
    F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F8.Focus()

  End Sub

  Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
    F8.ForeColor = FTAbi
    F8.Font = FTAf0
  End Sub

  Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter

    F11.ForeColor = FTAbs
    F11.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F11.Focus()

  End Sub

  Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
    F11.ForeColor = FTAbi
    F11.Font = FTAf0
  End Sub

  Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter

    F12.ForeColor = FTAbs
    F12.Font = New Font(FTAfx, 8, FontStyle.Bold)
    F12.Focus()

  End Sub

  Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
    F12.ForeColor = FTAbi
    F12.Font = FTAf0
  End Sub

  Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
    L_DRUCKEN()
  End Sub

  ''' <summary>
  ''' Prepares the print panel: hides the two frames, disables the function keys except F8 and turns
  ''' F7 into the cancel key. It then slides PANEL_VOR open and fills in a default range and
  ''' printer.
  ''' </summary>
  Private Sub L_DRUCKEN()

    LB_FRM.Visible = False
    KPREIS_FRM.Visible = False

    Cursor.Current = Cursors.WaitCursor

    iBS_SetStatusText("")
    Me.Refresh()

    F1.Enabled = False
    F2.Enabled = False
    F5.Enabled = False
    F6.Enabled = False
    F8.Enabled = True
    F11.Enabled = False
    F12.Enabled = False

    PANEL_VOR.Dock = DockStyle.None
    PANEL_VOR.Width = 0
    PANEL_VOR.Visible = True

    ' The panel grows in steps of 50 from 0 to 700, which is 15 widths, with a repaint after each.
    ' Docking to the bottom afterwards sets its final size.
    For i As Integer = 0 To 700 Step 50
      PANEL_VOR.Width = i
      Me.Refresh()
    Next

    PANEL_VOR.Dock = DockStyle.Bottom

    F7.Text = "F7: Abbruch"

    MA_VON.Appearance.ForeColor = FARBE_ANZ_V
    LB_VON.ForeColor = FARBE_ANZ_V
    MA_VON.Appearance.BackColor = FARBE_ANZ_H

    MA_BIS.Appearance.ForeColor = FARBE_ANZ_V
    LB_BIS.ForeColor = FARBE_ANZ_V
    MA_BIS.Appearance.BackColor = FARBE_ANZ_H

    ' Defaults the range to the first and last grid rows; an empty grid leaves the range as it is.
    If MAANZ.Rows.Count > 0 Then
      ' The range fields take their values from the grid in its current display order, so the
      ' grid's sort order decides which numbers are first and last.
      MA_VON.Value = MAANZ.Rows.Item(0).Cells("MNR").Value
      LB_VON.Text = MAANZ.Rows.Item(0).Cells("BEZ").Value

      MA_BIS.Value = MAANZ.Rows.Item(MAANZ.Rows.Count - 1).Cells("MNR").Value
      LB_BIS.Text = MAANZ.Rows.Item(MAANZ.Rows.Count - 1).Cells("BEZ").Value
    End If

    ' L_HOLE_DV is called after the range defaults are set.
    L_HOLE_DV()

    ' A new PrintDocument starts with the system default printer, so its PrinterName gives that
    ' default.
    Dim p As New PrintDocument   ' hole Defaultdrucker
    Dim s As String
    Dim def As String = p.PrinterSettings.PrinterName
    ' The system default printer, else the first one enumerated, is used when no printer is
    ' already selected.
    For Each s In PrinterSettings.InstalledPrinters
      DD_DRU.Items.Add(s)
      If def = "" Then def = s ' 1. = default
    Next
    DD_DRU.ForeColor = FARBE_ANZ_V
    DD_DRU.BackColor = FARBE_ANZ_H
    ' An existing printer choice in DD_DRU is kept; only an empty choice takes the default.
    If DD_DRU.Text = "" Then DD_DRU.Text = def

    MA_VON.Focus()
    Cursor.Current = Cursors.Default

  End Sub

  ''' <summary>
  ''' Focus on the start field shows its hint and the active colours; leaving restores the display
  ''' colours.
  ''' </summary>
  Private Sub MA_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_VON.Enter

    iBS_SetStatusText("Drucken von Materialnummer")
    MA_VON.Appearance.ForeColor = FARBE_AKT_V
    MA_VON.Appearance.BackColor = FARBE_AKT_H
  End Sub

  ''' <summary>
  ''' Up keeps focus on the start field, while Down and Enter move to MA_BIS. Key value 127 runs F7,
  ''' the cancel key.
  ''' </summary>
  Private Sub MA_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MA_VON.KeyDown

    Select Case e.KeyValue

      Case Keys.Up
        MA_VON.Focus()

      Case Keys.Down
        MA_BIS.Focus()

      Case Keys.Right

      Case Keys.Left

      Case Keys.PageDown

      Case Keys.Home

      Case Keys.End

      Case Keys.Enter
        MA_BIS.Focus()

      Case 127
        F7.PerformClick()

    End Select
  End Sub
  ''' <summary>
  ''' The typed start number is matched against the trimmed MNR of each grid row. On a match, its
  ''' BEZ is shown and focus is left where the user moved it. Without a match the label stays empty
  ''' and focus goes to MA_BIS.
  ''' </summary>
  Private Sub MA_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_VON.Leave

    iBS_SetStatusText("")
    MA_VON.Appearance.ForeColor = FARBE_ANZ_V
    MA_VON.Appearance.BackColor = FARBE_ANZ_H
    LB_VON.Text = ""

    For Each zeile As UltraGridRow In MAANZ.Rows
      If iBSStr(zeile.Cells("MNR").Value).Trim = MA_VON.Value Then
        LB_VON.Text = zeile.Cells("BEZ").Value
        Exit Sub
      End If
    Next

    MA_BIS.Focus()

  End Sub

  ''' <summary>
  ''' The same highlight as the start field, with the hint for the end of the range.
  ''' </summary>
  Private Sub MA_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_BIS.Enter

    iBS_SetStatusText("Drucken bis Materialnummer")
    MA_BIS.Appearance.ForeColor = FARBE_AKT_V
    MA_BIS.Appearance.BackColor = FARBE_AKT_H
  End Sub

  ''' <summary>
  ''' Up returns to MA_VON, while Down and Enter move on to DD_KA. Key value 127 runs F7 as in the
  ''' start field.
  ''' </summary>
  Private Sub MA_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MA_BIS.KeyDown

    Select Case e.KeyValue

      Case Keys.Up
        MA_VON.Focus()

      Case Keys.Down
        DD_KA.Focus()

      Case Keys.Right

      Case Keys.Left

      Case Keys.PageDown

      Case Keys.Home

      Case Keys.End

      Case Keys.Enter
        DD_KA.Focus()

      Case 127
        F7.PerformClick()

    End Select
  End Sub

End Class
