' Shows and saves one KABPOS row for the current PR_FIRMA and PROJEKT_NR. L_OZ_ANZ loads the row
' for a given OZ into the edit fields. F8 runs L_OZ_UP, which reloads the row for the active OZANZ
' grid row and copies the edited fields into both the row and the grid. It then recomputes EP_NEU
' and GP_KAL, saves through daKABPOS1 and refreshes the project total in GESAMT_B. Both methods
' share daKABPOS1 and dtKABPOS1, replacing the adapter's select command and the table on each
' call. The LV_MENGE handlers switch the field's colours on focus and reformat its value on leave.
Option Strict Off
Option Explicit On
Imports System.Data
Imports BAR.BAR_Global

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports CYLARIA.ENTW.iBS
Imports System.Math
Imports GL
Imports GL.GLModule
Partial Public Class KABSK210
    Inherits iBSForm

#Region "declarations"

#End Region

    ''' <summary>
    ''' Fills the edit fields from the KABPOS row whose OZ equals _oz. If no row matches, Rows(0)
    ''' throws, and the outer Catch ends the method silently with the fields unchanged.
    ''' </summary>
    Public Sub L_OZ_ANZ(ByVal _oz As Object)
        Dim kabposSCMD As New OdbcCommand
        kabposSCMD.Parameters.Clear()
        Try
            kabposSCMD.Connection = cnnPGMKAIBS
            kabposSCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            kabposSCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            kabposSCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            kabposSCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            kabposSCMD.CommandType = CommandType.Text

            daKABPOS1.SelectCommand = kabposSCMD
            ' A fresh table on every call, so dtKABPOS1 holds only the row just loaded. L_OZ_UP
            ' later reloads the row the same way before it writes.
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

            KURZ.Value = iBSStr(dtKABPOS1.Rows(0)("TEXT")).Trim
            With LV_MENGE
                .Appearance.ForeColor = FARBE_ANZ_V
                .Appearance.BackColor = FARBE_ANZ_H
                .Value = CDec(iBSDec(dtKABPOS1.Rows(0)("LV_MENGE"))).ToString("###,###,##0.000")
            End With
            With H_ME
                .Appearance.ForeColor = FARBE_ANZ_V
                .Appearance.BackColor = FARBE_ANZ_H
                .Value = iBSStr(dtKABPOS1.Rows(0)("DIM")).Trim
            End With

            With Me.PROZENT
                .Appearance.ForeColor = FARBE_ANZ_V
                .Appearance.BackColor = FARBE_ANZ_H
                .Value = CDec(iBSDec(dtKABPOS1.Rows(0)("PROZENT"))).ToString("###,###,##0.00")
            End With

            ' EP_NEU is derived from the stored EP_ZIEL. A PROZENT outside -100..100 is added as
            ' an absolute amount. Otherwise it is a percentage, rounded to cents away from zero.
            ' Example: EP_ZIEL 12.50 with PROZENT 10 gives 12.50 + 1.25 = 13.75. With PROZENT 150
            ' it gives 12.50 + 150 = 162.50. PROZENT exactly 100 still counts as a percentage and
            ' doubles the price to 25.00.
            Dim ep_z As Decimal = iBSDec(dtKABPOS1.Rows(0)("EP_ZIEL"))
            Dim prozent As Decimal = iBSDec(dtKABPOS1.Rows(0)("PROZENT"))
            If prozent > 100 Or prozent < -100 Then
                EP_NEU.Value = CDec(iBSDec(ep_z + prozent)).ToString("###,###,##0.00") & " €"
            Else
                EP_NEU.Value = CDec(iBSDec(Math.Round(ep_z + (ep_z * prozent / 100), 2, MidpointRounding.AwayFromZero))).ToString("###,###,##0.00") & " €"
            End If


            ' tsm_OHNE hides both long-text controls. RTF_TEXT is used only when RTF_AKTIV and
            ' tsm_MIT are both set. In every other case the plain LANG field fills the area.
            If tsm_OHNE.Checked = True Then
                RTF_TEXT.Hide()
                LANG.Hide()
            Else
                If RTF_AKTIV = True And tsm_MIT.Checked = True Then
                    RTF_TEXT.Show()
                    RTF_TEXT.Height = LANG.Height
                    RTF_TEXT.Width = LANG.Width
                    LANG.Hide()

                    Try
                        ' Prefers the stored RTF_LANG. When it is null or empty, the plain LANG
                        ' text is loaded into the RTF control, unless that text is blank. If
                        ' anything here fails, the Catch falls back to the plain text.
                        If IsDBNull(dtKABPOS1.Rows(0)("RTF_LANG")) OrElse dtKABPOS1.Rows(0)("RTF_LANG") = Nothing Then
                            If iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim = "" Then
                            Else
                                RTF_TEXT.Content = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim
                            End If
                        Else
                            RTF_TEXT.Content = dtKABPOS1.Rows(0)("RTF_LANG")

                        End If
                        L_RTF_NORM()
                    Catch ex As Exception
                        RTF_TEXT.Content = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim
                    End Try
                Else
                    RTF_TEXT.Hide()
                    LANG.Show()
                    LANG.Dock = DockStyle.Fill
                    LANG.Value = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim

                End If

            End If

        Catch ex As Exception

        Finally
            If Not kabposSCMD Is Nothing Then kabposSCMD.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Briefly recolours the button as save feedback. Each Refresh forces a repaint, because the
    ''' Sleep and the save block the UI thread. Focus then returns to the grid.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        F8.Text = "Speichern aktiv"
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H
        Me.Refresh()

        L_OZ_UP()

        F8.Text = "F8: OK"
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Saves the edit fields into the KABPOS row of the grid's active OZANZ row. It mirrors the
    ''' values into that grid row and then recomputes the project total. If the load, the save or
    ''' the total query fails, the method builds a Fehlermeldung and stops at that step.
    ''' </summary>
    Public Sub L_OZ_UP()

        Dim kabposSCMD As New OdbcCommand
        kabposSCMD.Parameters.Clear()
        Try
            kabposSCMD.Connection = cnnPGMKAIBS
            kabposSCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            kabposSCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            kabposSCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            kabposSCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
            kabposSCMD.CommandType = CommandType.Text

            daKABPOS1.SelectCommand = kabposSCMD
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            kabposSCMD.Dispose()
            Exit Sub
        Finally

        End Try
        dtKABPOS1.Rows(0)("TEXT") = KURZ.Value
        dtKABPOS1.Rows(0)("LV_MENGE") = iBSDec(LV_MENGE.Value)
        dtKABPOS1.Rows(0)("DIM") = iBSStr(H_ME.Value).Trim
        dtKABPOS1.Rows(0)("PROZENT") = iBSDec(Me.PROZENT.Value)

        ' The new unit price uses the grid's EPZI value, which is written back as EP_ZIEL
        ' later.
        Dim ep_z As Decimal = iBSDec(OZANZ.ActiveRow.Cells("EPZI").Value)
        Dim prozent As Decimal = iBSDec(dtKABPOS1.Rows(0)("PROZENT"))
        If prozent > 100 Or prozent < -100 Then
            EP_NEU.Value = CDec(iBSDec(ep_z + prozent)).ToString("###,###,##0.00") & " €"
        Else
            EP_NEU.Value = CDec(iBSDec(Math.Round(ep_z + (ep_z * prozent / 100), 2, MidpointRounding.AwayFromZero))).ToString("###,###,##0.00") & " €"
        End If

        OZANZ.ActiveRow.Cells("KURZ").Value = KURZ.Value
        OZANZ.ActiveRow.Cells("LVME").Value = CDec(iBSDec(LV_MENGE.Value)).ToString("###,###,##0.000")
        OZANZ.ActiveRow.Cells("LVMN").Value = iBSDec(LV_MENGE.Value)
        OZANZ.ActiveRow.Cells("DIMA").Value = H_ME.Value
        ' When the PART row is flagged NEP, the row's GP_KAL is zeroed and the GEPN grid cell is
        ' left alone.
        If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
            dtKABPOS1.Rows(0)("GP_KAL") = 0
        Else
            Try
                ' A "%" unit scales the total by 1/100. Example: EP_NEU 13.75 and LVMN 20 give
                ' 275.00, or 2.75 with "%". Any failure in this calculation stores 0 as GP_KAL.
                If dtKABPOS1.Rows(0)("DIM") = "%" Then
                    OZANZ.ActiveRow.Cells("GEPN").Value = Math.Round(EP_NEU.Value * OZANZ.ActiveRow.Cells("LVMN").Value / 100, 2, MidpointRounding.AwayFromZero)
                Else
                    OZANZ.ActiveRow.Cells("GEPN").Value = Math.Round(EP_NEU.Value * OZANZ.ActiveRow.Cells("LVMN").Value, 2, MidpointRounding.AwayFromZero)
                End If
                dtKABPOS1.Rows(0)("GP_KAL") = OZANZ.ActiveRow.Cells("GEPN").Value
            Catch ex As Exception
                dtKABPOS1.Rows(0)("GP_KAL") = 0
            End Try
        End If

        dtKABPOS1.Rows(0)("EP_ZIEL") = iBSDec(OZANZ.ActiveRow.Cells("EPZI").Value)

        ' In RTF mode only RTF_LANG is written. The RTF is passed through RichTextBox so that LANG
        ' shows its plain text. The LANG column itself is written only when RTF is off.
        If RTF_AKTIV = True Then
            dtKABPOS1.Rows(0)("RTF_LANG") = RTF_TEXT.Content
            RichTextBox.Rtf = RTF_TEXT.Content
            LANG.Value = RichTextBox.Text
        Else
            dtKABPOS1.Rows(0)("LANG") = LANG.Value
        End If
        Try
            ' Writes the edited row back through daKABPOS1. On failure the method exits before
            ' GESAMT_B is recomputed.
            daKABPOS1.Update(dtKABPOS1)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not kabposSCMD Is Nothing Then kabposSCMD.Dispose()
        End Try

        Dim kabposSCMD1 As New OdbcCommand
        Try

            kabposSCMD1.Connection = cnnPGMKAIBS
            ' Sums GP_KAL over every position of the project, so the saved row's new value is
            ' included in GESAMT_B.
            kabposSCMD1.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            kabposSCMD1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            kabposSCMD1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            kabposSCMD1.CommandType = CommandType.Text
            GESAMT_B.Value = CDec(iBSDec(kabposSCMD1.ExecuteScalar)).ToString("###,###,###,##0.00") & " €"
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not kabposSCMD1 Is Nothing Then kabposSCMD1.Dispose()
        End Try


    End Sub

    Private Sub LV_MENGE_Enter(sender As Object, e As EventArgs) Handles LV_MENGE.Enter
        With LV_MENGE
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H

        End With

        iBS_SetStatusText("LV Menge der Position")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves to KURZ, while Down and Enter move to F8. The other listed keys return without any
    ''' action.
    ''' </summary>
    Private Sub LV_MENGE_KeyDown(sender As Object, e As KeyEventArgs) Handles LV_MENGE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KURZ.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right : Exit Sub
            Case Keys.Left : Exit Sub
            Case Keys.PageDown : Exit Sub
            Case Keys.Home : Exit Sub
            Case Keys.Enter
                F8.Focus()
            Case Keys.End : Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and reformats the typed quantity to three decimals, for example
    ''' 1234.5 becomes 1,234.500 with the usual separators.
    ''' </summary>
    Private Sub LV_MENGE_Leave(sender As Object, e As EventArgs) Handles LV_MENGE.Leave
        With LV_MENGE
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = CDec(iBSDec(LV_MENGE.Value)).ToString("###,###,##0.000")
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
End Class
