' Gives a group of the form's input fields their focus highlighting, status-bar hints and keyboard
' navigation, and fills three drop-downs. Each Enter handler moves ebene from 1 to 2 with one call
' to L_SCHALTEN, stores the field's name in AKT_FELD, applies the active colours and shows a hint;
' each Leave handler restores the display colours and clears the hint. KeyDown handlers send
' Enter, Up and Down to fixed neighbouring controls and turn F16 into a click on F7. L_HOLE_KZ,
' L_HOLE_BK and L_HOLE_KT build key/description tables (fixed codes, KASBKR rows, KABKTR rows),
' and the matching InitializeLayout handlers show only the BEZ column. A new DD_KTR value reloads
' through L_HOLE_AZ and L_ANZ unless StartMerker is True.
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Felder auf Files....
    '----------------------------------------------------------------------------------------------
    '7 Test: Letzter Zahlungsstand lt. Baukasse Termine nach Datum hinbekommen.
    Private Sub ZSUM_5_Leave(sender As Object, e As EventArgs) Handles ZSUM_5.Leave
        ' The amount is normalised through iBSDec and written back as a formatted string. "##0.00"
        ' keeps at least one integer digit and two decimals, so zero shows as "0.00". The group
        ' and decimal separators follow the current culture, so 1234.5 becomes "1,234.50" or
        ' "1.234,50".
        Me.ZSUM_5.Value = iBSDec(Me.ZSUM_5.Value).ToString("###,###,##0.00")
        Me.ZSUM_5.Appearance.ForeColor = FARBE_ANZ_V
        Me.ZSUM_5.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '8 Test: Letzter Zahlungsstand lt. Bestellung, Termine nach Datum hinbekommen
    Private Sub SSUM_5_Enter(sender As Object, e As EventArgs) Handles SSUM_5.Enter
        ' Only the first field entered while ebene is 1 triggers L_SCHALTEN. Once ebene is 2,
        ' entering further fields skips the call.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' The stored string equals the control's name, so it identifies the focused field by name.
        AKT_FELD = "SSUM_5"
        Me.SSUM_5.Appearance.ForeColor = FARBE_AKT_V
        Me.SSUM_5.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Skontobetrag")
        Me.Refresh()
    End Sub
    Private Sub SSUM_5_KeyDown(sender As Object, e As KeyEventArgs) Handles SSUM_5.KeyDown
        ' F16 clicks F7, Enter and Down both move to ZVOM_5, and Up returns to ZSUM_5. The
        ' remaining listed keys are empty cases, so they change nothing here.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.Enter
                ZVOM_5.Focus()
            Case Windows.Forms.Keys.Down
                ZVOM_5.Focus()
            Case Windows.Forms.Keys.Up
                ZSUM_5.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    Private Sub SSUM_5_Leave(sender As Object, e As EventArgs) Handles SSUM_5.Leave
        ' Gets the same amount formatting as ZSUM_5 on leave, so both amount fields hold formatted
        ' strings after editing.
        Me.SSUM_5.Value = iBSDec(Me.SSUM_5.Value).ToString("###,###,##0.00")
        Me.SSUM_5.Appearance.ForeColor = FARBE_ANZ_V
        Me.SSUM_5.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '9 Test: Zahlungsmoral, Datum letzte Zahlung abbauen in ZVOM_5
    Private Sub ZVOM_5_Enter(sender As Object, e As EventArgs) Handles ZVOM_5.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ZVOM_5"
        Me.ZVOM_5.Appearance.ForeColor = FARBE_AKT_V
        Me.ZVOM_5.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub ZVOM_5_KeyDown(sender As Object, e As KeyEventArgs) Handles ZVOM_5.KeyDown
        ' Enter and Down split here: Enter jumps to LSTAND, while Down continues to KZ_STORNO. Up
        ' goes back to SSUM_5.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.Enter
                LSTAND.Focus()
            Case Windows.Forms.Keys.Down
                KZ_STORNO.Focus()
            Case Windows.Forms.Keys.Up
                SSUM_5.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the two amount fields, this Leave only resets colours and does not reformat the
    ''' value.
    ''' </summary>
    Private Sub ZVOM_5_Leave(sender As Object, e As EventArgs) Handles ZVOM_5.Leave
        Me.ZVOM_5.Appearance.ForeColor = FARBE_ANZ_V
        Me.ZVOM_5.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '39 KZ Storno
    Private Sub KZ_STORNO_Enter(sender As Object, e As EventArgs) Handles KZ_STORNO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KZ_STORNO"
        Me.KZ_STORNO.Appearance.ForeColor = FARBE_AKT_V
        Me.KZ_STORNO.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kennzeichen für Storno, Abgeschlossen...")
        Me.Refresh()
    End Sub
    Private Sub KZ_STORNO_KeyDown(sender As Object, e As KeyEventArgs) Handles KZ_STORNO.KeyDown
        ' Enter and Down both lead to SB_ARNR, and Up returns to ZVOM_5.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.Enter
                SB_ARNR.Focus()
            Case Windows.Forms.Keys.Down
                SB_ARNR.Focus()
            Case Windows.Forms.Keys.Up
                ZVOM_5.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    Private Sub KZ_STORNO_Leave(sender As Object, e As EventArgs) Handles KZ_STORNO.Leave
        Me.KZ_STORNO.Appearance.ForeColor = FARBE_ANZ_V
        Me.KZ_STORNO.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '57 Bezug Abschlagsrechung
    Private Sub SB_ARNR_Enter(sender As Object, e As EventArgs) Handles SB_ARNR.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SB_ARNR"
        ' The colours are set on the control itself rather than on its Appearance object, which is
        ' what the other fields use. SB_ARNR_Leave resets them the same way.
        Me.SB_ARNR.ForeColor = FARBE_AKT_V
        Me.SB_ARNR.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nummer der Abschlagsrechnung")
        Me.Refresh()
    End Sub
    Private Sub SB_ARNR_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_ARNR.KeyDown
        ' Only Enter moves focus (to H_TEXT). Down and Up are empty cases, so Up does not lead
        ' back to KZ_STORNO from this field.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.Enter
                H_TEXT.Focus()
            Case Windows.Forms.Keys.Down
            Case Windows.Forms.Keys.Up
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    Private Sub SB_ARNR_Leave(sender As Object, e As EventArgs) Handles SB_ARNR.Leave
        Me.SB_ARNR.ForeColor = FARBE_ANZ_V
        Me.SB_ARNR.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '59 H_TEXT
    Private Sub H_TEXT_Enter(sender As Object, e As EventArgs) Handles H_TEXT.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "H_TEXT"
        ' Like SB_ARNR, this field is coloured through ForeColor and BackColor directly instead of
        ' Appearance.
        Me.H_TEXT.ForeColor = FARBE_AKT_V
        Me.H_TEXT.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Der hier hinterlegte Text wird in der Rechnung mit angedruckt.")
        Me.Refresh()
    End Sub
    Private Sub H_TEXT_KeyDown(sender As Object, e As KeyEventArgs) Handles H_TEXT.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            ' Enter and Down both move on to MWST.
            Case Windows.Forms.Keys.Enter
                MWST.Focus()
            Case Windows.Forms.Keys.Down
                MWST.Focus()
            ' Up from the text field returns to SB_ARNR.
            Case Windows.Forms.Keys.Up
                SB_ARNR.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    Private Sub H_TEXT_Leave(sender As Object, e As EventArgs) Handles H_TEXT.Leave
        Me.H_TEXT.ForeColor = FARBE_ANZ_V
        Me.H_TEXT.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '49 MWST
    Private Sub MWST_Enter(sender As Object, e As EventArgs) Handles MWST.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "MWST"
        Me.MWST.Appearance.ForeColor = FARBE_AKT_V
        Me.MWST.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Mehrwertsteuersatz in %")
        Me.Refresh()
    End Sub
    Private Sub MWST_KeyDown(sender As Object, e As KeyEventArgs) Handles MWST.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.Enter
                AUSF.Focus()
            Case Windows.Forms.Keys.Down
                AUSF.Focus()
            ' Up skips H_TEXT and goes straight to SB_ARNR, even though H_TEXT's Enter and Down
            ' lead here.
            Case Windows.Forms.Keys.Up
                SB_ARNR.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    Private Sub MWST_Leave(sender As Object, e As EventArgs) Handles MWST.Leave
        Me.MWST.Appearance.ForeColor = FARBE_ANZ_V
        Me.MWST.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    'xxxx Ausführungszeitraum 
    Private Sub AUSF_Enter(sender As Object, e As EventArgs) Handles AUSF.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AUSF"
        Me.AUSF.Appearance.ForeColor = FARBE_AKT_V
        Me.AUSF.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Ausführungszeitraum")
        Me.Refresh()
    End Sub
    Private Sub AUSF_KeyDown(sender As Object, e As KeyEventArgs) Handles AUSF.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            ' Enter and Down leave this field group and put focus on the F8 control. Up returns to
            ' MWST.
            Case Windows.Forms.Keys.Enter
                F8.Focus()
            Case Windows.Forms.Keys.Down
                F8.Focus()
            Case Windows.Forms.Keys.Up
                MWST.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.Home
        End Select
    End Sub
    Private Sub AUSF_Leave(sender As Object, e As EventArgs) Handles AUSF.Leave
        Me.AUSF.Appearance.ForeColor = FARBE_ANZ_V
        Me.AUSF.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    '----------------------------------------------------------------------------------------------------------------
    'Combobox mit Storno beschreiben
    Private Sub L_HOLE_KZ()
        ' Builds the fixed code list for KZ_STORNO in memory. The first row has an empty key and
        ' text, so the combo can show no flag at all. Because ValueMember is KEY, the value held
        ' is the single letter (for example "S"), while the user sees the BEZ sentence.
        Dim table As DataTable
        table = New DataTable
        table.TableName = "kz"

        table.Columns.Add("KEY", GetType(String))
        table.Columns.Add("BEZ", GetType(String))

        table.Rows.Add("", "")
        table.Rows.Add("S", "Storno: Rechnung wird nicht mehr verarbeitet")
        table.Rows.Add("A", "Abgeschlossen, kein Ausweis der offenen Zahlungen")
        table.Rows.Add("D", "Deaktiviert: Es wurde eine Teilschlußrechnung geschrieben")
        table.Rows.Add("B", "Rechnung wurde gebucht.")

        Me.KZ_STORNO.DataSource = table
        Me.KZ_STORNO.DisplayMember = "BEZ"
        Me.KZ_STORNO.ValueMember = "KEY"

    End Sub
    Private Sub KZ_STORNO_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KZ_STORNO.InitializeLayout
        Try
            ' Column headers stay visible but BEZ gets an empty caption. BEZ is widened to 670 to
            ' fit the long texts, and every other column, including KEY, is hidden.
            Dim band As UltraGridBand = e.Layout.Bands(0)
            Me.KZ_STORNO.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.KZ_STORNO.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            band.ColHeadersVisible = True
            Dim column As UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Bottom
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = VAlign.Bottom
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Width = 670
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' s starts at -1 and is incremented before each assignment, so BEZ gets position 0 and
            ' becomes the first visible column.
            Dim s As Integer = -1
            s += 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = s

        Catch ex As Exception
            ' The exception and a stack trace with file information go to a new Fehlermeldung.
            ' Nothing is rethrown, so a layout failure does not stop the form from loading.
            Dim st As New StackTrace(True)
            Dim objFehlermeldung As New Fehlermeldung(st, ex)
        Finally
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------
    'Teilabschlagsrechnung 
    Private Sub L_HOLE_BK()
        ' The drop-down is unbound first. Any path that ends before the final binding therefore
        ' leaves it empty instead of showing stale rows.
        Me.DD_BKR.DataSource = Nothing
        Dim tabelle As DataTable
        tabelle = New DataTable

        Dim cmd As OdbcCommand
        cmd = New OdbcCommand
        Try
            With cmd
                .Connection = cnnPGMKAIBS

                ' ODBC binds the "?" markers by position, so the order of Parameters.Add must
                ' match the order of the markers. The parameter names do not matter. Rows arrive
                ' sorted by JAHR and then BKR, and the drop-down keeps that order.
                .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR ASC, BKR ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA

                .CommandType = CommandType.Text

            End With
            daKASBKR.SelectCommand = cmd
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
            ' With no rows the method returns at once. The Finally block still disposes cmd, but
            ' the binding below is skipped, so DD_BKR stays without a DataSource.
            If dtKASBKR.Rows.Count = 0 Then
                Exit Sub
            End If
            tabelle.Columns.Add("KEY", GetType(String))
            tabelle.Columns.Add("BEZ", GetType(String))

            For Each dr As DataRow In dtKASBKR.Rows
                ' The key joins year and number with a dot, so JAHR 7 and BKR 12 give "7.12". The
                ' visible text is BEZ with surrounding spaces trimmed.
                tabelle.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), iBSStr(dr("BEZ")).Trim)
            Next

        Catch ex As Exception
            ' After a caught error, execution still reaches the binding below with whatever
            ' columns and rows were added before the failure.
            Dim st As New StackTrace(True)
            Dim objFehlermeldung As New Fehlermeldung(st, ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' This binding is reached after a successful load or a caught exception, but not in the
        ' no-rows case.
        Me.DD_BKR.DataSource = tabelle
        Me.DD_BKR.DisplayMember = "BEZ"
        Me.DD_BKR.ValueMember = "KEY"

    End Sub
    Private Sub DD_BKR_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_BKR.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            Me.DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Headers are hidden, so the "Bezeichnung" caption set below is not visible in the
            ' drop-down.
            band.ColHeadersVisible = False
            Dim column As UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Bottom
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = VAlign.Bottom
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 400
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        column.Hidden = True
                End Select
            Next
            Dim s As Integer = -1
            s += 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = s


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objFehlermeldung As New Fehlermeldung(st, ex)
        Finally
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------
    'Unterkostenstelle füllen (MDE 31,32)
    Private Sub L_HOLE_KT()

        ' The value column here is named KTR instead of KEY, and ValueMember below uses that name.
        Dim TABELLE As DataTable
        TABELLE = New DataTable
        TABELLE.Columns.Add("KTR", GetType(String))
        TABELLE.Columns.Add("BEZ", GetType(String))
        Me.DD_KTR.DataSource = Nothing

        Dim cmd As OdbcCommand
        cmd = New OdbcCommand
        Try
            With cmd
                .Connection = cnnPGMKAIBS

                ' The query is filtered by PR_FIRMA and PROJEKT_AKT, in the same order as the "?"
                ' markers. The results are sorted by NUMMER.
                .CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT

                .CommandType = CommandType.Text
            End With
            daKABKTR.SelectCommand = cmd
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)
        Catch ex As Exception
            ' On failure dtKABKTR is replaced by an empty table, so the loop below runs zero times
            ' and the list still offers the main entry.
            dtKABKTR = New DataTable
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' The "0"/"Hauptauftrag" row is always added first, whether the query returned rows,
        ' returned none or failed.
        TABELLE.Rows.Add("0", "Hauptauftrag")
        Dim TXT As String = ""
        Try
            ' Each key is the trimmed NUMMER, and the text joins NUMMER and BEZ with " · ". For
            ' example, NUMMER " 12" and BEZ "Keller " give key "12" and text "12 · Keller".
            For i As Integer = 0 To dtKABKTR.Rows.Count - 1
                Dim KEY As String = iBSStr(dtKABKTR.Rows(i).Item("NUMMER")).Trim
                TXT = iBSStr(dtKABKTR.Rows(i).Item("NUMMER")).Trim & " · " & iBSStr(dtKABKTR.Rows(i).Item("BEZ")).Trim
                TABELLE.Rows.Add(KEY, TXT)
            Next
        Catch ex As Exception
        Finally
        End Try
        ' Errors inside the loop are swallowed without a message, so the drop-down is bound with
        ' the rows added before the error.
        Me.DD_KTR.DataSource = TABELLE

        Me.DD_KTR.ValueMember = "KTR"
        Me.DD_KTR.DisplayMember = "BEZ"
        ' This preselects the "0" row, the main entry. If the value changes, DD_KTR_ValueChanged
        ' runs and is governed by StartMerker.
        Me.DD_KTR.Value = "0"

        Me.DD_KTR.Appearance.ForeColor = FARBE_ANZ_V
        Me.DD_KTR.Appearance.BackColor = FARBE_ANZ_H

    End Sub
    Private Sub DD_KTR_ValueChanged(sender As Object, e As EventArgs) Handles DD_KTR.ValueChanged

        ' AZANZ is hidden before the StartMerker check. When StartMerker is True, the method
        ' returns early and AZANZ stays hidden.
        Me.AZANZ.Hide()
        If StartMerker = True Then
            Exit Sub
        End If
        ' L_HOLE_AZ always reloads. L_ANZ is called with NUMMER converted by iBSInt only when
        ' DollarStatus is 0. After that, AZANZ is shown again and focus goes back to NUMMER.
        L_HOLE_AZ()
        If DollarStatus = 0 Then
            Call L_ANZ(iBSInt(Me.NUMMER.Value))
        End If
        Me.AZANZ.Show()
        Me.NUMMER.Focus()
    End Sub
    Private Sub DD_KTR_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KTR.InitializeLayout

        Try
            ' This layout sets no hot-track colours, unlike the other two drop-downs. It shows
            ' only BEZ, at width 300.
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.ColHeadersVisible = False
            Dim column As UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Bottom
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = VAlign.Bottom
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Width = 300
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        column.Hidden = True
                End Select
            Next
            Dim s As Integer = -1
            s += 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = s
        Catch ex As Exception
            ' As in the other layout handlers, the error is reported through Fehlermeldung and not
            ' rethrown.
            Dim st As New StackTrace(True)
            Dim objFehlermeldung As New Fehlermeldung(st, ex)
        Finally
        End Try
    End Sub

End Class
