' Edits one KABPOS position of the current firm and project. L_OZ_ANZ reads the row for a given OZ
' into the short-text, quantity, unit, percent and long-text fields and shows the resulting unit
' price. F8_Click then calls L_OZ_UP, which re-reads the row for OZANZ's active row, copies the
' field values back, recomputes price and total price, writes the row through daKABPOS1 and
' refreshes the project sum in GESAMT_B. Both methods replace the form-level dtKABPOS1 and reuse
' daKABPOS1, and F8 is enabled only after a successful load.
Imports System.Data.Odbc
Imports System.Diagnostics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Threading
Imports GL

Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the position with the given OZ for the current firm and project into the fields. If no
    ''' row matches, Rows(0) throws and the outer Catch reports the error and disables F8 until a load succeeds.
    ''' </summary>
    Public Sub L_OZ_ANZ(ByVal _oz)

        Dim cmdKABPOS1 As New OdbcCommand

        cmdKABPOS1.Parameters.Clear()

        Try

            ' ODBC binds the ? placeholders by position, not by parameter name, so the parameters
            ' must be added in the order FIRMA, PROJEKT, OZ.
            cmdKABPOS1.Connection = cnnPGMKAIBS
            cmdKABPOS1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOS1.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPOS1.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdKABPOS1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdKABPOS1.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = cmdKABPOS1
            ' A fresh table on each load keeps rows of the previously shown position out of
            ' dtKABPOS1.
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

            ' Only the first matching row is used; any further rows with the same OZ are ignored.
            KURZ.Value = iBSStr(dtKABPOS1.Rows(0)("TEXT")).Trim()
            LV_MENGE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            LV_MENGE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            ' Shown with three decimals and group separators of the current culture, e.g. 1234.5
            ' appears as 1,234.500 with English settings.
            LV_MENGE.Value = iBSDec(dtKABPOS1.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
            H_ME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            H_ME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            H_ME.Value = iBSStr(dtKABPOS1.Rows(0)("DIM")).Trim()
            PROZENT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PROZENT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PROZENT.Value = iBSDec(dtKABPOS1.Rows(0)("PROZENT")).ToString("###,###,##0.00")
            Dim _ep As Decimal = iBSDec(dtKABPOS1.Rows(0)("EP_ZIEL"))
            Dim _newProz As Decimal = iBSDec(dtKABPOS1.Rows(0)("PROZENT"))

            ' A percent beyond ±100 is added to EP_ZIEL as an amount, as the PROZENT status text
            ' warns. EP 50 with 150 gives 200.00 €; EP 50 with -10 gives 50 + (50 × -10)/100 =
            ' 45.00 €; exactly 100 still counts as a percent and gives 100.00 €.
            If _newProz > 100 Or _newProz < -100 Then
                EP_NEU.Value = iBSDec(_ep + _newProz).ToString("###,###,##0.00") & " €"
            Else
                EP_NEU.Value = iBSDec(Math.Round((_ep + (_ep * _newProz) / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
            End If

            ' Three long-text modes: none shown, rich text in RTF_TEXT, or plain text in LANG
            ' filling its space.
            If tsm_OHNE.Checked = True Then
                RTF_TEXT.Hide()
                LANG.Hide()
            Else
                If BAR_Global.RTF_AKTIV And tsm_MIT.Checked = True Then
                    RTF_TEXT.Show()
                    ' RTF_TEXT takes LANG's size so it occupies the same area while LANG is
                    ' hidden.
                    RTF_TEXT.Height = LANG.Height
                    RTF_TEXT.Width = LANG.Width
                    LANG.Hide()

                    Try
                        ' Without stored RTF the plain LANG text is loaded instead; if LANG is
                        ' empty too, RTF_TEXT keeps the content it already had. If this check or
                        ' L_RTF_NORM throws, the Catch loads the plain LANG text.
                        If dtKABPOS1.Rows(0)("RTF_LANG") = Nothing Then
                            If iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim() = "" Then
                            Else
                                RTF_TEXT.Content = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim()
                            End If
                        Else
                            RTF_TEXT.Content = CStr(dtKABPOS1.Rows(0)("RTF_LANG"))
                        End If

                        L_RTF_NORM()

                    Catch ex As Exception

                        RTF_TEXT.Content = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim()

                    End Try
                Else
                    RTF_TEXT.Hide()
                    LANG.Show()
                    LANG.Dock = DockStyle.Fill
                    LANG.Value = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim()
                End If

            End If

            ' Reached only when every step above succeeded.
            F8.Enabled = True

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim temp As Fehlermeldung

            Dim _method As String = ""

            Dim _msg As Exception = ex

            Dim _frage As Boolean = False

            temp = New Fehlermeldung(st, _msg, _frage, _method)

            ' Keeps L_OZ_UP from being started through F8 after a failed load.
            F8.Enabled = False

        Finally

            If Not cmdKABPOS1 Is Nothing Then
                cmdKABPOS1.Dispose()
            End If

        End Try

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' Each Refresh forces a repaint before Thread.Sleep blocks the UI thread, so the colour
        ' and text change is visible during the pause.
        F8.BackColor = BAR_Global.F8Farbe
        Refresh()
        F8.Text = "Speichern aktiv"
        Refresh()

        Thread.Sleep(200)

        F8.BackColor = BAR_Global.F8_FARBE_H
        Me.Refresh()

        ' The save runs synchronously; the label is reset afterwards whether or not it succeeded,
        ' since L_OZ_UP reports its own errors.
        L_OZ_UP()

        F8.Text = "F8: OK"

        OZANZ.Focus()

    End Sub
    ''' <summary>
    ''' Precondition: OZANZ's active row is the position whose values are in the fields. If no row
    ''' matches, Rows(0) below throws outside any Try, so the exception goes back to the caller.
    ''' </summary>
    Public Sub L_OZ_UP()

        Dim cmdKABPOS1 As New OdbcCommand

        cmdKABPOS1.Parameters.Clear()

        Try

            cmdKABPOS1.Connection = cnnPGMKAIBS
            cmdKABPOS1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOS1.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPOS1.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            ' OZANZ must have an active row here. Otherwise the read fails, the error is reported
            ' and nothing is written.
            cmdKABPOS1.Parameters.Add("OZ", OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
            cmdKABPOS1.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = cmdKABPOS1
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim temp As Fehlermeldung

            Dim _method As String = ""

            Dim _msg As Exception = ex

            Dim _frage As Boolean = False

            temp = New Fehlermeldung(st, _msg, _frage, _method)

            ' Nothing has been changed yet, so leaving here writes nothing.
            cmdKABPOS1.Dispose()
            Exit Sub

        Finally

        End Try

        ' The edited field values overwrite the freshly read row; iBSDec turns the formatted
        ' quantity and percent text back into numbers.
        dtKABPOS1.Rows(0)("TEXT") = KURZ.Value
        dtKABPOS1.Rows(0)("LV_MENGE") = iBSDec(LV_MENGE.Value)
        dtKABPOS1.Rows(0)("DIM") = iBSStr(H_ME.Value).Trim()
        dtKABPOS1.Rows(0)("PROZENT") = iBSDec(PROZENT.Value)

        Dim _ep As Decimal = iBSDec(dtKABPOS1.Rows(0)("EP_ZIEL"))
        Dim _newProz As Decimal = iBSDec(dtKABPOS1.Rows(0)("PROZENT"))

        ' Same price rule as in L_OZ_ANZ, now using the edited percent, so the display matches the
        ' value being saved.
        If _newProz > 100 Or _newProz < -100 Then
            EP_NEU.Value = iBSDec(_ep + _newProz).ToString("###,###,##0.00") & " €"
        Else
            EP_NEU.Value = iBSDec(Math.Round((_ep + (_ep * _newProz) / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
        End If

        OZANZ.ActiveRow.Cells("KURZ").Value = KURZ.Value
        ' LVME holds the formatted text for display, LVMN the numeric quantity used for the total
        ' price below.
        OZANZ.ActiveRow.Cells("LVME").Value = iBSDec(LV_MENGE.Value).ToString("###,###,##0.000")
        OZANZ.ActiveRow.Cells("LVMN").Value = iBSDec(LV_MENGE.Value)
        OZANZ.ActiveRow.Cells("DIMA").Value = H_ME.Value

        ' With NEP set on PART's active row, the position adds nothing to the total and GEPN is
        ' not recalculated.
        If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
            dtKABPOS1.Rows(0)("GP_KAL") = 0
        Else
            Try
                ' Total = EP_NEU × LVMN rounded to cents away from zero, e.g. 45.00 × 3 = 135.00.
                ' EP_NEU holds the formatted text with the € sign, so any conversion or arithmetic
                ' failure lands in the Catch and sets GP_KAL to 0.
                OZANZ.ActiveRow.Cells("GEPN").Value = Math.Round(EP_NEU.Value * OZANZ.ActiveRow.Cells("LVMN").Value, 2, MidpointRounding.AwayFromZero)
                dtKABPOS1.Rows(0)("GP_KAL") = OZANZ.ActiveRow.Cells("GEPN").Value
            Catch ex As Exception
                dtKABPOS1.Rows(0)("GP_KAL") = 0
            End Try
        End If

        ' EP_ZIEL is taken from the grid's EPZI cell, not from the value just read from the
        ' database.
        dtKABPOS1.Rows(0)("EP_ZIEL") = iBSDec(OZANZ.ActiveRow.Cells("EPZI").Value)

        ' With RTF active and the 'with RTF' option checked only RTF_LANG is written, and the LANG
        ' column stays as loaded. The LANG field gets the plain text of the rich content.
        If BAR_Global.RTF_AKTIV And tsm_MIT.Checked = True Then
            dtKABPOS1.Rows(0)("RTF_LANG") = RTF_TEXT.Content
            ' The RichTextBox converts the RTF into plain text for display in the hidden LANG
            ' field.
            RichTextBox.Rtf = RTF_TEXT.Content
            LANG.Value = RichTextBox.Text

        Else
            dtKABPOS1.Rows(0)("LANG") = LANG.Value
        End If
        Try
            ' On failure the error is reported and the project total below is not recalculated.
            daKABPOS1.Update(dtKABPOS1)

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim temp As Fehlermeldung

            Dim _method As String = ""

            Dim _msg As Exception = ex

            Dim _frage As Boolean = False

            temp = New Fehlermeldung(st, _msg, _frage, _method)

            Exit Sub

        Finally

            If Not cmdKABPOS1 Is Nothing Then
                cmdKABPOS1.Dispose()
            End If

        End Try

        Dim cmdSum As New OdbcCommand

        Try

            cmdSum.Connection = cnnPGMKAIBS
            ' The sum covers all positions of the project, including the row just written.
            cmdSum.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            cmdSum.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdSum.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdSum.CommandType = CommandType.Text
            ' The total gets one group more than the other fields.
            GESAMT_B.Value = iBSDec(cmdSum.ExecuteScalar).ToString("###,###,###,##0.00") & " €"

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim temp As Fehlermeldung

            Dim _method As String = ""

            Dim _msg As Exception = ex

            Dim _frage As Boolean = False

            temp = New Fehlermeldung(st, _msg, _frage, _method)

            Exit Sub

        Finally

            If Not cmdSum Is Nothing Then
                cmdSum.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Enter and Leave swap between active and display colours and set or clear the status-bar
    ''' hint.
    ''' </summary>
    Private Sub LV_MENGE_Enter(sender As Object, e As EventArgs) Handles LV_MENGE.Enter

        LV_MENGE.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        LV_MENGE.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("LV Menge der Position")
        Me.Refresh()

    End Sub

    Private Sub LV_MENGE_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles LV_MENGE.KeyDown

        ' Windows key codes: 38 Up, 40 Down and 13 Enter move focus; 37 Left, 39 Right, 34
        ' PageDown, 36 Home and 35 End are caught and do nothing here.
        Select Case e.KeyValue
            Case Is = 38
                KURZ.Focus()
            Case Is = 40
                F8.Focus()

            Case Is = 39
            Case Is = 37
            Case Is = 34
            Case Is = 36
            Case Is = 13
                F8.Focus()
            Case Is = 35
        End Select

    End Sub

    Private Sub LV_MENGE_Leave(sender As Object, e As EventArgs) Handles LV_MENGE.Leave

        LV_MENGE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LV_MENGE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ' Reformats the typed quantity with three decimals; L_OZ_UP later parses this text again.
        LV_MENGE.Value = iBSDec(LV_MENGE.Value).ToString("###,###,##0.000")
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub PROZENT_Enter(sender As Object, e As EventArgs) Handles PROZENT.Enter

        PROZENT.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        PROZENT.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Prozentualer Zuschlag/Nachlass [negativ] auf die Position bzw. auf die Stufe [Angebots-Rechnungsschreibung]. Achtung: Bei einer Eingabe '>100' wird die Eingabe als Betrag interpretiert!")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same key handling as LV_MENGE, except that Up moves to LV_MENGE.
    ''' </summary>
    Private Sub PROZENT_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles PROZENT.KeyDown

        Select Case e.KeyValue
            Case Is = 38
                LV_MENGE.Focus()
            Case Is = 40
                F8.Focus()

            Case Is = 39
            Case Is = 37
            Case Is = 34
            Case Is = 36
            Case Is = 13
                F8.Focus()
            Case Is = 35
        End Select

    End Sub

End Class
