' Shows one KABPOS position, found by firm, project and OZ, in an edit panel: short text, LV
' quantity, target unit price, and a long text that appears as RTF or as plain text depending on
' RTF_AKTIV. L_OZ_ANZ fills the controls from the row, and L_OZ_UP (through OK or F8) reads the
' row again using the grid's active row, copies the control values into it and into that grid row,
' then calls daKABPOS.Update. Both methods share daKABPOS and dtKABPOS and replace the adapter's
' select command and the table on every call. Focus handlers switch field colours and status text
' and reformat numbers when a field is left.
Option Explicit On

Imports System.Data.Odbc
Imports combit.Reporting
Imports Infragistics.Win
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vorgänge"
    ''' <summary>
    ''' If no row matches, the first Rows(0) access throws and the outer catch shows the not-found
    ''' dialog. That message text is built from G_DROZ, not from _oz.
    ''' </summary>
    Public Sub L_OZ_ANZ(ByVal _oz)

        Dim cmdKABPOS As New OdbcCommand
        With cmdKABPOS
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                ' A fresh table on every call keeps rows from an earlier lookup out of the result,
                ' so Rows(0) is always the row just queried.
                dtKABPOS = New DataTable()
                daKABPOS.Fill(dtKABPOS)
                Me.KURZ.Value = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
                Me.LV_MENGE.Appearance.ForeColor = FARBE_WIF_V
                Me.LV_MENGE.Appearance.BackColor = FARBE_WIF_H
                ' Three decimals with group separators from the current culture, e.g. 1234.5
                ' becomes 1,234.500 when the comma is the group separator.
                Me.LV_MENGE.Value = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")
                Me.EP_ZIEL.Appearance.ForeColor = FARBE_WIF_V
                Me.EP_ZIEL.Appearance.BackColor = FARBE_WIF_H
                Me.EP_ZIEL.Value = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00")
                If RTF_AKTIV Then
                    ' RTF \fs sizes are in half-points, so an RTF_CPI of 10 gives "fs20".
                    Dim cpis As String = "fs" & RTF_CPI * 2
                    Me.RTF_TEXT.Show()
                    ' The RTF editor takes the LANG field's size and replaces it on screen.
                    Me.RTF_TEXT.Height = Me.LANG.Height
                    Me.RTF_TEXT.Width = Me.LANG.Width
                    Me.LANG.Hide()
                    Try
                        ' Any exception in this test or assignment falls into the catch below,
                        ' which repeats the plain-text fallback, so the editor still gets content
                        ' from LANG.
                        If dtKABPOS.Rows(0).Item("RTF_LANG") = Nothing Then
                            If iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim = "" Then
                                Me.RichTextBox.Text = ""
                                ' Builds an empty RTF document from the helper RichTextBox and
                                ' swaps its fs16 size tag for cpis, so new text starts at the
                                ' configured size. If the generated RTF holds no fs16, the replace
                                ' changes nothing.
                                Me.RTF_TEXT.Content = Me.RichTextBox.Rtf.Replace("fs16", cpis)
                            Else
                                Me.RTF_TEXT.Content = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                            End If
                        Else
                            Me.RTF_TEXT.Content = dtKABPOS.Rows(0).Item("RTF_LANG")
                        End If

                    Catch ex As Exception
                        If iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim = "" Then
                            Me.RichTextBox.Text = ""
                            Me.RTF_TEXT.Content = Me.RichTextBox.Rtf.Replace("fs16", cpis)
                        Else
                            Me.RTF_TEXT.Content = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                        End If
                    End Try
                Else
                    ' In plain mode the LANG field fills the panel instead of the RTF editor.
                    Me.RTF_TEXT.Hide()
                    Me.LANG.Show()
                    Me.LANG.Dock = DockStyle.Fill
                    Me.LANG.Value = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                End If

            Catch ex As Exception
                ' The dialog shows only line T0 and a single OK button. DollarStatus is reset
                ' before ASK runs.
                ASKText = ""
                PutItemID(ASKText, "T0", "Position/Stufe " & G_DROZ & " nicht gefunden [Fehlstufe?]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
        End With
    End Sub
#End Region

    ''' <summary>
    ''' OK saves the edited position.
    ''' </summary>
    Private Sub B_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_OK.Click
        L_OZ_UP()
    End Sub
    ''' <summary>
    ''' Needs an active row in OZANZ. Without one, reading its OZ cell throws inside the Try and
    ''' leads to the same not-found dialog.
    ''' </summary>
    Public Sub L_OZ_UP()
        Dim cmdKABPOS As New OdbcCommand
        With cmdKABPOS
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = Me.OZANZ.ActiveRow.Cells("OZ").Value
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable()
                daKABPOS.Fill(dtKABPOS)
                ' Nothing else inside this Try reads Rows(0). Without this check, an empty result
                ' would only fail at the writes below, outside the catch.
                If dtKABPOS.Rows.Count = 0 Then
                    Throw New InvalidOperationException("KABPOS")
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Position/Stufe " & G_DROZ & " nicht gefunden [Fehlstufe?]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End Try
        End With
        ' Each value goes both into the database row and into the grid row. LVME holds the
        ' formatted text and LVMN the numeric quantity.
        dtKABPOS.Rows(0).Item("TEXT") = Me.KURZ.Value
        Me.OZANZ.ActiveRow.Cells("KURZ").Value = Me.KURZ.Value
        dtKABPOS.Rows(0).Item("LV_MENGE") = iBSDec(Me.LV_MENGE.Value)
        Me.OZANZ.ActiveRow.Cells("LVME").Value = iBSDec(Me.LV_MENGE.Value).ToString("###,###,##0.000")
        Me.OZANZ.ActiveRow.Cells("LVMN").Value = iBSDec(Me.LV_MENGE.Value)
        dtKABPOS.Rows(0).Item("EP_ZIEL") = iBSDec(Me.EP_ZIEL.Value)
        ' In RTF mode only RTF_LANG is written. The helper RichTextBox turns the RTF into plain
        ' text for the LANG control, but the LANG column stays unchanged.
        If RTF_AKTIV Then
            dtKABPOS.Rows(0).Item("RTF_LANG") = Me.RTF_TEXT.Content
            Me.RichTextBox.Rtf = Me.RTF_TEXT.Content
            Me.LANG.Value = Me.RichTextBox.Text
        Else
            dtKABPOS.Rows(0).Item("LANG") = Me.LANG.Value
        End If
        Try
            ' If Update fails, Fehlermeldung receives the stack trace and exception. The grid
            ' cells changed above keep their new values.
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            Dim S As New System.Diagnostics.StackTrace
            Dim ERR As New Fehlermeldung(S, ex)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Entering the field marks it with the active colours and a hint in the status bar. Leave
    ''' restores both.
    ''' </summary>
    Private Sub LV_MENGE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_MENGE.Enter

        Me.LV_MENGE.Appearance.ForeColor = FARBE_AKT_V
        Me.LV_MENGE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("LV Menge der Position")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Up goes to KURZ, and Down or Enter to the OK button. The other listed keys do nothing.
    ''' </summary>
    Private Sub LV_MENGE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LV_MENGE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.KURZ.Focus()
            Case Keys.Down
                Me.B_OK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown

            Case Keys.Home
            Case Keys.Enter
                Me.B_OK.Focus()
            Case Keys.End
        End Select
    End Sub

    Private Sub LV_MENGE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_MENGE.Leave

        Me.LV_MENGE.Appearance.ForeColor = FARBE_WIF_V
        Me.LV_MENGE.Appearance.BackColor = FARBE_WIF_H
        ' Rewrites whatever was typed as a formatted number, so the field always shows three
        ' decimals after leaving.
        Me.LV_MENGE.Value = iBSDec(Me.LV_MENGE.Value).ToString("###,###,##0.000")

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Same active-colour and status-text handling as for LV_MENGE.
    ''' </summary>
    Private Sub EP_ZIEL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EP_ZIEL.Enter

        Me.EP_ZIEL.Appearance.ForeColor = FARBE_AKT_V
        Me.EP_ZIEL.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ziel EP der Position")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same key mapping as LV_MENGE: Up goes to KURZ, Down and Enter go to OK.
    ''' </summary>
    Private Sub EP_ZIEL_Keyown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EP_ZIEL.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.KURZ.Focus()
            Case Keys.Down
                Me.B_OK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown

            Case Keys.Home
            Case Keys.Enter
                Me.B_OK.Focus()
            Case Keys.End
        End Select
    End Sub

    Private Sub EP_ZIEL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EP_ZIEL.Leave

        Me.EP_ZIEL.Appearance.ForeColor = FARBE_WIF_V
        Me.EP_ZIEL.Appearance.BackColor = FARBE_WIF_H
        ' Target price is normalized to two decimals, e.g. 12.5 becomes 12.50.
        Me.EP_ZIEL.Value = iBSDec(Me.EP_ZIEL.Value).ToString("###,###,##0.00")
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Arrow and Enter keys are left to the editor. F7 triggers the F7 button, and F8 triggers OK,
    ''' which saves the position.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up

            Case Keys.Down

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

            Case Keys.F7
                Me.F7.Focus()
                Me.F7.PerformClick()
            Case Keys.F8
                Me.B_OK.Focus()
                Me.B_OK.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Toggling the checkbox reloads the position list through L_OZ_LIST.
    ''' </summary>
    Private Sub CB_SUM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SUM.CheckedChanged
        L_OZ_LIST()
    End Sub

End Class
